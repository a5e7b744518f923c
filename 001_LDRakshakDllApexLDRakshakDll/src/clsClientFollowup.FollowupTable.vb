' Builds one combined DataTable from a list of follow-up detail entries by sending one text
' request per entry and merging the tables that come back. The method first stores the login,
' password and output-directory fields and a decoded piece of Casestatus, then runs
' TryImportRecords; if that check trips, it returns an empty table at once. For each detail entry
' it concatenates a long run of string-table fragments into one request, with sections added or
' changed by the QC, UnitID, square-off and leadership flags and by AsInfoType. It passes that
' request to SharedHolder41.GetTable along with the stored fields. A rejected response, or any
' exception, makes the method return an empty table with ClientFollowupSquqreOffErrorMessage set.
Imports System.Text
Imports System.Data.SqlClient
Imports LDRakshak
Imports System.IO
Imports System.Data.Odbc
Imports LDRakshakDll.Apex.LDRakshak.Dll.Util
Imports LDRakshak.Apex.LDRakshak.Dll.MasterData
Imports Support

Partial Public NotInheritable Class clsClientFollowup
    Inherits ApexClass

#Region "Methods"

    ''' <summary>
    ''' Errors are reported through two different properties: the TryImportRecords path sets
    ''' ClientFollowupErrorMessage, while the per-entry response check and the exception handler set
    ''' ClientFollowupSquqreOffErrorMessage. A caller that gets an empty table back must check both
    ''' properties to learn why. Every early exit returns the same empty dtReturn and drops any rows
    ''' already gathered for earlier entries.
    ''' </summary>
    Private Function BuildFollowupTable(ByVal Casetype As String, _
                                                    ByVal Casesubtype As String, _
                                                    ByVal Casestatus As String, _
                                                    ByVal CaseOpeningDtm As DateTime, _
                                                    ByVal CaseID As String, _
                                                    ByVal CaseTitle As String, _
                                                    ByVal CaseDescription As String, _
                                                    ByVal UnitID As Boolean, _
                                                    ByVal ClientFollowupQC As Boolean, _
                                                    ByVal AsInfoType As Integer, _
                                                    ByVal FollowupDetailList As String, _
                                                    ByVal clientFollowupcomment As String, _
                                                    ByVal ClientFollowupLeadership As Boolean, _
                                                    ByVal ClientFollowupSquqreOff As Boolean) As DataTable

        Dim l_strArrFollowupDetailfirst() As String
        Dim lp_strTileMessage As String
        Dim l_intFolloupDetailLoop As Integer = IntConstants.GetValue(6056)
        Dim l_datatableClientFollowup As DataTable
        Dim l_datatableClientFollowupGrid As DataTable = New DataTable()

        l_datatableClientFollowup = New DataTable()
        ' These three fields are set before TryImportRecords runs, and GetTable reads them again
        ' on every pass of the loop, so this assignment must come before both calls.
        _loginId = Casetype
        _password = Casesubtype
        Dim l_strResponse As String
        ' Builds a separator array from constants and puts one character into the chosen slot.
        ' String.Split then breaks Casestatus at that character.
        Dim l_chrArrSeparator() As Char = CharArrays.Create(IntConstants.GetValue(6060))
        l_chrArrSeparator(IntConstants.GetValue(6064)) = ChrW(IntConstants.GetValue(6068))
        ' Picks one piece of the split Casestatus through SharedHolder54.GetItem, decodes it and
        ' keeps it in _decodedDataString, which every GetTable call below receives. Casestatus
        ' itself is also passed to TryImportRecords unchanged.
        _decodedDataString = Singleton40.Decode(SharedHolder54.GetItem(Casestatus.Split(l_chrArrSeparator), IntConstants.GetValue(6072)))
        _outputDirectory = CaseID

        Dim dtReturn As New DataTable
        ' The Boolean from TryImportRecords is mapped to 1 or 0 and compared with a constant. On a
        ' match, ErrorMessage is copied out and the empty dtReturn is returned, so no detail entry
        ' is processed. This call is outside the Try, so an exception it throws reaches the
        ' caller.
        If If(TryImportRecords(_loginId, _password, Casestatus, _outputDirectory, CaseTitle, CaseDescription, clientFollowupcomment), 1, 0) = IntConstants.GetValue(6076) Then
            ClientFollowupErrorMessage = ErrorMessage
            Return dtReturn
        End If

        ' Anything thrown from here to the end of the loop is caught below and turned into an
        ' empty result, so a failure on any entry discards all entries.
        Try
            ' Builds a second separator in the same way as the one above, this time for splitting
            ' FollowupDetailList. Each piece becomes one loop pass and one request.
            l_chrArrSeparator = CharArrays.Create(IntConstants.GetValue(6080))
            l_chrArrSeparator(IntConstants.GetValue(6084)) = ChrW(IntConstants.GetValue(6088))
            l_strArrFollowupDetailfirst = FollowupDetailList.Split(l_chrArrSeparator)
            ' The start index, the amount subtracted from Length and the step all come from
            ' constants, so which pieces are visited depends on those values and not only on the
            ' array size.
            For l_intFolloupDetailLoop = IntConstants.GetValue(6092) To l_strArrFollowupDetailfirst.Length - IntConstants.GetValue(6096) Step IntConstants.GetValue(6200)
                l_datatableClientFollowupGrid = New DataTable()
                ' The message is rebuilt from empty on every pass, so each request holds the
                ' fragments for exactly one detail entry and nothing carries over from the
                ' previous one.
                lp_strTileMessage = ""
                ' Fragments are appended in a fixed order and the result is one concatenated text,
                ' so reordering or removing any call changes the request sent. Some entries, such
                ' as 95365, 95580 and 95631, occur more than once on purpose and must not be
                ' merged.
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(75261))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(75445))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(75621))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(75793))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(75953))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(76143))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(76305))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(76497))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95195))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95365))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95408))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95507))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95580))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95631))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95678))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95365))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95747))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95842))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95895))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(96004))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(96107))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(96168))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(96247))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95580))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(95631))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(96298))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(96438))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(96598))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(96790))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(96976))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97132))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97286))

                ' The two branches append the same six fragments except the third one: 97699 when
                ' ClientFollowupQC is set, 98128 otherwise. Any change to the shared fragments has
                ' to be made in both branches.
                If ClientFollowupQC Then
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97446))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97533))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97699))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97831))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97926))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(98017))
                Else
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97446))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97533))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(98128))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97831))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(97926))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(98017))
                End If

                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(98272))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(98367))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(98539))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(98691))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(98794))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(98893))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(98990))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(99182))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(99358))
                ' The case opening date is placed into template 99471 through AlderGlyph.Format.
                ' The same template and date are used again in the UnitID and square-off sections
                ' below.
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, AlderGlyph.Format(StringTable.GetString(99471), CaseOpeningDtm))
                ' Compares the current detail entry with an empty string, with the comparison flag
                ' taken from a constant. When the mapped result equals the constant, template
                ' 99637 is appended, filled with the part of the entry that SharedHolder122.Slice
                ' picks using string-table entries 62 and 55. The same test is repeated in each
                ' optional section that follows.
                If If(ScarletPlinth.Compare(l_strArrFollowupDetailfirst(l_intFolloupDetailLoop), "", IntConstants.GetValue(6100) <> 0) = IntConstants.GetValue(6104), 1, 0) = IntConstants.GetValue(6108) Then
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, AlderGlyph.Format(StringTable.GetString(99637), SharedHolder122.Slice(l_strArrFollowupDetailfirst(l_intFolloupDetailLoop), StringTable.GetString(62), StringTable.GetString(55))))
                End If
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(99777))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(99904))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100042))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100248))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100458))

                ' Adds an optional section that repeats the date line and the detail-slice step.
                ' It uses fragments 100869 and 101087 and closes with 101374. UnitID is a Boolean
                ' mapped to 1 or 0 and compared with a constant.
                If If(UnitID, 1, 0) = IntConstants.GetValue(6112) Then
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100640))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100707))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100869))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(101087))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(101249))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(99358))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, AlderGlyph.Format(StringTable.GetString(99471), CaseOpeningDtm))
                    If If(ScarletPlinth.Compare(l_strArrFollowupDetailfirst(l_intFolloupDetailLoop), "", IntConstants.GetValue(6116) <> 0) = IntConstants.GetValue(6120), 1, 0) = IntConstants.GetValue(6124) Then
                        lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, AlderGlyph.Format(StringTable.GetString(99637), SharedHolder122.Slice(l_strArrFollowupDetailfirst(l_intFolloupDetailLoop), StringTable.GetString(62), StringTable.GetString(55))))
                    End If
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100248))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100458))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(101374))
                End If

                ' The square-off section follows the same pattern as the UnitID section but uses
                ' fragments 101508 and 101702, adds 86594 after the detail slice, and closes with
                ' 101900. When both flags are set, both sections are added in this order.
                If ClientFollowupSquqreOff Then
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100640))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100707))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(101508))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(101702))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(101249))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(99358))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, AlderGlyph.Format(StringTable.GetString(99471), CaseOpeningDtm))
                    If If(ScarletPlinth.Compare(l_strArrFollowupDetailfirst(l_intFolloupDetailLoop), "", IntConstants.GetValue(6128) <> 0) = IntConstants.GetValue(6132), 1, 0) = IntConstants.GetValue(6136) Then
                        lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, AlderGlyph.Format(StringTable.GetString(99637), SharedHolder122.Slice(l_strArrFollowupDetailfirst(l_intFolloupDetailLoop), StringTable.GetString(62), StringTable.GetString(55))))
                    End If
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(86594))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100248))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(100458))
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(101900))
                End If

                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(102046))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(102216))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(102364))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(88691))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(88885))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(89049))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(89144))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(89356))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(89467))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(89550))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(89661))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(89805))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(89356))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(90017))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(89550))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(90100))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(90242))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(90343))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(90519))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(90655))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(90768))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(90900))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(91086))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(91234))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(91398))
                ' A third date template, 91542, is filled with the same CaseOpeningDtm here.
                ' Template 93093 below is filled with it too, so the date appears in up to five
                ' places in one request.
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, AlderGlyph.Format(StringTable.GetString(91542), CaseOpeningDtm))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(91780))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(91895))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(92035))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(92169))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(92246))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(92337))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(92489))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(92590))

                ' The leadership flag adds just this one fragment. The text around it stays the
                ' same whether or not it is added.
                If ClientFollowupLeadership Then
                    lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(92707))
                End If

                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(92887))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, AlderGlyph.Format(StringTable.GetString(93093), CaseOpeningDtm))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(93319))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(93525))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(93723))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(93828))
                lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(93879))

                ' AsInfoType is matched against eight constants. Select Case takes the first Case
                ' that matches, so if two constants were equal only the earlier fragment would be
                ' used. A value that matches none of them adds nothing, and the request is still
                ' sent.
                Select Case AsInfoType
                    Case IntConstants.GetValue(6140)
                        lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(93934))
                    Case IntConstants.GetValue(6144)
                        lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(94041))
                    Case IntConstants.GetValue(6148)
                        lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(94150))
                    Case IntConstants.GetValue(6152)
                        lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(94257))
                    Case IntConstants.GetValue(6156)
                        lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(94366))
                    Case IntConstants.GetValue(6160)
                        lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(94473))
                    Case IntConstants.GetValue(6164)
                        lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(94713))
                    Case IntConstants.GetValue(6168)
                        lp_strTileMessage = clsUtil.AppendString(lp_strTileMessage, StringTable.GetString(94955))
                End Select

                ' Before each request the property is set to string-table entry 679, the same
                ' value the response check below compares against. After a pass that does not exit
                ' early, the property therefore still holds that value.
                ClientFollowupSquqreOffErrorMessage = StringTable.GetString(679)
                ' The response is cleared before each call, so the check below never sees the
                ' previous entry's response.
                l_strResponse = String.Empty
                ' Each pass replaces the grid table with the one returned for this entry's
                ' request. The new DataTable made at the top of the pass is not used once this
                ' assignment runs.
                l_datatableClientFollowupGrid = SharedHolder41.GetTable(Me, lp_strTileMessage, _loginId, _password, _decodedDataString, l_strResponse)

                ' Takes a slice of the response with Shared20.GetPart, using two constant bounds,
                ' and compares it with entry 679. When the mapped result equals the constant, the
                ' rest of the response from a constant position becomes the error text, and the
                ' method returns the empty table.
                If If(ScarletPlinth.Compare(Shared20.GetPart(l_strResponse, IntConstants.GetValue(6172), IntConstants.GetValue(6176)), StringTable.GetString(679), IntConstants.GetValue(6180) <> 0) = IntConstants.GetValue(6184), 1, 0) = IntConstants.GetValue(6188) Then
                    ClientFollowupSquqreOffErrorMessage = SharedHolder72.GetRest(l_strResponse, IntConstants.GetValue(6192))
                    Return dtReturn
                End If

                ' On the pass whose index equals this constant, the accumulator is replaced by a
                ' copy of the returned table. On every other pass DataTable.Merge adds the
                ' returned rows to it, combining rows with matching primary keys when the table
                ' has one.
                If l_intFolloupDetailLoop = IntConstants.GetValue(6196) Then
                    l_datatableClientFollowup = Shared29.CopyTable(l_datatableClientFollowupGrid)
                Else
                    l_datatableClientFollowup.Merge(l_datatableClientFollowupGrid)
                End If
            Next
        Catch ex As Exception
            ' The full exception text, stack trace included, is stored in the property rather than
            ' rethrown. The caller sees only an empty table.
            ClientFollowupSquqreOffErrorMessage = ex.ToString
            Return dtReturn
        End Try
        ' When the loop body never runs, this is the empty table created before the loop.
        ' Otherwise it holds the copied and merged results of every visited entry.
        Return l_datatableClientFollowup
    End Function
#End Region
End Class
