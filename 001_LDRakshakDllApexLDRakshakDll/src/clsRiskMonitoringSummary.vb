' Runs a client risk-monitoring calculation: it decrypts the supplied data string, imports
' records, then runs three calculation steps in parallel threads before building the summary
' tables. Failures at any stage are reported through RiskMonitoringErrorMessage and a Nothing
' return rather than an exception. On success the summary table is returned and the zoom table is
' exposed through RiskMonitoringZoom.
Imports System.Threading

Partial Public NotInheritable Class clsRiskMonitoringSummary
    Inherits SpanCalculate
    Public RiskMonitoringErrorMessage As String = String.Empty
    Public RiskMonitoringZoom As New DataTable
    Private _loginId As String
    Private _password As String
    Private _decryptedData As String
    Private _transactionDate As Date
    Private _previousDate As Date
    Private _clientCode As String = String.Empty
    Private _isReady As Boolean
    Private _summaryTable As New DataTable
    Private _localOutputDirectory As String
    Private _detailTable As New DataTable
    Private _spanCheckMessage As String = String.Empty
    Private _squareOffStatus As String = String.Empty
    Private _zoomSourceTable As New DataTable
    Private _cacheTable As New DataTable
    Private _resultSet As DataSet

    ''' <summary>
    ''' Calculates the risk monitoring summary for the given client and period.
    ''' </summary>
    Public Function RiskMonitoringSummary(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal PreviousDate As Date, ByVal ClientCode As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            _loginId = LoginId
            _password = Password
            ' The asterisks are trimmed from both ends, then the first remaining character is
            ' dropped, so "*Xabc*" becomes "abc" before decryption. An input that is empty after
            ' trimming makes Substring throw, which the Catch block turns into an error message.
            _decryptedData = Decrypt(DataString.Trim("*"c).Substring(1))
            _transactionDate = TransactionDate
            _previousDate = PreviousDate
            _clientCode = ClientCode
            _localOutputDirectory = LocalOutPutDirectory

            ' Import failure stops the run before any thread starts, and the inherited
            ' ErrorMessage is passed on unchanged.
            If TryImportRecords(_loginId, _password, DataString, _localOutputDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                RiskMonitoringErrorMessage = ErrorMessage
                Return Nothing
            End If

            RiskMonitoringZoom = New DataTable
            Dim ParameterString As String = String.Empty
            Dim Dates As String = String.Empty

            ' Here the dates use default Date-to-string conversion, unlike the fixed dd-MMM-yyyy
            ' format in Dates.
            ParameterString = _loginId & "|" & _password & "|" & _decryptedData & "|" & _transactionDate & "|" & _clientCode & ";"
            Dates = ""
            Dates = _transactionDate.ToString("dd-MMM-yyyy") & "|" & _previousDate.ToString("dd-MMM-yyyy")

            ' Each step runs on its own thread and receives only the pipe-delimited string passed
            ' to Start.
            Dim XSpanSetTmp As New Thread(AddressOf ApplyRiskLevel)
            Dim SpanSetTmp As New Thread(AddressOf ApplyRiskScore)
            Dim SpanSetTmpW As New Thread(AddressOf ApplyRiskStatus)

            XSpanSetTmp.Name = "XSpanSetTmp"
            SpanSetTmp.Name = "SpanSetTmp"
            SpanSetTmpW.Name = "SpanSetTmpW"

            XSpanSetTmp.Start(ParameterString)
            SpanSetTmp.Start(Dates)
            ' String.Format renders the transaction date in the current culture's default format.
            SpanSetTmpW.Start(String.Format("{0}|{1}|{2}|{3}", _loginId, _password, _decryptedData, _transactionDate))

            ' Polls every 100 ms. It ends when all three threads have stopped or aborted, or as
            ' soon as any of the three error messages becomes non-blank.
            While True
                If (SpanSetTmp.ThreadState = System.Threading.ThreadState.Stopped Or SpanSetTmp.ThreadState = System.Threading.ThreadState.Aborted) And (SpanSetTmpW.ThreadState = System.Threading.ThreadState.Stopped Or SpanSetTmpW.ThreadState = System.Threading.ThreadState.Aborted) And (XSpanSetTmp.ThreadState = System.Threading.ThreadState.Stopped Or XSpanSetTmp.ThreadState = System.Threading.ThreadState.Aborted) Then
                    Exit While
                End If
                If _spanCheckMessage.Trim() <> "" Then
                    Exit While
                End If
                If SpanErrorMessage.Trim() <> "" Then
                    Exit While
                End If
                If MtmForSquareOffWErrorMessage.Trim() <> "" Then
                    Exit While
                End If
                Thread.Sleep(100)
            End While

            ' Join still waits for every thread even when the loop ended early on an error.
            XSpanSetTmp.Join()
            SpanSetTmp.Join()
            SpanSetTmpW.Join()

            'Display error message if any
            Dim AllErrors As String = String.Empty
            ' The vbCrLf separators trim away, so AllErrors is blank only when all three messages
            ' are blank.
            AllErrors = _spanCheckMessage & vbCrLf & SpanErrorMessage & vbCrLf & MtmForSquareOffWErrorMessage
            If AllErrors.Trim() <> "" Then
                RiskMonitoringErrorMessage = "Error in Calculation : " & AllErrors
                Return Nothing
            End If

            ' This runs only after every thread has finished without error. BuildRiskTables
            ' follows and fills _summaryTable, which is the return value.
            _resultSet = CallDerivativeCalculation(True, True, True)
            BuildRiskTables()
            ' Copy detaches the zoom table from _resultSet. A result set without this table makes
            ' Copy throw, which lands in the Catch block.
            RiskMonitoringZoom = _resultSet.Tables("RiskMonitoringZoom").Copy()
            RiskMonitoringErrorMessage = "No Error"
            Return _summaryTable
        Catch ex As Exception
            Dim Trace As New StackTrace(ex, True)
            ' The last frame of the exception's trace is this method, so the line number points
            ' here. It is 0 when no debug symbols are available.
            Dim LineNumber As Integer = Trace.GetFrame(Trace.FrameCount - 1).GetFileLineNumber()
            RiskMonitoringErrorMessage = "ErrorMessage : " & ex.Message & " TimeStamp : " & Now.ToString() & " LineNumber : " & LineNumber
            Return Nothing
        End Try
    End Function

End Class
