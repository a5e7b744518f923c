Imports System.Reflection
Imports System.Threading
Imports System.Globalization
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Support

''' <summary>
''' Combines a client's cash and futures positions and attaches SPAN margin figures to them, on top
''' of the SpanCalculate base. CashFuturePosition is the only public entry point. It imports the
''' input, gathers the client's cash holdings and starts two threads: one runs ReadPositionData to
''' fill lastResult, the other runs the base SPAN calculation through UpdateProgress. It then waits
''' for both and calls ApplySpanValues to add span and exposure amounts onto the matching position
''' rows. Failures are reported through CashPlusFuturesPositionError and a Nothing result, not
''' through exceptions.
''' </summary>
Public NotInheritable Class ClsCashFuturePosition
    Inherits SpanCalculate

    ''' <summary>
    ''' Status text for the last CashFuturePosition call, set on every return path. On success it
    ''' holds StringTable.GetString(679), the same code the query checks compare against. On failure
    ''' it holds a message, usually prefixed with StringTable.GetString(684). Callers should read it
    ''' whenever Nothing comes back.
    ''' </summary>
    Public CashPlusFuturesPositionError As String = String.Empty

    ''' <summary>
    ''' Login id as the caller passed it in. It is handed unchanged to TryImportRecords and
    ''' FetchDataFromDB_GetDatatable, and formatted into the SPAN request text.
    ''' </summary>
    Private cEncryptLoginId_DbUser As String
    ''' <summary>
    ''' Password paired with cEncryptLoginId_DbUser. It travels the same way: to the import, to both
    ''' database fetches and into the SPAN request string.
    ''' </summary>
    Private cEncryptPassword_DbUser As String
    ''' <summary>
    ''' Only the part of DataString before the first Chr(15). The fetch helpers and the SPAN request
    ''' get this segment, while TryImportRecords gets the whole DataString.
    ''' </summary>
    Private cSpanDataString As String
    ''' <summary>
    ''' Trade date for the current call. It is inserted into every date filter of the cash query,
    ''' the position query and the SPAN request.
    ''' </summary>
    Private cTransactionDate As Date
    ''' <summary>
    ''' Client code for the current call. It is formatted into the cash query, the SPAN request and
    ''' several filters of the position query.
    ''' </summary>
    Private clientcode As String = String.Empty

    ''' <summary>
    ''' Position table written by ReadPositionData on a worker thread. ApplySpanValues then updates
    ''' it in place, and it is returned to the caller. Each successful read replaces it instead of
    ''' merging into it. It starts as an empty table so it is never Nothing before the first read.
    ''' </summary>
    Private lastResult As DataTable = New DataTable
    ''' <summary>
    ''' Output directory from the caller. It is stored here only so it can be passed on to
    ''' TryImportRecords.
    ''' </summary>
    Private LocalOutPutDirectory As String
    ''' <summary>
    ''' Error text from the position-reading thread. An empty or blank value means no error. The
    ''' waiting loop in CashFuturePosition polls it, so setting it on the worker thread ends the
    ''' wait early.
    ''' </summary>
    Private LastError2 As String = String.Empty
    ''' <summary>
    ''' Error text from ApplySpanValues. It is cleared just before that call and checked right after
    ''' it.
    ''' </summary>
    Private SpanApplyError As String = String.Empty

    ''' <summary>
    ''' Returns the position table with SPAN and exposure amounts added, or Nothing on any failure.
    ''' The order is fixed: import, cash query, the parallel position read and SPAN run, then span
    ''' application. Each stage reads state left by the one before it, so the stages cannot be
    ''' reordered.
    ''' </summary>
    Public Function CashFuturePosition(ByVal LoginId As String, _
                                       ByVal Password As String, _
                                       ByVal DataString As String, _
                                       ByVal TransactionDate As Date, _
                                       ByVal ClientcCode As String, _
                                       ByVal LocalOutPutDirectory As String, _
                                       ByVal CalledFrom As String, _
                                       ByVal BranchCode As String, _
                                       ByVal ComputerName As String) As DataTable
        ' Every step sits inside this Try, so an unexpected exception anywhere becomes an error
        ' message and a Nothing result instead of escaping to the caller.
        Try
            cEncryptLoginId_DbUser = LoginId
            cEncryptPassword_DbUser = Password
            ' Split on Chr(15) and keep element 0. For a DataString with no Chr(15) the whole
            ' string is kept; for "A" & Chr(15) & "B" only "A" is kept. A Nothing DataString
            ' throws here and ends in the Catch.
            cSpanDataString = CStr(DataString.Split(Chr(15)).GetValue(0))
            cTransactionDate = TransactionDate
            Me.LocalOutPutDirectory = LocalOutPutDirectory

            clientcode = ClientcCode

            ' The import has to succeed before any query runs. When it fails, the base class's
            ' SpanErrorMessage is copied out as the error, with no prefix added.
            If TryImportRecords(cEncryptLoginId_DbUser, cEncryptPassword_DbUser, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                CashPlusFuturesPositionError = MyBase.SpanErrorMessage
                Return Nothing
            End If

            ' The fetch helper reports its outcome through this string, and the code inspects it
            ' right after each fetch. A result starting with the success code counts as success.
            Dim QueryError As String = String.Empty
            Dim SqlQuery As String = ""

            'Cash position
            SqlQuery = SqlQuery & StringTable.GetString(239299)
            SqlQuery = SqlQuery & StringTable.GetString(215681)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(239338), cTransactionDate)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(239468), clientcode)
            SqlQuery = SqlQuery & StringTable.GetString(239519)
            SqlQuery = SqlQuery & StringTable.GetString(239299)
            SqlQuery = SqlQuery & StringTable.GetString(239542)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(239338), cTransactionDate)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(239468), clientcode)

            ' Runs the cash query. It uses the same credentials and data segment as every other
            ' fetch in this class.
            Dim dtCashPosition As DataTable = FetchDataFromDB_GetDatatable(Me, SqlQuery, cEncryptLoginId_DbUser, cEncryptPassword_DbUser, cSpanDataString, QueryError)
            ' A failed cash query is not fatal. The result is replaced with an empty table, so the
            ' loop below adds nothing, SBCash stays empty and the SPAN request is built without
            ' any cash items.
            If QueryError.Substring(0, 3) <> StringTable.GetString(679) Then
                dtCashPosition = New DataTable
            End If

            ' Builds one string from all cash rows. Each row's value in column
            ' StringTable.GetString(215953) is passed through template 33983 and the results are
            ' appended in row order.
            Dim SBCash As String = String.Empty
            SqlQuery = ""
            For Each SourceRow As DataRow In dtCashPosition.Rows
                SBCash = SBCash & String.Format(StringTable.GetString(33983), SourceRow(StringTable.GetString(215953)))
            Next

            ' Drops the first character of the joined text once, so the leading character that
            ' each formatted item starts with is removed only from the front. For example, items
            ' "aX", "aY" and "aZ" become "XaYaZ". The check on length skips this when there were
            ' no cash rows, because Substring(1) on an empty string would throw.
            If SBCash.Length > 0 Then
                SBCash = SBCash.Substring(1, SBCash.Length - 1)
                SBCash = SBCash.Substring(0)
            End If

            'Commodity/Derivatives position
            SqlQuery = String.Format(StringTable.GetString(239607), cEncryptLoginId_DbUser, cEncryptPassword_DbUser, cSpanDataString, cTransactionDate, clientcode)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(239672), SBCash)

            ' Two threads run at once. ProgressLoop runs the base SPAN calculation, and MakingLoop
            ' fetches the positions into lastResult. The names come from the string table and only
            ' label the threads.
            Dim ProgressLoop As New Thread(AddressOf UpdateProgress)
            Dim MakingLoop As New Thread(AddressOf ReadPositionData)
            ProgressLoop.Name = StringTable.GetString(136219)
            MakingLoop.Name = StringTable.GetString(239689)
            ' Cleared before the threads start so that an error left from an earlier call on this
            ' instance cannot end the wait loop at once.
            LastError2 = ""
            ' MakingLoop takes no argument. ProgressLoop uses the Start(Object) overload, so the
            ' request string reaches UpdateProgress as its parameter.
            MakingLoop.Start()
            ProgressLoop.Start(SqlQuery)

            ' Polls until both threads have finished (Stopped or Aborted), or until either side
            ' has reported an error. An error ends the wait without letting the other thread
            ' finish.
            Do While True
                If (ProgressLoop.ThreadState = Threading.ThreadState.Stopped Or ProgressLoop.ThreadState = Threading.ThreadState.Aborted) And (MakingLoop.ThreadState = Threading.ThreadState.Stopped Or MakingLoop.ThreadState = Threading.ThreadState.Aborted) Then
                    Exit Do
                End If
                ' SpanErrorMessage belongs to the base class and is set by the SPAN calculation.
                ' Checking it on each pass lets a SPAN failure stop the wait while the position
                ' query is still running.
                If Trim(SpanErrorMessage) <> "" Then
                    Exit Do
                End If
                If Trim(LastError2) <> "" Then
                    Exit Do
                End If
                ' Sleep(0) gives up the rest of the time slice on each pass instead of blocking,
                ' so the loop keeps checking until one of the exit conditions holds.
                Thread.Sleep(0)
            Loop

            ' Both threads are aborted after the loop. This matters when the loop ended on an
            ' error while one thread was still running; a thread that has already stopped is not
            ' affected.
            MakingLoop.Abort()
            ProgressLoop.Abort()

            ' The SPAN error comes first, followed by the position-read error. For example, "" and
            ' "E" give "E", and "S" and "E" give "SE". A non-blank result means at least one side
            ' failed.
            LastError2 = SpanErrorMessage & LastError2

            If Trim(LastError2) <> "" Then
                ' Prefixed with StringTable.GetString(684), unlike the import failure above, which
                ' passes the base message through as it is.
                CashPlusFuturesPositionError = StringTable.GetString(684) & LastError2
                Return Nothing
            End If

            ' Cleared before the call so that only an error from this run is seen. ApplySpanValues
            ' has to run after both threads have finished, because it reads lastResult and
            ' SummaryWiseSpanNSEF.
            SpanApplyError = String.Empty
            ApplySpanValues()

            ' The same prefix pattern as the thread errors, so callers can treat any failure after
            ' the import in the same way.
            If Trim(SpanApplyError) <> "" Then
                CashPlusFuturesPositionError = StringTable.GetString(684) & SpanApplyError
                Return Nothing
            End If

            ' Success is reported with the same code that the fetch status checks compare against.
            CashPlusFuturesPositionError = StringTable.GetString(679)
            Return lastResult

        Catch ex As Exception
            ' The raw exception message is kept with no prefix. This distinguishes unexpected
            ' exceptions from the prefixed stage failures above.
            CashPlusFuturesPositionError = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Thread body that builds one long position query and stores its result in lastResult. It
    ''' writes only lastResult and LastError2, and the waiting loop in CashFuturePosition reads both
    ''' of them.
    ''' </summary>
    Private Sub ReadPositionData()
        Dim SqlQuery As String = String.Empty
        ' Cleared at thread start as well as before launch, so this thread's result depends only
        ' on its own run.
        LastError2 = ""
        Try
            ' The fragments are appended in a fixed order, and several ids appear more than once,
            ' such as 257392, 47691 and 195587. The order and the repeats are part of the final
            ' query text, so moving or removing a line changes the query.
            SqlQuery = ""
            SqlQuery = SqlQuery & StringTable.GetString(239734)
            SqlQuery = SqlQuery & StringTable.GetString(239861)
            SqlQuery = SqlQuery & StringTable.GetString(239984)
            SqlQuery = SqlQuery & StringTable.GetString(240107)
            SqlQuery = SqlQuery & StringTable.GetString(240239)
            SqlQuery = SqlQuery & StringTable.GetString(240332)
            SqlQuery = SqlQuery & StringTable.GetString(240421)
            SqlQuery = SqlQuery & StringTable.GetString(240512)
            SqlQuery = SqlQuery & StringTable.GetString(240648)
            SqlQuery = SqlQuery & StringTable.GetString(240784)
            SqlQuery = SqlQuery & StringTable.GetString(240920)
            SqlQuery = SqlQuery & StringTable.GetString(241056)
            SqlQuery = SqlQuery & StringTable.GetString(241188)
            SqlQuery = SqlQuery & StringTable.GetString(241311)
            SqlQuery = SqlQuery & StringTable.GetString(241434)
            SqlQuery = SqlQuery & StringTable.GetString(241561)
            SqlQuery = SqlQuery & StringTable.GetString(241680)
            SqlQuery = SqlQuery & StringTable.GetString(241803)
            SqlQuery = SqlQuery & StringTable.GetString(241930)
            SqlQuery = SqlQuery & StringTable.GetString(242053)
            SqlQuery = SqlQuery & StringTable.GetString(242180)
            SqlQuery = SqlQuery & StringTable.GetString(242312)
            SqlQuery = SqlQuery & StringTable.GetString(242431)
            SqlQuery = SqlQuery & StringTable.GetString(242719)
            SqlQuery = SqlQuery & StringTable.GetString(242846)
            SqlQuery = SqlQuery & StringTable.GetString(242973)
            SqlQuery = SqlQuery & StringTable.GetString(243109)
            SqlQuery = SqlQuery & StringTable.GetString(243236)
            SqlQuery = SqlQuery & StringTable.GetString(243376)
            SqlQuery = SqlQuery & StringTable.GetString(243451)
            SqlQuery = SqlQuery & StringTable.GetString(243599)
            SqlQuery = SqlQuery & StringTable.GetString(243863)
            SqlQuery = SqlQuery & StringTable.GetString(244017)
            SqlQuery = SqlQuery & StringTable.GetString(244205)
            SqlQuery = SqlQuery & StringTable.GetString(188379)
            SqlQuery = SqlQuery & StringTable.GetString(244284)
            SqlQuery = SqlQuery & StringTable.GetString(244500)
            SqlQuery = SqlQuery & StringTable.GetString(244642)
            SqlQuery = SqlQuery & StringTable.GetString(244763)
            SqlQuery = SqlQuery & StringTable.GetString(244876)
            SqlQuery = SqlQuery & StringTable.GetString(244941)
            SqlQuery = SqlQuery & StringTable.GetString(245002)
            SqlQuery = SqlQuery & StringTable.GetString(245176)
            SqlQuery = SqlQuery & StringTable.GetString(195587)
            SqlQuery = SqlQuery & StringTable.GetString(195587)
            SqlQuery = SqlQuery & StringTable.GetString(245306)
            SqlQuery = SqlQuery & StringTable.GetString(245510)
            SqlQuery = SqlQuery & StringTable.GetString(245670)
            SqlQuery = SqlQuery & StringTable.GetString(245830)
            SqlQuery = SqlQuery & StringTable.GetString(245998)
            SqlQuery = SqlQuery & StringTable.GetString(246200)
            SqlQuery = SqlQuery & StringTable.GetString(246293)
            SqlQuery = SqlQuery & StringTable.GetString(246382)
            SqlQuery = SqlQuery & StringTable.GetString(246471)
            SqlQuery = SqlQuery & StringTable.GetString(246619)
            SqlQuery = SqlQuery & StringTable.GetString(246706)
            SqlQuery = SqlQuery & StringTable.GetString(246874)
            SqlQuery = SqlQuery & StringTable.GetString(247078)
            SqlQuery = SqlQuery & StringTable.GetString(247169)
            SqlQuery = SqlQuery & StringTable.GetString(247256)
            SqlQuery = SqlQuery & StringTable.GetString(247343)
            SqlQuery = SqlQuery & StringTable.GetString(247481)
            SqlQuery = SqlQuery & StringTable.GetString(247554)
            SqlQuery = SqlQuery & StringTable.GetString(247637)
            SqlQuery = SqlQuery & StringTable.GetString(247758)
            SqlQuery = SqlQuery & StringTable.GetString(247875)
            SqlQuery = SqlQuery & StringTable.GetString(247992)
            SqlQuery = SqlQuery & StringTable.GetString(240239)
            SqlQuery = SqlQuery & StringTable.GetString(240332)
            SqlQuery = SqlQuery & StringTable.GetString(240421)
            SqlQuery = SqlQuery & StringTable.GetString(248138)
            SqlQuery = SqlQuery & StringTable.GetString(248268)
            SqlQuery = SqlQuery & StringTable.GetString(248420)
            SqlQuery = SqlQuery & StringTable.GetString(248572)
            SqlQuery = SqlQuery & StringTable.GetString(248724)
            SqlQuery = SqlQuery & StringTable.GetString(248856)
            SqlQuery = SqlQuery & StringTable.GetString(249020)
            SqlQuery = SqlQuery & StringTable.GetString(249135)
            SqlQuery = SqlQuery & StringTable.GetString(249226)
            SqlQuery = SqlQuery & StringTable.GetString(249370)
            SqlQuery = SqlQuery & StringTable.GetString(249518)
            SqlQuery = SqlQuery & StringTable.GetString(249846)
            SqlQuery = SqlQuery & StringTable.GetString(250178)
            SqlQuery = SqlQuery & StringTable.GetString(250318)
            SqlQuery = SqlQuery & StringTable.GetString(250482)
            SqlQuery = SqlQuery & StringTable.GetString(250630)
            SqlQuery = SqlQuery & StringTable.GetString(250774)
            SqlQuery = SqlQuery & StringTable.GetString(250942)
            SqlQuery = SqlQuery & StringTable.GetString(251094)
            SqlQuery = SqlQuery & StringTable.GetString(251234)
            SqlQuery = SqlQuery & StringTable.GetString(193393)
            SqlQuery = SqlQuery & StringTable.GetString(251368)
            SqlQuery = SqlQuery & StringTable.GetString(251506)
            SqlQuery = SqlQuery & StringTable.GetString(251690)
            SqlQuery = SqlQuery & StringTable.GetString(251769)
            SqlQuery = SqlQuery & StringTable.GetString(251858)
            SqlQuery = SqlQuery & StringTable.GetString(252006)
            SqlQuery = SqlQuery & StringTable.GetString(252123)
            SqlQuery = SqlQuery & StringTable.GetString(252281)
            SqlQuery = SqlQuery & StringTable.GetString(252419)
            SqlQuery = SqlQuery & StringTable.GetString(252633)
            SqlQuery = SqlQuery & StringTable.GetString(252779)
            SqlQuery = SqlQuery & StringTable.GetString(252963)
            SqlQuery = SqlQuery & StringTable.GetString(138247)
            SqlQuery = SqlQuery & StringTable.GetString(138247)
            SqlQuery = SqlQuery & StringTable.GetString(253099)
            SqlQuery = SqlQuery & StringTable.GetString(253249)
            SqlQuery = SqlQuery & StringTable.GetString(253399)
            SqlQuery = SqlQuery & StringTable.GetString(252779)
            SqlQuery = SqlQuery & StringTable.GetString(253545)
            SqlQuery = SqlQuery & StringTable.GetString(253685)
            SqlQuery = SqlQuery & StringTable.GetString(253782)
            SqlQuery = SqlQuery & StringTable.GetString(192953)
            SqlQuery = SqlQuery & StringTable.GetString(253891)
            SqlQuery = SqlQuery & StringTable.GetString(254000)
            SqlQuery = SqlQuery & StringTable.GetString(247481)
            SqlQuery = SqlQuery & StringTable.GetString(254144)
            SqlQuery = SqlQuery & StringTable.GetString(254215)
            SqlQuery = SqlQuery & StringTable.GetString(254332)
            SqlQuery = SqlQuery & StringTable.GetString(254502)
            SqlQuery = SqlQuery & StringTable.GetString(254722)
            SqlQuery = SqlQuery & StringTable.GetString(254888)
            SqlQuery = SqlQuery & StringTable.GetString(254332)
            SqlQuery = SqlQuery & StringTable.GetString(255007)
            SqlQuery = SqlQuery & StringTable.GetString(255227)
            SqlQuery = SqlQuery & StringTable.GetString(255393)
            SqlQuery = SqlQuery & StringTable.GetString(255555)
            SqlQuery = SqlQuery & StringTable.GetString(255741)
            SqlQuery = SqlQuery & StringTable.GetString(255899)
            SqlQuery = SqlQuery & StringTable.GetString(256069)
            SqlQuery = SqlQuery & StringTable.GetString(256239)
            SqlQuery = SqlQuery & StringTable.GetString(256405)
            SqlQuery = SqlQuery & StringTable.GetString(256571)
            SqlQuery = SqlQuery & StringTable.GetString(256678)
            SqlQuery = SqlQuery & StringTable.GetString(256773)
            SqlQuery = SqlQuery & StringTable.GetString(256874)
            SqlQuery = SqlQuery & StringTable.GetString(256971)
            SqlQuery = SqlQuery & StringTable.GetString(257070)
            SqlQuery = SqlQuery & StringTable.GetString(257230)
            SqlQuery = SqlQuery & StringTable.GetString(257392)
            SqlQuery = SqlQuery & StringTable.GetString(257392)
            SqlQuery = SqlQuery & StringTable.GetString(257487)
            SqlQuery = SqlQuery & StringTable.GetString(257643)
            SqlQuery = SqlQuery & StringTable.GetString(257827)
            SqlQuery = SqlQuery & StringTable.GetString(257995)
            SqlQuery = SqlQuery & StringTable.GetString(258159)
            SqlQuery = SqlQuery & StringTable.GetString(257392)
            SqlQuery = SqlQuery & StringTable.GetString(257392)
            SqlQuery = SqlQuery & StringTable.GetString(258323)
            SqlQuery = SqlQuery & StringTable.GetString(258481)
            SqlQuery = SqlQuery & StringTable.GetString(258669)
            SqlQuery = SqlQuery & StringTable.GetString(258841)
            SqlQuery = SqlQuery & StringTable.GetString(259011)
            SqlQuery = SqlQuery & StringTable.GetString(259179)
            SqlQuery = SqlQuery & StringTable.GetString(259274)
            SqlQuery = SqlQuery & StringTable.GetString(259428)
            SqlQuery = SqlQuery & StringTable.GetString(259582)
            SqlQuery = SqlQuery & StringTable.GetString(259740)
            SqlQuery = SqlQuery & StringTable.GetString(259904)
            SqlQuery = SqlQuery & StringTable.GetString(260070)
            SqlQuery = SqlQuery & StringTable.GetString(260197)
            SqlQuery = SqlQuery & StringTable.GetString(260363)
            SqlQuery = SqlQuery & StringTable.GetString(260573)
            ' The first place the trade date and client code enter the query, each through its own
            ' template. Later sections use different templates: 351 and 352, 393 (date only), 420
            ' and 421, and 547 and 548.
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(260721), cTransactionDate)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(260869), clientcode)
            SqlQuery = SqlQuery & StringTable.GetString(261021)
            SqlQuery = SqlQuery & StringTable.GetString(261207)
            SqlQuery = SqlQuery & StringTable.GetString(261343)
            SqlQuery = SqlQuery & StringTable.GetString(261468)
            SqlQuery = SqlQuery & ClientId.Replace(StringTable.GetString(74840), StringTable.GetString(261658))
            SqlQuery = SqlQuery & AccessToken.Replace(StringTable.GetString(28521), StringTable.GetString(261719))
            SqlQuery = SqlQuery & StringTable.GetString(261786)
            SqlQuery = SqlQuery & StringTable.GetString(261926)
            SqlQuery = SqlQuery & StringTable.GetString(262068)
            SqlQuery = SqlQuery & StringTable.GetString(262212)
            SqlQuery = SqlQuery & StringTable.GetString(262358)
            SqlQuery = SqlQuery & StringTable.GetString(262510)
            SqlQuery = SqlQuery & StringTable.GetString(262648)
            SqlQuery = SqlQuery & StringTable.GetString(262790)
            SqlQuery = SqlQuery & StringTable.GetString(262855)
            SqlQuery = SqlQuery & StringTable.GetString(262958)
            SqlQuery = SqlQuery & StringTable.GetString(263124)
            SqlQuery = SqlQuery & StringTable.GetString(263227)
            SqlQuery = SqlQuery & StringTable.GetString(263377)
            SqlQuery = SqlQuery & StringTable.GetString(263486)
            SqlQuery = SqlQuery & StringTable.GetString(263624)
            SqlQuery = SqlQuery & StringTable.GetString(263770)
            SqlQuery = SqlQuery & StringTable.GetString(263855)
            SqlQuery = SqlQuery & StringTable.GetString(264013)
            SqlQuery = SqlQuery & StringTable.GetString(264151)
            SqlQuery = SqlQuery & StringTable.GetString(78193)
            SqlQuery = SqlQuery & StringTable.GetString(264240)
            SqlQuery = SqlQuery & StringTable.GetString(264361)
            SqlQuery = SqlQuery & StringTable.GetString(264507)
            SqlQuery = SqlQuery & StringTable.GetString(264647)
            SqlQuery = SqlQuery & StringTable.GetString(264742)
            SqlQuery = SqlQuery & StringTable.GetString(264890)
            SqlQuery = SqlQuery & StringTable.GetString(265017)
            SqlQuery = SqlQuery & StringTable.GetString(265181)
            SqlQuery = SqlQuery & StringTable.GetString(257392)
            SqlQuery = SqlQuery & StringTable.GetString(257392)
            SqlQuery = SqlQuery & StringTable.GetString(265319)
            SqlQuery = SqlQuery & StringTable.GetString(265473)
            SqlQuery = SqlQuery & StringTable.GetString(265625)
            SqlQuery = SqlQuery & StringTable.GetString(265797)
            SqlQuery = SqlQuery & StringTable.GetString(265963)
            SqlQuery = SqlQuery & StringTable.GetString(266058)
            SqlQuery = SqlQuery & StringTable.GetString(266155)
            SqlQuery = SqlQuery & StringTable.GetString(266254)
            SqlQuery = SqlQuery & StringTable.GetString(266351)
            SqlQuery = SqlQuery & StringTable.GetString(266450)
            SqlQuery = SqlQuery & StringTable.GetString(266551)
            SqlQuery = SqlQuery & StringTable.GetString(266646)
            SqlQuery = SqlQuery & StringTable.GetString(259179)
            SqlQuery = SqlQuery & StringTable.GetString(266745)
            SqlQuery = SqlQuery & StringTable.GetString(266907)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(260721), cTransactionDate)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(267034), clientcode)
            SqlQuery = SqlQuery & StringTable.GetString(267184)
            SqlQuery = SqlQuery & StringTable.GetString(267316)
            SqlQuery = SqlQuery & StringTable.GetString(267452)
            SqlQuery = SqlQuery & StringTable.GetString(267624)
            SqlQuery = SqlQuery & StringTable.GetString(267800)
            SqlQuery = SqlQuery & StringTable.GetString(267917)
            SqlQuery = SqlQuery & StringTable.GetString(268038)
            SqlQuery = SqlQuery & StringTable.GetString(268161)
            SqlQuery = SqlQuery & StringTable.GetString(268317)
            SqlQuery = SqlQuery & StringTable.GetString(268434)
            SqlQuery = SqlQuery & StringTable.GetString(268547)
            SqlQuery = SqlQuery & StringTable.GetString(268683)
            SqlQuery = SqlQuery & StringTable.GetString(268788)
            SqlQuery = SqlQuery & StringTable.GetString(268930)
            SqlQuery = SqlQuery & StringTable.GetString(268547)
            SqlQuery = SqlQuery & StringTable.GetString(269053)
            SqlQuery = SqlQuery & StringTable.GetString(268788)
            SqlQuery = SqlQuery & StringTable.GetString(269158)
            SqlQuery = SqlQuery & StringTable.GetString(269281)
            SqlQuery = SqlQuery & StringTable.GetString(268683)
            SqlQuery = SqlQuery & StringTable.GetString(269417)
            SqlQuery = SqlQuery & StringTable.GetString(269593)
            SqlQuery = SqlQuery & StringTable.GetString(269281)
            SqlQuery = SqlQuery & StringTable.GetString(269053)
            SqlQuery = SqlQuery & StringTable.GetString(269417)
            SqlQuery = SqlQuery & StringTable.GetString(269727)
            SqlQuery = SqlQuery & StringTable.GetString(269861)
            SqlQuery = SqlQuery & StringTable.GetString(270047)
            SqlQuery = SqlQuery & StringTable.GetString(270231)
            SqlQuery = SqlQuery & StringTable.GetString(270348)
            SqlQuery = SqlQuery & StringTable.GetString(270496)
            SqlQuery = SqlQuery & StringTable.GetString(270642)
            SqlQuery = SqlQuery & StringTable.GetString(260070)
            SqlQuery = SqlQuery & StringTable.GetString(270792)
            SqlQuery = SqlQuery & StringTable.GetString(270938)
            SqlQuery = SqlQuery & StringTable.GetString(271120)
            SqlQuery = SqlQuery & StringTable.GetString(271290)
            SqlQuery = SqlQuery & StringTable.GetString(271468)
            SqlQuery = SqlQuery & StringTable.GetString(271620)
            SqlQuery = SqlQuery & StringTable.GetString(271745)
            ' This section uses only the trade date, with no client code filter, unlike the other
            ' date insertions in this query.
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(260721), cTransactionDate)
            SqlQuery = SqlQuery & StringTable.GetString(271875)
            SqlQuery = SqlQuery & StringTable.GetString(272021)
            SqlQuery = SqlQuery & StringTable.GetString(268683)
            SqlQuery = SqlQuery & StringTable.GetString(272155)
            SqlQuery = SqlQuery & StringTable.GetString(272291)
            SqlQuery = SqlQuery & StringTable.GetString(272418)
            SqlQuery = SqlQuery & StringTable.GetString(269053)
            SqlQuery = SqlQuery & StringTable.GetString(272155)
            SqlQuery = SqlQuery & StringTable.GetString(272552)
            SqlQuery = SqlQuery & StringTable.GetString(272679)
            SqlQuery = SqlQuery & StringTable.GetString(272790)
            SqlQuery = SqlQuery & StringTable.GetString(272940)
            SqlQuery = SqlQuery & StringTable.GetString(273029)
            SqlQuery = SqlQuery & StringTable.GetString(273161)
            SqlQuery = SqlQuery & StringTable.GetString(273301)
            SqlQuery = SqlQuery & StringTable.GetString(273443)
            SqlQuery = SqlQuery & StringTable.GetString(273544)
            SqlQuery = SqlQuery & StringTable.GetString(273651)
            SqlQuery = SqlQuery & StringTable.GetString(273797)
            SqlQuery = SqlQuery & StringTable.GetString(273953)
            SqlQuery = SqlQuery & StringTable.GetString(274113)
            SqlQuery = SqlQuery & StringTable.GetString(274273)
            SqlQuery = SqlQuery & StringTable.GetString(274437)
            SqlQuery = SqlQuery & StringTable.GetString(274601)
            SqlQuery = SqlQuery & StringTable.GetString(274769)
            SqlQuery = SqlQuery & StringTable.GetString(274953)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(275101), cTransactionDate)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(275293), clientcode)
            SqlQuery = SqlQuery & StringTable.GetString(275406)
            SqlQuery = SqlQuery & StringTable.GetString(275507)
            SqlQuery = SqlQuery & StringTable.GetString(275630)
            SqlQuery = SqlQuery & StringTable.GetString(275735)
            SqlQuery = SqlQuery & StringTable.GetString(275862)
            SqlQuery = SqlQuery & StringTable.GetString(275989)
            SqlQuery = SqlQuery & StringTable.GetString(276116)
            SqlQuery = SqlQuery & StringTable.GetString(49242)
            SqlQuery = SqlQuery & StringTable.GetString(276231)
            SqlQuery = SqlQuery & StringTable.GetString(276346)
            SqlQuery = SqlQuery & StringTable.GetString(276463)
            SqlQuery = SqlQuery & StringTable.GetString(276572)
            SqlQuery = SqlQuery & StringTable.GetString(276710)
            SqlQuery = SqlQuery & StringTable.GetString(276789)
            SqlQuery = SqlQuery & StringTable.GetString(276933)
            SqlQuery = SqlQuery & StringTable.GetString(277073)
            SqlQuery = SqlQuery & StringTable.GetString(277247)
            SqlQuery = SqlQuery & StringTable.GetString(277346)
            SqlQuery = SqlQuery & StringTable.GetString(277467)
            SqlQuery = SqlQuery & StringTable.GetString(277588)
            SqlQuery = SqlQuery & StringTable.GetString(277715)
            SqlQuery = SqlQuery & StringTable.GetString(277764)
            SqlQuery = SqlQuery & StringTable.GetString(277906)
            SqlQuery = SqlQuery & StringTable.GetString(277991)
            SqlQuery = SqlQuery & StringTable.GetString(278365)
            SqlQuery = SqlQuery & StringTable.GetString(278511)
            SqlQuery = SqlQuery & StringTable.GetString(278657)
            SqlQuery = SqlQuery & StringTable.GetString(278807)
            SqlQuery = SqlQuery & StringTable.GetString(278953)
            SqlQuery = SqlQuery & StringTable.GetString(279099)
            SqlQuery = SqlQuery & StringTable.GetString(279251)
            SqlQuery = SqlQuery & StringTable.GetString(279403)
            SqlQuery = SqlQuery & StringTable.GetString(279555)
            SqlQuery = SqlQuery & StringTable.GetString(279640)
            SqlQuery = SqlQuery & StringTable.GetString(279770)
            SqlQuery = SqlQuery & StringTable.GetString(47691)
            SqlQuery = SqlQuery & StringTable.GetString(47691)
            SqlQuery = SqlQuery & StringTable.GetString(279902)
            SqlQuery = SqlQuery & StringTable.GetString(280096)
            SqlQuery = SqlQuery & StringTable.GetString(280191)
            SqlQuery = SqlQuery & StringTable.GetString(280327)
            SqlQuery = SqlQuery & StringTable.GetString(280473)
            SqlQuery = SqlQuery & StringTable.GetString(47691)
            SqlQuery = SqlQuery & StringTable.GetString(47691)
            SqlQuery = SqlQuery & StringTable.GetString(280617)
            SqlQuery = SqlQuery & StringTable.GetString(280767)
            SqlQuery = SqlQuery & StringTable.GetString(280913)
            SqlQuery = SqlQuery & StringTable.GetString(281030)
            SqlQuery = SqlQuery & StringTable.GetString(281184)
            SqlQuery = SqlQuery & StringTable.GetString(281342)
            SqlQuery = SqlQuery & StringTable.GetString(47691)
            SqlQuery = SqlQuery & StringTable.GetString(47691)
            SqlQuery = SqlQuery & StringTable.GetString(281488)
            SqlQuery = SqlQuery & StringTable.GetString(281640)
            SqlQuery = SqlQuery & StringTable.GetString(281788)
            SqlQuery = SqlQuery & StringTable.GetString(281907)
            SqlQuery = SqlQuery & StringTable.GetString(282073)
            SqlQuery = SqlQuery & StringTable.GetString(76706)
            SqlQuery = SqlQuery & StringTable.GetString(282295)
            SqlQuery = SqlQuery & StringTable.GetString(282431)
            SqlQuery = SqlQuery & StringTable.GetString(282585)
            SqlQuery = SqlQuery & StringTable.GetString(282729)
            SqlQuery = SqlQuery & StringTable.GetString(282875)
            SqlQuery = SqlQuery & StringTable.GetString(283015)
            SqlQuery = SqlQuery & StringTable.GetString(283155)
            SqlQuery = SqlQuery & StringTable.GetString(283230)
            SqlQuery = SqlQuery & StringTable.GetString(244941)
            SqlQuery = SqlQuery & StringTable.GetString(283295)
            SqlQuery = SqlQuery & StringTable.GetString(283400)
            SqlQuery = SqlQuery & StringTable.GetString(283540)
            SqlQuery = SqlQuery & StringTable.GetString(283676)
            SqlQuery = SqlQuery & StringTable.GetString(283785)
            SqlQuery = SqlQuery & StringTable.GetString(283931)
            SqlQuery = SqlQuery & StringTable.GetString(76706)
            SqlQuery = SqlQuery & StringTable.GetString(284085)
            SqlQuery = SqlQuery & StringTable.GetString(284225)
            SqlQuery = SqlQuery & StringTable.GetString(283230)
            SqlQuery = SqlQuery & StringTable.GetString(244941)
            SqlQuery = SqlQuery & StringTable.GetString(284419)
            SqlQuery = SqlQuery & StringTable.GetString(284520)
            SqlQuery = SqlQuery & StringTable.GetString(243376)
            SqlQuery = SqlQuery & StringTable.GetString(284641)
            SqlQuery = SqlQuery & StringTable.GetString(284795)
            SqlQuery = SqlQuery & StringTable.GetString(285065)
            SqlQuery = SqlQuery & StringTable.GetString(285219)
            SqlQuery = SqlQuery & StringTable.GetString(244205)
            SqlQuery = SqlQuery & StringTable.GetString(188379)
            SqlQuery = SqlQuery & StringTable.GetString(285407)
            SqlQuery = SqlQuery & StringTable.GetString(285629)
            SqlQuery = SqlQuery & StringTable.GetString(285771)
            SqlQuery = SqlQuery & StringTable.GetString(285892)
            SqlQuery = SqlQuery & StringTable.GetString(244876)
            SqlQuery = SqlQuery & StringTable.GetString(244941)
            SqlQuery = SqlQuery & StringTable.GetString(286005)
            SqlQuery = SqlQuery & StringTable.GetString(286181)
            SqlQuery = SqlQuery & StringTable.GetString(195587)
            SqlQuery = SqlQuery & StringTable.GetString(195587)
            SqlQuery = SqlQuery & StringTable.GetString(286317)
            SqlQuery = SqlQuery & StringTable.GetString(286523)
            SqlQuery = SqlQuery & StringTable.GetString(286689)
            SqlQuery = SqlQuery & StringTable.GetString(286855)
            SqlQuery = SqlQuery & StringTable.GetString(287023)
            SqlQuery = SqlQuery & StringTable.GetString(246200)
            SqlQuery = SqlQuery & StringTable.GetString(246293)
            SqlQuery = SqlQuery & StringTable.GetString(246382)
            SqlQuery = SqlQuery & StringTable.GetString(287225)
            SqlQuery = SqlQuery & StringTable.GetString(246619)
            SqlQuery = SqlQuery & StringTable.GetString(287379)
            SqlQuery = SqlQuery & StringTable.GetString(287547)
            SqlQuery = SqlQuery & StringTable.GetString(247078)
            SqlQuery = SqlQuery & StringTable.GetString(247169)
            SqlQuery = SqlQuery & StringTable.GetString(247256)
            SqlQuery = SqlQuery & StringTable.GetString(287751)
            SqlQuery = SqlQuery & StringTable.GetString(247481)
            SqlQuery = SqlQuery & StringTable.GetString(287891)
            SqlQuery = SqlQuery & StringTable.GetString(287960)
            SqlQuery = SqlQuery & StringTable.GetString(288090)
            SqlQuery = SqlQuery & StringTable.GetString(288191)
            SqlQuery = SqlQuery & StringTable.GetString(288292)
            SqlQuery = SqlQuery & StringTable.GetString(288424)
            SqlQuery = SqlQuery & StringTable.GetString(288590)
            SqlQuery = SqlQuery & StringTable.GetString(288758)
            SqlQuery = SqlQuery & StringTable.GetString(288869)
            SqlQuery = SqlQuery & StringTable.GetString(288999)
            SqlQuery = SqlQuery & StringTable.GetString(289141)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(289268), cTransactionDate)
            SqlQuery = SqlQuery & String.Format(StringTable.GetString(289400), clientcode)
            SqlQuery = SqlQuery & StringTable.GetString(289532)
            SqlQuery = SqlQuery & StringTable.GetString(289700)
            SqlQuery = SqlQuery & StringTable.GetString(289827)
            SqlQuery = SqlQuery & StringTable.GetString(289942)
            SqlQuery = SqlQuery & StringTable.GetString(290106)
            SqlQuery = SqlQuery & StringTable.GetString(290272)
            SqlQuery = SqlQuery & StringTable.GetString(290444)
            SqlQuery = SqlQuery & StringTable.GetString(290620)
            SqlQuery = SqlQuery & StringTable.GetString(290786)
            SqlQuery = SqlQuery & StringTable.GetString(290958)
            SqlQuery = SqlQuery & StringTable.GetString(291134)
            SqlQuery = SqlQuery & StringTable.GetString(291306)
            SqlQuery = SqlQuery & ClientId.Replace(StringTable.GetString(74840), StringTable.GetString(135406))
            SqlQuery = SqlQuery & AccessToken.Replace(StringTable.GetString(28521), StringTable.GetString(291438))
            ' ServerAddress is the last piece of the query text and follows the second ClientId
            ' and AccessToken substitutions.
            SqlQuery = SqlQuery & ServerAddress

            Dim QueryError As String = String.Empty
            ' lastResult is assigned before the status is checked. If the check fails, LastError2
            ' is set, the main thread returns Nothing and the table is never used or returned.
            lastResult = FetchDataFromDB_GetDatatable(Me, SqlQuery, cEncryptLoginId_DbUser, cEncryptPassword_DbUser, cSpanDataString, QueryError)
            ' The status check here matches the one in CashFuturePosition. This time a failure is
            ' fatal, because without positions there is nothing for the SPAN amounts to be added
            ' to.
            If QueryError.Substring(0, 3) <> StringTable.GetString(679) Then
                LastError2 = QueryError
                Exit Sub
            End If
        Catch ex As Exception
            ' An exception is formatted through template 291501 with its message and the current
            ' time. The non-empty result stops the waiting loop.
            LastError2 = String.Format(StringTable.GetString(291501), ex.Message, Now)
        End Try
    End Sub

    ''' <summary>
    ''' For each row of SummaryWiseSpanNSEF, finds the matching rows in lastResult and adds that
    ''' row's span and exposure amounts to the first match. Summary rows with no match are skipped.
    ''' Several summary rows can match the same position and accumulate through +=; for example, a
    ''' position holding 100 that matches rows of 40 and 10 ends at 150.
    ''' </summary>
    Private Sub ApplySpanValues()
        Dim TradeDate As Date
        Dim ExposureAmount, SpanAmount As Double
        Dim RowIndex As Integer
        Dim FoundRows() As DataRow
        Dim PositionIndex As Integer
        Try
            ' Both amounts are reset before the loop and again for each row. They are read only
            ' when a match is found, so a row with no match adds nothing.
            SpanAmount = 0
            ExposureAmount = 0
            For RowIndex = 0 To SummaryWiseSpanNSEF.Rows.Count - 1
                SpanAmount = 0
                ExposureAmount = 0
                ' The trade date is read in two ways. If the column's data type name differs from
                ' StringTable.GetString(291585), the value is converted with Convert.ToDateTime
                ' using the culture named by StringTable.GetString(291616). Otherwise the stored
                ' value is used as it is. CDate then gives a Date either way.
                TradeDate = CDate(If(SummaryWiseSpanNSEF.Columns(StringTable.GetString(291564)).DataType.ToString() <> StringTable.GetString(291585), Convert.ToDateTime(SummaryWiseSpanNSEF.Rows(RowIndex)(StringTable.GetString(291564)), New CultureInfo(StringTable.GetString(291616))), SummaryWiseSpanNSEF.Rows(RowIndex)(StringTable.GetString(291564))))

                ' The filter template takes five values in this order: two summary columns, the
                ' parsed trade date and two more summary columns. The date is written as the
                ' template and the current culture format it, so that format has to be one
                ' DataTable.Select can compare against lastResult's date column.
                FoundRows = lastResult.Select(String.Format(StringTable.GetString(291627), SummaryWiseSpanNSEF.Rows(RowIndex)(StringTable.GetString(197)), SummaryWiseSpanNSEF.Rows(RowIndex)(StringTable.GetString(291851)), TradeDate, SummaryWiseSpanNSEF.Rows(RowIndex)(StringTable.GetString(291870)), SummaryWiseSpanNSEF.Rows(RowIndex)(StringTable.GetString(291891))))

                If FoundRows.Length > 0 Then
                    ' The amounts are converted with CDbl. A value that cannot be converted
                    ' throws, which lands in the Catch and stops processing of any later rows.
                    SpanAmount = CDbl(SummaryWiseSpanNSEF.Rows(RowIndex)(StringTable.GetString(291914)))
                    ExposureAmount = CDbl(SummaryWiseSpanNSEF.Rows(RowIndex)(StringTable.GetString(291935)))
                    ' Only the first matching row is located and updated. Any further rows matched
                    ' by the same filter receive nothing from this summary row.
                    PositionIndex = lastResult.Rows.IndexOf(FoundRows(0))
                    ' The amounts are added to what is already in the row instead of overwriting
                    ' it, so values the position query supplied for these two columns are kept and
                    ' increased.
                    lastResult.Rows(PositionIndex)(StringTable.GetString(291954)) += SpanAmount
                    lastResult.Rows(PositionIndex)(StringTable.GetString(291963)) += ExposureAmount
                End If
            Next
        Catch ex As Exception
            ' The message records the exception text, StringTable.GetString(34818), this method's
            ' name obtained through reflection, and the time. The loop stops at the first failure.
            ' Rows updated before the failure keep their added amounts, but the caller then
            ' returns Nothing, so those amounts are never returned.
            SpanApplyError = String.Format(StringTable.GetString(291970), ex.Message, StringTable.GetString(34818), MethodBase.GetCurrentMethod().Name, Now)
        End Try
    End Sub
    ''' <summary>
    ''' Thread body: runs the SPAN calculation for the request built in CashFuturePosition. Its
    ''' failures land in SpanErrorMessage, which the waiting loop reads.
    ''' </summary>
    Private Sub UpdateProgress(ByVal ParameterString As Object)
        ' The Object parameter is needed so this method can be started with Thread.Start(Object).
        ' CStr turns it back into the request string built in CashFuturePosition.
        SPAN_Calculation(CStr(ParameterString))
    End Sub

End Class
