''' <summary>
''' Takes login, password, a pipe-separated data string, a business date and an exchange code, and
''' produces a table of net open quantities from a SPAN run. MinimumSpan imports the records, builds
''' an XML header, gets portfolio ids from GenRiskFile, builds a position XML fragment, and runs
''' SPAN_Calculation on a worker thread. GetNetOpenValue then reads the NetOpen result table into
''' lastResult with derived columns. MinimumSpan must run first because GetNetOpenValue relies on
''' _ExchCode and _EntireExpiry set there. The outcome is reported through MinimumSpanErrorMessage,
''' which holds "E010,015" when a table is returned.
''' </summary>
Public NotInheritable Class ClsMiniMumSpan : Inherits SpanCalculate
    ''' <summary>
    ''' Public status read by callers after MinimumSpan. It holds "E010," plus the inherited
    ''' SpanErrorMessage on import or calculation failure, "PortFolio Not found" when GenRiskFile
    ''' yields no rows, exception text plus ",E10,&lt;method&gt;,&lt;line&gt;" on an exception, and
    ''' "E010,015" on success.
    ''' </summary>
    Public MinimumSpanErrorMessage As String = String.Empty
    Private _LoginId As String
    Private _Password As String
    ''' <summary>
    ''' Only the text before the first "|" of the DataString argument; the full string goes to
    ''' TryImportRecords.
    ''' </summary>
    Private _DataString As String
    Private _TransactionDate As Date
    Private _LocalOutPutDirectory As String = String.Empty
    ''' <summary>
    ''' Rebuilt from scratch by each GetNetOpenValue call and returned by MinimumSpan only when the
    ''' status starts with "E010,015".
    ''' </summary>
    Private lastResult As New DataTable
    ''' <summary>
    ''' Snapshot of the inherited SpanErrorMessage, taken after the worker-thread wait loop ends.
    ''' </summary>
    Private StrErrorMessage As String = String.Empty
    ''' <summary>
    ''' Chooses between the per-row position request and the single-position request, and selects
    ''' the ListResFiles flags in GetNetOpenValue.
    ''' </summary>
    Private _EntireExpiry As Boolean
    ''' <summary>
    ''' Copy of the exchange code used by GetNetOpenValue; MinimumSpan itself tests the ExchCode
    ''' parameter, trimmed, against "X", "N", "B", "M", "MX", "C" and "F".
    ''' </summary>
    Private _ExchCode As String = String.Empty
    Private _CalledFrom As String
    Private DtMinActive As New DataTable


    Public Function MinimumSpan(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal ExchCode As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, ByVal EntireExpiry As Boolean) As DataTable
        Try
            _LoginId = LoginId
            _Password = Password
            ' "ABC|XYZ" becomes "ABC", and a string with no "|" is kept whole. A Nothing
            ' DataString raises NullReferenceException here, which the Catch turns into the E10
            ' message.
            _DataString = CStr(DataString.Split("|"c).GetValue(0))
            _TransactionDate = TransactionDate
            _LocalOutPutDirectory = LocalOutPutDirectory
            _ExchCode = ExchCode
            _EntireExpiry = EntireExpiry

            _CalledFrom = CalledFrom
            ' VB string equality treats Nothing and "" as equal, so both an empty and a missing
            ' CalledFrom become "Dll".
            If _CalledFrom = Nothing Then _CalledFrom = "Dll"
            ' False here means the import failed. The inherited SpanErrorMessage is passed on
            ' under the E010 prefix.
            If TryImportRecords(_LoginId, _Password, DataString, _LocalOutPutDirectory, _CalledFrom, BranchCode, ComputerName) = False Then
                MinimumSpanErrorMessage = "E010," + SpanErrorMessage
                Return Nothing
            End If
            Dim StrPositionsXml As String = String.Empty
            Dim DtOutput As New DataTable
            Dim StrHeader2 As String = String.Empty
            ' Non-"X" codes get an FO segment with the date as yyyy-MM-dd. "X" gets a CD segment
            ' with dd-MMM-yyyy, whose month abbreviation follows the current culture. The code is
            ' trimmed before comparing, so " X" still counts as "X".
            If Trim(ExchCode) <> "X" Then
                StrHeader2 = ""
                StrHeader2 += ControlChars.CrLf + "<Segment>FO</Segment>"
                StrHeader2 += ControlChars.CrLf + "<Hdr>"
                StrHeader2 += String.Format(ControlChars.CrLf + "<BizDt>{0:yyyy-MM-dd}</BizDt>", _TransactionDate)
                StrHeader2 += String.Format(ControlChars.CrLf + "<ExchCode>{0}</ExchCode>", Trim(ExchCode))
                StrHeader2 += ControlChars.CrLf + "</Hdr>"
            Else
                ' StrHeader2 is still String.Empty from its declaration, so appending gives the
                ' same start as the other branch's reset.
                StrHeader2 += ControlChars.CrLf + "<Segment>CD</Segment>"
                StrHeader2 += ControlChars.CrLf + "<Hdr>"
                StrHeader2 += String.Format(ControlChars.CrLf + "<BizDt>{0:dd-MMM-yyyy}</BizDt>", _TransactionDate)
                StrHeader2 += String.Format(ControlChars.CrLf + "<ExchCode>{0}</ExchCode>", Trim(ExchCode))
                StrHeader2 += ControlChars.CrLf + "</Hdr>"
            End If
            Dim StrPortFolioId As String = String.Empty
            ' GenRiskFile receives this instance, the header and the first data segment, and
            ' returns the portfolio rows; StrPortFolioId is passed ByRef.
            DtOutput = GenRiskFile(Me, StrHeader2, _LoginId, _Password, _DataString, StrPortFolioId)
            Dim SpanPfId As String = ""
            Dim PfID As String

            ' Non-"X" tables are read through the "PortFolioId" column and "X" tables through
            ' "PfId". A missing column throws and ends in the Catch.
            If DtOutput.Rows.Count > 0 Then
                If Trim(ExchCode) <> "X" Then
                    PfID = CStr(DtOutput.Rows(0).Item("PortFolioId"))
                    SpanPfId = CStr(DtOutput.Rows(DtOutput.Rows.Count - 1).Item("PortFolioId"))
                Else
                    PfID = CStr(DtOutput.Rows(0).Item("PfId"))
                End If
            Else
                ' This status has no "E010," prefix, unlike the import and calculation failures.
                MinimumSpanErrorMessage = "PortFolio Not found"
                Return Nothing
            End If

            Dim i As Integer
            ' Three request shapes follow: non-"X" with EntireExpiry (one Pos per row, from row
            ' 7), non-"X" without it (one Pos inside PosData), and "X" (PosData with no Pos
            ' wrapper). Each runs the same thread-and-poll sequence.
            If Trim(ExchCode) <> "X" Then
                If EntireExpiry Then
                    StrPositionsXml = ""
                    ' Rows 0 to 6 are skipped. With 10 rows, i runs 7, 8 and 9, giving three Pos
                    ' blocks with SctyId "007", "008" and "009". With seven or fewer rows the body
                    ' never runs and only the closing tag is appended.
                    For i = 7 To DtOutput.Rows.Count - 1
                        ' PfID is overwritten per row, so each Pos block carries its own row's
                        ' portfolio id instead of row 0's.
                        PfID = CStr(DtOutput.Rows(i).Item("PortFolioId"))
                        ' The "~" goes before every block except the first, so blocks 007, 008 and
                        ' 009 are joined as 007~008~009.
                        If i > 7 Then StrPositionsXml += "~"
                        StrPositionsXml += String.Format(ControlChars.CrLf + "<SctyId>{0}</SctyId>", i.ToString.PadLeft(3, "0"c))
                        StrPositionsXml += ControlChars.CrLf + "<Pos>"
                        StrPositionsXml += ControlChars.CrLf + "<ExchInstrmt>"
                        StrPositionsXml += ControlChars.CrLf + "<InstrmtDesc>"
                        ' M, MX and C are tagged FUT; every other code, including N, B and F, is
                        ' tagged OPT.
                        Select Case Trim(ExchCode)
                            Case "M", "MX", "C"
                                StrPositionsXml += ControlChars.CrLf + "<ProdTyp>FUT</ProdTyp>"
                            Case Else
                                StrPositionsXml += ControlChars.CrLf + "<ProdTyp>OPT</ProdTyp>"
                        End Select
                        ' B writes three Series elements, N writes empty instrument elements and
                        ' no Series, and M, MX and C use series 10 here (11 in the single-position
                        ' branch). Series elements are appended without a preceding CrLf.
                        Select Case Trim(ExchCode)
                            Case "B"
                                StrPositionsXml += "<Series>03 </Series>"
                                StrPositionsXml += "<Series>01 </Series>"
                                StrPositionsXml += "<Series>02 </Series>"
                            Case "N"
                                StrPositionsXml += ControlChars.CrLf + "<UndrlygSymb />"
                                StrPositionsXml += ControlChars.CrLf + "<XpryDt />"
                                StrPositionsXml += ControlChars.CrLf + "<StrkPric />"
                                StrPositionsXml += ControlChars.CrLf + "<OptTyp />"
                                StrPositionsXml += ControlChars.CrLf + "<MMY />"
                                StrPositionsXml += ControlChars.CrLf + "<CFI />"
                            Case "M", "MX", "C"
                                StrPositionsXml += "<Series>10 </Series>"
                            Case Else
                                StrPositionsXml += "<Series>00 </Series>"
                        End Select
                        StrPositionsXml += ControlChars.CrLf + "</InstrmtDesc>"
                        StrPositionsXml += ControlChars.CrLf + "</ExchInstrmt>"
                        StrPositionsXml += ControlChars.CrLf + "<AN5064>"
                        StrPositionsXml += ControlChars.CrLf + "<AnExRateAttrbt>"
                        StrPositionsXml += ControlChars.CrLf + "<Fld4005>WGTTY</Fld4005>"
                        StrPositionsXml += ControlChars.CrLf + "<Fld4006>WGTTY</Fld4006>"
                        StrPositionsXml += ControlChars.CrLf + "</AnExRateAttrbt>"
                        StrPositionsXml += ControlChars.CrLf + "</AN5064>"
                        StrPositionsXml += ControlChars.CrLf + "<MinNetOpnPos>"
                        StrPositionsXml += ControlChars.CrLf + "</MinNetOpnPos>"
                        ' This branch names the element PrtflId; the other two branches use Prtfl.
                        StrPositionsXml += String.Format(ControlChars.CrLf + "<PrtflId>{0}</PrtflId>", PfID)
                        StrPositionsXml += String.Format(ControlChars.CrLf + "<Exch>{0}</Exch>", Trim(ExchCode))
                        StrPositionsXml += ControlChars.CrLf + "</Pos>"
                    Next
                    StrPositionsXml += ControlChars.CrLf + "</Positions>"
                    Dim StrParameterString As String = String.Empty
                    ' Six "|"-separated fields in fixed order: login, password, first data
                    ' segment, date as yyyyMMdd, the untrimmed exchange code, then the XML
                    ' fragment.
                    StrParameterString = String.Format("{0}|{1}|{2}|{3:yyyyMMdd}|{4}|{5}", _LoginId, _Password, _DataString, _TransactionDate, ExchCode, StrPositionsXml)

                    ' SpanRiskFiles takes an Object, which makes it usable as a
                    ' ParameterizedThreadStart, so the parameter string is passed through Start.
                    Dim th As New System.Threading.Thread(AddressOf SpanRiskFiles) With {.Name = "MinimumSpan"}
                    th.Start(StrParameterString)
                    ' Polls until the worker stops or is aborted, or until the inherited
                    ' SpanErrorMessage becomes non-blank. Sleep(0) only yields the rest of the
                    ' time slice, so this loop keeps the calling thread busy.
                    Do Until (th.ThreadState = Threading.ThreadState.Stopped) Or (th.ThreadState = Threading.ThreadState.Aborted)
                        If Trim(SpanErrorMessage) <> "" Then
                            Exit Do
                        End If
                        Threading.Thread.Sleep(0)
                    Loop
                    StrErrorMessage = ""
                    ' The message is copied before Abort so the later check works from one
                    ' consistent value.
                    StrErrorMessage = Me.SpanErrorMessage
                    ' Called whether the loop ended by thread completion or by an early error
                    ' message.
                    th.Abort()
                    If Trim(StrErrorMessage) <> "" Then
                        MinimumSpanErrorMessage = "E010," + StrErrorMessage
                        Return Nothing
                    End If
                    ' GetNetOpenValue sets the status to "E010,015" only when all its steps
                    ' succeed. Otherwise the status holds its exception text, and Nothing is
                    ' returned.
                    GetNetOpenValue()
                    ' Mid with start 1 and length 8 compares the first eight characters, so any
                    ' status beginning "E010,015" passes.
                    If Mid(MinimumSpanErrorMessage, 1, 8) <> "E010,015" Then
                        Return Nothing
                    End If
                    MinimumSpanErrorMessage = "E010,015"
                    Return lastResult
                Else
                    ' Single-position request: one Pos wrapped in PosData, with PfID taken from
                    ' the first row.
                    StrPositionsXml = ""
                    StrPositionsXml += ControlChars.CrLf + "<PosData>"
                    StrPositionsXml += ControlChars.CrLf + "<Pos>"
                    StrPositionsXml += ControlChars.CrLf + "<ExchInstrmt>"
                    StrPositionsXml += ControlChars.CrLf + "<InstrmtDesc>"
                    Select Case Trim(ExchCode)
                        Case "M", "MX", "C"
                            StrPositionsXml += ControlChars.CrLf + "<ProdTyp>FUT</ProdTyp>"
                        Case Else
                            StrPositionsXml += ControlChars.CrLf + "<ProdTyp>OPT</ProdTyp>"
                    End Select
                    Select Case Trim(ExchCode)
                        Case "B"
                            StrPositionsXml += "<Series>03 </Series>"
                            StrPositionsXml += "<Series>01 </Series>"
                            StrPositionsXml += "<Series>02 </Series>"
                        Case "N"
                            StrPositionsXml += ControlChars.CrLf + "<UndrlygSymb />"
                            StrPositionsXml += ControlChars.CrLf + "<XpryDt />"
                            StrPositionsXml += ControlChars.CrLf + "<StrkPric />"
                            StrPositionsXml += ControlChars.CrLf + "<OptTyp />"
                            StrPositionsXml += ControlChars.CrLf + "<MMY />"
                            StrPositionsXml += ControlChars.CrLf + "<CFI />"
                        Case "M", "MX", "C"
                            ' M, MX and C use series 11 in this branch, versus 10 in the per-row
                            ' branch.
                            StrPositionsXml += "<Series>11 </Series>"
                        Case Else
                            StrPositionsXml += "<Series>00 </Series>"
                    End Select
                    StrPositionsXml += ControlChars.CrLf + "</InstrmtDesc>"
                    StrPositionsXml += ControlChars.CrLf + "</ExchInstrmt>"
                    StrPositionsXml += ControlChars.CrLf + "<AN5064>"
                    StrPositionsXml += ControlChars.CrLf + "<AnExRateAttrbt>"
                    StrPositionsXml += ControlChars.CrLf + "<Fld4005>WGTTY</Fld4005>"
                    StrPositionsXml += ControlChars.CrLf + "<Fld4006>WGTTY</Fld4006>"
                    StrPositionsXml += ControlChars.CrLf + "</AnExRateAttrbt>"
                    StrPositionsXml += ControlChars.CrLf + "</AN5064>"
                    StrPositionsXml += ControlChars.CrLf + "<MinNetOpnPos>"
                    StrPositionsXml += ControlChars.CrLf + "</MinNetOpnPos>"
                    StrPositionsXml += String.Format(ControlChars.CrLf + "<Prtfl>{0}</Prtfl>", PfID)
                    StrPositionsXml += String.Format(ControlChars.CrLf + "<Exch>{0}</Exch>", Trim(ExchCode))
                    StrPositionsXml += ControlChars.CrLf + "</Pos>"
                    StrPositionsXml += ControlChars.CrLf + "</PosData>"
                    Dim StrParameterString2 As String = String.Empty
                    StrParameterString2 = String.Format("{0}|{1}|{2}|{3:yyyyMMdd}|{4}|{5}", _LoginId, _Password, _DataString, _TransactionDate, ExchCode, StrPositionsXml)

                    ' Same wait, snapshot, abort and net-open sequence as the per-row branch, on a
                    ' fresh thread.
                    Dim th2 As New System.Threading.Thread(AddressOf SpanRiskFiles) With {.Name = "MinimumSpan"}
                    th2.Start(StrParameterString2)
                    Do Until (th2.ThreadState = Threading.ThreadState.Stopped) Or (th2.ThreadState = Threading.ThreadState.Aborted)
                        If Trim(SpanErrorMessage) <> "" Then
                            Exit Do
                        End If
                        Threading.Thread.Sleep(0)
                    Loop
                    StrErrorMessage = ""
                    StrErrorMessage = Me.SpanErrorMessage
                    th2.Abort()
                    If Trim(StrErrorMessage) <> "" Then
                        MinimumSpanErrorMessage = "E010," + StrErrorMessage
                        Return Nothing
                    End If
                    GetNetOpenValue()
                    If Mid(MinimumSpanErrorMessage, 1, 8) <> "E010,015" Then
                        Return Nothing
                    End If
                    MinimumSpanErrorMessage = "E010,015"
                    Return lastResult
                End If
            Else
                ' "X" request: ExchInstrmt and the remaining elements sit directly under PosData,
                ' with no Pos wrapper.
                StrPositionsXml = ""
                StrPositionsXml += ControlChars.CrLf + "<PosData>"
                StrPositionsXml += ControlChars.CrLf + "<ExchInstrmt>"
                StrPositionsXml += ControlChars.CrLf + "<InstrmtDesc>"
                Select Case Trim(ExchCode)
                    ' Only M and MX are tagged CUR here; C falls to OPT, unlike the non-"X"
                    ' branches where C is FUT.
                    Case "M", "MX"
                        StrPositionsXml += ControlChars.CrLf + "<ProdTyp>CUR</ProdTyp>"
                    Case Else
                        StrPositionsXml += ControlChars.CrLf + "<ProdTyp>OPT</ProdTyp>"
                End Select
                Select Case Trim(ExchCode)
                    ' C shares B's three Series elements in this branch, and M and MX use series
                    ' 12.
                    Case "B", "C"
                        StrPositionsXml += "<Series>03 </Series>"
                        StrPositionsXml += "<Series>01 </Series>"
                        StrPositionsXml += "<Series>02 </Series>"
                    Case "N"
                        StrPositionsXml += ControlChars.CrLf + "<UndrlygSymb />"
                        StrPositionsXml += ControlChars.CrLf + "<XpryDt />"
                        StrPositionsXml += ControlChars.CrLf + "<StrkPric />"
                        StrPositionsXml += ControlChars.CrLf + "<OptTyp />"
                        StrPositionsXml += ControlChars.CrLf + "<MMY />"
                        StrPositionsXml += ControlChars.CrLf + "<CFI />"
                    Case "M", "MX"
                        StrPositionsXml += "<Series>12 </Series>"
                    Case Else
                        StrPositionsXml += "<Series>00 </Series>"
                End Select
                StrPositionsXml += ControlChars.CrLf + "</InstrmtDesc>"
                StrPositionsXml += ControlChars.CrLf + "</ExchInstrmt>"
                StrPositionsXml += ControlChars.CrLf + "<AN5064>"
                StrPositionsXml += ControlChars.CrLf + "<AnExRateAttrbt>"
                StrPositionsXml += ControlChars.CrLf + "<Fld4005>WGTTY</Fld4005>"
                StrPositionsXml += ControlChars.CrLf + "<Fld4006>WGTTY</Fld4006>"
                StrPositionsXml += ControlChars.CrLf + "</AnExRateAttrbt>"
                StrPositionsXml += ControlChars.CrLf + "</AN5064>"
                StrPositionsXml += ControlChars.CrLf + "<MinNetOpnPos>"
                StrPositionsXml += ControlChars.CrLf + "</MinNetOpnPos>"
                StrPositionsXml += String.Format(ControlChars.CrLf + "<Prtfl>{0}</Prtfl>", PfID)
                StrPositionsXml += String.Format(ControlChars.CrLf + "<Exch>{0}</Exch>", Trim(ExchCode))
                StrPositionsXml += ControlChars.CrLf + "</PosData>"
                Dim StrParameterString3 As String = String.Empty
                StrParameterString3 = String.Format("{0}|{1}|{2}|{3:yyyyMMdd}|{4}|{5}", _LoginId, _Password, _DataString, _TransactionDate, ExchCode, StrPositionsXml)

                ' Third copy of the worker-thread sequence, identical except for the parameter
                ' string.
                Dim th3 As New System.Threading.Thread(AddressOf SpanRiskFiles) With {.Name = "MinimumSpan"}
                th3.Start(StrParameterString3)
                Do Until (th3.ThreadState = Threading.ThreadState.Stopped) Or (th3.ThreadState = Threading.ThreadState.Aborted)
                    If Trim(SpanErrorMessage) <> "" Then
                        Exit Do
                    End If
                    Threading.Thread.Sleep(0)
                Loop
                StrErrorMessage = ""
                StrErrorMessage = Me.SpanErrorMessage
                th3.Abort()
                If Trim(StrErrorMessage) <> "" Then
                    MinimumSpanErrorMessage = "E010," + StrErrorMessage
                    Return Nothing
                End If
                GetNetOpenValue()
                If Mid(MinimumSpanErrorMessage, 1, 8) <> "E010,015" Then
                    Return Nothing
                End If
                MinimumSpanErrorMessage = "E010,015"
                Return lastResult
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            ' The last frame of an exception's trace is the frame where it was caught, so LineNo
            ' points into MinimumSpan. It is 0 when no line information is available.
            Dim LineNo As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            ' GetCurrentMethod inside the Catch names MinimumSpan. The prefix is "E10", not the
            ' "E010" used elsewhere.
            MinimumSpanErrorMessage = String.Format("{0},{1},{2},{3}", ex.ToString, "E10", System.Reflection.MethodBase.GetCurrentMethod().Name, LineNo)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds lastResult from the NetOpen table of the SPAN result files and sets the success
    ''' status. It reports failure only through MinimumSpanErrorMessage and never throws.
    ''' </summary>
    Private Sub GetNetOpenValue()
        Dim DtNetOpen As New DataTable
        Dim ds As DataSet, DsNetOpen As DataSet, DsNetOpen2 As DataSet
        Try
            ' Flags passed to ListResFiles: non-"X" with EntireExpiry (True, True, True), non-"X"
            ' without it (True, True, False), and "X" (False, False, True).
            If Trim(_ExchCode) <> "X" Then
                If _EntireExpiry = True Then
                    ds = ListResFiles(True, True, True)
                    ' If the DataSet has no "NetOpen" table, DtNetOpen becomes Nothing and the
                    ' Merge below throws into the Catch.
                    DtNetOpen = ds.Tables("NetOpen")
                Else
                    DsNetOpen = ListResFiles(True, True, False)
                    DtNetOpen = DsNetOpen.Tables("NetOpen")
                End If
            Else
                DsNetOpen2 = ListResFiles(False, False, True)
                DtNetOpen = DsNetOpen2.Tables("NetOpen")
            End If

            ' A new table each time, so a failed call leaves lastResult empty or half-built rather
            ' than holding the previous result.
            lastResult = New DataTable

            ' CCY and AllcaId take the default String type; the other ten columns are Decimal so
            ' their expressions produce numbers.
            Dim CcyFld As DataColumn = lastResult.Columns.Add("CCY")
            Dim AllcaId As DataColumn = lastResult.Columns.Add("AllcaId")
            Dim Series As DataColumn = lastResult.Columns.Add("Series", GetType(Decimal))
            Dim Expiry1 As DataColumn = lastResult.Columns.Add("Expiry1", GetType(Decimal))
            Dim Expiry2 As DataColumn = lastResult.Columns.Add("Expiry2", GetType(Decimal))
            Dim Expiry3 As DataColumn = lastResult.Columns.Add("Expiry3", GetType(Decimal))
            Dim StrikePrice As DataColumn = lastResult.Columns.Add("StrikePrice", GetType(Decimal))
            Dim Options As DataColumn = lastResult.Columns.Add("Options", GetType(Decimal))
            Dim StrikePrice2 As DataColumn = lastResult.Columns.Add("StrikePrice2", GetType(Decimal))
            Dim DailyProfitDetailss As DataColumn = lastResult.Columns.Add("DailyProfitDetailss", GetType(Decimal))
            Dim StrikePrice5064 As DataColumn = lastResult.Columns.Add("StrikePrice5064", GetType(Decimal))
            Dim UnderlyingSymbol As DataColumn = lastResult.Columns.Add("UnderlyingSymbol", GetType(Decimal))

            ' Merge adds NetOpen's own columns (NetQty, LotSize and so on) with its rows. The
            ' expressions set next depend on those columns; if one is missing, setting its
            ' expression throws into the Catch.
            lastResult.Merge(DtNetOpen)
            ' Every row reports the constant currency INR.
            lastResult.Columns("CCY").Expression = "'INR'"
            lastResult.Columns("Expiry2").Expression = "IsNull(NetQty2, 0)"
            ' N multiplies by lot size: NetQty 3 with LotSize 50 gives 150. F divides: NetQty 150
            ' with LotSize 50 gives 3. Other codes keep NetQty as is. A null LotSize counts as 1
            ' and a null quantity as 0.
            If Trim(_ExchCode) = "N" Then
                lastResult.Columns("Series").Expression = "IsNull(NetQty, 0) * IsNull(LotSize, 1)"
                lastResult.Columns("Expiry1").Expression = "IsNull(NetQty1, 0) * IsNull(LotSize, 1)"
            ElseIf Trim(_ExchCode) <> "F" Then
                lastResult.Columns("Series").Expression = "IsNull(NetQty, 0)"
                lastResult.Columns("Expiry1").Expression = "IsNull(NetQty1, 0)"
            Else
                lastResult.Columns("Series").Expression = "IsNull(NetQty, 0) / IsNull(LotSize, 1)"
                lastResult.Columns("Expiry1").Expression = "IsNull(NetQty1, 0) / IsNull(LotSize, 1)"
            End If
            ' Expiry2, Expiry3 and the remaining columns copy their source value unchanged for
            ' every exchange, with nulls replaced by 0.
            lastResult.Columns("Expiry3").Expression = "IsNull(NetQty3, 0)"
            lastResult.Columns("StrikePrice").Expression = "IsNull(Strike, 0)"
            lastResult.Columns("Options").Expression = "IsNull(OptQty, 0)"
            lastResult.Columns("StrikePrice2").Expression = "IsNull(Strike2, 0)"
            lastResult.Columns("DailyProfitDetailss").Expression = "IsNull(DailyProfit, 0)"
            lastResult.Columns("StrikePrice5064").Expression = "IsNull(Strike5064, 0)"
            lastResult.Columns("UnderlyingSymbol").Expression = "IsNull(UndrlygQty, 0)"
            ' Set only after every column is in place; MinimumSpan treats this prefix as the sign
            ' that lastResult is ready to return.
            MinimumSpanErrorMessage = "E010,015"
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            Dim LineNo As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            ' Same message format as MinimumSpan's Catch; GetCurrentMethod here names
            ' GetNetOpenValue.
            MinimumSpanErrorMessage = String.Format("{0},{1},{2},{3}", ex.ToString, "E10", System.Reflection.MethodBase.GetCurrentMethod().Name, LineNo)
        End Try
    End Sub
    ''' <summary>
    ''' Thread body: runs the SPAN calculation for the login|password|data|date|exchange|XML
    ''' request built in MinimumSpan. Its failures land in SpanErrorMessage.
    ''' </summary>
    Private Sub SpanRiskFiles(ByVal ParameterString As Object)
        ' The Object from Thread.Start is converted back to the six-field string built in
        ' MinimumSpan.
        SPAN_Calculation(CStr(ParameterString))
    End Sub

    ''' <summary>The SPAN result files as tables (NetOpen among them); how they are read is not in the source.</summary>
    Private Function ListResFiles(ByVal First As Boolean, ByVal Second As Boolean, ByVal Third As Boolean) As DataSet
        Throw LogicNotInSource("ClsMiniMumSpan.ListResFiles")
    End Function

    ''' <summary>Writes the risk file for the XML header and returns its portfolios; not in the source.</summary>
    Private Shared Function GenRiskFile(ByVal Owner As ApexClass, ByVal Header As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef PortFolioId As String) As DataTable
        Throw LogicNotInSource("ClsMiniMumSpan.GenRiskFile")
    End Function

End Class
