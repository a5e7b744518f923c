Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class ClsRiskMonitoringDetails_New
    Inherits SpanCalculate

    ''' <summary>
    ''' Runs the import step, then the SP_RMS_SPAN stored procedure for the client named first in
    ''' DataString. It then merges the per-exchange summary tables into one table shaped by
    ''' GetDtDailyExposureRisk, after the procedure's output has been passed to RefreshDtSet. Any
    ''' failing stage returns Nothing and leaves its reason in PreviousSPErrorMessage, which is
    ''' cleared only when the merged table is returned.
    ''' </summary>
    Public Function SavePreviousSP(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, ByRef PreviousSPErrorMessage As String) As DataTable
        Try
            Dim dt As New DataTable
            dt = GetDtDailyExposureRisk()
            Dim LoginId1 = LoginId
            Dim Password1 = Password
            Dim DataString1 = DataString
            Dim DataStringArray() As String
            ' Fields are split on character 31, and the first field is the client code. An empty
            ' DataString still yields one empty field, so index 0 exists.
            DataStringArray = DataString1.Split(Chr(31))
            Dim CLNT_CD As String = UCase(DataStringArray(0))
            Dim TransactionDate1 = TransactionDate
            Dim Directory = LocalOutPutDirectory


            ' The procedure runs only if this import succeeds; otherwise SpanErrorMessage holds
            ' the reason.
            Dim CsvCreated = TryImportRecords(LoginId1, Password1, DataString, Directory, CalledFrom, BranchCode, ComputerName)

            If CsvCreated = False Then
                PreviousSPErrorMessage = Me.SpanErrorMessage
                Return Nothing
            Else

                ' Quotes are doubled so each value fits a single-quoted SQL literal; client O'NEIL
                ' becomes 'O''NEIL'. The date uses its default string form, and the last argument
                ' is an empty string.
                Dim parameters As String = "'" & Replace(LoginId1, "'", "''") & "'" & "," & "'" & Replace(Password1, "'", "''") & "'" & "," & "'" & Replace(CLNT_CD, "'", "''") & "'" & "," & "'" & TransactionDate1 & "'" & "," & "''"
                Dim lOut As String = ExecSP("SP_RMS_SPAN", parameters)
                RefreshDtSet(lOut)

                ' A non-empty SpanErrorMessage left by the call is reported with the procedure
                ' name in front.
                If UCase(Me.SpanErrorMessage) <> String.Empty Then
                    PreviousSPErrorMessage = "SP_RMS_SPAN" & " " & Me.SpanErrorMessage
                    Return Nothing
                End If

                ' Keys are cleared so Merge appends rows rather than matching and overwriting rows
                ' with equal keys.
                SummaryWiseSpanBSE.PrimaryKey = Nothing
                SummaryWiseSpanNSE.PrimaryKey = Nothing
                SummaryWiseSpanNSEF.PrimaryKey = Nothing
                SummaryWiseSpanNSEC.PrimaryKey = Nothing
                SummaryWiseSpanCALTATRA.PrimaryKey = Nothing
                SummaryWiseSpanMCXC.PrimaryKey = Nothing
                SummaryWiseSpanNCDX.PrimaryKey = Nothing
                SummaryWiseFomtm.PrimaryKey = Nothing

                dt.Merge(SummaryWiseSpanBSE)
                dt.Merge(SummaryWiseSpanNSE)
                dt.Merge(SummaryWiseSpanNSEF)
                dt.Merge(SummaryWiseSpanNSEC)
                dt.Merge(SummaryWiseSpanCALTATRA)
                dt.Merge(SummaryWiseSpanMCXC)
                dt.Merge(SummaryWiseSpanNCDX)
                dt.Merge(SummaryWiseSpanBSEC)
                dt.Merge(SummaryWiseFomtm)


                PreviousSPErrorMessage = String.Empty

                Return dt
            End If
        Catch ex As Exception
            ' The last stack frame is this method's own frame; its line number is 0 without debug
            ' symbols.
            Dim LineNumber As Integer = New StackTrace(ex, True).GetFrame(New StackTrace(ex, True).FrameCount - 1).GetFileLineNumber
            ' Parts are joined with character 31, leaving the third part empty.
            PreviousSPErrorMessage = "Error in SavePreviousSP" & Chr(31) & ex.Message & Chr(31) & Chr(31) & ClsErrorLog.ModuleAndClassName(System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.ToString) & Chr(31) & System.Reflection.MethodInfo.GetCurrentMethod().Name().ToString() & " " & LineNumber
            Return Nothing
        End Try

    End Function

End Class
