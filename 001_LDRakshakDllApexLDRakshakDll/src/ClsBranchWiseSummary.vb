' Builds a branch-wise summary table in three stages: importing records, running one of three
' builder routines on a worker thread chosen by the upper-cased report type, then checking the
' environment. Private fields pass the inputs to the worker and bring the result back in
' SummaryTable. Every failure returns Nothing and leaves its reason in BranchWiseSummaryError, so
' callers must check that field whenever the table is Nothing.
Imports System.IO.FileAccess
Imports System.Threading


Partial Public NotInheritable Class ClsBranchWiseSummary
    Inherits SpanCalculate

    ''' <summary>
    ''' Set to an empty string only on the success path; otherwise holds the reason Nothing was
    ''' returned.
    ''' </summary>
    Public BranchWiseSummaryError As String = String.Empty
#Region "Private Varaibles"

    Private ConnectionString As String
    Private _password As String
    Private ReportName As String
    Private _transactionDate As Date
    Private _previousDate As Date
    Private _configKey As String = String.Empty
    Private IncludeDetails As Boolean
    ''' <summary>
    ''' Returned to the caller on success and shared with the worker routine, which runs on another
    ''' thread.
    ''' </summary>
    Private SummaryTable As New DataTable
    Private _outputDirectory As String
    Private StatusMessage As String = String.Empty
    Private _outputFilePath As String = String.Empty

#End Region

    Public Function BarcnWiseSummary(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String,
                                     ByVal TransactionDate As Date, ByVal PreviousDate As Date,
                                     ByVal ReportType As String, ByVal OnlyTraded As Boolean,
                                     ByVal LocalOutPutDirectory As String,
                                     ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable

        Try
            ConnectionString = LoginId
            _password = Password

            ReportName = ConnectionStringLivePrice(DataString)
            _transactionDate = TransactionDate
            _previousDate = PreviousDate
            _outputDirectory = LocalOutPutDirectory
            IncludeDetails = OnlyTraded
            ' Upper-casing makes the selection case-insensitive, so "nse" picks the NSE routine;
            ' any value other than NSE or NCDEX falls to the default routine.
            _configKey = ReportType.ToUpper

            ' A False result means the import failed, so its last error is passed back and no table
            ' is returned.
            If Not TryImportRecords(ConnectionString, _password, DataString, _outputDirectory, CalledFrom, BranchCode, ComputerName) Then
                BranchWiseSummaryError = ErrorMessage
                Return Nothing
            End If

            Dim BrocoError As String = String.Empty
            ' All three threads are created but only one is started, so the unstarted ones stay
            ' Unstarted and never satisfy the wait condition below.
            Dim BrocoAndNseThread As Thread = New Thread(AddressOf LoadBranchSummary)
            Dim BrocoAndBseThread As Thread = New Thread(AddressOf BuildBranchWiseSummary)
            Dim BrocoAndNcdexThread As Thread = New Thread(AddressOf BuildBranchWiseSummary2)

            If _configKey = "NSE" Then
                BrocoAndNseThread.Start()
            ElseIf _configKey = "NCDEX" Then
                BrocoAndNcdexThread.Start()
            Else
                BrocoAndBseThread.Start()
            End If

            ' Polls while the started thread is running or blocked, and exits early as soon as
            ' either the span error or the status message becomes non-empty.
            While (BrocoAndNseThread.ThreadState = Threading.ThreadState.Running Or _
                   BrocoAndNseThread.ThreadState = Threading.ThreadState.WaitSleepJoin) Or _
                  (BrocoAndBseThread.ThreadState = Threading.ThreadState.Running Or _
                   BrocoAndBseThread.ThreadState = Threading.ThreadState.WaitSleepJoin) Or _
                  (BrocoAndNcdexThread.ThreadState = Threading.ThreadState.Running Or _
                   BrocoAndNcdexThread.ThreadState = Threading.ThreadState.WaitSleepJoin)
                If SpanErrorMessage <> "" Then
                    Exit While
                End If

                If StatusMessage <> "" Then
                    Exit While
                End If
                ' A five-second interval means completion can be noticed up to five seconds late.
                Thread.Sleep(5000)
            End While

            BrocoAndNseThread.Abort()
            BrocoAndNcdexThread.Abort()
            BrocoAndBseThread.Abort()

            ' Clearing first means only SpanErrorMessage decides failure here; an empty span error
            ' leaves StatusMessage empty and processing continues.
            StatusMessage = ""
            StatusMessage = String.Concat(SpanErrorMessage, StatusMessage)

            If StatusMessage <> "" Then
                StatusMessage = String.Concat("Span update: ", StatusMessage)
                BranchWiseSummaryError = StatusMessage
                Return Nothing
            End If

            VerifyEnvironment()

            ' An empty _outputFilePath after VerifyEnvironment is the success case; any text in it
            ' is reported with the "Span update: " prefix instead of returning the table.
            If _outputFilePath = "" Then
                BranchWiseSummaryError = ""
                Return SummaryTable
            Else
                BranchWiseSummaryError = String.Concat("Span update: ", _outputFilePath)
                Return Nothing
            End If

        Catch ex As Exception
            BranchWiseSummaryError = String.Concat("Job : ", ex.Message, " ", ex.StackTrace)
            Return Nothing
        End Try

    End Function

End Class
