''' <summary>
''' Loads one client's risk snapshot, overlays it with that client's latest per-segment margin
''' totals, and returns the merged table, or Nothing with a reason. ClientPureRiskZoom stores its
''' arguments in instance fields and runs an import step. It then starts two threads: one fills
''' dsRMS from a client snapshot and the other fills dsBO from the margin detail table. It waits for
''' both before reading either table. Loader errors are combined and stop the call; otherwise
''' fnUpdateBOMargins copies margins from dsBO into dsRMS by SCR_NAME, and SegmetType can narrow the
''' result. All working state lives in fields, so calls on one instance must not overlap.
''' </summary>
Public NotInheritable Class clsClientPureRiskZoom
    Inherits SpanCalculate

    ''' <summary>
    ''' Set on every return path of ClientPureRiskZoom: "OK" on success, otherwise the error text. A
    ''' failed call returns Nothing, so this is where the caller finds the reason.
    ''' </summary>
    Public ClientPureRiskZoomErrorMessage As String = String.Empty

    Dim strLoginId As String
    Dim strPassword As String
    ''' <summary>
    ''' Holds only the part of DataString before the first '|'. The full string still goes to
    ''' TryImportRecords, while the loaders get this first segment.
    ''' </summary>
    Dim strDatatString As String

    ''' <summary>
    ''' Cutoff date taken from TransactionDate and handed to the snapshot load and to the date
    ''' filters of the MTM query.
    ''' </summary>
    Dim dtLastSOD As Date
    ''' <summary>
    ''' Collects error text for the current call. It is checked while waiting on the loader threads
    ''' and again after they finish.
    ''' </summary>
    Dim LastError2 As String = String.Empty
    Dim strErrorMessage As String = String.Empty
    Dim ClientCode As String = String.Empty
    Dim strBOErrorMessage As String = String.Empty
    Dim strSnapshotError As String = ""
    ''' <summary>
    ''' 1 narrows results to SCR_NAME NSF/NSX and 2 to BSF/BSX. Any other value, including the
    ''' default -1, applies no segment filter.
    ''' </summary>
    Dim SegmetType As Integer

    Dim IsClientPureRiskMTM As Boolean
    ''' <summary>
    ''' Chooses the join shape in fnGetClientPureRiskBOMTM. True joins only the segment master;
    ''' False also requires a matching open-portfolio security and instrument type.
    ''' </summary>
    Dim IsRMSApplied As Boolean = False

    ''' <summary>
    ''' Result table: replaced wholesale by the loader, then updated in place by the margin overlay,
    ''' and possibly replaced again by the segment filter before it is returned.
    ''' </summary>
    Dim dsRMS As New DataTable
    ''' <summary>
    ''' Per-segment SPAN and exposure totals for the client, filled by fnGetClientPureRiskZoom and
    ''' read only after that thread has been joined.
    ''' </summary>
    Dim dsBO As New DataTable

    ''' <summary>
    ''' Any exception inside is caught and turned into an error message, including a Nothing
    ''' DataString, which fails at Split.
    ''' </summary>
    Public Function ClientPureRiskZoom(ByVal LoginId As String _
                            , ByVal Password As String _
                            , ByVal DataString As String _
                            , ByVal TransactionDate As Date _
                            , ByVal ClientCode As String _
                            , Optional ByVal IsClientPureRiskMTM As Boolean = False _
                            , Optional ByVal SegmetType As Integer = -1 _
                            ) As DataTable
        Try
            strLoginId = LoginId
            strPassword = Password
            ' The error fields are cleared because the instance keeps them between calls; stale
            ' text from an earlier call would otherwise abort this one.
            LastError2 = String.Empty
            strBOErrorMessage = String.Empty
            strSnapshotError = String.Empty
            strErrorMessage = String.Empty
            ' Example: "abc|xyz" gives "abc", and a string with no '|' is used whole.
            strDatatString = CStr(DataString.Split(New Char() {"|"c}).GetValue(0))
            Me.ClientCode = ClientCode

            dtLastSOD = TransactionDate
            Me.SegmetType = SegmetType
            Me.IsClientPureRiskMTM = IsClientPureRiskMTM

            ' If the import fails, the threads are never started and GetLastError supplies the
            ' message.
            If TryImportRecords(strLoginId, strPassword, DataString, "", "Pure risk Zoom", "", "") = False Then
                ClientPureRiskZoomErrorMessage = GetLastError()
                Return Nothing
            End If

            ' The thread names do not match the work: thWeeklyReport runs the margin-detail query
            ' into dsBO, and thSummaryReport runs the snapshot load into dsRMS.
            Dim thWeeklyReport As System.Threading.Thread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf fnGetClientPureRiskZoom))
            Dim thSummaryReport As System.Threading.Thread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf fnGetClientPureRiskBO))

            thWeeklyReport.Name = "ClientPureRiskZoom"
            thSummaryReport.Name = "ClientPureRiskBO"
            ' The two loads write different fields (dsRMS or dsBO, and their own error strings),
            ' so they can run side by side without writing to the same field.
            thSummaryReport.Start()
            thWeeklyReport.Start()

            ' Polls every 100 ms until both threads have stopped or aborted, or LastError2 gets
            ' text.
            While True
                If (thWeeklyReport.ThreadState = System.Threading.ThreadState.Stopped Or thWeeklyReport.ThreadState = System.Threading.ThreadState.Aborted) And (thSummaryReport.ThreadState = System.Threading.ThreadState.Stopped Or thSummaryReport.ThreadState = System.Threading.ThreadState.Aborted) Then
                    Exit While
                End If
                If LastError2.Trim <> "" Then
                    Exit While
                End If
                If LastError2.Trim <> "" Then
                    Exit While
                End If
                System.Threading.Thread.Sleep(100)
            End While

            ' The Joins wait for both threads even after an early exit from the loop, so neither
            ' table is read while a loader is still writing it.
            thSummaryReport.Join()
            thWeeklyReport.Join()

            ' Non-empty error texts from the dsBO load and the snapshot load are appended here, so
            ' those failures also abort the call.
            LastError2 = String.Format("{0}{1}{2}", LastError2, strBOErrorMessage, If(strSnapshotError, ""))

            If LastError2.Trim <> "" Then
                ClientPureRiskZoomErrorMessage = "Clent Risk Calculate  : " & LastError2
                Return Nothing
            End If

            ' Must run after both joins, because it reads dsBO and writes into dsRMS. A Nothing
            ' dsRMS makes it record an error instead of throwing.
            fnUpdateBOMargins()

            ' Text beginning with "OK" counts as success; any other non-blank text aborts the call
            ' with Nothing.
            If strErrorMessage.Trim <> "" Then
                If strErrorMessage.Substring(0, 2) <> "OK" Then
                    ClientPureRiskZoomErrorMessage = "Clent Risk Calculate  : " & strErrorMessage
                    Return Nothing
                End If
            End If

            ClientPureRiskZoomErrorMessage = "OK"

            ' The filter runs after the margin overlay, so it only drops rows. Example: with
            ' SegmetType 1 and rows NSF, BSF and NSX, the result keeps NSF and NSX.
            If SegmetType = 1 Then
                Dim drCln() As DataRow = dsRMS.Select("SCR_NAME in ( 'NSF' , 'NSX' )")
                If drCln.Length > 0 Then
                    dsRMS = drCln.CopyToDataTable()
                Else
                    ' CopyToDataTable throws on an empty row set, so Clone returns an empty table
                    ' that keeps dsRMS's columns.
                    dsRMS = dsRMS.Clone
                End If
                drCln = Nothing
            ElseIf SegmetType = 2 Then
                Dim drCln() As DataRow = dsRMS.Select("SCR_NAME in ( 'BSF' , 'BSX' )")
                If drCln.Length > 0 Then
                    dsRMS = drCln.CopyToDataTable()
                Else
                    dsRMS = dsRMS.Clone
                End If
                drCln = Nothing
            End If

            Return dsRMS

        Catch ex As Exception
            ' The last frame of the exception's stack trace is this method's own frame.
            ' GetFileLineNumber gives 0 when no debug symbols are available.
            Dim intLineNo = 0
            Dim objST As New System.Diagnostics.StackTrace(ex, True)
            intLineNo = objST.GetFrame(objST.FrameCount - 1).GetFileLineNumber()

            ' The placeholders are out of order: {2} is the method name, {0} the exception
            ' message, {1} the fixed text and {3} the line number.
            ClientPureRiskZoomErrorMessage = String.Format("Error in {2} About =  {0} {1} : Line No. : {3} ", ex.Message, "Error in CLientPureRiskZoom", System.Reflection.MethodBase.GetCurrentMethod().Name, intLineNo)

            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Runs on its own thread. It copies the session, client id, server address and access token
    ''' from this instance onto a fresh ClsClientSnapShot, then replaces dsRMS with the returned
    ''' table.
    ''' </summary>
    Private Sub fnGetClientPureRiskBO()
        Dim ObjClientSnapshot As ClsClientSnapShot
        ObjClientSnapshot = New ClsClientSnapShot With {
            .SessionId = SessionId,
            .ClientId = ClientId,
            .ServerAddress = ServerAddress,
            .AccessToken = AccessToken
        }

        ' ClientPureRiskZoom appends whatever strSnapshotError holds to its error check after the
        ' join.
        dsRMS = ObjClientSnapshot.LoadSnapshot(strLoginId, strPassword, strDatatString, ClientCode, dtLastSOD, IsClientPureRiskMTM, strSnapshotError)
    End Sub

    ''' <summary>
    ''' Builds and runs a query that yields one row per client, and stores the result in dsRMS. It
    ''' writes dsRMS and strSnapshotError, the same fields as fnGetClientPureRiskBO, so the two must
    ''' not run at the same time.
    ''' </summary>
    Private Sub fnGetClientPureRiskBOMTM()
        Dim strErSeriesName As String = String.Empty
        strSnapshotError = String.Empty
        Dim strError As String

        Try
            strErSeriesName = ""

            ' The inner query "nol" groups loss-rule rows by client and segment, keeping the
            ' earliest and latest creation_date of each group.
            strErSeriesName = strErSeriesName & " Select "
            strErSeriesName = strErSeriesName & " NOL.client_code as Clientcode, max(exchange_segment_master.exchange_segment_key) as segmentcode,"
            strErSeriesName = strErSeriesName & " max(exchange_segment_master.exchange_segment_short_name) as segmentshortname, max(client_detl.rms_creation_date) as rms_date "
            strErSeriesName = strErSeriesName & " From"
            strErSeriesName = strErSeriesName & " ("
            strErSeriesName = strErSeriesName & " Select "
            strErSeriesName = strErSeriesName & " max(CLIENT_MAX_SEGMENT_LOSS_RULE_MASTER.client_code) as Clientcode"
            strErSeriesName = strErSeriesName & " ,max(exchange_segment_master.exchange_segment_key) as segmentcode "
            strErSeriesName = strErSeriesName & " ,max(exchange_segment_master.exchange_segment_short_name) as segmentshortname "
            strErSeriesName = strErSeriesName & " ,min(client_max_segment_loss_rule_master.creation_date) as rms_creation_date "
            strErSeriesName = strErSeriesName & " ,max(client_max_segment_loss_rule_master.creation_date) as  lastactivitydatetime"

            If IsRMSApplied = True Then
                strErSeriesName = strErSeriesName & " From CLIENT_MAX_SEGMENT_LOSS_RULE_MASTER "
                strErSeriesName = strErSeriesName & " Inner Join exchange_segment_master on exchange_segment_master.exchange_segment_key = CLIENT_MAX_SEGMENT_LOSS_RULE_MASTER.exchange_segment_key"
            Else
                strErSeriesName = strErSeriesName & " From CLIENT_MAX_SEGMENT_LOSS_RULE_MASTER "
                strErSeriesName = strErSeriesName & " Inner Join exchange_segment_master "
                strErSeriesName = strErSeriesName & " on exchange_segment_master.exchange_segment_key = CLIENT_MAX_SEGMENT_LOSS_RULE_MASTER.exchange_segment_key"
                strErSeriesName = strErSeriesName & " INNER JOIN volume_open_portfolio_master"
                strErSeriesName = strErSeriesName & " on volume_open_portfolio_master.security_key = CLIENT_MAX_SEGMENT_LOSS_RULE_MASTER.security_key"
                strErSeriesName = strErSeriesName & " Inner Join instrument_type_master"
                strErSeriesName = strErSeriesName & " on instrument_type_master .instrument_type_short_name = volume_open_portfolio_master.instrument_type_short_name"
            End If

            ' Restricts to clients that are not deleted and come either from data source 7 or from
            ' data source 1 with uploading broker 2. The same condition is repeated in the
            ' client_detl subquery.
            strErSeriesName = strErSeriesName & " Where CLIENT_MAX_SEGMENT_LOSS_RULE_MASTER.client_code in ( "
            strErSeriesName = strErSeriesName & " select client_details.client_code FROM client_details where (("
            strErSeriesName = strErSeriesName & " client_details.uploading_broker_key = 2 and client_details.data_source_key = 1 ) or (client_details.data_source_key = 7 )) and "
            strErSeriesName = strErSeriesName & " client_details.is_client_deleted = 0 )"
            ' The dd-MMM-yyyy format drops the time of day. A row stamped later on the dtLastSOD
            ' day therefore compares greater than the literal and is excluded.
            strErSeriesName = strErSeriesName & String.Format(" And CLIENT_MAX_SEGMENT_LOSS_RULE_MASTER.creation_date <= '{0:dd-MMM-yyyy}' ", dtLastSOD)
            strErSeriesName = strErSeriesName & " group by client_max_segment_loss_rule_master.client_code"
            strErSeriesName = strErSeriesName & " , client_max_segment_loss_rule_master.exchange_segment_key"
            strErSeriesName = strErSeriesName & " ) nol"

            ' The left join keeps segment rows for clients with no qualifying client_details row;
            ' their rms_date is then NULL.
            strErSeriesName = strErSeriesName & " Left Join "
            strErSeriesName = strErSeriesName & " ("
            strErSeriesName = strErSeriesName & " Select  "
            strErSeriesName = strErSeriesName & " max(client_details.client_code) as client_code "
            strErSeriesName = strErSeriesName & ", max(client_details.rms_creation_date) as  rms_creation_date "
            strErSeriesName = strErSeriesName & " From client_details "
            strErSeriesName = strErSeriesName & " where ((client_details.uploading_broker_key = 2 and client_details.data_source_key = 1 ) or (client_details.data_source_key = 7 )) and "
            strErSeriesName = strErSeriesName & " client_details.is_client_deleted = 0 "
            strErSeriesName = strErSeriesName & String.Format(" and client_details.rms_creation_date <= '{0:dd-MMM-yyyy}' ", dtLastSOD)
            strErSeriesName = strErSeriesName & " group by client_details.client_code"
            strErSeriesName = strErSeriesName & " ) client_detl "
            strErSeriesName = strErSeriesName & " on client_detl.client_code = nol.client_code"

            strErSeriesName = strErSeriesName & " Left Outer Join exchange_segment_master"
            strErSeriesName = strErSeriesName & " on exchange_segment_master.exchange_segment_key = nol.segmentcode"
            strErSeriesName = strErSeriesName & String.Format(" Where nol.rms_creation_date <= '{0:dd-MMM-yyyy}' ", dtLastSOD)

            ' Uses the same short names as the SegmetType filter in ClientPureRiskZoom.
            If SegmetType = 1 Then
                strErSeriesName = strErSeriesName & " And exchange_segment_master.exchange_segment_short_name in ( 'NSF' , 'NSX' ) "
            ElseIf SegmetType = 2 Then
                strErSeriesName = strErSeriesName & " And exchange_segment_master.exchange_segment_short_name in ( 'BSF' , 'BSX' ) "
            End If

            strErSeriesName = strErSeriesName & String.Format(" And nol.lastactivitydatetime <= '{0:dd-MMM-yyyy}' ", dtLastSOD)
            ' Single quotes in the client code are doubled so the value stays inside the SQL
            ' literal. A Nothing code becomes an empty string.
            strErSeriesName = strErSeriesName & String.Format(" And nol.client_code = '{0}' ", If(ClientCode, "").Replace("'", "''"))
            ' Grouping by client alone collapses all segments into one row, with each max()
            ' picking its segment key, short name and rms date independently.
            strErSeriesName = strErSeriesName & " group by nol.client_code"
            strErSeriesName = strErSeriesName & " order by nol.client_code,max(exchange_segment_master.exchange_segment_key)"

            strError = String.Empty
            dsRMS = fnGetData(strErSeriesName, strLoginId, strPassword, strDatatString, strError)

        Catch ex As Exception
            ' On an exception, dsRMS keeps its previous table and the text in strSnapshotError
            ' marks the load as failed.
            strSnapshotError = "Cannot Get RMS Data MTM:" & ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Runs on its own thread and fills dsBO with the client's SPAN and exposure totals per
    ''' SCR_NAME.
    ''' </summary>
    Private Sub fnGetClientPureRiskZoom()
        Dim strQuery As String = String.Empty
        Dim strError As String

        Try
            strQuery = ""

            strQuery = strQuery & " SELECT SCR_NAME, SUM(SPANMARGIN) AS SPANMARGIN, SUM(EXPOSUREMARGIN) AS EXPOSUREMARGIN "
            ' ResponseData supplies the database name in the db..table form.
            strQuery = strQuery & String.Format(" FROM {0}..CLIENT_MARGIN_DETAIL ", ResponseData)
            ' The latest TRADEDATE is taken across the whole table, not per client. A client with
            ' no rows on that date gets an empty dsBO, so no margins are overwritten.
            strQuery = strQuery & String.Format(" WHERE TRADEDATE = ( SELECT MAX(TRADEDATE) FROM {0}..CLIENT_MARGIN_DETAIL ) ", ResponseData)
            ' Rows whose SPANMARGIN is zero or NULL are dropped before summing, so their exposure
            ' is not counted either. Example: NSF rows (span 100, exposure 20) and (span 0,
            ' exposure 5) give NSF 100/20.
            strQuery = strQuery & " AND ISNULL(SPANMARGIN, 0) <> 0 "
            ' HAVING 1 = 1 is a neutral start so the client condition can be appended with AND.
            ' Grouping also by CLIENTCODE still gives one row per SCR_NAME, because only one
            ' client passes.
            strQuery = strQuery & " GROUP BY SCR_NAME, CLIENTCODE HAVING 1 = 1 "
            strQuery = strQuery & String.Format(" AND CLIENTCODE = '{0}' ", If(ClientCode, "").Replace("'", "''"))

            If SegmetType = 1 Then
                strQuery = strQuery & " AND SCR_NAME in ( 'NSF' , 'NSX' ) "
            ElseIf SegmetType = 2 Then
                strQuery = strQuery & " AND SCR_NAME in ( 'BSF' , 'BSX' ) "
            End If

            strError = String.Empty
            dsBO = fnGetData(strQuery, strLoginId, strPassword, strDatatString, strError)

        Catch ex As Exception
            ' The text lands in strBOErrorMessage, which ClientPureRiskZoom appends to LastError2
            ' after the join, so the call returns Nothing.
            strBOErrorMessage = "Cannot Get RMS Data MTM:" & ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' This copies SPAN and EXPOSURE from each segment summary into dsRMS. The summaries map to
    ''' SCR_NAME codes as NSEF→NSF, BSEF→BSF, CALTATRA→CALTATRA, NCDX→NCX, NSEC→NSX and MCXC→MCXC.
    ''' </summary>
    Private Sub fnApplySpanMargins()
        ' The flags record which of the six summaries have a positive SPAN total. A skipped
        ' summary leaves dsRMS untouched for its SCR_NAME.
        Dim blnBSEF, blnMCXC, blnCALTATRA, blnNCDX, blnNSEC, blnNSEF As Boolean
        Dim intRMSRow As Integer
        Dim drRMS() As DataRow
        Dim intNSEF, intBSEF, intCALTATRA, intNCDX, intNSEC, intMCXC As Integer

        ' Any exception ends the pass without reporting, and updates already written to dsRMS
        ' stay.
        Try
            blnNSEF = False
            blnBSEF = False
            blnCALTATRA = False
            blnMCXC = False
            blnNCDX = False
            blnNSEC = False

            ' Compute returns DBNull for an empty table or all-NULL SPAN values, hence the check
            ' before comparing. Example: SPAN values 0 and 0 sum to 0 and skip the segment; -5 and
            ' 10 sum to 5 and process it.
            If IsDBNull(SummaryWiseSpanNSEF.Compute("SUM(SPAN)", "")) = False Then
                If SummaryWiseSpanNSEF.Compute("SUM(SPAN)", "") > 0 Then blnNSEF = True
            End If
            If IsDBNull(SummaryWiseSpanBSEF.Compute("SUM(SPAN)", "")) = False Then
                If SummaryWiseSpanBSEF.Compute("SUM(SPAN)", "") > 0 Then blnBSEF = True
            End If
            If IsDBNull(SummaryWiseSpanCALTATRA.Compute("SUM(SPAN)", "")) = False Then
                If SummaryWiseSpanCALTATRA.Compute("SUM(SPAN)", "") > 0 Then blnCALTATRA = True
            End If
            If IsDBNull(SummaryWiseSpanMCXC.Compute("SUM(SPAN)", "")) = False Then
                If SummaryWiseSpanMCXC.Compute("SUM(SPAN)", "") > 0 Then blnMCXC = True
            End If
            If IsDBNull(SummaryWiseSpanNCDX.Compute("SUM(SPAN)", "")) = False Then
                If SummaryWiseSpanNCDX.Compute("SUM(SPAN)", "") > 0 Then blnNCDX = True
            End If
            If IsDBNull(SummaryWiseSpanNSEC.Compute("SUM(SPAN)", "")) = False Then
                If SummaryWiseSpanNSEC.Compute("SUM(SPAN)", "") > 0 Then blnNSEC = True
            End If

            intRMSRow = 0

            If blnNSEF = True Then
                For intNSEF = 0 To SummaryWiseSpanNSEF.Rows.Count - 1
                    ' Only the first dsRMS row with this SCR_NAME and SCRIP is updated. A summary
                    ' row with SPAN 0 leaves the existing margins in place, exposure included.
                    drRMS = dsRMS.Select(String.Format("SCR_NAME = 'NSF' AND SCRIP = '{0}'", SummaryWiseSpanNSEF.Rows(intNSEF)("SCRIP")))
                    If drRMS.Length > 0 Then
                        intRMSRow = dsRMS.Rows.IndexOf(drRMS(0))
                        If SummaryWiseSpanNSEF.Rows(intNSEF)("SPAN") <> 0 Then
                            dsRMS.Rows(intRMSRow)("SPAN_MARGIN") = SummaryWiseSpanNSEF.Rows(intNSEF)("SPAN")
                            dsRMS.Rows(intRMSRow)("EXPOSURE_MARGIN") = SummaryWiseSpanNSEF.Rows(intNSEF)("EXPOSURE")
                        End If
                    End If
                Next
            End If

            If blnBSEF = True Then
                For intBSEF = 0 To SummaryWiseSpanBSEF.Rows.Count - 1
                    drRMS = dsRMS.Select(String.Format("SCR_NAME = 'BSF' AND SCRIP = '{0}'", SummaryWiseSpanBSEF.Rows(intBSEF)("SCRIP")))
                    If drRMS.Length > 0 Then
                        intRMSRow = dsRMS.Rows.IndexOf(drRMS(0))
                        If SummaryWiseSpanBSEF.Rows(intBSEF)("SPAN") <> 0 Then
                            dsRMS.Rows(intRMSRow)("SPAN_MARGIN") = SummaryWiseSpanBSEF.Rows(intBSEF)("SPAN")
                            dsRMS.Rows(intRMSRow)("EXPOSURE_MARGIN") = SummaryWiseSpanBSEF.Rows(intBSEF)("EXPOSURE")
                        End If
                    End If
                Next
            End If

            If blnCALTATRA = True Then
                For intCALTATRA = 0 To SummaryWiseSpanCALTATRA.Rows.Count - 1
                    drRMS = dsRMS.Select(String.Format("SCR_NAME = 'CALTATRA' AND SCRIP = '{0}'", SummaryWiseSpanCALTATRA.Rows(intCALTATRA)("SCRIP")))
                    If drRMS.Length > 0 Then
                        intRMSRow = dsRMS.Rows.IndexOf(drRMS(0))
                        If SummaryWiseSpanCALTATRA.Rows(intCALTATRA)("SPAN") <> 0 Then
                            dsRMS.Rows(intRMSRow)("SPAN_MARGIN") = SummaryWiseSpanCALTATRA.Rows(intCALTATRA)("SPAN")
                            dsRMS.Rows(intRMSRow)("EXPOSURE_MARGIN") = SummaryWiseSpanCALTATRA.Rows(intCALTATRA)("EXPOSURE")
                        End If
                    End If
                Next
            End If

            If blnNCDX = True Then
                For intNCDX = 0 To SummaryWiseSpanNCDX.Rows.Count - 1
                    drRMS = dsRMS.Select(String.Format("SCR_NAME = 'NCX' AND SCRIP = '{0}'", SummaryWiseSpanNCDX.Rows(intNCDX)("SCRIP")))
                    If drRMS.Length > 0 Then
                        intRMSRow = dsRMS.Rows.IndexOf(drRMS(0))
                        If SummaryWiseSpanNCDX.Rows(intNCDX)("SPAN") <> 0 Then
                            dsRMS.Rows(intRMSRow)("SPAN_MARGIN") = SummaryWiseSpanNCDX.Rows(intNCDX)("SPAN")
                            dsRMS.Rows(intRMSRow)("EXPOSURE_MARGIN") = SummaryWiseSpanNCDX.Rows(intNCDX)("EXPOSURE")
                        End If
                    End If
                Next
            End If

            If blnNSEC = True Then
                For intNSEC = 0 To SummaryWiseSpanNSEC.Rows.Count - 1
                    drRMS = dsRMS.Select(String.Format("SCR_NAME = 'NSX' AND SCRIP = '{0}'", SummaryWiseSpanNSEC.Rows(intNSEC)("SCRIP")))
                    If drRMS.Length > 0 Then
                        intRMSRow = dsRMS.Rows.IndexOf(drRMS(0))
                        If SummaryWiseSpanNSEC.Rows(intNSEC)("SPAN") <> 0 Then
                            If SummaryWiseSpanNSEC.Rows(intNSEC)("SPAN") <> 0 Then
                                dsRMS.Rows(intRMSRow)("SPAN_MARGIN") = SummaryWiseSpanNSEC.Rows(intNSEC)("SPAN")
                                dsRMS.Rows(intRMSRow)("EXPOSURE_MARGIN") = SummaryWiseSpanNSEC.Rows(intNSEC)("EXPOSURE")
                            End If
                        End If
                    End If
                Next
            End If

            If blnMCXC = True Then
                For intMCXC = 0 To SummaryWiseSpanMCXC.Rows.Count - 1
                    drRMS = dsRMS.Select(String.Format("SCR_NAME = 'MCXC' AND SCRIP = '{0}'", SummaryWiseSpanMCXC.Rows(intMCXC)("SCRIP")))
                    If drRMS.Length > 0 Then
                        intRMSRow = dsRMS.Rows.IndexOf(drRMS(0))
                        If SummaryWiseSpanMCXC.Rows(intMCXC)("SPAN") <> 0 Then
                            dsRMS.Rows(intRMSRow)("SPAN_MARGIN") = SummaryWiseSpanMCXC.Rows(intMCXC)("SPAN")
                            dsRMS.Rows(intRMSRow)("EXPOSURE_MARGIN") = SummaryWiseSpanMCXC.Rows(intMCXC)("EXPOSURE")
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites SPAN_MARGIN and EXPOSURE_MARGIN in dsRMS with the dsBO totals for the same
    ''' SCR_NAME, ignoring SCRIP. dsBO rows with no matching SCR_NAME are skipped.
    ''' </summary>
    Private Sub fnUpdateBOMargins()
        Dim intBORow As Integer
        Dim drRMS() As DataRow
        Dim intRMSRow As Integer

        Try
            For intBORow = 0 To dsBO.Rows.Count - 1
                ' Only the first match is written. If dsRMS has several rows for one SCR_NAME, for
                ' example one per scrip, the others keep their snapshot values.
                drRMS = dsRMS.Select(String.Format("SCR_NAME = '{0}'", dsBO.Rows(intBORow)("SCR_NAME")))
                If drRMS.Length > 0 Then
                    intRMSRow = dsRMS.Rows.IndexOf(drRMS(0))
                    If intRMSRow >= 0 Then
                        ' Values are copied as they are, so an all-NULL EXPOSUREMARGIN sum arrives
                        ' in dsRMS as DBNull.
                        dsRMS.Rows(intRMSRow)("SPAN_MARGIN") = dsBO.Rows(intBORow)("SPANMARGIN")
                        dsRMS.Rows(intRMSRow)("EXPOSURE_MARGIN") = dsBO.Rows(intBORow)("EXPOSUREMARGIN")
                    End If
                End If
            Next
        Catch ex As Exception
            ' This text does not start with "OK", so ClientPureRiskZoom returns Nothing whenever
            ' it is set.
            strErrorMessage = "Cannot Update BO Margins:" & ex.Message
        End Try
    End Sub
End Class
