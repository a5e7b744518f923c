Imports Support

''' <summary>
''' Builds one large query text from StringTable fragments, runs it through SharedHolder41 with the
''' caller's credentials and returns the resulting DataTable. Problems are reported in
''' ClientScripNetPositionErrorMessage, not thrown to the caller. The private fields below are
''' rewritten on every call, so two overlapping calls on one instance would see each other's values.
''' </summary>
Public NotInheritable Class clsClientScripNetPosition
    Inherits ApexClass

    ''' <summary>
    ''' Status text for the latest call. It is reset to StringTable entry 679 at the start of every
    ''' call. It can then be replaced by the TryImportRecords message, by strError from the query
    ''' run, or by a description of an exception. Callers should read it together with the returned
    ''' table, because the early-exit paths also return a table.
    ''' </summary>
    Public ClientScripNetPositionErrorMessage As String = String.Empty
    ''' <summary>
    ''' Login id for the current call. It is passed to TryImportRecords before the query is built
    ''' and to SharedHolder41 when the query runs.
    ''' </summary>
    Private strLoginId As String
    ''' <summary>
    ''' Password for the current call, used at the same two points as strLoginId.
    ''' </summary>
    Private strPassword As String
    ''' <summary>
    ''' Holds the one element picked out of DataString by the separator and index steps at the start
    ''' of the method. It goes to SharedHolder41 only; TryImportRecords receives the whole
    ''' DataString instead.
    ''' </summary>
    Private strClientEncryptedDataString As String
    ''' <summary>
    ''' Receives the TransactionDate argument. The query fragments below format the TransactionDate
    ''' parameter itself, not this field.
    ''' </summary>
    Private dtTransactionDateEncoded As Date
    ''' <summary>
    ''' Output directory handed to TryImportRecords; no other statement in this method reads it.
    ''' </summary>
    Private strLocalOutPutDirectory As String
    ''' <summary>
    ''' CalledFrom value as it is sent to TryImportRecords. For one QuerySelection value it can be
    ''' replaced by StringTable entry 35613 before that call, so it may differ from the argument.
    ''' </summary>
    Private strCalledFrom As String

    ''' <summary>
    ''' Resets the status text, copies the inputs into fields and extracts one part of DataString.
    ''' It then calls TryImportRecords, which can end the call early. Next it builds the query in
    ''' two mirrored halves steered by QuerySelection, SegmentType, EntireExchange, the optional
    ''' filter inputs and TurnOnStrkPrice. Finally it runs the query and inspects strError.
    ''' QuerySelection is compared with four StringTable entries (425137, 435879, 436448, 436621); a
    ''' value that matches none of them skips every selection-specific block. BranchCode and
    ''' ComputerName are used only by TryImportRecords.
    ''' </summary>
    Public Function ClientScripNetPosition(ByVal LoginId As String, _
                                           ByVal Password As String, _
                                           ByVal DataString As String, _
                                           ByVal TransactionDate As Date, _
                                           ByVal LocalOutPutDirectory As String, _
                                           ByVal CalledFrom As String, _
                                           ByVal BranchCode As String, _
                                           ByVal EntireExchange As Boolean, _
                                           ByVal ExchangeCode As String, _
                                           ByVal QuerySelection As String, _
                                           ByVal TurnOnStrkPrice As Boolean, _
                                           ByVal ScripCode As String, _
                                           ByVal ComputerName As String, _
                                           ByVal SegmentType As String, _
                                           ByVal ExpiryDate As String, _
                                           ByVal StrikePrice As String, _
                                           ByVal OptionType As String) As DataTable

        ' Starting result from Singleton60. If an exception occurs before the query runs, the
        ' Catch falls through to the final Return and hands back this table, so the caller gets a
        ' table plus an error message rather than an exception.
        Dim dtFinalOutput As DataTable = Singleton60.Invoke()

        ' Set before the Try so that a message left by an earlier call on this instance does not
        ' survive into this one. Entry 679 is also the value the strError check near the end
        ' compares against.
        ClientScripNetPositionErrorMessage = StringTable.Get(679)

        ' Everything down to the query run sits inside one Try. Any exception goes to the Catch,
        ' which only sets ClientScripNetPositionErrorMessage and lets execution reach the final
        ' Return.
        Try

            'Copy the Login ID.
            strLoginId = LoginId

            'Copy the Password.
            strPassword = Password

            'Copy the Encrypted Data String.
            Dim separators As Char() = CharArrays.Create(IntConstants.Value(10540))
            ' The separator array is sized by one constant, and a single slot chosen by a second
            ' constant is filled with the character built from a third. The array is then handed,
            ' together with DataString, to RavineLock.Slice.
            separators(IntConstants.Value(10544)) = ChrW(IntConstants.Value(10548))
            ' RavineLock.Slice breaks DataString up using the separators, SharedHolder54.Slice
            ' picks one element by a constant index, and Singleton40 converts that element before
            ' it is stored. An exception raised here is handled by the Catch; at that point no
            ' query has been built, so the call returns the Singleton60 table with the error text
            ' set.
            strClientEncryptedDataString = Singleton40.Invoke(SharedHolder54.Slice(RavineLock.Slice(DataString, separators), IntConstants.Value(10552)))

            'Copy the Local Out Put Directory.
            strLocalOutPutDirectory = LocalOutPutDirectory

            ' Kept in a field only; every query fragment that needs the date reads the
            ' TransactionDate parameter.
            dtTransactionDateEncoded = TransactionDate

            'Copy the Called From into a Global Variable.
            strCalledFrom = CalledFrom

            ' When QuerySelection matches the first selection entry (425137), CalledFrom may be
            ' rewritten before TryImportRecords sees it. SharedHolder139 is the comparer used for
            ' every QuerySelection and SegmentType test in this method, and its result is checked
            ' against a constant rather than used as a Boolean.
            If SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10556) <> 0) = IntConstants.Value(10560) Then

                ' Inside that case, CalledFrom is compared with entry 425178 through
                ' ScarletPlinth, which is a different comparer from the outer test. On a match,
                ' strCalledFrom becomes entry 35613. For any other QuerySelection, the caller's
                ' CalledFrom is passed on unchanged.
                If ScarletPlinth.Invoke(strCalledFrom, StringTable.Get(425178), IntConstants.Value(10564) <> 0) = IntConstants.Value(10568) Then
                    strCalledFrom = StringTable.Get(35613)
                End If

            End If

            ' TryImportRecords receives the raw DataString (not the extracted part), the possibly
            ' rewritten strCalledFrom, BranchCode and ComputerName. Its Boolean result is mapped
            ' to 1 or 0 and compared with a constant. On a match the method stops here, and no
            ' query is built or run.
            If If(TryImportRecords(strLoginId, strPassword, DataString, strLocalOutPutDirectory, strCalledFrom, BranchCode, ComputerName), 1, 0) = IntConstants.Value(10572) Then

                ' The status text comes from QuartzAnchor.Slice applied to this instance,
                ' replacing entry 679 set at the start.
                ClientScripNetPositionErrorMessage = QuartzAnchor.Slice(Me)

                ' This exit returns DataTableHolder.Table, not dtFinalOutput. The same table is
                ' returned when strError trips the check after the query run.
                Return DataTableHolder.Table

            End If

            ' The query grows one fragment at a time. Each SharedHolder102.Invoke call takes the
            ' text so far and one piece, and its result replaces strQueryString, so the order of
            ' these lines is the order of the final text. Moving, dropping or duplicating a line
            ' changes the query sent to SharedHolder41.
            Dim strQueryString As String = ""

            ' Fixed opening sequence shared by every QuerySelection value. The first half of the
            ' query ends with the ClientId, ServerAddress, TransactionDate and SessionId pieces.
            ' The second half starts after the strike-price block and repeats that pattern with
            ' its own template entries.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(425217))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(425361))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(425509))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(425655))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(425869))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426019))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426219))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426375))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426499))
            ' Entry 426478 recurs throughout this prefix, usually twice in a row between groups.
            ' Each occurrence adds its text again, so the repeats count toward the final query and
            ' must stay in place when neighbouring lines are edited.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            ' From here the groups share a shape: a leading entry, then 426768, then
            ' group-specific entries, with each group followed by a pair of 426478 entries.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426608))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426768))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426791))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426906))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(427072))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(427129))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(427289))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(427394))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(427505))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426768))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(427669))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(427786))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(427956))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(428015))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(428151))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(428244))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(428343))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426768))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(428483))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(428588))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(428734))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(428781))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(428921))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(429016))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(429117))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426768))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(429261))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(429368))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(429518))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(429567))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(429703))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(429796))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(429895))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426768))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430035))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(426478))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430140))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430286))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430333))
            ' Entries 430867, 430992, 431113 and 431220 come next as a block three times in a row.
            ' The first time it is followed by 431370, the second by 431562 and 431681, and the
            ' third by 431790 and 431920.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430533))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430616))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430743))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430760))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430867))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430992))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431113))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431220))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431370))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430867))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430992))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431113))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431220))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431562))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431681))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430867))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430992))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431113))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431220))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431790))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431920))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431953))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432070))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430867))
            ' The 432167/432272 pair appears four times in the next lines. It alternates between
            ' being followed by 432381 and by 432504, while 430867 and 431113 reappear between the
            ' pairs.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432167))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432272))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432381))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431113))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432167))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432272))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432504))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432656))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431681))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(430867))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432167))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432272))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432381))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431113))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432167))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432272))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432504))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432767))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432878))
            ' Entries 432991, 431920 and 433026 recur through this closing stretch of the shared
            ' prefix, which ends at entry 434186 just before the first selection-specific block.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432991))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433026))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433162))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431920))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433026))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433338))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431920))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433026))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433457))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433558))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(432991))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433663))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(431920))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433694))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433755))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(433943))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434024))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434103))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434186))

            ' First of the selection-specific column blocks. Each of its four branches appends
            ' fifteen entries, and all four share the opening entry 434201. The first three
            ' branches end with the same four entries (435557, 435624, 435687, 435752), and the
            ' fourth branch ends with them too. A QuerySelection that matches none of the four
            ' entries adds nothing here.
            If SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10576) <> 0) = IntConstants.Value(10580) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434201))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434316))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434441))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434566))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434691))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434816))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434948))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435071))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435194))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435313))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435430))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435557))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435624))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435687))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435752))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(435879), IntConstants.Value(10584) <> 0) = IntConstants.Value(10588) Then
                ' Second selection (435879) replaces the run 434316 to 435071 with 435924 to
                ' 436316, and uses 436381 where the first selection uses 435430. The remaining
                ' entries are the same.
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434201))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435924))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435989))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436054))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436119))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436182))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436251))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436316))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435194))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435313))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436381))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435557))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435624))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435687))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435752))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436448), IntConstants.Value(10592) <> 0) = IntConstants.Value(10596) Then
                ' Third selection (436448) keeps the first selection's seven entries after 434201.
                ' It then uses 436495 and 436558 in place of 435194 and 435313, followed by 436381
                ' as the second selection does.
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434201))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434316))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434441))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434566))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434691))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434816))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434948))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435071))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436495))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436558))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436381))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435557))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435624))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435687))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435752))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436621), IntConstants.Value(10600) <> 0) = IntConstants.Value(10604) Then
                ' Fourth selection (436621) takes five entries from the first selection (434316 to
                ' 434816) and two from the second (436251, 436316). It then ends exactly like the
                ' third selection.
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434201))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434316))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434441))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434566))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434691))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434816))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436251))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436316))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436495))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436558))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436381))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435557))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435624))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435687))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435752))
            End If

            ' From here, fragments are again the same for every QuerySelection value, up to the
            ' conditional entry below.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436668))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436719))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436776))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436831))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436958))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(437029))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(437165))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(437297))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(437368))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(437508))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(437625))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(437684))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(437809))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(437930))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(437991))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(438121))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(438299))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(438358))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(438548))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(438804))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439178))
            ' Chooses between two fragments. The first two selections (425137 or 435879) get
            ' 439409. Every other value, including one that matches none of the four, gets 439368.
            ' The second half opens with the same choice.
            strQueryString = SharedHolder102.Invoke(strQueryString, If(SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10608) <> 0) = IntConstants.Value(10612) Or SharedHolder139.Invoke(QuerySelection, StringTable.Get(435879), IntConstants.Value(10616) <> 0) = IntConstants.Value(10620), StringTable.Get(439409), StringTable.Get(439368)))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439510))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439601))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439712))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439787))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439862))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439961))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(440036))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(440304))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(440552))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(440702))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(440864))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(441004))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(441148))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(441292))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(441448))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(441626))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(441776))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(441930))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(442092))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(442240))

            ' SegmentType adds at most one fragment: 442392 for entry 150731, 442526 for entry
            ' 442503, and nothing for any other value. The second half makes the same choice with
            ' 467258 and 467365.
            If SharedHolder139.Invoke(SegmentType, StringTable.Get(150731), IntConstants.Value(10624) <> 0) = IntConstants.Value(10628) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(442392))
            ElseIf SharedHolder139.Invoke(SegmentType, StringTable.Get(442503), IntConstants.Value(10632) <> 0) = IntConstants.Value(10636) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(442526))
            End If

            ' ClientId goes through SharedHolder122.Slice together with entries 74840 and 261658.
            ' The second half repeats this with 135406 as the third argument, so the two halves do
            ' not embed ClientId the same way.
            strQueryString = SharedHolder102.Invoke(strQueryString, SharedHolder122.Slice(ClientId, StringTable.Get(74840), StringTable.Get(261658)))
            ' ServerAddress is added as it stands, with no template. ClientId, ServerAddress and
            ' SessionId are not parameters of this method, so whatever values they hold at call
            ' time end up in the query.
            strQueryString = SharedHolder102.Invoke(strQueryString, ServerAddress)
            ' AlderGlyph combines TransactionDate with template 442645. The date appears three
            ' times in the query (here, in the second half with 467480, and in the closing
            ' fragments with 470822), each time with its own template.
            strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(442645), TransactionDate))
            ' SessionId is embedded in both halves, with template 442825 here and 467656 in the
            ' second half.
            strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(442825), SessionId))

            ' ExchangeCode is added only when EntireExchange, mapped to 1 or 0, equals a constant;
            ' otherwise this half carries no exchange fragment. The second half applies the same
            ' test with template 467777.
            If If(EntireExchange, 1, 0) = IntConstants.Value(10640) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(442950), ExchangeCode))
            End If

            ' Optional scrip filter, added only when Singleton03 accepts ScripCode. Its template
            ' depends on the selection: 443045 for the first, 443154 for the second and fourth,
            ' and 443265 for the third. An unmatched selection never adds it.
            If SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10644) <> 0) = IntConstants.Value(10648) Then
                If If(Singleton03.Invoke(ScripCode), 1, 0) = IntConstants.Value(10652) Then
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(443045), ScripCode))
                End If
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(435879), IntConstants.Value(10656) <> 0) = IntConstants.Value(10660) Then
                If If(Singleton03.Invoke(ScripCode), 1, 0) = IntConstants.Value(10664) Then
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(443154), ScripCode))
                End If
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436448), IntConstants.Value(10668) <> 0) = IntConstants.Value(10672) Then
                If If(Singleton03.Invoke(ScripCode), 1, 0) = IntConstants.Value(10676) Then
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(443265), ScripCode))
                End If
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436621), IntConstants.Value(10680) <> 0) = IntConstants.Value(10684) Then
                If If(Singleton03.Invoke(ScripCode), 1, 0) = IntConstants.Value(10688) Then
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(443154), ScripCode))
                End If
            End If

            ' Selection-specific fragments after the filters. The first selection adds thirteen
            ' entries, the second five, the third nine and the fourth seven. An unmatched value
            ' adds none.
            If SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10692) <> 0) = IntConstants.Value(10696) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(443358))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(443449))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(443522))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(443595))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(443668))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(443745))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(443822))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(443893))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(443946))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444015))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444064))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444137))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444192))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(435879), IntConstants.Value(10700) <> 0) = IntConstants.Value(10704) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444263))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444358))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444449))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444520))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444615))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436448), IntConstants.Value(10708) <> 0) = IntConstants.Value(10712) Then
                ' The third and fourth selections share 444263, 444692 to 445074 and the closing
                ' 445339. The third adds 445171 and 445264, which the fourth leaves out.
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444263))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444692))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444787))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444882))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444977))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445074))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445171))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445264))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445339))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436621), IntConstants.Value(10716) <> 0) = IntConstants.Value(10720) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444263))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444692))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444787))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444882))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444977))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445074))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445339))
            End If

            ' Entry 445432 is appended for every selection and comes between the filter section
            ' and the second column block.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445432))

            ' Second column block, again fifteen entries per branch, now opened by 445463 and
            ' closed by 446328. For the first selection it follows the first block with 445574 in
            ' place of 434948, 445693 in place of 435194, 436381 in place of 435430, and 445967,
            ' 446086, 446209 before the closing entry.
            If SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10724) <> 0) = IntConstants.Value(10728) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445463))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434316))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434441))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434566))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434691))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434816))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445574))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435071))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445693))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435313))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436381))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445967))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446086))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446209))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446328))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(435879), IntConstants.Value(10732) <> 0) = IntConstants.Value(10736) Then
                ' The second selection keeps the 435924 to 436316 run it used in the first column
                ' block. Its later entries follow the first selection's entries in this block.
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445463))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435924))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435989))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436054))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436119))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436182))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436251))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436316))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445693))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435313))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436381))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445967))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446086))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446209))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446328))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436448), IntConstants.Value(10740) <> 0) = IntConstants.Value(10744) Then
                ' The third and fourth selections reuse their first-block entries here, changing
                ' only the last one from 435752 to 446328.
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445463))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434316))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434441))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434566))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434691))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434816))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445574))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435071))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436495))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436558))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436381))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435557))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435624))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435687))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446328))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436621), IntConstants.Value(10748) <> 0) = IntConstants.Value(10752) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445463))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434316))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434441))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434566))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434691))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(434816))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436251))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436316))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436495))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436558))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(436381))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435557))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435624))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(435687))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446328))
            End If

            ' Two fixed fragments precede the strike-price choice, for every selection.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446451))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446560))

            ' TurnOnStrkPrice chooses between two alternatives: ninety-eight entries when it is
            ' True and nineteen when it is False. No other input affects this block.
            If TurnOnStrkPrice Then
                ' Several entries repeat back to back in this block (446887 more than once,
                ' 449488, 164877, 456611, 458685). Each call adds the text again, so the repeats
                ' are part of the resulting query.
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446681))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446782))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446887))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446887))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446944))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(447116))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(447250))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(447384))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(447530))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(447643))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446887))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446887))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(447760))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(447883))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(448006))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(448152))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(448290))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(448440))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(448555))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446887))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(446887))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(448674))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(448799))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(448924))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(449072))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(449185))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(449310))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(449488))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(449488))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(449603))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(449775))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(449947))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(450083))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(450200))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(450330))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(164877))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(164877))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(450512))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(450688))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(450864))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451002))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451176))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451368))
                ' The pairs 300996/451544, 451882/451997, 455987/456159 and 458051/458225 each
                ' appear twice in this block, at matching positions of two similar runs. An edit
                ' to one run usually has a counterpart in the other.
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(300996))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451544))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451712))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451882))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451997))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(452110))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(452217))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(452328))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(452480))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(452920))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(453126))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(453376))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(453616))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(453792))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(454042))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(300996))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451544))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(454292))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(454542))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451882))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451997))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(454796))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(455044))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(455300))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(455444))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(455569))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(455640))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(455761))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(455987))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(456159))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(456381))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(456611))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(456611))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(456769))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(456983))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(455987))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(456159))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(457211))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(457447))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(457568))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(455569))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(457698))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(457821))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(458051))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(458225))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(458451))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(458685))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(458685))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(458845))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(459063))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(458051))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(458225))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(459295))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(459535))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(459656))
            Else
                ' Shorter alternative used when TurnOnStrkPrice is False. It shares some entries
                ' with the long block (447250, 449072, 450083, 451176), but most of its entries
                ' are its own.
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(459731))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(447250))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(459848))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(459994))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(460136))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(460274))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(460424))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(449072))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(460570))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(460695))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(450083))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(460816))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(460946))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(461071))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(451176))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(461241))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(461423))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(461955))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(462597))
            End If

            ' Second half begins with the same two-way choice as before (439409 for the first two
            ' selections, 439368 otherwise). Two choices follow that depend only on the first
            ' selection: 462816 versus 462779, and 464073 versus 464042.
            strQueryString = SharedHolder102.Invoke(strQueryString, If(SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10756) <> 0) = IntConstants.Value(10760) Or SharedHolder139.Invoke(QuerySelection, StringTable.Get(435879), IntConstants.Value(10764) <> 0) = IntConstants.Value(10768), StringTable.Get(439409), StringTable.Get(439368)))
            strQueryString = SharedHolder102.Invoke(strQueryString, If(SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10772) <> 0) = IntConstants.Value(10776), StringTable.Get(462816), StringTable.Get(462779)))
            strQueryString = SharedHolder102.Invoke(strQueryString, If(SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10780) <> 0) = IntConstants.Value(10784), StringTable.Get(464073), StringTable.Get(464042)))
            ' Fixed fragments for every selection. Several of them also appear in the first half,
            ' but not all in the same order: here 439961 comes before 439862, while earlier it
            ' came after.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(465209))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439712))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439787))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439961))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(439862))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(440036))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(465312))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(465568))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(465714))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(440864))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(441004))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(441148))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(441292))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(465872))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(466046))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(466192))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(466500))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(466644))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(466792))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(466946))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(467104))

            ' Same SegmentType choice as in the first half, with this half's entries 467258 and
            ' 467365. Any other value adds nothing.
            If SharedHolder139.Invoke(SegmentType, StringTable.Get(150731), IntConstants.Value(10788) <> 0) = IntConstants.Value(10792) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(467258))
            ElseIf SharedHolder139.Invoke(SegmentType, StringTable.Get(442503), IntConstants.Value(10796) <> 0) = IntConstants.Value(10800) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(467365))
            End If

            ' ClientId again passes through SharedHolder122.Slice, this time with 135406 as the
            ' third argument instead of 261658.
            strQueryString = SharedHolder102.Invoke(strQueryString, SharedHolder122.Slice(ClientId, StringTable.Get(74840), StringTable.Get(135406)))
            strQueryString = SharedHolder102.Invoke(strQueryString, ServerAddress)
            ' Second use of TransactionDate, with template 467480; SessionId follows with 467656.
            strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(467480), TransactionDate))
            strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(467656), SessionId))

            ' Same EntireExchange test as in the first half, adding ExchangeCode with template
            ' 467777.
            If If(EntireExchange, 1, 0) = IntConstants.Value(10804) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(467777), ExchangeCode))
            End If

            ' In this half, the first two selections can add up to four filters, each only when
            ' Singleton03 accepts its input: ScripCode, ExpiryDate (template 467973), StrikePrice
            ' (468127) and OptionType (468228). The third and fourth selections add only the
            ' ScripCode filter and ignore ExpiryDate, StrikePrice and OptionType.
            If SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10808) <> 0) = IntConstants.Value(10812) Then
                If If(Singleton03.Invoke(ScripCode), 1, 0) = IntConstants.Value(10816) Then
                    ' The scrip template differs by selection in this half too: 467868 for the
                    ' first, 468339 for the second and fourth, and 443265 for the third (the same
                    ' entry the third uses in the first half).
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(467868), ScripCode))
                End If
                If If(Singleton03.Invoke(ExpiryDate), 1, 0) = IntConstants.Value(10820) Then
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(467973), ExpiryDate))
                End If
                If If(Singleton03.Invoke(StrikePrice), 1, 0) = IntConstants.Value(10824) Then
                    ' StrikePrice is converted by SharedHolder33 and then HavenTether, and
                    ' BridgeCompass combines it with template 468127. BridgeCompass takes the
                    ' query text itself as its first argument instead of going through
                    ' SharedHolder102, and its result becomes the whole query. An exception from
                    ' these conversions goes to the Catch, so the query is not run.
                    strQueryString = BridgeCompass.Invoke(strQueryString, StringTable.Get(468127), HavenTether.Invoke(SharedHolder33.Invoke(StrikePrice)))
                End If
                If If(Singleton03.Invoke(OptionType), 1, 0) = IntConstants.Value(10828) Then
                    ' OptionType is added with template 468228 when Singleton03 accepts it.
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(468228), OptionType))
                End If
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(435879), IntConstants.Value(10832) <> 0) = IntConstants.Value(10836) Then
                If If(Singleton03.Invoke(ScripCode), 1, 0) = IntConstants.Value(10840) Then
                    ' The second selection uses the same ExpiryDate, StrikePrice and OptionType
                    ' templates as the first. It differs only in its scrip template, 468339.
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(468339), ScripCode))
                End If
                If If(Singleton03.Invoke(ExpiryDate), 1, 0) = IntConstants.Value(10844) Then
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(467973), ExpiryDate))
                End If
                If If(Singleton03.Invoke(StrikePrice), 1, 0) = IntConstants.Value(10848) Then
                    strQueryString = BridgeCompass.Invoke(strQueryString, StringTable.Get(468127), HavenTether.Invoke(SharedHolder33.Invoke(StrikePrice)))
                End If
                If If(Singleton03.Invoke(OptionType), 1, 0) = IntConstants.Value(10852) Then
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(468228), OptionType))
                End If
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436448), IntConstants.Value(10856) <> 0) = IntConstants.Value(10860) Then
                If If(Singleton03.Invoke(ScripCode), 1, 0) = IntConstants.Value(10864) Then
                    ' The third selection adds just the ScripCode filter, using the same template
                    ' 443265 as in the first half.
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(443265), ScripCode))
                End If
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436621), IntConstants.Value(10868) <> 0) = IntConstants.Value(10872) Then
                If If(Singleton03.Invoke(ScripCode), 1, 0) = IntConstants.Value(10876) Then
                    ' The fourth selection adds just the ScripCode filter with 468339, sharing the
                    ' second selection's template.
                    strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(468339), ScripCode))
                End If
            End If

            ' Trailing selection fragments: eighteen for the first selection, eight for the
            ' second, nine for the third and seven for the fourth. The last three all open with
            ' 469708.
            If SharedHolder139.Invoke(QuerySelection, StringTable.Get(425137), IntConstants.Value(10880) <> 0) = IntConstants.Value(10884) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(468446))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(468535))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(468612))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(468689))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(468766))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(468847))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(468928))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(468999))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469056))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469137))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469172))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469241))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469310))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469363))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469434))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469507))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469578))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469651))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(435879), IntConstants.Value(10888) <> 0) = IntConstants.Value(10892) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469708))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469799))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444449))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(470045))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(470134))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(470225))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(470314))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444615))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436448), IntConstants.Value(10896) <> 0) = IntConstants.Value(10900) Then
                ' The fourth selection's list below equals this one without 470405 and 445264.
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469708))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444692))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444787))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444882))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444977))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445074))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(470405))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445264))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(470494))
            ElseIf SharedHolder139.Invoke(QuerySelection, StringTable.Get(436621), IntConstants.Value(10904) <> 0) = IntConstants.Value(10908) Then
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(469708))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444692))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444787))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444882))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(444977))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(445074))
                strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(470494))
            End If

            ' Closing fragments added for every selection, including the third and last use of
            ' TransactionDate with template 470822.
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(470583))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(470630))
            strQueryString = SharedHolder102.Invoke(strQueryString, AlderGlyph.Invoke(StringTable.Get(470822), TransactionDate))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(471020))
            strQueryString = SharedHolder102.Invoke(strQueryString, StringTable.Get(471160))

            ' A table from Singleton60 is taken just before the run. SharedHolder41's result
            ' replaces it on the next lines, so this is the value left in dtFinalOutput if
            ' SharedHolder41 throws.
            dtFinalOutput = Singleton60.Invoke()

            ' Starts with no text and is handed to SharedHolder41 along with the query. The check
            ' below reads it after that call.
            Dim strError As String = String.Empty

            ' Runs the assembled query with this instance, the login id, the password and the part
            ' extracted from DataString. The returned table becomes the candidate result.
            dtFinalOutput = SharedHolder41.Slice(Me, strQueryString, strLoginId, strPassword, strClientEncryptedDataString, strError)

            ' Shared20.Slice takes part of strError, with bounds from two constants, and
            ' SharedHolder139 compares that part with entry 679, the value the status text started
            ' with. The comparison result, mapped to 1 or 0 and compared with a constant, decides
            ' whether this call is treated as failed.
            If If(SharedHolder139.Invoke(Shared20.Slice(strError, IntConstants.Value(10912), IntConstants.Value(10916)), StringTable.Get(679), IntConstants.Value(10920) <> 0) = IntConstants.Value(10924), 1, 0) = IntConstants.Value(10928) Then

                ' The whole strError, not just the compared part, becomes the status text.
                ClientScripNetPositionErrorMessage = strError

                ' On this path, the table returned by SharedHolder41 is discarded and
                ' DataTableHolder.Table is returned instead, matching the early exit after
                ' TryImportRecords.
                Return DataTableHolder.Table
            End If

        Catch ex As Exception

            'To Explore the Error Clearly.
            ClientScripNetPositionErrorMessage = SharedHolder102.Invoke(StringTable.Get(684), HatchMeter.Slice(ex))

        End Try

        ' Reached on success and after any exception. On success, the table from SharedHolder41 is
        ' returned and the status text is still entry 679. After an exception, the Catch has set
        ' the status text to entry 684 combined with HatchMeter's description of the exception,
        ' and the table is whatever dtFinalOutput held at that moment.
        Return dtFinalOutput

    End Function

End Class
