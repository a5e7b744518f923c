''' <summary>
''' Produces an equity utilization table by running an inherited SPAN calculation and a report query
''' side by side on two worker threads, after the inherited import step succeeds.
''' FetchEquityUtilization stores the caller's credentials, date and terminal in fields. It then
''' starts GenerateSpan with a pipe-joined parameter string, and starts SaveSpreadSheet, which
''' builds a query from those fields and keeps its rows in lastResult. The caller polls both threads
''' every 10 ms until both end or an error message field is filled. Failures travel through string
''' fields rather than exceptions, and a Nothing return means the fetch failed.
''' </summary>
Public NotInheritable Class EquityUtilization
    Inherits SpanCalculate

#Region "Global Variable Declaration"
    ''' <summary>
    ''' Written by the caller and by the SaveSpreadSheet thread. Any non-blank value stops the
    ''' polling loop and makes FetchEquityUtilization return Nothing, so it is cleared at the start
    ''' of each fetch.
    ''' </summary>
    Public EquityUtilizationErrorMessage As String = String.Empty
    Private userLoginId As String
    Private userPassword As String
    ''' <summary>
    ''' Holds only the part of the incoming DataString before its first pipe, while TryImportRecords
    ''' still receives the full string.
    ''' </summary>
    Private userDataString As String
    Private reportTransactionDate As Date
    Private frontOfficeTransactionDate As Date
    Private isDPFlag As Boolean
    ''' <summary>
    ''' Cleared on each fetch and then filled by merging inherited summary tables, chosen by the
    ''' tab-separated entries of ClientId.
    ''' </summary>
    Public EquityUtilizationZoom As New DataTable
    ''' <summary>
    ''' Replaced by SaveSpreadSheet with the query result, and this is the table a successful fetch
    ''' returns.
    ''' </summary>
    Private lastResult As New DataTable
    Private LocalOutPutDirectoryPath As String
    Private EquityUtilizationReturn As New DataTable
    Private EquityUtilizationTable As New DataTable
    ''' <summary>
    ''' Slot 0 runs GenerateSpan and slot 1 runs SaveSpreadSheet. A slot is set to Nothing once its
    ''' thread is aborted.
    ''' </summary>
    Private spreadSheetThread() As Threading.Thread
    ''' <summary>
    ''' Taken from the ClientCode argument. It goes into the SPAN parameter string and, when not
    ''' blank, into the query text.
    ''' </summary>
    Private terminalId As String = String.Empty
#End Region

#Region "Function EquityUtilization"
    ''' <summary>
    ''' Returns lastResult on success, or Nothing with the reason left in
    ''' EquityUtilizationErrorMessage. Callers must read that field, because nothing is thrown.
    ''' </summary>
    Public Function FetchEquityUtilization(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, ByVal ClientCode As String) As DataTable
        Dim ParameterString As String = String.Empty
        Dim strValue As String
        Dim strValueSplit() As String
        Try
            ' Both resets matter: a leftover message would end the polling loop at once, and
            ' leftover rows would be merged into the new result.
            EquityUtilizationErrorMessage = String.Empty
            EquityUtilizationZoom.Clear()
            Me.userLoginId = LoginId
            Me.userPassword = Password
            ' For "abc|def" this keeps "abc", and a string with no pipe is kept whole.
            Me.userDataString = CStr(DataString.Split(New Char() {"|"c}).GetValue(0))
            Me.LocalOutPutDirectoryPath = LocalOutPutDirectory
            Me.reportTransactionDate = TransactionDate
            Me.terminalId = ClientCode

            ' The inherited import must succeed before any thread starts. Its ErrorMessage is
            ' copied across so that callers only need to check one field.
            If TryImportRecords(userLoginId, userPassword, DataString, LocalOutPutDirectoryPath, CalledFrom, BranchCode, ComputerName) = False Then
                EquityUtilizationErrorMessage = ErrorMessage
                Return Nothing
            End If

            strValue = ClientId.Replace("", "").Replace("", "").Replace("", "")
            ' Each tab-separated piece later picks which summary table to merge, and text with no
            ' tab yields a single piece.
            strValueSplit = strValue.Split(New Char() {ControlChars.Tab})

            ' The bound 1 gives a two-element array, one slot per worker.
            spreadSheetThread = New Threading.Thread(1) {}
            spreadSheetThread(0) = New Threading.Thread(AddressOf GenerateSpan)

            ' Builds "login|password|data|date|terminal|" with a trailing pipe, and the Date is
            ' turned into text by the implicit conversion to String. For example, login u1,
            ' password p, data d and terminal T9 give "u1|p|d|<date>|T9|".
            Dim inputParameters As String() = {userLoginId, "|", userPassword, "|", userDataString, "|", reportTransactionDate, "|", terminalId, "|"}
            ParameterString = String.Concat(inputParameters)
            spreadSheetThread(1) = New Threading.Thread(AddressOf SaveSpreadSheet)
            ' The string reaches GenerateSpan as an Object through the parameterized thread start.
            spreadSheetThread(0).Start(ParameterString)
            spreadSheetThread(1).Start()

            ' The loop exits when both threads are Stopped or Aborted, or when either error field
            ' becomes non-blank. Because Or and And do not short-circuit, every ThreadState is
            ' read on each pass.
            Do While True
                If (spreadSheetThread(0).ThreadState = Threading.ThreadState.Stopped Or spreadSheetThread(0).ThreadState = Threading.ThreadState.Aborted) And (spreadSheetThread(1).ThreadState = Threading.ThreadState.Stopped Or spreadSheetThread(1).ThreadState = Threading.ThreadState.Aborted) Then
                    Exit Do
                End If

                If Trim(SpanErrorMessage) <> "" Then
                    Exit Do
                End If
                If Trim(EquityUtilizationErrorMessage) <> "" Then
                    Exit Do
                End If

                Threading.Thread.Sleep(10)
            Loop

            ' Joining both messages lets a single check below cover a failure from either thread.
            EquityUtilizationErrorMessage = EquityUtilizationErrorMessage & "" & SpanErrorMessage

            ' On any error both workers are aborted and their slots cleared before returning
            ' Nothing.
            If Trim(EquityUtilizationErrorMessage) <> "" Then
                For kltj As Integer = 0 To spreadSheetThread.Length - 1
                    spreadSheetThread(kltj).Abort()
                    spreadSheetThread(kltj) = Nothing
                Next

                Return Nothing
            End If

            Dim EDTCounter As Integer
            ' After a clean exit from the loop both threads have normally stopped, so this only
            ' aborts one still Running or in WaitSleepJoin.
            For EDTCounter = 0 To spreadSheetThread.Length - 1
                If spreadSheetThread(EDTCounter).ThreadState = Threading.ThreadState.Running Or spreadSheetThread(EDTCounter).ThreadState = Threading.ThreadState.WaitSleepJoin Then
                    spreadSheetThread(EDTCounter).Abort()
                    spreadSheetThread(EDTCounter) = Nothing
                End If
            Next

            Dim SpanDTSplit As String
            ' Each trimmed entry is compared with two marker values. The first match merges the
            ' NSE summary into EquityUtilizationZoom, and the second merges the BSE summary.
            For EDTCounterNew As Integer = 0 To strValueSplit.Length - 1
                SpanDTSplit = Trim(strValueSplit(EDTCounterNew))
                If SpanDTSplit = "" Then
                    EquityUtilizationZoom.Merge(SummaryWiseSpanNSE)
                ElseIf SpanDTSplit = "" Then
                    EquityUtilizationZoom.Merge(SummaryWiseSpanBSE)
                End If
            Next EDTCounterNew

            If EquityUtilizationZoom Is Nothing Then
                EquityUtilizationErrorMessage += ""
                Return Nothing
            End If

            ' Success leaves the message empty and returns the query rows that SaveSpreadSheet
            ' stored, while EquityUtilizationZoom stays readable as a public field.
            EquityUtilizationErrorMessage = ""
            Return lastResult
        Catch ex As Exception
            ' The full exception text, stack trace included, goes into the message. Threads
            ' already started are not aborted on this path.
            EquityUtilizationErrorMessage = "" & ex.ToString()
            Return Nothing
        End Try
    End Function
#End Region

#Region "Save Span File"
    ''' <summary>
    ''' Worker thread body that builds the report query text in order and runs it with the stored
    ''' login, password and data string. Its only outputs are lastResult and
    ''' EquityUtilizationErrorMessage. The date is copied once into reportDate, so all five date
    ''' insertions use the same value.
    ''' </summary>
    Private Sub SaveSpreadSheet()
        Dim reportDate As Date = reportTransactionDate
        Dim queryText As String = ""
        Try
            queryText = ""

            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            ' This is the first of five places where reportDate is formatted into the text, and
            ' the order of the pieces must be kept.
            queryText = queryText & "" & reportDate.ToString("") & ""

            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText = queryText & "" & reportDate.ToString("") & ""

            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText = queryText & "" & reportDate.ToString("") & ""

            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText = queryText & "" & reportDate.ToString("") & ""

            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText = queryText & "" & reportDate.ToString("") & ""

            ' ServerAddress is added only when it is set, so an empty address adds nothing at this
            ' point.
            If ServerAddress <> "" Then
                queryText += ServerAddress
            End If
            queryText += ""
            ' The inherited AccessToken is embedded in the query text itself.
            queryText = queryText & "" & AccessToken.Replace("", "")
            queryText += ""
            queryText += ""
            ' Single quotes are doubled, so O'Neil becomes O''Neil and a quote in the id cannot
            ' close the surrounding quoted literal early.
            If Trim(terminalId) <> "" Then queryText = queryText & "" & terminalId.Replace("'", "''") & ""

            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""
            queryText += ""

            Dim queryMessage As String = ""
            ' GetQueryResult replaces lastResult and reports problems through queryMessage, passed
            ' by reference.
            lastResult = GetQueryResult(queryText, userLoginId, userPassword, userDataString, queryMessage)
            ' The first seven characters of the message are checked against a marker, and a
            ' mismatch is treated as failure. Copying it to the shared field stops the caller's
            ' loop.
            If Mid(queryMessage, 1, 7) <> "" Then
                EquityUtilizationErrorMessage = queryMessage
                Exit Sub
            End If
            ' An empty result ends the thread without a message, so the caller returns the empty
            ' lastResult as a success.
            If lastResult.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            ' Exceptions here become message text, which the polling loop sees and acts on.
            EquityUtilizationErrorMessage = "" & ex.ToString()
        Finally
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Thread body: runs the SPAN calculation for the login|password|data|date|terminal request
    ''' built in FetchEquityUtilization. Its failures land in SpanErrorMessage, which the waiting
    ''' loop reads.
    ''' </summary>
    Private Sub GenerateSpan(ByVal ParameterString As Object)
        SPAN_Calculation(CStr(ParameterString))
    End Sub

End Class
