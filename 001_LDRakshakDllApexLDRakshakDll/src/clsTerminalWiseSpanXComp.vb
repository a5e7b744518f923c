' Computes a per-group table of MTM percent, future span, spread addition loss and net total
' components for one trading session. CtcTerrminalWiseSpanComp validates the input, starts three
' base-class calculations on separate threads and polls until all have stopped. It then merges
' their error messages, loads bhavcopy rates and calls CreateMtm, which fills lastResult from
' those rates and from ClientWisePreviousSpan. The outcome is reported through
' CtcTerrminalWiseSpanCompErrorMessage: it holds "Success!" when lastResult is returned and holds
' error text when Nothing is returned. Option Strict Off lets the late-bound Object arithmetic on
' DataRow fields compile.
Option Strict Off
Imports System.Threading
Public NotInheritable Class clsTerminalWiseSpanXComp
    Inherits SpanCalculate
    ''' <summary>
    ''' Read by the caller after each run to tell an error (Nothing returned) from success
    ''' ("Success!").
    ''' </summary>
    Public CtcTerrminalWiseSpanCompErrorMessage As String = String.Empty
    Private LoginId As String
    Private Password As String
    Private DataString As String
    Private TransactionDate As Date
    Private PreviousDate As Date
    Private BhavCopyStatus As Boolean
    Private lastResult As New DataTable
    Private LocalOutPutDirectory As String
    Private SelectedExchange As String = String.Empty
    ''' <summary>
    ''' Bhavcopy rates loaded after the threads finish; CreateMtm reads its table named "Table".
    ''' </summary>
    Private BhavCutofDT As DataSet
    Public Function CtcTerrminalWiseSpanComp(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal PreviousDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal Exchange As String, ByVal ComputerName As String) As DataTable
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Keeps only element 1 of the split, so DataString needs at least two lines; with
            ' fewer, GetValue throws and the catch below reports it.
            Me.DataString = DataString.Split(vbNewLine).GetValue(1)
            Me.TransactionDate = TransactionDate
            Me.PreviousDate = PreviousDate
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            Me.SelectedExchange = Exchange

            ' The full, unsplit DataString is passed here, not the single line kept in
            ' Me.DataString.
            Dim ValidationError As Boolean = Not TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName)

            If ValidationError = True Then
                ' On a failed import the error text is this object's ToString output.
                CtcTerrminalWiseSpanCompErrorMessage = Me.ToString
                Return Nothing
            End If

            Dim strClientWisePreviousSpan As String = String.Empty
            Dim strClientWiseSpanComp As String = String.Empty

            ' For NSE both argument strings carry the exchange and end in ",1,1", e.g.
            ' "id,pw,data,<date>,1,NSE,1,1". Other exchanges end in ",1" with no exchange field.
            If Trim(Me.SelectedExchange) = "NSE" Then

                strClientWisePreviousSpan = String.Concat(Me.LoginId, ",", Me.Password, ",", Me.DataString, ",", CStr(Me.TransactionDate), ",1,")
                strClientWisePreviousSpan = strClientWisePreviousSpan & Me.SelectedExchange
                strClientWisePreviousSpan = strClientWisePreviousSpan & ",1,1"

                ' The previous date is formatted as yyyy-MM-dd, while the transaction date above
                ' uses CStr and so follows the current culture.
                strClientWiseSpanComp = String.Concat(
                        Me.LoginId, ",", Me.Password, ",", Me.DataString, ",", Me.PreviousDate.ToString("yyyy-MM-dd"),
                        ",", Trim(Me.SelectedExchange), ",1,1")
            Else

                strClientWisePreviousSpan = String.Concat(Me.LoginId, ",", Me.Password, ",", Me.DataString, ",", CStr(Me.TransactionDate), ",1")
                strClientWiseSpanComp = String.Concat(Me.LoginId, ",", Me.Password, ",", Me.DataString, ",", Me.PreviousDate.ToString("yyyy-MM-dd"), ",1")
            End If
            Dim thClientWisePreviousSpan As New Thread(New ParameterizedThreadStart(AddressOf CalculateMtmForSquareOff))

            Dim thClientWiseSpanComp As New Thread(New ParameterizedThreadStart(AddressOf BuildSpanReport))


            ' This thread runs CalculatePreviousSpan with strClientWiseSpanComp, the previous-date
            ' string.
            Dim thCashForSquareOff As New Thread(New ParameterizedThreadStart(AddressOf CalculatePreviousSpan))


            thClientWisePreviousSpan.Name = "ClientWisePreviousSpan"
            thClientWiseSpanComp.Name = "ClientWiseSpanComp"
            thCashForSquareOff.Name = "CashForSquareOff"

            thClientWisePreviousSpan.Start(strClientWisePreviousSpan)
            thClientWiseSpanComp.Start(String.Format("{0},{1},{2},{3}", Me.LoginId, Me.Password, Me.DataString, Me.TransactionDate))

            thCashForSquareOff.Start(strClientWiseSpanComp)

            ' Polls every millisecond until each thread is Stopped or Aborted, so
            ' ClientWisePreviousSpan and the three error messages are complete before being read.
            Do Until (thClientWisePreviousSpan.ThreadState = System.Threading.ThreadState.Stopped Or thClientWisePreviousSpan.ThreadState = System.Threading.ThreadState.Aborted) And
                    (thClientWiseSpanComp.ThreadState = System.Threading.ThreadState.Stopped Or thClientWiseSpanComp.ThreadState = System.Threading.ThreadState.Aborted) And
                    (thCashForSquareOff.ThreadState = System.Threading.ThreadState.Stopped Or thCashForSquareOff.ThreadState = System.Threading.ThreadState.Aborted)
                System.Threading.Thread.Sleep(1)
            Loop
            CtcTerrminalWiseSpanCompErrorMessage = ""

            CtcTerrminalWiseSpanCompErrorMessage = CtcTerrminalWiseSpanCompErrorMessage & SpanErrorMessage
            CtcTerrminalWiseSpanCompErrorMessage = CtcTerrminalWiseSpanCompErrorMessage & vbNewLine & MtmForSquareOffWErrorMessage
            CtcTerrminalWiseSpanCompErrorMessage = CtcTerrminalWiseSpanCompErrorMessage & vbNewLine & PreviousSpanErrorMessage
            ' Three empty messages join to two newlines, which strip to "" and allow the merge;
            ' any other text returns Nothing.
            If Trim(CtcTerrminalWiseSpanCompErrorMessage.Replace(vbNewLine, "")) <> "" Then
                Return Nothing
            Else

                BhavCutofDT = GetBhavcopyRate(False, False, False)

                ' Cleared so that only an error set inside CreateMtm stops the run.
                CtcTerrminalWiseSpanCompErrorMessage = ""
                CreateMtm()
                If CtcTerrminalWiseSpanCompErrorMessage <> "" Then
                    Return Nothing
                End If

                CtcTerrminalWiseSpanCompErrorMessage = "Success!"
                Return lastResult
            End If
        Catch ex As Exception
            CtcTerrminalWiseSpanCompErrorMessage = "Error :FunctionName : CtcTerrminalWiseSpanComp " & ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds lastResult keyed on GROUP_NAME, so each group has one row. DataTable's default
    ''' case-insensitive comparison applies to both Select and the key. Errors are reported through
    ''' the message field, not thrown.
    ''' </summary>
    Private Sub CreateMtm()
        lastResult = New DataTable
        Dim StBranch As DataColumn = lastResult.Columns.Add("GROUP_NAME")

        Dim dc2 As DataColumn = lastResult.Columns.Add("MTM_PERCENT", GetType(Double))

        Dim dc3 As DataColumn = lastResult.Columns.Add("FUTURE_SPAN", GetType(Double))
        Dim dc4 As DataColumn = lastResult.Columns.Add("SPREAD ADDITION LOSS", GetType(Double))
        Dim dc5 As DataColumn = lastResult.Columns.Add("NET TOTAL COMPONENTS", GetType(Double))


        Dim PrimaryKeyColumnsC(0) As DataColumn
        PrimaryKeyColumnsC(0) = lastResult.Columns("GROUP_NAME")
        lastResult.PrimaryKey = PrimaryKeyColumnsC

        Try
            Dim MtmPer As Double
            Dim NumberOfIteration As Integer = BhavCutofDT.Tables("Table").Rows.Count - 1
            Dim iCount As Integer
            For iCount = 0 To NumberOfIteration
                ' SCRIP_CD is read as the MTM percent and raised to at least 1.25. For example,
                ' group A with SCRIP_CD 0.5 and then 2 gets MTM_PERCENT 1.25 + 2 = 3.25.
                MtmPer = 0.25
                MtmPer = CDbl(BhavCutofDT.Tables("Table").Rows(iCount)("SCRIP_CD"))
                If MtmPer < 1.25 Then
                    MtmPer = 1.25
                End If
                Dim FoundRows() As DataRow = lastResult.Select("GROUP_NAME = '" & BhavCutofDT.Tables("Table").Rows(iCount)("gName") & "'")
                If FoundRows.Length > 0 Then
                    Dim RowIndex As Integer = lastResult.Rows.IndexOf(FoundRows(0))
                    lastResult.Rows(RowIndex)("MTM_PERCENT") = lastResult.Rows(RowIndex)("MTM_PERCENT") + MtmPer
                    ' SERIES values add up per group into SPREAD ADDITION LOSS.
                    lastResult.Rows(RowIndex)("SPREAD ADDITION LOSS") = lastResult.Rows(RowIndex)("SPREAD ADDITION LOSS") + BhavCutofDT.Tables("Table").Rows(iCount)("SERIES")
                Else
                    ' A new group starts with FUTURE_SPAN and NET TOTAL COMPONENTS at 0 so later
                    ' sums add to a number.
                    lastResult.Rows.Add(New Object() {BhavCutofDT.Tables("Table").Rows(iCount)("gName"), MtmPer, 0, BhavCutofDT.Tables("Table").Rows(iCount)("SERIES"), 0})
                End If
            Next

            Dim NumberOfPreviousRows As Integer = ClientWisePreviousSpan.Rows.Count - 1
            Dim jCount As Integer
            For jCount = 0 To NumberOfPreviousRows
                MtmPer = 0.25
                ' Unlike the bhavcopy loop, this loop applies no 1.25 minimum to SCRIP_CD.
                MtmPer = CDbl(ClientWisePreviousSpan.Rows(jCount)("SCRIP_CD"))
                Dim PreviousRows() As DataRow = lastResult.Select("GROUP_NAME = '" & ClientWisePreviousSpan.Rows(jCount)("GroupName") & "'")
                If PreviousRows.Length > 0 Then
                    Dim RowIndex As Integer = lastResult.Rows.IndexOf(PreviousRows(0))
                    lastResult.Rows(RowIndex)("FUTURE_SPAN") = lastResult.Rows(RowIndex)("FUTURE_SPAN") + MtmPer
                    lastResult.Rows(RowIndex)("NET TOTAL COMPONENTS") = lastResult.Rows(RowIndex)("NET TOTAL COMPONENTS") + ClientWisePreviousSpan.Rows(jCount)("SERIES")
                Else
                    ' A group found only in the previous-span data gets 0 for MTM_PERCENT and for
                    ' SPREAD ADDITION LOSS.
                    lastResult.Rows.Add(New Object() {ClientWisePreviousSpan.Rows(jCount)("GroupName"), 0, MtmPer, 0, ClientWisePreviousSpan.Rows(jCount)("SERIES")})
                End If
            Next

            ' Sets any null MTM_PERCENT to 0. The same is done for FUTURE_SPAN next; the other two
            ' numeric columns are left as they are.
            Dim MtmRows() As DataRow = lastResult.Select("MTM_PERCENT IS NULL")
            Dim kCount As Integer
            For kCount = 0 To MtmRows.Length - 1
                MtmRows(kCount)("MTM_PERCENT") = 0
            Next

            Dim SpanRows() As DataRow = lastResult.Select("FUTURE_SPAN IS NULL")
            Dim lCount As Integer
            For lCount = 0 To SpanRows.Length - 1
                SpanRows(lCount)("FUTURE_SPAN") = 0
            Next
        Catch Ex As Exception
            ' The caller checks this message after CreateMtm and returns Nothing when it is set.
            CtcTerrminalWiseSpanCompErrorMessage = "Error : MTM BUSINESS FOR SUARE OFF IN PRECENTAGE" & Ex.Message
            Exit Sub
        End Try
    End Sub

    ''' <summary>The bhavcopy rates (table "Table": gName, SCRIP_CD, SERIES); their query is not in the source.</summary>
    Private Function GetBhavcopyRate(ByVal First As Boolean, ByVal Second As Boolean, ByVal Third As Boolean) As DataSet
        ' The exception raised here propagates to the catch in CtcTerrminalWiseSpanComp, which
        ' returns Nothing with the exception message.
        Throw LogicNotInSource("clsTerminalWiseSpanXComp.GetBhavcopyRate")
    End Function

End Class
