Imports System.Reflection
Imports System.Threading
Imports Support

Partial Public Class ClsRiskMonitoringDetails_New
    Inherits SpanCalculate


    ''' <summary>
    ''' Result text for callers. Each failure path sets it before returning Nothing, and a
    ''' successful run also sets it to a fixed string, so a nonblank value does not by itself mean
    ''' failure.
    ''' </summary>
    Public RiskMonitoringErrorMessage As String = String.Empty
    ''' <summary>
    ''' Public table that gathers the per-exchange summary rows. It is replaced with a new empty
    ''' table on each call once the import step succeeds, so rows do not build up across calls.
    ''' </summary>
    Public RiskMonitoringZoom As New DataTable

    Dim UserName As String
    Dim Password As String
    Dim Domain As String
    Dim _transactionDate As Date
    Dim _previousDate As Date
    Dim _outputDirectory As String
    Dim _summaryTable As New DataTable
    Dim PageTable As New DataTable
    ''' <summary>
    ''' ErrorMessage3, ErrorMessage4, ErrorMessage5 and the inherited SpanErrorMessage are shared
    ''' with the worker threads. The wait loop reads them to stop early, and they are combined into
    ''' the final error text.
    ''' </summary>
    Dim ErrorMessage5 As String = String.Empty
    Dim _clientCode As String
    Dim StatusText As String = String.Empty
    Dim ErrorMessage3 As String = String.Empty
    Dim ErrorMessage4 As String = String.Empty
    Dim _fallbackTable As New DataTable

    Public Function RiskMonitoringDetails_New(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal PreviousDate As Date, ByVal Clientcode As String, _
                                                ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, ByVal ClientStatus As String) As DataTable
        Try

            Me.UserName = LoginId
            Me.Password = Password

            ' The array holds 31 chars, but only the last is set to Chr(30). The others keep the
            ' default Chr(0), so the split breaks on both characters. Only the first piece is kept
            ' as the domain.
            Dim separatorsDataStr(30) As Char
            separatorsDataStr(30) = Chr(30)
            Me.Domain = CStr(DataString.Split(separatorsDataStr).GetValue(0))
            Me._transactionDate = TransactionDate
            Me._previousDate = PreviousDate
            Me._clientCode = Clientcode
            Me._outputDirectory = LocalOutPutDirectory
            Me.StatusText = ClientStatus
            ' These fields are cleared before any thread starts. Otherwise a message left over
            ' from an earlier call would end the wait loop at once and be reported again.
            Me.SpanErrorMessage = String.Empty
            Me.ErrorMessage3 = String.Empty
            Me.ErrorMessage4 = String.Empty
            Me.ErrorMessage5 = String.Empty
            ' If the import fails, its inherited ErrorMessage is passed out and no threads are
            ' created.
            If TryImportRecords(Me.UserName, Me.Password, DataString, Me._outputDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                Me.RiskMonitoringErrorMessage = Me.ErrorMessage
                Return Nothing
            End If
            RiskMonitoringZoom = New DataTable
            Dim ProcedureName As String = StringTable.GetString(832632)
            Dim temp As Object() = (New Object() {Me.UserName, Me.Password, Me.Domain, Me._transactionDate, Me._clientCode})
            Dim MyProcedureQuery As String = String.Format(ProcedureName, temp)

            Dim MySpanFileDataQuery As String = String.Format(StringTable.GetString(832699), Me._transactionDate, Me._previousDate)


            Dim ThreadCashRiskMonitoring As Thread
            ThreadCashRiskMonitoring = New Thread(AddressOf ForwardToPrimaryLog)
            ThreadCashRiskMonitoring.Name = StringTable.GetString(136219)
            Dim ThreadCashRiskMonitoringRecon As Thread
            ThreadCashRiskMonitoringRecon = New Thread(AddressOf ForwardToWarningLog)
            ThreadCashRiskMonitoringRecon.Name = StringTable.GetString(832758)

            Dim ThreadFutureRiskMonitorinSPANFileData As Thread
            ThreadFutureRiskMonitorinSPANFileData = New Thread(AddressOf LoadRiskDetails)
            ThreadFutureRiskMonitorinSPANFileData.Name = StringTable.GetString(832785)
            Dim ThreadFutureRiskMonitoringRecon As Thread
            ThreadFutureRiskMonitoringRecon = New Thread(AddressOf ForwardToErrorLog)
            ThreadFutureRiskMonitoringRecon.Name = StringTable.GetString(832810)

            ' Threads started here write into the shared fields. The SPAN file thread starts only
            ' when the trimmed client status equals one fixed string.
            ' ThreadFutureRiskMonitoringRecon is created but never started in this method.
            ThreadCashRiskMonitoring.Start(MyProcedureQuery)
            ThreadCashRiskMonitoringRecon.Start(Me._transactionDate.ToString(StringTable.GetString(37559)))
            If Me.StatusText.Trim() = StringTable.GetString(305470) Then
                ThreadFutureRiskMonitorinSPANFileData.Start()
            End If

            ' Polls every 500 ms until each thread is either Stopped or Unstarted. Counting
            ' Unstarted lets a thread that was never launched meet the condition. Any nonblank
            ' error field ends the wait early, even while other threads are still running.
            Do Until (ThreadCashRiskMonitoringRecon.ThreadState = Threading.ThreadState.Stopped Or ThreadCashRiskMonitoringRecon.ThreadState = Threading.ThreadState.Unstarted) And _
                 (ThreadCashRiskMonitoring.ThreadState = Threading.ThreadState.Stopped Or ThreadCashRiskMonitoring.ThreadState = Threading.ThreadState.Unstarted) And _
                 (ThreadFutureRiskMonitoringRecon.ThreadState = Threading.ThreadState.Stopped Or ThreadFutureRiskMonitoringRecon.ThreadState = Threading.ThreadState.Unstarted) And _
                 (ThreadFutureRiskMonitorinSPANFileData.ThreadState = Threading.ThreadState.Stopped Or ThreadFutureRiskMonitorinSPANFileData.ThreadState = Threading.ThreadState.Unstarted)

                If Me.SpanErrorMessage.Trim() <> "" Then
                    Exit Do
                End If
                If Me.ErrorMessage4.Trim() <> "" Then
                    Exit Do
                End If
                If Me.ErrorMessage3.Trim() <> "" Then
                    Exit Do
                End If
                If Me.ErrorMessage5.Trim() <> "" Then
                    Exit Do
                End If
                Thread.Sleep(500)
            Loop
            ' After an early exit, threads that are still running are aborted so they stop writing
            ' to shared state.
            ThreadCashRiskMonitoring.Abort()
            ThreadCashRiskMonitoringRecon.Abort()
            ThreadFutureRiskMonitoringRecon.Abort()
            ThreadFutureRiskMonitorinSPANFileData.Abort()
            ProcedureName = StringTable.GetString(832841)
            ' The four error fields are formatted into one string. If that string is not blank, it
            ' is returned after a fixed prefix and the summary step is skipped.
            temp = {Me.SpanErrorMessage, Me.ErrorMessage3, Me.ErrorMessage4, Me.ErrorMessage5}
            MySpanFileDataQuery = String.Format(ProcedureName, temp)

            If MySpanFileDataQuery.Trim() <> "" Then
                Me.RiskMonitoringErrorMessage = StringTable.GetString(684) & MySpanFileDataQuery
                Return Nothing
            End If

            ' BuildRiskMonitoringDetails reports failure through RiskMonitoringErrorMessage, which
            ' is checked right after the call.
            BuildRiskMonitoringDetails()
            If Me.RiskMonitoringErrorMessage.Trim() <> "" Then
                Return Nothing
            End If

            ' Keys are cleared before merging. With keys, DataTable.Merge would copy the first
            ' table's key into the empty target and then match later rows on it, updating rows
            ' instead of adding them.
            Me.SummaryWiseSpanBSE.PrimaryKey = Nothing
            Me.SummaryWiseSpanNSE.PrimaryKey = Nothing
            Me.SummaryWiseSpanNSEF.PrimaryKey = Nothing
            Me.SummaryWiseSpanNSEC.PrimaryKey = Nothing
            Me.SummaryWiseSpanCALTATRA.PrimaryKey = Nothing
            Me.SummaryWiseSpanMCXC.PrimaryKey = Nothing
            Me.SummaryWiseSpanNCDX.PrimaryKey = Nothing
            Me.SummaryWiseFomtm.PrimaryKey = Nothing


            Me.RiskMonitoringZoom.Merge(Me.SummaryWiseSpanBSE)
            Me.RiskMonitoringZoom.Merge(Me.SummaryWiseSpanNSE)
            Me.RiskMonitoringZoom.Merge(Me.SummaryWiseSpanNSEF)
            Me.RiskMonitoringZoom.Merge(Me.SummaryWiseSpanNSEC)
            Me.RiskMonitoringZoom.Merge(Me.SummaryWiseSpanCALTATRA)
            Me.RiskMonitoringZoom.Merge(Me.SummaryWiseSpanMCXC)
            Me.RiskMonitoringZoom.Merge(Me.SummaryWiseSpanNCDX)
            Me.RiskMonitoringZoom.Merge(Me.SummaryWiseFomtm)
            Me.RiskMonitoringErrorMessage = StringTable.GetString(679)
            ' The method returns _summaryTable, while the merged rows are exposed through
            ' RiskMonitoringZoom.
            Return Me._summaryTable
        Catch ex As Exception
            ' The last frame of the exception's trace is this method, where the exception is
            ' caught. Its line number is 0 when no symbol file is available.
            Dim st As New StackTrace(ex, True)
            Dim LineNumber As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            Me.RiskMonitoringErrorMessage = String.Format(StringTable.GetString(291970), ex.Message, StringTable.GetString(34818), MethodBase.GetCurrentMethod().Name, LineNumber)
            Return Nothing
        End Try
    End Function

End Class
