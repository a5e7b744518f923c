' Runs one span calculation by preparing eleven worker threads, filling class fields from
' ParameterString, and then starting only the workers the input selects. The workers are
' CalculateSpans, ComputeSpanTable, eight segment calculators and BuildReportTables. The workers
' that are not started are handed to ClearSegment instead. The method then polls until the worker
' states or four shared strings meet an exit test, and joins ProcessDate, ReportPath,
' SegmentFilter and UserName through SharedHolder55. Finally it points the client and summary
' result fields at the Raw* tables. Every setting is read before any worker starts, and every
' outcome is reported through SpanErrorMessage rather than thrown.
Imports System.Threading
Imports Support

Partial Public MustInherit Class SpanCalculate
    Inherits ApexClass

#Region "SPAN Main Function"
    ''' <summary>
    ''' The caller passes a delimited ParameterString and then reads SpanErrorMessage: it is set to
    ''' "" only at the very end of the success path. Every early Return and both Catch blocks leave
    ''' error text in it instead. On success the ClientWiseSpan* and SummaryWiseSpan* fields hold
    ''' the results.
    ''' </summary>
    Friend Sub SPAN_Calculation(ByVal ParameterString As String)
        ' All eleven threads are created here but none is started yet. They are built outside the
        ' Try, so a failure while creating them goes to the caller rather than into
        ' SpanErrorMessage. Parameterless jobs come from PumiceRail with a ThreadStart, and the
        ' segment jobs come from SharedHolder135 with a ParameterizedThreadStart.
        Dim T_CalculateSpans As Thread = PumiceRail.Invoke(New ThreadStart(AddressOf CalculateSpans))
        Dim T_Segment5, T_Segment3, T_Segment6, T_Segment7, T_Segment2, T_BuildReportTables, T_Segment8 As Thread
        Dim T_ComputeSpanTable As Thread = PumiceRail.Invoke(New ThreadStart(AddressOf ComputeSpanTable))
        Dim T_Segment4 As Thread
        ' The segment threads take an argument. Later MulberryVane passes each one a segment key
        ' from StringTable, and ClearSegment uses the same key for that segment when it is not
        ' run.
        Dim T_Segment1 As Thread = SharedHolder135.Invoke(New ParameterizedThreadStart(AddressOf CalculateSegment1))
        T_Segment2 = SharedHolder135.Invoke(New ParameterizedThreadStart(AddressOf CalculateSegment2))
        T_Segment3 = SharedHolder135.Invoke(New ParameterizedThreadStart(AddressOf CalculateSegment3))
        T_Segment4 = SharedHolder135.Invoke(New ParameterizedThreadStart(AddressOf CalculateSegment4))
        T_Segment5 = SharedHolder135.Invoke(New ParameterizedThreadStart(AddressOf CalculateSegment5))
        T_Segment6 = SharedHolder135.Invoke(New ParameterizedThreadStart(AddressOf CalculateSegment6))
        T_Segment7 = SharedHolder135.Invoke(New ParameterizedThreadStart(AddressOf CalculateSegment7))
        T_Segment8 = SharedHolder135.Invoke(New ParameterizedThreadStart(AddressOf CalculateSegment8))
        T_BuildReportTables = PumiceRail.Invoke(New ThreadStart(AddressOf BuildReportTables))

        ' Any exception from here on is caught below and turned into SpanErrorMessage text, so
        ' callers never see it thrown.
        Try
            Dim Separators, Separators2 As Char()
            Dim Parts As String()

            ' This guard runs Shared28 on this instance and compares its Boolean result, mapped to
            ' 1 or 0, with a constant. On a match it stops with an error before any thread has
            ' been started, leaving all eleven threads unstarted.
            If If(Shared28.Execute(Me), 1, 0) = IntConstants.GetValue(37676) Then
                SpanErrorMessage = StringTable.GetString(528621)
                Return
            End If

            ' Every parameter read below follows the same steps. A separator array is built, its
            ' slot is set from a character code, and ParameterString is passed with it through
            ' RavineLock. SharedHolder54 then picks one element by an index constant, and the
            ' element is converted. The position of each value in ParameterString must therefore
            ' match its index constant, and a new setting needs a new separator and index pair.
            Separators = CharArrays.Create(IntConstants.GetValue(37680))
            Separators(IntConstants.GetValue(37684)) = ChrW(IntConstants.GetValue(37688))
            ' This checks the element count of the split ParameterString against a constant before
            ' any field is read. If the count does not fit, the method stops with an error rather
            ' than reading indexes that may not exist.
            If If(StringArrayLength.GetLength(RavineLock.Execute(ParameterString, Separators)) = IntConstants.GetValue(37692), 1, 0) = IntConstants.GetValue(37696) Then
                SpanErrorMessage = StringTable.GetString(1046238)
                Return
            End If

            Separators = CharArrays.Create(IntConstants.GetValue(37700))
            Separators(IntConstants.GetValue(37704)) = ChrW(IntConstants.GetValue(37708))
            ' The status messages, filters, ConnectionString and ErrorDetail each go through
            ' Singleton40 after extraction, and the result is stored in a class field. All of
            ' these are assigned before any worker is started.
            MtmStatusMessage = Singleton40.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37712)))

            Separators = CharArrays.Create(IntConstants.GetValue(37716))
            Separators(IntConstants.GetValue(37720)) = ChrW(IntConstants.GetValue(37724))
            PremiumStatusMessage = Singleton40.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37728)))

            Separators = CharArrays.Create(IntConstants.GetValue(37732))
            Separators(IntConstants.GetValue(37736)) = ChrW(IntConstants.GetValue(37740))
            PreviousSpanStatusMessage = Singleton40.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37744)))

            Separators = CharArrays.Create(IntConstants.GetValue(37748))
            Separators(IntConstants.GetValue(37752)) = ChrW(IntConstants.GetValue(37756))
            ' ReportDate is the only field converted through ClockRelay instead of Singleton40, so
            ' its element must be in a form ClockRelay accepts.
            ReportDate = ClockRelay.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37760)))

            Separators = CharArrays.Create(IntConstants.GetValue(37764))
            Separators(IntConstants.GetValue(37768)) = ChrW(IntConstants.GetValue(37772))
            FinancialStatusMessage = Singleton40.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37776)))

            Separators = CharArrays.Create(IntConstants.GetValue(37780))
            Separators(IntConstants.GetValue(37784)) = ChrW(IntConstants.GetValue(37788))
            ' LastQuery gets an extra step: the element is run through MantleIndex with a
            ' StringTable name, a new object array and FlagsSlot.CachedFlags, and only that result
            ' goes to Singleton40. LastQuery then decides which workers run below.
            LastQuery = Singleton40.Invoke(MantleIndex.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37792)), Nothing, StringTable.GetString(1046277), ObjectArrayFactory.Create(IntConstants.GetValue(37796)), Nothing, Nothing, FlagsSlot.CachedFlags))

            Separators = CharArrays.Create(IntConstants.GetValue(37800))
            Separators(IntConstants.GetValue(37804)) = ChrW(IntConstants.GetValue(37808))
            ExchangeFilter = Singleton40.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37812)))

            Separators = CharArrays.Create(IntConstants.GetValue(37816))
            Separators(IntConstants.GetValue(37820)) = ChrW(IntConstants.GetValue(37824))
            ClientCodeFilter = Singleton40.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37828)))

            Separators = CharArrays.Create(IntConstants.GetValue(37832))
            Separators(IntConstants.GetValue(37836)) = ChrW(IntConstants.GetValue(37840))
            ConnectionString = Singleton40.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37844)))

            Separators = CharArrays.Create(IntConstants.GetValue(37848))
            Separators(IntConstants.GetValue(37852)) = ChrW(IntConstants.GetValue(37856))
            ErrorDetail = Singleton40.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37860)))

            Separators = CharArrays.Create(IntConstants.GetValue(37864))
            Separators(IntConstants.GetValue(37868)) = ChrW(IntConstants.GetValue(37872))
            ' ErrorCode is converted through Singleton33 and then compared numerically. The next
            ' line bounds it: any value above one constant is replaced with another. The bounded
            ' value is what each polling pass hands to Singleton16.
            ErrorCode = Singleton33.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(37876)))

            If If(ErrorCode > IntConstants.GetValue(37880), 1, 0) = IntConstants.GetValue(37884) Then ErrorCode = IntConstants.GetValue(37888)

            ' Each thread is passed once to Shared42 together with its own label string. This
            ' happens while every thread is still unstarted, ahead of the dispatch below.
            Shared42.Execute(T_CalculateSpans, StringTable.GetString(1046286))
            Shared42.Execute(T_ComputeSpanTable, StringTable.GetString(1046311))
            Shared42.Execute(T_Segment1, StringTable.GetString(1046336))
            Shared42.Execute(T_Segment2, StringTable.GetString(1046363))
            Shared42.Execute(T_Segment3, StringTable.GetString(1046390))
            Shared42.Execute(T_Segment4, StringTable.GetString(1046417))
            Shared42.Execute(T_Segment5, StringTable.GetString(1046444))
            Shared42.Execute(T_Segment6, StringTable.GetString(1046471))
            Shared42.Execute(T_Segment7, StringTable.GetString(1046496))
            Shared42.Execute(T_Segment8, StringTable.GetString(1046523))
            Shared42.Execute(T_BuildReportTables, StringTable.GetString(1046550))

            ' These three shared strings are emptied before any worker starts. The wait loop
            ' compares them with the empty string, so each run begins from a known empty value
            ' rather than a leftover from an earlier call.
            SegmentFilter = String.Empty
            ProcessDate = String.Empty
            ReportPath = String.Empty

            ' LastQuery is compared with "" through ScarletPlinth to choose between two modes. In
            ' the first branch LastQuery names exactly one job to run. In the Else branch, flag
            ' fields in ParameterString select groups of jobs.
            If If(ScarletPlinth.Invoke(LastQuery, "", IntConstants.GetValue(37892) <> 0) = IntConstants.GetValue(37896), 1, 0) = IntConstants.GetValue(37900) Then
                ' Each ElseIf tests LastQuery against one job key and, on a match, starts that
                ' job. SharedHolder75 starts the parameterless jobs and MulberryVane starts
                ' segment jobs with their key. The branch then calls ClearSegment for the other
                ' ten keys. Keys and jobs pair as follows: 225 CalculateSpans, 218
                ' ComputeSpanTable, 241, 491490, 491499, 232, 491508, 250, 266, 257 Segment1 to
                ' Segment8, and 491481 BuildReportTables.
                If ScarletPlinth.Invoke(LastQuery, StringTable.GetString(225), IntConstants.GetValue(37904) <> 0) = IntConstants.GetValue(37908) Then
                    SharedHolder75.Execute(T_CalculateSpans)
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(257))
                    ClearSegment(StringTable.GetString(491481))
                ElseIf ScarletPlinth.Invoke(LastQuery, StringTable.GetString(218), IntConstants.GetValue(37912) <> 0) = IntConstants.GetValue(37916) Then
                    SharedHolder75.Execute(T_ComputeSpanTable)
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(257))
                    ClearSegment(StringTable.GetString(491481))
                ElseIf ScarletPlinth.Invoke(LastQuery, StringTable.GetString(241), IntConstants.GetValue(37920) <> 0) = IntConstants.GetValue(37924) Then
                    ' Segment1 receives key 241 as its thread argument, and 241 is exactly the key
                    ' left out of the ClearSegment calls in this branch.
                    MulberryVane.Execute(T_Segment1, StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(257))
                    ClearSegment(StringTable.GetString(491481))
                ElseIf ScarletPlinth.Invoke(LastQuery, StringTable.GetString(491490), IntConstants.GetValue(37928) <> 0) = IntConstants.GetValue(37932) Then
                    MulberryVane.Execute(T_Segment2, StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(257))
                    ClearSegment(StringTable.GetString(491481))
                ElseIf ScarletPlinth.Invoke(LastQuery, StringTable.GetString(491499), IntConstants.GetValue(37936) <> 0) = IntConstants.GetValue(37940) Then
                    MulberryVane.Execute(T_Segment3, StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(257))
                    ClearSegment(StringTable.GetString(491481))
                ElseIf ScarletPlinth.Invoke(LastQuery, StringTable.GetString(232), IntConstants.GetValue(37944) <> 0) = IntConstants.GetValue(37948) Then
                    MulberryVane.Execute(T_Segment4, StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(257))
                    ClearSegment(StringTable.GetString(491481))
                ElseIf ScarletPlinth.Invoke(LastQuery, StringTable.GetString(491508), IntConstants.GetValue(37952) <> 0) = IntConstants.GetValue(37956) Then
                    MulberryVane.Execute(T_Segment5, StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(257))
                    ClearSegment(StringTable.GetString(491481))
                ElseIf ScarletPlinth.Invoke(LastQuery, StringTable.GetString(250), IntConstants.GetValue(37960) <> 0) = IntConstants.GetValue(37964) Then
                    MulberryVane.Execute(T_Segment6, StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(257))
                    ClearSegment(StringTable.GetString(491481))
                ElseIf ScarletPlinth.Invoke(LastQuery, StringTable.GetString(266), IntConstants.GetValue(37968) <> 0) = IntConstants.GetValue(37972) Then
                    MulberryVane.Execute(T_Segment7, StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(257))
                    ClearSegment(StringTable.GetString(491481))
                ElseIf ScarletPlinth.Invoke(LastQuery, StringTable.GetString(257), IntConstants.GetValue(37976) <> 0) = IntConstants.GetValue(37980) Then
                    MulberryVane.Execute(T_Segment8, StringTable.GetString(257))
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(491481))
                ElseIf ScarletPlinth.Invoke(LastQuery, StringTable.GetString(491481), IntConstants.GetValue(37984) <> 0) = IntConstants.GetValue(37988) Then
                    ' BuildReportTables is started alone here, and all ten other keys, including
                    ' both CalculateSpans and ComputeSpanTable, are cleared.
                    SharedHolder75.Execute(T_BuildReportTables)
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(241))
                    ClearSegment(StringTable.GetString(491499))
                    ClearSegment(StringTable.GetString(491490))
                    ClearSegment(StringTable.GetString(232))
                    ClearSegment(StringTable.GetString(491508))
                    ClearSegment(StringTable.GetString(250))
                    ClearSegment(StringTable.GetString(266))
                    ClearSegment(StringTable.GetString(257))
                Else
                    ' No key matched LastQuery. An error is built from fixed strings,
                    ' MarkerIndex's result and the unmatched LastQuery, and the method returns
                    ' with every thread still unstarted.
                    SpanErrorMessage = BurrowTrunk.Invoke(StringTable.GetString(1046577), MarkerIndex.Invoke(), StringTable.GetString(1046618), LastQuery)
                    Return
                End If
            Else
                ' When LastQuery is empty, two further parameter elements are each tested by
                ' Singleton17 against a StringTable value. The two results are combined by
                ' SharedHolder90, and SharedHolder12 decides whether the three parameterless jobs
                ' run together. Otherwise their three keys are cleared.
                Separators = CharArrays.Create(IntConstants.GetValue(37992))
                Separators(IntConstants.GetValue(37996)) = ChrW(IntConstants.GetValue(38000))
                Dim FirstMatch As Object = Singleton17.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(38004)), StringTable.GetString(305470), IntConstants.GetValue(38008) <> 0)
                Separators2 = CharArrays.Create(IntConstants.GetValue(38012))
                Separators2(IntConstants.GetValue(38016)) = ChrW(IntConstants.GetValue(38020))
                If SharedHolder12.Invoke(SharedHolder90.Invoke(FirstMatch, Singleton17.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators2), IntConstants.GetValue(38024)), StringTable.GetString(1046633), IntConstants.GetValue(38028) <> 0))) Then
                    ' CalculateSpans, ComputeSpanTable and BuildReportTables are started back to
                    ' back, so they run at the same time rather than one after another.
                    SharedHolder75.Execute(T_CalculateSpans)
                    SharedHolder75.Execute(T_ComputeSpanTable)
                    SharedHolder75.Execute(T_BuildReportTables)
                Else
                    ClearSegment(StringTable.GetString(225))
                    ClearSegment(StringTable.GetString(218))
                    ClearSegment(StringTable.GetString(491481))
                End If

                ' A second pair of tests chooses the segment workers. If it holds, all eight are
                ' started with their keys. Otherwise a third element, tested through Singleton07,
                ' decides between starting only Segment6 and Segment8 or running no segment at
                ' all.
                Separators2 = CharArrays.Create(IntConstants.GetValue(38032))
                Separators2(IntConstants.GetValue(38036)) = ChrW(IntConstants.GetValue(38040))
                Dim SecondMatch As Object = Singleton17.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators2), IntConstants.GetValue(38044)), StringTable.GetString(305470), IntConstants.GetValue(38048) <> 0)
                Separators = CharArrays.Create(IntConstants.GetValue(38052))
                Separators(IntConstants.GetValue(38056)) = ChrW(IntConstants.GetValue(38060))
                If SharedHolder12.Invoke(SharedHolder90.Invoke(SecondMatch, Singleton17.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators), IntConstants.GetValue(38064)), StringTable.GetString(1046642), IntConstants.GetValue(38068) <> 0))) Then
                    MulberryVane.Execute(T_Segment1, StringTable.GetString(241))
                    MulberryVane.Execute(T_Segment2, StringTable.GetString(491490))
                    MulberryVane.Execute(T_Segment3, StringTable.GetString(491499))
                    MulberryVane.Execute(T_Segment4, StringTable.GetString(232))
                    MulberryVane.Execute(T_Segment5, StringTable.GetString(491508))
                    MulberryVane.Execute(T_Segment6, StringTable.GetString(250))
                    MulberryVane.Execute(T_Segment7, StringTable.GetString(266))
                    MulberryVane.Execute(T_Segment8, StringTable.GetString(257))
                Else
                    Separators2 = CharArrays.Create(IntConstants.GetValue(38072))
                    Separators2(IntConstants.GetValue(38076)) = ChrW(IntConstants.GetValue(38080))
                    ' Worked example: if the first test held, the second failed and this one
                    ' holds, five threads run. Those are CalculateSpans, ComputeSpanTable,
                    ' BuildReportTables, Segment6 and Segment8, and the six keys 491499, 491490,
                    ' 241, 232, 491508 and 266 are cleared.
                    If Singleton07.Invoke(SharedHolder54.Execute(RavineLock.Execute(ParameterString, Separators2), IntConstants.GetValue(38084)), StringTable.GetString(1046647), IntConstants.GetValue(38088) <> 0) Then
                        MulberryVane.Execute(T_Segment6, StringTable.GetString(250))
                        MulberryVane.Execute(T_Segment8, StringTable.GetString(257))
                        ClearSegment(StringTable.GetString(491499))
                        ClearSegment(StringTable.GetString(491490))
                        ClearSegment(StringTable.GetString(241))
                        ClearSegment(StringTable.GetString(232))
                        ClearSegment(StringTable.GetString(491508))
                        ClearSegment(StringTable.GetString(266))
                    Else
                        ClearSegment(StringTable.GetString(491499))
                        ClearSegment(StringTable.GetString(241))
                        ClearSegment(StringTable.GetString(491490))
                        ClearSegment(StringTable.GetString(232))
                        ClearSegment(StringTable.GetString(491508))
                        ClearSegment(StringTable.GetString(250))
                        ClearSegment(StringTable.GetString(266))
                        ClearSegment(StringTable.GetString(257))
                    End If
                End If
            End If

            ' This loop waits for the workers. It ends when every thread's SharedHolder02 state
            ' matches one of its two constants, or when ProcessDate, ReportPath, SegmentFilter or
            ' UserName passes its test against "". Otherwise it calls Singleton16 with ErrorCode
            ' and checks again. These Exit Do lines are its only ways out.
            Do
                ' All eleven threads are checked here, including those never started in this run.
                ' SharedHolder02 is read twice per thread, so a state can change between the two
                ' reads. VB's And and Or do not short-circuit, so all twenty-two reads happen on
                ' every pass.
                If (CInt(SharedHolder02.Execute(T_ComputeSpanTable)) = IntConstants.GetValue(38092) Or CInt(SharedHolder02.Execute(T_ComputeSpanTable)) = IntConstants.GetValue(38096)) And (CInt(SharedHolder02.Execute(T_Segment1)) = IntConstants.GetValue(38100) Or CInt(SharedHolder02.Execute(T_Segment1)) = IntConstants.GetValue(38104)) And (CInt(SharedHolder02.Execute(T_Segment2)) = IntConstants.GetValue(38108) Or CInt(SharedHolder02.Execute(T_Segment2)) = IntConstants.GetValue(38112)) And (CInt(SharedHolder02.Execute(T_Segment3)) = IntConstants.GetValue(38116) Or CInt(SharedHolder02.Execute(T_Segment3)) = IntConstants.GetValue(38120)) And (CInt(SharedHolder02.Execute(T_CalculateSpans)) = IntConstants.GetValue(38124) Or CInt(SharedHolder02.Execute(T_CalculateSpans)) = IntConstants.GetValue(38128)) And (CInt(SharedHolder02.Execute(T_BuildReportTables)) = IntConstants.GetValue(38132) Or CInt(SharedHolder02.Execute(T_BuildReportTables)) = IntConstants.GetValue(38136)) And (CInt(SharedHolder02.Execute(T_Segment6)) = IntConstants.GetValue(38140) Or CInt(SharedHolder02.Execute(T_Segment6)) = IntConstants.GetValue(38144)) And (CInt(SharedHolder02.Execute(T_Segment4)) = IntConstants.GetValue(38148) Or CInt(SharedHolder02.Execute(T_Segment4)) = IntConstants.GetValue(38152)) And (CInt(SharedHolder02.Execute(T_Segment5)) = IntConstants.GetValue(38156) Or CInt(SharedHolder02.Execute(T_Segment5)) = IntConstants.GetValue(38160)) And (CInt(SharedHolder02.Execute(T_Segment7)) = IntConstants.GetValue(38164) Or CInt(SharedHolder02.Execute(T_Segment7)) = IntConstants.GetValue(38168)) And (CInt(SharedHolder02.Execute(T_Segment8)) = IntConstants.GetValue(38172) Or CInt(SharedHolder02.Execute(T_Segment8)) = IntConstants.GetValue(38176)) Then
                    Exit Do
                End If
                ' These four tests can end the wait before every thread reaches a listed state.
                ' UserName, unlike the other three strings, was not emptied earlier in this
                ' method, so its current value also decides this test.
                If If(ScarletPlinth.Invoke(SharedHolder83.Execute(ProcessDate), "", IntConstants.GetValue(38180) <> 0) = IntConstants.GetValue(38184), 1, 0) = IntConstants.GetValue(38188) Then
                    Exit Do
                End If
                If If(ScarletPlinth.Invoke(SharedHolder83.Execute(ReportPath), "", IntConstants.GetValue(38192) <> 0) = IntConstants.GetValue(38196), 1, 0) = IntConstants.GetValue(38200) Then
                    Exit Do
                End If
                If If(ScarletPlinth.Invoke(SharedHolder83.Execute(SegmentFilter), "", IntConstants.GetValue(38204) <> 0) = IntConstants.GetValue(38208), 1, 0) = IntConstants.GetValue(38212) Then
                    Exit Do
                End If
                If If(ScarletPlinth.Invoke(SharedHolder83.Execute(UserName), "", IntConstants.GetValue(38216) <> 0) = IntConstants.GetValue(38220), 1, 0) = IntConstants.GetValue(38224) Then
                    Exit Do
                End If
                ' ErrorCode, bounded earlier, is the only value passed on each idle pass of the
                ' loop.
                Singleton16.Invoke(ErrorCode)
            Loop

            ' The slot each value lands in comes from the index constants, not from the order of
            ' these lines. The values are ProcessDate, ReportPath, StringTable entry 173,
            ' SegmentFilter, entry 173 again and UserName. SharedHolder55 combines them, and the
            ' result overwrites ProcessDate, so the original ProcessDate text is gone afterwards.
            Parts = StringArrays.Create(IntConstants.GetValue(38228))
            Parts(IntConstants.GetValue(38232)) = ProcessDate
            Parts(IntConstants.GetValue(38236)) = ReportPath
            Parts(IntConstants.GetValue(38240)) = StringTable.GetString(173)
            Parts(IntConstants.GetValue(38244)) = SegmentFilter
            Parts(IntConstants.GetValue(38248)) = StringTable.GetString(173)
            Parts(IntConstants.GetValue(38252)) = UserName
            ProcessDate = SharedHolder55.Invoke(Parts)

            ' If the combined ProcessDate fails the empty-string test, the error text is built
            ' from it and the method returns. The result fields below are then not reassigned and
            ' Shared40 is not called for any thread.
            If If(ScarletPlinth.Invoke(SharedHolder83.Execute(ProcessDate), "", IntConstants.GetValue(38256) <> 0) = IntConstants.GetValue(38260), 1, 0) = IntConstants.GetValue(38264) Then
                SpanErrorMessage = SharedHolder102.Invoke(StringTable.GetString(1046656), ProcessDate)
                Return
            End If

            ClientWiseSpanBSE = Singleton60.Invoke()
            ClientWiseSpanNSE = Singleton60.Invoke()
            ClientWiseSpanNSEF = Singleton60.Invoke()
            ClientWiseSpanMCXD = Singleton60.Invoke()
            ClientWiseSpanBSEF = Singleton60.Invoke()
            ClientWiseSpanNSEC = Singleton60.Invoke()
            ClientWiseSpanBSEC = Singleton60.Invoke()
            ClientWiseSpanCALTATRA = Singleton60.Invoke()
            ClientWiseSpanMCXC = Singleton60.Invoke()
            ClientWiseSpanNCDX = Singleton60.Invoke()
            ClientWiseSpanMCXS = Singleton60.Invoke()

            SummaryWiseSpanBSE = Singleton60.Invoke()
            SummaryWiseSpanNSE = Singleton60.Invoke()
            SummaryWiseSpanNSEF = Singleton60.Invoke()
            SummaryWiseSpanMCXD = Singleton60.Invoke()
            SummaryWiseSpanMCXD = Singleton60.Invoke()
            SummaryWiseSpanBSEF = Singleton60.Invoke()
            SummaryWiseSpanNSEC = Singleton60.Invoke()
            SummaryWiseSpanBSEC = Singleton60.Invoke()
            SummaryWiseSpanCALTATRA = Singleton60.Invoke()
            SummaryWiseSpanMCXC = Singleton60.Invoke()
            SummaryWiseSpanNCDX = Singleton60.Invoke()
            SummaryWiseSpanMCXS = Singleton60.Invoke()

            ' The Raw* fields are read only after the wait loop has ended, so the result fields
            ' pick up whatever those fields hold at that moment.
            ClientWiseSpanBSE = RawClientSpanBse
            ClientWiseSpanNSE = RawClientSpanNse
            ClientWiseSpanNSEF = RawClientSpanNsef
            ClientWiseSpanMCXD = RawClientSpanMcxd
            ClientWiseSpanBSEF = RawClientSpanBsef
            ClientWiseSpanNSEC = RawClientSpanNsec
            ClientWiseSpanBSEC = RawClientSpanBsec
            ClientWiseSpanCALTATRA = RawClientSpanCaltatra
            ClientWiseSpanMCXC = RawClientSpanMcxc
            ClientWiseSpanNCDX = RawClientSpanNcdx
            ClientWiseSpanMCXS = RawClientFomtm

            SummaryWiseSpanBSE = RawSummarySpanBse
            SummaryWiseSpanNSE = RawSummarySpanNse
            SummaryWiseSpanNSEF = RawSummarySpanNsef
            SummaryWiseSpanMCXD = RawSummarySpanMcxd
            SummaryWiseSpanMCXD = RawSummarySpanMcxd
            SummaryWiseSpanBSEF = RawSummarySpanBsef
            SummaryWiseSpanNSEC = RawSummarySpanNsec
            SummaryWiseSpanBSEC = RawSummarySpanBsec
            SummaryWiseSpanCALTATRA = RawSummarySpanCaltatra
            SummaryWiseSpanMCXC = RawSummarySpanMcxc
            SummaryWiseSpanNCDX = RawSummarySpanNcdx
            SummaryWiseSpanMCXS = RawSummaryFomtm

            ' Every summary table is passed to Shared36 with the same
            ' DataColumnArrayHolder.Columns array, giving all of them the same treatment before
            ' the method reports success.
            Shared36.Execute(SummaryWiseSpanBSE, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanNSE, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanNSEF, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanMCXD, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanBSEF, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanNSEC, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanBSEC, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanCALTATRA, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanMCXC, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanNCDX, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanMCXD, DataColumnArrayHolder.Columns)
            Shared36.Execute(SummaryWiseSpanMCXS, DataColumnArrayHolder.Columns)

            ' Only this line marks success. Any Return or exception above leaves SpanErrorMessage
            ' holding error text instead.
            SpanErrorMessage = ""

            ' Each of the eleven threads, started or cleared, is passed once to Shared40 after the
            ' results are taken. This is reached only on the success path.
            Shared40.Execute(T_ComputeSpanTable)
            Shared40.Execute(T_Segment1)
            Shared40.Execute(T_Segment2)
            Shared40.Execute(T_Segment3)
            Shared40.Execute(T_CalculateSpans)
            Shared40.Execute(T_Segment6)
            Shared40.Execute(T_Segment4)
            Shared40.Execute(T_Segment5)
            Shared40.Execute(T_Segment7)
            Shared40.Execute(T_Segment8)
            Shared40.Execute(T_BuildReportTables)

        Catch T_A_ex As ThreadAbortException
            ' ThreadAbortException has its own Catch ahead of the general one because the first
            ' matching Catch wins. On .NET Framework the runtime raises it again at the end of the
            ' Catch unless the abort is reset. The message joins fixed strings with HatchMeter and
            ' RivetCrane results for the exception.
            SpanErrorMessage = BurrowTrunk.Invoke(StringTable.GetString(1046675), HatchMeter.Execute(T_A_ex), StringTable.GetString(1046708), RivetCrane.Execute(T_A_ex))

        Catch ex As Exception
            ' Every other exception is reported the same way, but with leading string 1046656, the
            ' same one used for the ProcessDate error above.
            SpanErrorMessage = BurrowTrunk.Invoke(StringTable.GetString(1046656), HatchMeter.Execute(ex), StringTable.GetString(1046708), RivetCrane.Execute(ex))
        End Try

    End Sub

#End Region

End Class
