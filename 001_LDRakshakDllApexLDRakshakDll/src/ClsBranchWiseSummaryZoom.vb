Partial Public NotInheritable Class ClsBranchWiseSummaryZoom
    Inherits SpanCalculate
    ''' <summary>
    ''' Error channel read by callers. It is set to "-" on success, to a prefixed message on
    ''' failure, or to the import error when record import fails.
    ''' </summary>
    Public BranchWiseSummaryZoomError As String = String.Empty
    Private _loginId As String
    Private _password As String
    Private _dataString As String
    Private _transactionDate As DateTime
    Private _previousDate As DateTime
    Private _reportType As String = String.Empty
    Private _reportBranchCode As String = String.Empty
    Private _resultTable As New DataTable
    Private _includeDetails As Boolean
    Private _localOutputDirectory As String
    Private _lastError As String = String.Empty
    Private _outputFileName As String = String.Empty
    ''' <summary>
    ''' Imports records, then queries by report branch code and builds a code list and a symbol list
    ''' from the results. It then starts one summary worker chosen by report type and polls until
    ''' that worker ends, and LoadSummary follows. Returns _resultTable, or Nothing with the reason
    ''' left in BranchWiseSummaryZoomError.
    ''' </summary>
    Public Function BarcnWiseSummaryZoom(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As DateTime, ByVal PreviousDate As DateTime, ByVal ReportType As String, ByVal OnlyTraded As Boolean, ByVal ReportBranchCode As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            _loginId = LoginId
            _password = Password
            ' Only the third "@"-separated segment is kept for the queries below, while
            ' TryImportRecords still receives the whole string. Input with fewer than three
            ' segments throws here and is reported by the Catch.
            _dataString = DataString.Split("@")(2)
            _transactionDate = TransactionDate
            _previousDate = PreviousDate
            _localOutputDirectory = LocalOutPutDirectory
            _reportType = ReportType.ToUpper
            _reportBranchCode = ReportBranchCode
            _includeDetails = OnlyTraded
            If TryImportRecords(_loginId, _password, DataString, _localOutputDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                Me.BranchWiseSummaryZoomError = Me.ErrorMessage
                Return Nothing
            End If
            Dim ExecString As String = String.Empty
            Dim SqlString As String = String.Empty

            SqlString = ""
            SqlString = SqlString + "<SQL_PART_1>"
            SqlString = SqlString + "<SQL_PART_2>"
            SqlString = SqlString + "<SQL_PART_3>" & _reportBranchCode & "<SQL_CLOSE>"

            Dim Dt As New DataTable
            Dt = GetCeNdotPowerData(SqlString, _loginId, _password, _dataString, ExecString)
            Dim CodeList As String = String.Empty
            Dim i As Integer
            ' With fewer than 1000 rows, the codes are joined and the code list is embedded in the
            ' second query. At 1000 or more, CodeList stays empty and a different query tail is
            ' used, which also means no symbol list is built below.
            If Dt.Rows.Count < 1000 Then
                For i = 0 To Dt.Rows.Count - 1
                    CodeList = CodeList & Dt.Rows(i)("<CODE_COLUMN>") & "<SEPARATOR>"
                Next
                If CodeList.ToUpper <> "" Then
                    ' Removes the final character, the separator appended after the last code.
                    CodeList = CodeList.Substring(0, CodeList.Length - 1)
                End If
                SqlString = ""
                SqlString = SqlString + "<SQL_PART_4>"
                SqlString = SqlString + "<SQL_PART_5>"
                SqlString = SqlString + "<SQL_PART_6>"
                SqlString = SqlString + "<SQL_PART_7>" & CodeList & "<SQL_CLOSE>"
            Else
                SqlString = ""
                SqlString = SqlString + "<SQL_PART_4>"
                SqlString = SqlString + "<SQL_PART_5>"
                SqlString = SqlString + "<SQL_PART_8>"
            End If

            Dt = New DataTable
            Dt = GetCeNdotPowerData(SqlString, _loginId, _password, _dataString, ExecString)

            Dim SymbolList As String = String.Empty
            ExecString = ""
            ' Runs only when a code list was built. Each row adds its symbol, and also its second
            ' symbol unless that equals the given value.
            If CodeList.ToUpper <> "" Then
                For Each Row As DataRow In Dt.Rows
                    SymbolList = SymbolList & ("<ITEM_PREFIX>" & Row("<SYMBOL_COLUMN>") & "<ITEM_SUFFIX>")
                    If Row("<SECOND_SYMBOL_COLUMN>") <> "<SECOND_SYMBOL_VALUE>" Then
                        SymbolList = SymbolList & ("<ITEM_PREFIX>" & Row("<SECOND_SYMBOL_COLUMN>") & "<ITEM_SUFFIX>")
                    End If
                Next
                If Len(SymbolList) > 0 Then
                    ' Trims the trailing character, then caps the list at 4000 characters.
                    SymbolList = SymbolList.Substring(0, Len(SymbolList) - 1)
                    SymbolList = Left(SymbolList, 4000)
                End If
            End If

            Dim TempSpanPath As String = String.Empty
            ExecString = _loginId & "%" & _password & "%" & _dataString & "%" & _transactionDate.ToShortDateString & "%" & CodeList & "%"
            ExecString = ExecString & "%" & SymbolList & "%"

            ' All three threads are created but only one is started. The unstarted ones count as
            ' finished in the wait condition.
            Dim ThreadSummary2 As New System.Threading.Thread(AddressOf BuildBranchWiseSummary2)
            Dim ThreadSummary As New System.Threading.Thread(AddressOf BuildBranchWiseSummary)
            Dim ThreadSummary3 As New System.Threading.Thread(AddressOf BuildBranchWiseSummary3)
            _lastError = ""
            If _reportType = "<REPORT_TYPE_1>" Then
                ThreadSummary2.Start()
            ElseIf _reportType = "<REPORT_TYPE_2>" Then
                ThreadSummary3.Start()
            Else
                ThreadSummary.Start()
            End If
            ' Polls every 50 ms until every thread is Stopped or Unstarted. It leaves early as
            ' soon as SpanErrorMessage or _lastError becomes non-empty.
            Do Until (ThreadSummary2.ThreadState = System.Threading.ThreadState.Stopped Or ThreadSummary2.ThreadState = System.Threading.ThreadState.Unstarted) And (ThreadSummary.ThreadState = System.Threading.ThreadState.Stopped Or ThreadSummary.ThreadState = System.Threading.ThreadState.Unstarted) And (ThreadSummary3.ThreadState = System.Threading.ThreadState.Stopped Or ThreadSummary3.ThreadState = System.Threading.ThreadState.Unstarted)
                If SpanErrorMessage.ToUpper <> "" Then
                    Exit Do
                ElseIf _lastError.ToUpper <> "" Then
                    Exit Do
                End If
                System.Threading.Thread.Sleep(50)
            Loop
            ' After an early exit, these calls end whichever worker is still running.
            ThreadSummary2.Abort()
            ThreadSummary3.Abort()
            ThreadSummary.Abort()
            Dim WorkerError As String = _lastError
            ' A worker message equal to string table entry 679 is treated as no error.
            If WorkerError = Support.StringTable.GetString(679) Then WorkerError = ""
            ' Span error text comes first, followed by the worker's error text.
            _lastError = SpanErrorMessage + WorkerError

            If _lastError.ToUpper <> "" Then
                _lastError = "FileOutPutAutomation :: " + _lastError
                BranchWiseSummaryZoomError = _lastError
                Return Nothing
            End If
            LoadSummary()

            ' A name starting with "-" is reported as an error message. An empty name throws here
            ' and is reported through the Catch.
            If _outputFileName.Substring(0, 1) = "-" Then
                BranchWiseSummaryZoomError = "FileOutPutAutomation :: " + _outputFileName
                Return Nothing
            End If
            ' "-" tells callers the run succeeded.
            BranchWiseSummaryZoomError = "-"
            Return _resultTable
        Catch ex As Exception
            ' Any exception, including a bad DataString or a thread failure, returns Nothing with
            ' the full exception text.
            BranchWiseSummaryZoomError = "BranchWiseSummaryZoom :: " & ex.ToString
            Return Nothing
        End Try
    End Function
End Class
