' Takes the dashboard parameters, copies them into shared instance fields and validates them with
' an import step. It then runs three worker threads and polls them until they finish or report a
' problem. Because the workers are parameterless thread methods, they share data only through
' instance state: fields set here go in, and DataTable175/178/179 plus ErrorMessage2,
' ErrorMessage3 and StatusMessage come out. TextField24 always ends holding the outcome text.
Imports System.Threading

Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate

    Private Function BuildDashboardData(ByVal iStrIndentId As String, ByVal iStrFinYear As String, ByVal iStrCircleId As String, ByVal iDtFromDate As Date, ByVal iIntCumulative As Integer, ByVal iStrDateDKIC As String, ByVal iStrFeederId As String, ByVal iStrSubdivId As String, ByVal iStrCircle As String) As System.Data.DataSet

        Try

            ' These assignments must come before the threads start, since the worker methods take
            ' no arguments and read these shared fields.
            UserName = iStrIndentId
            CloseMarker = iStrFinYear
            ' Trailing commas are stripped and the result trimmed, so "12,13," becomes "12,13";
            ' the untrimmed iStrCircleId is what goes to TryImportRecords.
            DatabaseName = Trim(iStrCircleId.TrimEnd(","c).Substring(0))
            _lastRunTime = iDtFromDate
            ReportId = iIntCumulative
            TextField04 = iStrDateDKIC
            ' When this returns False, the step ends with the validation message and no data,
            ' and no report threads are started.
            If (TryImportRecords(UserName, CloseMarker, iStrCircleId, TextField04, iStrFeederId, iStrSubdivId, iStrCircle)) = False Then
                TextField24 = Me.ErrorMessage
                Return Nothing
            End If

            Dim HTLined As New Thread(AddressOf BuildReportTable)
            Dim LTLined As New Thread(AddressOf LoadReportData)
            Dim MeterID As New Thread(AddressOf ForwardSummary)

            HTLined.Name = "DashboardReport"
            LTLined.Name = "DashboardBatch"
            MeterID.Name = "DashboardSummary"

            HTLined.Start()
            LTLined.Start()
            MeterID.Start()

            ' Exits once all three threads are Stopped or Aborted, or as soon as any message field
            ' is non-blank. A single reported problem therefore ends the wait without waiting for
            ' the remaining threads.
            Do

                If (HTLined.ThreadState = System.Threading.ThreadState.Stopped Or HTLined.ThreadState = System.Threading.ThreadState.Aborted) And (LTLined.ThreadState = System.Threading.ThreadState.Stopped Or LTLined.ThreadState = System.Threading.ThreadState.Aborted) And (MeterID.ThreadState = System.Threading.ThreadState.Stopped Or MeterID.ThreadState = System.Threading.ThreadState.Aborted) Then
                    Exit Do
                End If

                If (Trim(ErrorMessage2) <> "") = True Then
                    Exit Do
                End If

                If (Trim(ErrorMessage3) <> "") = True Then
                    Exit Do
                End If

                If (Trim(StatusMessage) <> "") = True Then
                    Exit Do
                End If

                System.Threading.Thread.Sleep(1000)

            Loop

            ' Abort is called on every thread, whichever way the loop ended.
            HTLined.Abort()
            LTLined.Abort()
            MeterID.Abort()

            Dim lStrErrors As String = String.Empty
            lStrErrors = ErrorMessage2 & "; " & ErrorMessage3 & "; " & StatusMessage

            ' Blank parts keep their separators, so a StatusMessage of "x" alone gives "Error: ; ;
            ' x".
            If (Trim(ErrorMessage2 & ErrorMessage3 & StatusMessage) <> "") = True Then
                TextField24 = "Error: " & lStrErrors
                Return Nothing
            End If

            ' Tables are added in a fixed order, so callers find them at indexes 0, 1 and 2.
            Dim lDs As New System.Data.DataSet()
            lDs.Tables.Add(DataTable175)
            lDs.Tables.Add(DataTable178)
            lDs.Tables.Add(DataTable179)
            TextField24 = "Success"
            Return lDs

        Catch lEx As Exception
            TextField24 = "Error: " & lEx.Message
            Return Nothing
        End Try
    End Function

End Class
