Imports System.Globalization
Imports System.Threading
Imports Support

Partial Public Class AgeingReport
    Inherits SpanCalculate

    ''' <summary>
    ''' The login details are copied into fields because each worker thread gets only one string
    ''' argument, and the back-office queries in CalculationForClientWiseSpan and
    ''' CalculationForSummaryWiseSpan pass mLoginId, mPassword and mDataString to the query helper.
    ''' </summary>
    Dim mLoginId As String
    Dim mPassword As String
    Dim mDataString As String
    Dim mTransactionDate As Date
    ''' <summary>
    ''' Optional client filter. When it trims to empty, each query builder below skips its client
    ''' condition. Otherwise the code is embedded as a quoted literal with its single quotes
    ''' doubled.
    ''' </summary>
    Dim mClientCode As String = String.Empty


    ''' <summary>
    ''' Outcome text for the caller. When a table is returned, it is set to the success marker,
    ''' which is the same string the workers compare the start of their ErrorText against. When
    ''' Nothing is returned, it holds the error text.
    ''' </summary>
    Public AgeingReportErrorMessage As String = String.Empty
    Public AgeingReportSquqreOffErrorMessage As String = String.Empty


    ''' <summary>
    ''' Collects the exchange summary tables chosen by the codes in ClientId; LoadAgeingReport fills
    ''' it by Merge and leaves it for the caller to read.
    ''' </summary>
    Public AgeingReportZoom As DataTable = New DataTable
    ''' <summary>
    ''' The table LoadAgeingReport returns. The client-wise worker replaces it with its query
    ''' result; LoadAgeingReport then adds two computed columns and updates it in place.
    ''' </summary>
    Dim lastResult As DataTable = New DataTable

    Dim mSpanCalculateBackUpDir As String

    ''' <summary>
    ''' Filled by CalculationForSummaryWiseSpan on its own thread and read only after the wait loop
    ''' in LoadAgeingReport ends.
    ''' </summary>
    Dim SummaryWiseSpanRecord As DataTable = New DataTable
    ''' <summary>
    ''' Rebuilt empty on each LoadAgeingReport call and filled by merging the exchange client-wise
    ''' tables; its span and exposure values are written into lastResult.
    ''' </summary>
    Dim ClientWiseSpanRecord As DataTable = New DataTable

    ''' <summary>
    ''' Error slots for the two query workers. Any non-blank value ends the wait loop in
    ''' LoadAgeingReport early and makes it return Nothing.
    ''' </summary>
    Dim SpanErrorMessageBackOffice As String = String.Empty
    Dim SpanErrorMessageBSE As String = String.Empty

    ''' <summary>
    ''' The span client code from the caller, appended as the last data field of the request string
    ''' handed to the SPAN thread.
    ''' </summary>
    Dim mClientCodeString As String = String.Empty

    ''' <summary>
    ''' Imports the records, runs up to three calculations on separate threads, waits for them, then
    ''' merges exchange span tables and folds the summary and client-wise span figures into the
    ''' back-office result. It returns Nothing, with the reason in AgeingReportErrorMessage, when
    ''' the import fails, a worker reports an error or an exception is raised. On success it returns
    ''' lastResult and sets AgeingReportErrorMessage to the success marker. Concurrent calls on one
    ''' instance would share all of these fields.
    ''' </summary>
    Public Function LoadAgeingReport(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String _
                                   , ByVal CalledFrom As String, ByVal BranchCode As String, ByVal IgnoreFO As Boolean, ByVal InclFOMTMInND As Boolean _
                                   , ByVal IncludeTodaysCr As Boolean, ByVal IgnoreHairCut As Boolean, ByVal ClientStatus As String _
                                   , ByVal ComputerName As String, ByVal ClientCode As String, ByVal SpanClientCode As String, ByVal IncludeSpanOnNetDebit As Boolean) As DataTable

        Dim ElapsedTime As TimeSpan
        Dim TaskIndex As Integer
        Dim FlagThreadCount As Long
        ' The start time in ticks. FlagThreadCount is reused below, first to hold the elapsed tick
        ' count and then as a new start point.
        Dim TimerCheck As Date = Now
        FlagThreadCount = TimerCheck.Ticks
        Dim Kount As Integer = 100

        mLoginId = LoginId
        mPassword = Password
        ' Only one element of DataString, split on a fixed character, is kept in mDataString; the
        ' whole DataString still goes to TryImportRecords.
        mDataString = CStr(DataString.Split(ChrW(IntConstants.c2beea8683b7506330609188e68d03f42(112))).GetValue(IntConstants.c2beea8683b7506330609188e68d03f42(116)))
        mSpanCalculateBackUpDir = LocalOutPutDirectory
        mTransactionDate = TransactionDate
        mClientCode = ClientCode
        mClientCodeString = SpanClientCode

        Try
            ' The import must succeed before any thread starts. On failure, the error text comes
            ' from a helper given this instance, and no thread is created.
            If TryImportRecords(mLoginId, mPassword, DataString, mSpanCalculateBackUpDir, CalledFrom, BranchCode, ComputerName) = False Then

                AgeingReportErrorMessage = QuartzAnchor.c018402cc86b74228e2d0d7e787af5a2e(Me)

                Return Nothing

            End If

            Dim ClientWisePart As String
            ' ClientId, available after the import, goes through three fixed replacements and is
            ' then split into the codes that the merge loop compares one by one once the threads
            ' have finished.
            ClientWisePart = ClientId.Replace(StringTable.c3c41aec23cbec8c911f71ffa3a241027(1), "").Replace(StringTable.c3c41aec23cbec8c911f71ffa3a241027(48), "").Replace(StringTable.c3c41aec23cbec8c911f71ffa3a241027(55), StringTable.c3c41aec23cbec8c911f71ffa3a241027(62))

            ' Empty tokens left by adjacent split characters trim to empty and match none of the
            ' codes in the merge loop.
            Dim SplittedString1() As String = ClientWisePart.Split(ChrW(IntConstants.c2beea8683b7506330609188e68d03f42(132)))

            ' Reset here so client-wise rows from an earlier call on this instance do not carry
            ' into this report.
            ClientWiseSpanRecord = New DataTable

            ClientWisePart = ""
            If ClientWisePart.Length > 1 Then
                ClientWisePart = ClientWisePart.Substring(0, ClientWisePart.Length - 1)
            End If

            Dim ClientDateString As String
            ' Builds the request string for the SPAN thread: credentials, the selected DataString
            ' element, the transaction date and the span client code joined by one separator,
            ' ending with one of two suffixes chosen by IgnoreFO.
            If IgnoreFO = True Then
                ClientDateString = mLoginId & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & mPassword & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & mDataString & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & mTransactionDate & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & mClientCodeString & StringTable.c3c41aec23cbec8c911f71ffa3a241027(68)
            Else
                ClientDateString = mLoginId & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & mPassword & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & mDataString & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & mTransactionDate & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & mClientCodeString & StringTable.c3c41aec23cbec8c911f71ffa3a241027(111)
            End If

            ' An upper bound of 2 gives three slots: the SPAN calculation, the client-wise query
            ' and the summary query, in that order.
            Dim ThreadNew(2) As Thread
            ' The SPAN thread is always created but started only when IgnoreFO equals the
            ' configured constant. An unstarted thread still sits in slot 0, and the wait loop
            ' still tests it.
            ThreadNew(0) = New Thread(AddressOf FoClientExposureCalculator)
            If IgnoreFO = CBool(IntConstants.c2beea8683b7506330609188e68d03f42(244)) Then
                ThreadNew(0).Start(ClientDateString)
            End If

            ' Joins the date, IgnoreFO, ClientStatus, IncludeTodaysCr and IgnoreHairCut in this
            ' order, because CalculationForClientWiseSpan splits the string and picks each field
            ' by index. Booleans concatenate as True or False text, which CBool parses back there.
            ' Reordering these fields requires the same change in that method.
            Dim ClientStatusString As String = mTransactionDate.ToString(StringTable.c3c41aec23cbec8c911f71ffa3a241027(152)) & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & IgnoreFO & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & ClientStatus & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & IncludeTodaysCr & StringTable.c3c41aec23cbec8c911f71ffa3a241027(65) & IgnoreHairCut

            ThreadNew(1) = New Thread(AddressOf CalculationForClientWiseSpan)
            ThreadNew(1).Start(ClientStatusString)

            ' The summary worker receives only the formatted transaction date.
            Dim DateString As String = mTransactionDate.ToString(StringTable.c3c41aec23cbec8c911f71ffa3a241027(152))

            ThreadNew(2) = New Thread(AddressOf CalculationForSummaryWiseSpan)
            ThreadNew(2).Start(DateString)

            ' VB gives And a higher precedence than OrElse. The loop therefore ends when all three
            ' threads pass their state tests together, or as soon as any of the three error
            ' fields, including the inherited SpanErrorMessage, turns non-blank. Because it polls
            ' once a second, the method can continue up to a second after the last worker
            ' finishes.
            Do Until (CInt(ThreadNew(0).ThreadState) = IntConstants.c2beea8683b7506330609188e68d03f42(312) Or CInt(ThreadNew(0).ThreadState) = IntConstants.c2beea8683b7506330609188e68d03f42(320)) _
                And (CInt(ThreadNew(1).ThreadState) = IntConstants.c2beea8683b7506330609188e68d03f42(328) Or CInt(ThreadNew(1).ThreadState) = IntConstants.c2beea8683b7506330609188e68d03f42(336)) _
                And (CInt(ThreadNew(2).ThreadState) = IntConstants.c2beea8683b7506330609188e68d03f42(344) Or CInt(ThreadNew(2).ThreadState) = IntConstants.c2beea8683b7506330609188e68d03f42(352)) _
                OrElse Trim(SpanErrorMessage) <> "" OrElse Trim(SpanErrorMessageBackOffice) <> "" OrElse Trim(SpanErrorMessageBSE) <> ""
                Thread.Sleep(1000)
            Loop
            ' Joins the three error fields, each followed by the same fixed suffix. A non-blank
            ' result after trimming is treated as a worker failure.
            AgeingReportErrorMessage = ""
            AgeingReportErrorMessage = AgeingReportErrorMessage & SpanErrorMessage & StringTable.c3c41aec23cbec8c911f71ffa3a241027(173)
            AgeingReportErrorMessage = AgeingReportErrorMessage & SpanErrorMessageBackOffice & StringTable.c3c41aec23cbec8c911f71ffa3a241027(173)
            AgeingReportErrorMessage = AgeingReportErrorMessage & SpanErrorMessageBSE & StringTable.c3c41aec23cbec8c911f71ffa3a241027(173)

            If Trim(AgeingReportErrorMessage) <> "" Then
                ' Every slot is aborted and cleared on both paths; this branch differs only in
                ' returning Nothing instead of going on to the merge.
                For TaskIndex = 0 To ThreadNew.Length - 1
                    ThreadNew(TaskIndex).Abort()
                    ThreadNew(TaskIndex) = Nothing
                Next
                Return Nothing
            End If
            For TaskIndex = 0 To ThreadNew.Length - 1
                ThreadNew(TaskIndex).Abort()
                ThreadNew(TaskIndex) = Nothing
            Next

            ' Works out the time since the start ticks and formats it as hours, minutes and
            ' seconds with a fixed format, followed by the raw milliseconds. For example, a
            ' difference of 12,345,678 ticks is 1.2345678 seconds, giving Hours 0, Minutes 0,
            ' Seconds 1 and Milliseconds 234.
            TimerCheck = Now
            FlagThreadCount = TimerCheck.Ticks - FlagThreadCount
            ElapsedTime = New TimeSpan(FlagThreadCount)
            Dim ElapsedText As String = String.Empty
            ElapsedText = ""
            ElapsedText = ElapsedText & ElapsedTime.Hours.ToString(StringTable.c3c41aec23cbec8c911f71ffa3a241027(176))
            ElapsedText = ElapsedText & StringTable.c3c41aec23cbec8c911f71ffa3a241027(181)
            ElapsedText = ElapsedText & ElapsedTime.Minutes.ToString(StringTable.c3c41aec23cbec8c911f71ffa3a241027(176))
            ElapsedText = ElapsedText & StringTable.c3c41aec23cbec8c911f71ffa3a241027(181)
            ElapsedText = ElapsedText & ElapsedTime.Seconds.ToString(StringTable.c3c41aec23cbec8c911f71ffa3a241027(176))
            ElapsedText = ElapsedText & StringTable.c3c41aec23cbec8c911f71ffa3a241027(181)
            ElapsedText = ElapsedText & ElapsedTime.Milliseconds
            TimerCheck = Now
            FlagThreadCount = TimerCheck.Ticks

            ' lastResult is keyed on a single column. Assigning a primary key over duplicate
            ' values raises an exception, which the Catch below turns into the error message.
            ClientWiseSpanRecord.PrimaryKey = New DataColumn() {ClientWiseSpanRecord.Columns(StringTable.c3c41aec23cbec8c911f71ffa3a241027(184))}
            lastResult.PrimaryKey = New DataColumn() {lastResult.Columns(StringTable.c3c41aec23cbec8c911f71ffa3a241027(197))}

            Dim i As Integer

            ' Each trimmed code is compared with seven fixed codes. Two of them add only a summary
            ' table to AgeingReportZoom; the other five add a client-wise table to
            ' ClientWiseSpanRecord as well as a summary table. Unknown codes are skipped, and a
            ' repeated code merges its tables again. MissingSchemaAction.Ignore drops columns the
            ' target lacks, and preserveChanges False lets incoming values overwrite rows matched
            ' by key.
            For i = 0 To SplittedString1.Length - 1
                Dim ApexClientCode As String = Trim(SplittedString1(i))
                If ApexClientCode = StringTable.c3c41aec23cbec8c911f71ffa3a241027(218) Then
                    AgeingReportZoom.Merge(SummaryWiseSpanNSE, False, MissingSchemaAction.Ignore)
                ElseIf ApexClientCode = StringTable.c3c41aec23cbec8c911f71ffa3a241027(225) Then
                    AgeingReportZoom.Merge(SummaryWiseSpanBSE, False, MissingSchemaAction.Ignore)
                ElseIf ApexClientCode = StringTable.c3c41aec23cbec8c911f71ffa3a241027(232) Then
                    ClientWiseSpanRecord.Merge(ClientWiseSpanNSEC, False, MissingSchemaAction.Ignore)
                    AgeingReportZoom.Merge(SummaryWiseSpanNSEC, False, MissingSchemaAction.Ignore)
                ElseIf ApexClientCode = StringTable.c3c41aec23cbec8c911f71ffa3a241027(241) Then
                    ClientWiseSpanRecord.Merge(ClientWiseSpanNSEF, False, MissingSchemaAction.Ignore)
                    AgeingReportZoom.Merge(SummaryWiseSpanNSEF, False, MissingSchemaAction.Ignore)
                ElseIf ApexClientCode = StringTable.c3c41aec23cbec8c911f71ffa3a241027(250) Then
                    ClientWiseSpanRecord.Merge(ClientWiseSpanCALTATRA, False, MissingSchemaAction.Ignore)
                    AgeingReportZoom.Merge(SummaryWiseSpanCALTATRA, False, MissingSchemaAction.Ignore)
                ElseIf ApexClientCode = StringTable.c3c41aec23cbec8c911f71ffa3a241027(257) Then
                    ClientWiseSpanRecord.Merge(ClientWiseSpanNCDX, False, MissingSchemaAction.Ignore)
                    AgeingReportZoom.Merge(SummaryWiseSpanNCDX, False, MissingSchemaAction.Ignore)
                ElseIf ApexClientCode = StringTable.c3c41aec23cbec8c911f71ffa3a241027(266) Then
                    ClientWiseSpanRecord.Merge(ClientWiseSpanMCXC, False, MissingSchemaAction.Ignore)
                    AgeingReportZoom.Merge(SummaryWiseSpanMCXC, False, MissingSchemaAction.Ignore)
                End If

            Next

            ' Adds two columns to the returned table, a Short and a Decimal, each with a constant
            ' default.
            Dim FlagColumn As DataColumn = lastResult.Columns.Add(StringTable.c3c41aec23cbec8c911f71ffa3a241027(275), GetType(Short))
            Dim AmountColumn As DataColumn = lastResult.Columns.Add(StringTable.c3c41aec23cbec8c911f71ffa3a241027(294), GetType(Decimal))
            lastResult.Columns(StringTable.c3c41aec23cbec8c911f71ffa3a241027(294)).DefaultValue = IntConstants.c2beea8683b7506330609188e68d03f42(516)
            lastResult.Columns(StringTable.c3c41aec23cbec8c911f71ffa3a241027(275)).DefaultValue = IntConstants.c2beea8683b7506330609188e68d03f42(520)

            ' The Decimal column's expression depends on two flags, giving four cases: both true,
            ' InclFOMTMInND only, IncludeSpanOnNetDebit only, or neither. As an expression column,
            ' its value is recalculated from the row when the columns the expression reads change,
            ' including the updates made in the two loops below.
            If InclFOMTMInND = True Then
                If IncludeSpanOnNetDebit = True Then
                    lastResult.Columns(StringTable.c3c41aec23cbec8c911f71ffa3a241027(294)).Expression = StringTable.c3c41aec23cbec8c911f71ffa3a241027(311)
                Else
                    lastResult.Columns(StringTable.c3c41aec23cbec8c911f71ffa3a241027(294)).Expression = StringTable.c3c41aec23cbec8c911f71ffa3a241027(366)
                End If
            Else
                If IncludeSpanOnNetDebit = True Then
                    lastResult.Columns(StringTable.c3c41aec23cbec8c911f71ffa3a241027(294)).Expression = StringTable.c3c41aec23cbec8c911f71ffa3a241027(395)
                Else
                    lastResult.Columns(StringTable.c3c41aec23cbec8c911f71ffa3a241027(294)).Expression = StringTable.c3c41aec23cbec8c911f71ffa3a241027(480)
                End If
            End If

            ' The keys are assigned again after the merges and column changes, so both tables are
            ' keyed before the update loops look up rows.
            ClientWiseSpanRecord.PrimaryKey = New DataColumn() {ClientWiseSpanRecord.Columns(StringTable.c3c41aec23cbec8c911f71ffa3a241027(184))}
            lastResult.PrimaryKey = New DataColumn() {lastResult.Columns(StringTable.c3c41aec23cbec8c911f71ffa3a241027(197))}

            Dim SummaryIndex As Integer
            Dim SummaryRows() As DataRow
            Dim SummaryRowIndex As Integer
            ' Each summary row's identifying value is placed between fixed strings to form a
            ' Select filter. The first lastResult row that matches gets the summary amount copied
            ' into one column and added to another. If that other column holds nothing numeric, it
            ' is set to a fixed constant instead. lastResult rows with no matching summary row
            ' keep their values.
            For SummaryIndex = 0 To SummaryWiseSpanRecord.Rows.Count - 1
                SummaryRows = lastResult.Select(CStr(StringTable.c3c41aec23cbec8c911f71ffa3a241027(543) & SummaryWiseSpanRecord.Rows(SummaryIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(570)) & StringTable.c3c41aec23cbec8c911f71ffa3a241027(593)))
                If SummaryRows.Length > 0 Then
                    SummaryRowIndex = IntConstants.c2beea8683b7506330609188e68d03f42(556)
                    ' Select returns rows, not positions, so IndexOf finds the row's index in
                    ' lastResult for the indexed updates that follow.
                    SummaryRowIndex = lastResult.Rows.IndexOf(SummaryRows(0))
                    lastResult.Rows(SummaryRowIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(596)) = SummaryWiseSpanRecord.Rows(SummaryIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(617))
                    If IsNumeric(lastResult.Rows(SummaryRowIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(366))) = True Then
                        lastResult.Rows(SummaryRowIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(366)) = lastResult.Rows(SummaryRowIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(366)) + SummaryWiseSpanRecord.Rows(SummaryIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(617))
                    Else
                        lastResult.Rows(SummaryRowIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(366)) = IntConstants.c2beea8683b7506330609188e68d03f42(568)
                    End If
                End If
            Next

            Dim ClientIndex As Integer
            Dim ClientRows() As DataRow
            Dim ClientRowIndex As Integer
            Dim SpanValue As Double
            Dim ExposureValue As Double
            Dim Counter As Integer
            ' For each merged client-wise row, the first matching lastResult row gets a combined
            ' figure: exposure alone, or span plus exposure when span exceeds a fixed threshold.
            ' For example, span 1,500 and exposure 300 write 1,800 when 1,500 is above the
            ' threshold, and 300 otherwise.
            For ClientIndex = 0 To ClientWiseSpanRecord.Rows.Count - 1
                ClientRows = lastResult.Select(CStr(StringTable.c3c41aec23cbec8c911f71ffa3a241027(543) & ClientWiseSpanRecord.Rows(ClientIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(184)) & StringTable.c3c41aec23cbec8c911f71ffa3a241027(593)))
                If ClientRows.Length > 0 Then
                    ClientRowIndex = IntConstants.c2beea8683b7506330609188e68d03f42(588)
                    ClientRowIndex = lastResult.Rows.IndexOf(ClientRows(0))
                    SpanValue = IntConstants.cff07279652652d0d29133059fd56ee48(596)
                    ExposureValue = IntConstants.cff07279652652d0d29133059fd56ee48(604)
                    Counter = IntConstants.c2beea8683b7506330609188e68d03f42(612)
                    ' IsNumeric keeps DBNull or text cells away from CDbl, which would throw on
                    ' them; such cells fall back to fixed constants.
                    If IsNumeric(ClientWiseSpanRecord.Rows(ClientIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(642))) = True Then
                        SpanValue = CDbl(ClientWiseSpanRecord.Rows(ClientIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(642)))
                    Else
                        SpanValue = IntConstants.cff07279652652d0d29133059fd56ee48(620)
                    End If
                    If IsNumeric(ClientWiseSpanRecord.Rows(ClientIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(651))) = True Then
                        ExposureValue = CDbl(ClientWiseSpanRecord.Rows(ClientIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(651)))
                    Else
                        ExposureValue = IntConstants.cff07279652652d0d29133059fd56ee48(632)
                    End If
                    ' This threshold test decides whether span counts at all; exposure is always
                    ' included.
                    If SpanValue > IntConstants.cff07279652652d0d29133059fd56ee48(640) Then
                        lastResult.Rows(ClientRowIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(658)) = SpanValue + ExposureValue
                    Else
                        lastResult.Rows(ClientRowIndex)(StringTable.c3c41aec23cbec8c911f71ffa3a241027(658)) = ExposureValue
                    End If
                End If
            Next

            ' The same marker the workers use to recognise a successful query tells the caller
            ' that lastResult is complete.
            AgeingReportErrorMessage = StringTable.c3c41aec23cbec8c911f71ffa3a241027(679)
            Return lastResult


        Catch ex As Exception
            ' Any exception, such as a bad Select filter or a duplicate primary key, ends here
            ' with a fixed prefix followed by the full exception text.
            AgeingReportErrorMessage = StringTable.c3c41aec23cbec8c911f71ffa3a241027(684) & ex.ToString()
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Thread body that fills lastResult from the back office. It reads settings, builds one large
    ''' query from fixed fragments chosen by the request flags and the settings, and runs it.
    ''' Failures are stored in SpanErrorMessageBackOffice, which ends the wait loop in
    ''' LoadAgeingReport.
    ''' </summary>
    Private Sub CalculationForClientWiseSpan(ByVal ThreadData As String)
        Dim ExtraFilter As Boolean
        Dim IgnoreFO As Boolean
        Dim IncludeTodaysCr As Boolean
        Dim MarginFlag As Boolean
        Dim IgnoreHairCut As Boolean
        Dim ClientStatus As String
        Dim ErrorText As String
        Dim ServerFilter As String
        Dim Sql As String
        Dim TradeDate As Date
        Dim SettingsTable As DataTable

        ' Splits the string built in LoadAgeingReport again for each field and takes one element
        ' each time. CBool accepts the True or False text that Boolean concatenation produced.
        IgnoreFO = CBool(ThreadData.Split(ChrW(IntConstants.c2beea8683b7506330609188e68d03f42(660)))(IntConstants.c2beea8683b7506330609188e68d03f42(664)))
        ClientStatus = ThreadData.Split(ChrW(IntConstants.c2beea8683b7506330609188e68d03f42(676)))(IntConstants.c2beea8683b7506330609188e68d03f42(680))
        IgnoreHairCut = CBool(ThreadData.Split(ChrW(IntConstants.c2beea8683b7506330609188e68d03f42(692)))(IntConstants.c2beea8683b7506330609188e68d03f42(696)))
        IncludeTodaysCr = CBool(ThreadData.Split(ChrW(IntConstants.c2beea8683b7506330609188e68d03f42(708)))(IntConstants.c2beea8683b7506330609188e68d03f42(712)))
        ServerFilter = String.Empty
        ' ParseExact uses the same format entry that formatted the date in LoadAgeingReport, with
        ' a fixed culture, so the date comes back from its text form. Text that does not match the
        ' format throws.
        TradeDate = Date.ParseExact(ThreadData.Split(ChrW(IntConstants.c2beea8683b7506330609188e68d03f42(724)))(IntConstants.c2beea8683b7506330609188e68d03f42(728)), StringTable.c3c41aec23cbec8c911f71ffa3a241027(152), New CultureInfo(StringTable.c3c41aec23cbec8c911f71ffa3a241027(689)))
        ErrorText = String.Empty

        Try
            Sql = ""
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(700)
            ' The helper runs the query with the stored credentials and reports its status through
            ' ErrorText. The start of ErrorText must equal the success marker, or the thread
            ' records the text and stops. An ErrorText shorter than the compared length makes
            ' Substring throw, and the Catch records that.
            SettingsTable = SharedHolder41.c018402cc86b74228e2d0d7e787af5a2e(Me, Sql, mLoginId, mPassword, mDataString, ErrorText)
            If ErrorText.Substring(IntConstants.c2beea8683b7506330609188e68d03f42(732), IntConstants.c2beea8683b7506330609188e68d03f42(736)) <> StringTable.c3c41aec23cbec8c911f71ffa3a241027(679) Then
                SpanErrorMessageBackOffice = ErrorText
                Exit Sub
            End If

            ' Defaults for two switches. Each is replaced from the settings table only when the
            ' table has rows and the relevant column equals a fixed value. MarginFlag picks one of
            ' two fragments in the derivatives block; ExtraFilter adds fragments at several points
            ' of the query.
            MarginFlag = IntConstants.c2beea8683b7506330609188e68d03f42(752) <> 0
            ExtraFilter = IntConstants.c2beea8683b7506330609188e68d03f42(792) <> 0
            If SettingsTable.Rows.Count > 0 Then
                If SettingsTable.Rows(IntConstants.c2beea8683b7506330609188e68d03f42(760))(StringTable.c3c41aec23cbec8c911f71ffa3a241027(854)) = IntConstants.c2beea8683b7506330609188e68d03f42(764) Then
                    MarginFlag = IntConstants.c2beea8683b7506330609188e68d03f42(772) <> 0
                End If
                If SettingsTable.Rows(IntConstants.c2beea8683b7506330609188e68d03f42(776))(StringTable.c3c41aec23cbec8c911f71ffa3a241027(891)) = IntConstants.c2beea8683b7506330609188e68d03f42(780) Then
                    ExtraFilter = IntConstants.c2beea8683b7506330609188e68d03f42(788) <> 0
                End If
            End If

            ' The inherited server address, after one fixed replacement, becomes an optional
            ' filter appended near the end of the query.
            ServerFilter = ServerAddress.Replace(StringTable.c3c41aec23cbec8c911f71ffa3a241027(942), StringTable.c3c41aec23cbec8c911f71ffa3a241027(967))

            ' The query is built from fixed fragments in a set order. Several fragments appear
            ' more than once across branches, so each append must stay in place relative to its
            ' neighbours.
            Sql = ""
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(1004)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(1366)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(1534)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(1704)
            ' IgnoreFO, compared with a fixed constant, picks one of two fragment sequences here;
            ' the same kind of test picks blocks at two later points.
            If IgnoreFO = CBool(IntConstants.c2beea8683b7506330609188e68d03f42(796)) Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(1872)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2010)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2073)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2200)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2376)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(1872)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2010)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2073)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2628)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2751)
            Else
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2989)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2010)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(3127)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(3265)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2376)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2989)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2010)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(3127)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(3451)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(3591)
            End If
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(3823)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(3985)
            If IgnoreFO = CBool(IntConstants.c2beea8683b7506330609188e68d03f42(800)) Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4066)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2010)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4208)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4386)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4066)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2010)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4604)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4717)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4871)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4066)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2010)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(5049)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(5225)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(5403)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(5581)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(5805)
            Else
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4066)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2010)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(5886)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(5999)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4066)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2010)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4604)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4717)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4871)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(4066)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(2010)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(6153)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(6268)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(6444)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(6561)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(5805)
            End If
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(6783)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(6939)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(7064)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(7189)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(7306)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(7431)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(7556)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(7673)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(7798)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(7923)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(8040)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(8165)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(8290)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(8407)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(8532)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(8657)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(8774)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(8899)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(9024)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(9141)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(9301)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(9461)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(9621)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(9781)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(9941)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(10099)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(10208)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(10325)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(10426)
            ' IIf places one of two fixed numbers into the query according to IncludeTodaysCr.
            ' Both branches are constants, so evaluating both has no side effect.
            Sql = CStr(Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(10539) & IIf(IncludeTodaysCr = CBool(IntConstants.c2beea8683b7506330609188e68d03f42(804)), IntConstants.c2beea8683b7506330609188e68d03f42(808), IntConstants.c2beea8683b7506330609188e68d03f42(812)) & StringTable.c3c41aec23cbec8c911f71ffa3a241027(10600))
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(10637)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(10769)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(10890)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(11108)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(11217)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(11322)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(11427)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(11554)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(11679)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(11736)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(11829)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(11918)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(12009)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(12066)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(12131)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(12258)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(12327)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(12396)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(12507)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(12713)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(12885)
            ' The ExtraFilter fragment is appended at several points of this query, and the
            ' summary query appends the same fragment when its setting column matches.
            If ExtraFilter Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13045)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13124)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13294)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13436)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13582)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13736)
            ' The trade date is written into the query as text in the same format used for the
            ' thread string, between fixed delimiters.
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13841) & TradeDate.ToString(StringTable.c3c41aec23cbec8c911f71ffa3a241027(152)) & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13904)
            ' SessionId is embedded as a literal; doubling its single quotes keeps a quote inside
            ' it from ending the literal.
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13937) & SessionId.Replace("'", "''") & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14042)
            ' Adds the client condition only when a client code was given; an empty code covers
            ' all clients.
            If Trim(mClientCode) <> "" Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14049) & mClientCode.Replace("'", "''") & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14152)
            If ExtraFilter Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14157)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14321)
            End If
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14465)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(11829)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14564)
            ' This block is added only when IgnoreFO matches the constant. MarginFlag picks one of
            ' two fragments inside it, and the block repeats the session, date, client and
            ' ExtraFilter conditions of the main part.
            If IgnoreFO = CBool(IntConstants.c2beea8683b7506330609188e68d03f42(828)) Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14724)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14755)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14844)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14929)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15113)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15212)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15303)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15392)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15505)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15630)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15725)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15869)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15972)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(16126)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(16284)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(16422)
                If MarginFlag Then
                    Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(16539)
                Else
                    Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(16797)
                End If
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(16983)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15725)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15869)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15972)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(16126)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(17129)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(17371)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(17549)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15869)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(15972)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(16126)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(17701)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(18005)
                If ExtraFilter Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13045)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(18157)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(18323)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(18461)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(18645)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(18770)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(18916)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(19066)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(19212) & SessionId.Replace("'", "''") & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14042)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(19313)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13841) & TradeDate.ToString(StringTable.c3c41aec23cbec8c911f71ffa3a241027(152)) & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13904)
                If Trim(mClientCode) <> "" Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(19414) & mClientCode.Replace("'", "''") & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14152)
                If ExtraFilter Then
                    Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(19513)
                    Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(19673)
                End If
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(19813)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(19908)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(19999)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(20189)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(20260)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(20357)
            End If
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(20515)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(20695)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(20911)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(21171)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(21431)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(21687)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(21947)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(22207)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(22463)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(22723)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(22983)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(23239)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(23499)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(23759)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(24015)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(24275)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(24535)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(24791)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(25051)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(25311)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(25565)
            If ExtraFilter Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13045)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(25672) & TradeDate.ToString(StringTable.c3c41aec23cbec8c911f71ffa3a241027(152)) & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13904)
            If ExtraFilter Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(25804)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(25976)
            End If
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(26128)
            If ExtraFilter Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13045)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(26418)
            ' Appended only when the processed server address is non-empty, and concatenated as it
            ' stands.
            If ServerFilter <> "" Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(26588) & ServerFilter
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(26619)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(26781)
            ' Here IgnoreFO is tested directly as a Boolean rather than against the constant used
            ' in the earlier branches.
            If IgnoreFO Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(26945)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(27121)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(27289)
            ' ClientStatus adds a condition only when it equals one of two fixed values; any other
            ' value, including empty, leaves clients unfiltered by status.
            If ClientStatus = StringTable.c3c41aec23cbec8c911f71ffa3a241027(27455) Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(27468)
            ElseIf ClientStatus = StringTable.c3c41aec23cbec8c911f71ffa3a241027(27575) Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(27590)
            End If
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(27697)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(27853)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(28013)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(28189)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(28371)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13841) & TradeDate.ToString(StringTable.c3c41aec23cbec8c911f71ffa3a241027(152)) & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13904)
            ' The access token is added only when it is non-empty, after one fixed substring is
            ' replaced.
            If AccessToken <> "" Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(28484) & AccessToken.Replace(StringTable.c3c41aec23cbec8c911f71ffa3a241027(28521), StringTable.c3c41aec23cbec8c911f71ffa3a241027(28544))
            If Trim(mClientCode) <> "" Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(28601) & mClientCode.Replace("'", "''") & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14152)
            If ExtraFilter Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(28694)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(28848)
            End If
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(28982)
            ' A helper is asked for two values keyed by SessionId. If either differs from its
            ' constant, one fixed fragment closes the query; otherwise another does.
            If SharedHolder119.c018402cc86b74228e2d0d7e787af5a2e(SessionId, StringTable.c3c41aec23cbec8c911f71ffa3a241027(29087)) <> IntConstants.c2beea8683b7506330609188e68d03f42(896) Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(173)
            ElseIf SharedHolder119.c018402cc86b74228e2d0d7e787af5a2e(SessionId, StringTable.c3c41aec23cbec8c911f71ffa3a241027(29100)) <> IntConstants.c2beea8683b7506330609188e68d03f42(904) Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(173)
            Else
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(29113)
            End If
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(29214)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(29454)

            lastResult = New DataTable
            ' The result replaces lastResult. LoadAgeingReport reads this table only after the
            ' wait loop ends.
            lastResult = SharedHolder41.c018402cc86b74228e2d0d7e787af5a2e(Me, Sql, mLoginId, mPassword, mDataString, ErrorText)
            If ErrorText.Substring(IntConstants.c2beea8683b7506330609188e68d03f42(912), IntConstants.c2beea8683b7506330609188e68d03f42(916)) <> StringTable.c3c41aec23cbec8c911f71ffa3a241027(679) Then
                SpanErrorMessageBackOffice = ErrorText
                Exit Sub
            End If

        Catch ex As Exception
            ' Replaces any earlier message with a fixed prefix followed by the exception text.
            SpanErrorMessageBackOffice = StringTable.c3c41aec23cbec8c911f71ffa3a241027(684) & ex.ToString()
        End Try
    End Sub

    ''' <summary>
    ''' Thread body that fills SummaryWiseSpanRecord. It reads settings, then builds and runs a
    ''' query filtered by date and access token, plus an optional client code and an optional extra
    ''' filter. Failures go to SpanErrorMessageBSE.
    ''' </summary>
    Private Sub CalculationForSummaryWiseSpan(ByVal DateData As String)
        Dim ErrorText As String
        Dim Sql As String
        Dim SettingsTable As DataTable = New DataTable
        ErrorText = String.Empty

        Try
            Sql = ""
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(29692)
            SettingsTable = SharedHolder41.c018402cc86b74228e2d0d7e787af5a2e(Me, Sql, mLoginId, mPassword, mDataString, ErrorText)
            If ErrorText.Substring(IntConstants.c2beea8683b7506330609188e68d03f42(932), IntConstants.c2beea8683b7506330609188e68d03f42(936)) <> StringTable.c3c41aec23cbec8c911f71ffa3a241027(679) Then
                SpanErrorMessageBSE = ErrorText
                Exit Sub
            End If

            Sql = ""
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(29807)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(29878)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(29987)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(30098)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(30205)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(30308)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(30417)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(30581)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(30729)
            ' Reads one settings row without checking the row count; with no rows, the index
            ' throws and the Catch records the error. The column tested is the one that sets
            ' ExtraFilter in CalculationForClientWiseSpan, and the fragment appended is the same
            ' one.
            If SettingsTable.Rows(IntConstants.c2beea8683b7506330609188e68d03f42(952))(StringTable.c3c41aec23cbec8c911f71ffa3a241027(891)) = IntConstants.c2beea8683b7506330609188e68d03f42(956) Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13045)
            End If
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(30832)
            ' Takes the date as one element of DateData split on a fixed character;
            ' LoadAgeingReport passes only the formatted date.
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(30951) & DateData.Split(ChrW(IntConstants.c2beea8683b7506330609188e68d03f42(972)))(IntConstants.c2beea8683b7506330609188e68d03f42(976)) & StringTable.c3c41aec23cbec8c911f71ffa3a241027(13904)
            ' Unlike the client-wise query, this appends the access token even when it is empty,
            ' and uses a different replacement text.
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(28484) & AccessToken.Replace(StringTable.c3c41aec23cbec8c911f71ffa3a241027(28521), StringTable.c3c41aec23cbec8c911f71ffa3a241027(31030))
            If Trim(mClientCode) <> "" Then Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(31077) & mClientCode.Replace("'", "''") & StringTable.c3c41aec23cbec8c911f71ffa3a241027(14152)
            If SettingsTable.Rows(IntConstants.c2beea8683b7506330609188e68d03f42(992))(StringTable.c3c41aec23cbec8c911f71ffa3a241027(891)) = IntConstants.c2beea8683b7506330609188e68d03f42(996) Then
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(31160)
                Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(31304)
            End If
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(31427)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(31633)
            Sql = Sql & StringTable.c3c41aec23cbec8c911f71ffa3a241027(31847)
            ' Stored in the field that the summary loop in LoadAgeingReport reads after the wait
            ' loop ends.
            SummaryWiseSpanRecord = SharedHolder41.c018402cc86b74228e2d0d7e787af5a2e(Me, Sql, mLoginId, mPassword, mDataString, ErrorText)
            If ErrorText.Substring(IntConstants.c2beea8683b7506330609188e68d03f42(1004), IntConstants.c2beea8683b7506330609188e68d03f42(1008)) <> StringTable.c3c41aec23cbec8c911f71ffa3a241027(679) Then
                SpanErrorMessageBSE = ErrorText
                Exit Sub
            End If

        Catch ex As Exception
            ' Appends to any message already present instead of replacing it, unlike the
            ' client-wise worker.
            SpanErrorMessageBSE = SpanErrorMessageBSE & StringTable.c3c41aec23cbec8c911f71ffa3a241027(31920) & ex.ToString()
        End Try
    End Sub

    ''' <summary>
    ''' Thread body: runs the SPAN calculation for the client request built in LoadAgeingReport.
    ''' Its failures land in SpanErrorMessage.
    ''' </summary>
    Private Sub FoClientExposureCalculator(ByVal ParameterString As Object)
        ' The thread delivers its argument as Object, so it is converted back to the request
        ' string built in LoadAgeingReport.
        SPAN_Calculation(CStr(ParameterString))
    End Sub

End Class
