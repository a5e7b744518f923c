' Fetches one report table and reshapes it. ClientPureRisk stores the caller's inputs in fields,
' imports records, requires a non-blank SessionId, and then calls GetSpecificUserDetails. That
' method builds a long request text from StringTable fragments, sends it through FetchData, and
' adds computed columns to the table it gets back. Some fragments are chosen by ReportType, and
' others are formatted with the AmountIn value or with ResponseData. The two methods pass results
' and errors through the lastResult and LastError2 fields, so the fields must be set before the
' second method runs. Option Compare Text makes every string equality and Select Case test here
' case-insensitive.
Option Compare Text

Imports Support

''' <summary>
''' SessionId, ErrorMessage, ResponseData, ServerAddress, TryImportRecords and FetchData are not
''' declared in this class, and the code below relies on each of them.
''' </summary>
Public NotInheritable Class ClsClientPureRisk
    Inherits SpanCalculate
    ''' <summary>
    ''' Holds the status of the last ClientPureRisk call. Success sets it to the StringTable 679
    ''' token, and each failure path sets it to an error message. Callers must read it, because
    ''' failures still return a DataTable.
    ''' </summary>
    Public ClientPureRiskErrorMessage As String = String.Empty
    ''' <summary>
    ''' DataString holds one trimmed element of the caller's text. GetSpecificUserDetails passes
    ''' these fields, not the raw parameters, to FetchData.
    ''' </summary>
    Private LoginId, Password, DataString As String
    Dim TransactionDate As Date
    ''' <summary>
    ''' GetSpecificUserDetails assigns this only when ReportType matches one of its cases, and
    ''' nothing clears it. With an unmatched ReportType, ClientPureRisk returns whatever an earlier
    ''' call left here, or an empty table on first use.
    ''' </summary>
    Dim lastResult As New DataTable
    ''' <summary>
    ''' Carries errors out of GetSpecificUserDetails. It is empty when no error was recorded, and
    ''' otherwise holds FetchData's status text or a formatted exception message.
    ''' </summary>
    Dim LastError2 As String = String.Empty
    ''' <summary>
    ''' Holds the AmountIn argument and is the format argument for most request fragments.
    ''' </summary>
    Dim IsSpan As Double
    Dim DirOfLocalOutPut As String = String.Empty
    ''' <summary>
    ''' Chooses the request fragments, computed-column expressions and row filters in
    ''' GetSpecificUserDetails.
    ''' </summary>
    Dim ReportType As String = String.Empty

    ''' <summary>
    ''' Returns the shaped table on success and DataTableHolder.Table on every failure, so
    ''' ClientPureRiskErrorMessage is the only way to tell the two apart. Each call overwrites the
    ''' instance fields that GetSpecificUserDetails later reads.
    ''' </summary>
    Public Function ClientPureRisk(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, ByVal IsSpanCalculate As Boolean, ByVal SpanClientCode As String, ByVal IncludeSpan As Boolean, ByVal AmountIn As Double, ByVal ReportType As String) As DataTable
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Split breaks DataString on every character in Separators, and any slot left
            ' unassigned holds ChrW(0), which also acts as a separator. If DataString is Nothing
            ' or has too few parts for the chosen index, the exception goes to the catch below.
            Dim Separators(IntConstants.GetValue(9228) - 1) As Char
            Separators(IntConstants.GetValue(9232)) = ChrW(IntConstants.GetValue(9236))
            Me.DataString = DataString.Split(Separators)(IntConstants.GetValue(9240)).Trim()
            Me.DirOfLocalOutPut = LocalOutPutDirectory
            Me.IsSpan = AmountIn
            Me.ReportType = ReportType
            ' Receives the DataString parameter as passed in, not the split and trimmed field. On
            ' failure the inherited ErrorMessage is copied out and no fetch is attempted.
            If TryImportRecords(Me.LoginId, Me.Password, DataString, DirOfLocalOutPut, CalledFrom, BranchCode, ComputerName) = False Then
                ClientPureRiskErrorMessage = Me.ErrorMessage
                Return DataTableHolder.Table
            End If
            ' Trim turns a Nothing SessionId into an empty string, so a missing session and a
            ' blank one both stop here.
            If Trim(SessionId) = "" Then
                ClientPureRiskErrorMessage = StringTable.GetString(375353)
                Return DataTableHolder.Table
            End If
            ' Reports only through lastResult and LastError2, since it catches its own exceptions.
            GetSpecificUserDetails()

            ' A non-empty LastError2 still counts as success when its leading slice equals the 679
            ' token. Otherwise the 684 fragment is put in front of it. Substring throws if
            ' LastError2 is shorter than the slice, and the catch then reports that exception
            ' instead.
            If (Trim(LastError2) = "") = False Then
                If (LastError2.Substring(IntConstants.GetValue(9268), IntConstants.GetValue(9272)) = StringTable.GetString(679)) = False Then
                    ClientPureRiskErrorMessage = StringTable.GetString(684) & LastError2
                    Return DataTableHolder.Table
                End If
            End If
            ' Success sets the status to the same 679 token, so callers can compare against it.
            ClientPureRiskErrorMessage = StringTable.GetString(679)
            Return lastResult
        Catch Ex As Exception
            ' Passing True captures file and line information. The frame is counted back from the
            ' end of the trace, and GetFileLineNumber gives 0 when no debug symbols are present.
            Dim ExceptionTrace As New StackTrace(Ex, True)
            Dim LineNumber As Integer = ExceptionTrace.GetFrame(ExceptionTrace.FrameCount - IntConstants.GetValue(9292)).GetFileLineNumber()
            ' Combines the exception text, a fixed fragment, this method's name from reflection
            ' and the line number into one message.
            ClientPureRiskErrorMessage = String.Format(StringTable.GetString(291970), Ex.Message, StringTable.GetString(34818), System.Reflection.MethodBase.GetCurrentMethod().Name, LineNumber)
            Return DataTableHolder.Table
        End Try
    End Function

    ''' <summary>
    ''' Builds the request, calls FetchData and turns the returned table into lastResult, recording
    ''' any error in LastError2. It reads LoginId, Password, DataString, IsSpan and ReportType from
    ''' fields, so ClientPureRisk must set them first.
    ''' </summary>
    Private Sub GetSpecificUserDetails()
        Dim FileName As String
        Dim FileNamePattern As String = String.Empty
        FileName = String.Empty
        ' Clears any error left by a previous call so it cannot be mistaken for this call's error.
        ' lastResult is not reset in the same way.
        LastError2 = ""
        Try
            FileNamePattern = ""
            FileNamePattern &= StringTable.GetString(375372)
            FileNamePattern &= StringTable.GetString(375592)
            FileNamePattern &= StringTable.GetString(375711)
            FileNamePattern &= StringTable.GetString(375830)
            FileNamePattern &= StringTable.GetString(375957)
            FileNamePattern &= StringTable.GetString(376076)

            ' Each Select on ReportType appends one variant of a fragment, and the first case
            ' accepts two report types. A ReportType that matches no case appends nothing, which
            ' leaves the request shorter.
            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    FileNamePattern &= String.Format(StringTable.GetString(376211), IsSpan)
                Case StringTable.GetString(376347)
                    FileNamePattern &= String.Format(StringTable.GetString(376360), IsSpan)
                Case StringTable.GetString(376578)
                    FileNamePattern &= String.Format(StringTable.GetString(376597), IsSpan)
            End Select

            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    FileNamePattern &= String.Format(StringTable.GetString(376741), IsSpan)
                Case StringTable.GetString(376347)
                    FileNamePattern &= String.Format(StringTable.GetString(376873), IsSpan)
                Case StringTable.GetString(376578)
                    FileNamePattern &= String.Format(StringTable.GetString(377085), IsSpan)
            End Select

            ' These fragments are appended for every ReportType. String.Format renders the Double
            ' IsSpan using the current culture, so the decimal separator depends on the machine's
            ' settings.
            FileNamePattern &= String.Format(StringTable.GetString(377225), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(377369), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(377496), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(377636), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(377763), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(377895), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(378027), IsSpan)

            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    FileNamePattern &= String.Format(StringTable.GetString(378154), IsSpan)
                Case StringTable.GetString(376347)
                    FileNamePattern &= String.Format(StringTable.GetString(378290), IsSpan)
                Case StringTable.GetString(376578)
                    FileNamePattern &= String.Format(StringTable.GetString(378506), IsSpan)
            End Select

            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    FileNamePattern &= String.Format(StringTable.GetString(378650), IsSpan)
                Case StringTable.GetString(376347)
                    FileNamePattern &= String.Format(StringTable.GetString(378769), IsSpan)
                Case StringTable.GetString(376578)
                    FileNamePattern &= String.Format(StringTable.GetString(378961), IsSpan)
            End Select

            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    FileNamePattern &= String.Format(StringTable.GetString(379088), IsSpan)
                Case StringTable.GetString(376347)
                    FileNamePattern &= String.Format(StringTable.GetString(379207), IsSpan)
                Case StringTable.GetString(376578)
                    FileNamePattern &= String.Format(StringTable.GetString(379399), IsSpan)
            End Select

            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    FileNamePattern &= String.Format(StringTable.GetString(379526), IsSpan)
                Case StringTable.GetString(376347)
                    FileNamePattern &= String.Format(StringTable.GetString(379653), IsSpan)
                Case StringTable.GetString(376578)
                    FileNamePattern &= String.Format(StringTable.GetString(379857), IsSpan)
            End Select

            FileNamePattern &= String.Format(StringTable.GetString(379993), IsSpan)

            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    FileNamePattern &= String.Format(StringTable.GetString(380120), IsSpan)
                Case StringTable.GetString(376347)
                    FileNamePattern &= String.Format(StringTable.GetString(380247), IsSpan)
                Case StringTable.GetString(376578)
                    FileNamePattern &= String.Format(StringTable.GetString(380449), IsSpan)
            End Select

            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    FileNamePattern &= String.Format(StringTable.GetString(380585), IsSpan)
                Case StringTable.GetString(376347)
                    FileNamePattern &= String.Format(StringTable.GetString(380704), IsSpan)
                Case StringTable.GetString(376578)
                    FileNamePattern &= String.Format(StringTable.GetString(380896), IsSpan)
            End Select

            FileNamePattern &= String.Format(StringTable.GetString(381023), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(381136), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(381318), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(381502), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(381619), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(381740), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(381861), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(381982), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(382118), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(382250), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(382390), IsSpan)

            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    FileNamePattern &= String.Format(StringTable.GetString(382534), IsSpan)
                Case StringTable.GetString(376347)
                    FileNamePattern &= String.Format(StringTable.GetString(382680), IsSpan)
                Case StringTable.GetString(376578)
                    FileNamePattern &= String.Format(StringTable.GetString(382904), IsSpan)
            End Select

            FileNamePattern &= String.Format(StringTable.GetString(383050), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(383186), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(383358), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(383514), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(383682), IsSpan)
            FileNamePattern &= String.Format(StringTable.GetString(383838), IsSpan)
            FileNamePattern &= StringTable.GetString(383996)
            ' The same run of fragments (384221, 384458, 384644, 384808, 385002 and 385164)
            ' repeats five times, with a different fragment placed before and in the middle of
            ' each run. Two of them are formatted with ResponseData, so changing a shared fragment
            ' changes all five blocks.
            FileNamePattern &= StringTable.GetString(384083)
            FileNamePattern &= StringTable.GetString(384221)
            FileNamePattern &= StringTable.GetString(384351)
            FileNamePattern &= StringTable.GetString(384458)
            FileNamePattern &= String.Format(StringTable.GetString(384644), ResponseData)
            FileNamePattern &= StringTable.GetString(384808)
            FileNamePattern &= String.Format(StringTable.GetString(385002), ResponseData)
            FileNamePattern &= StringTable.GetString(385164)
            FileNamePattern &= StringTable.GetString(385265)
            FileNamePattern &= StringTable.GetString(384221)
            FileNamePattern &= StringTable.GetString(385368)
            FileNamePattern &= StringTable.GetString(384458)
            FileNamePattern &= String.Format(StringTable.GetString(384644), ResponseData)
            FileNamePattern &= StringTable.GetString(384808)
            FileNamePattern &= String.Format(StringTable.GetString(385002), ResponseData)
            FileNamePattern &= StringTable.GetString(385164)
            FileNamePattern &= StringTable.GetString(385475)
            FileNamePattern &= StringTable.GetString(384221)
            FileNamePattern &= StringTable.GetString(385580)
            FileNamePattern &= StringTable.GetString(384458)
            FileNamePattern &= String.Format(StringTable.GetString(384644), ResponseData)
            FileNamePattern &= StringTable.GetString(384808)
            FileNamePattern &= String.Format(StringTable.GetString(385002), ResponseData)
            FileNamePattern &= StringTable.GetString(385164)
            FileNamePattern &= StringTable.GetString(385687)
            FileNamePattern &= StringTable.GetString(384221)
            FileNamePattern &= StringTable.GetString(385794)
            FileNamePattern &= StringTable.GetString(384458)
            FileNamePattern &= String.Format(StringTable.GetString(384644), ResponseData)
            FileNamePattern &= StringTable.GetString(384808)
            FileNamePattern &= String.Format(StringTable.GetString(385002), ResponseData)
            FileNamePattern &= StringTable.GetString(385164)
            FileNamePattern &= StringTable.GetString(385901)
            FileNamePattern &= StringTable.GetString(384221)
            FileNamePattern &= StringTable.GetString(386008)
            FileNamePattern &= StringTable.GetString(384458)
            FileNamePattern &= String.Format(StringTable.GetString(384644), ResponseData)
            FileNamePattern &= StringTable.GetString(384808)
            FileNamePattern &= String.Format(StringTable.GetString(385002), ResponseData)
            FileNamePattern &= StringTable.GetString(385164)
            FileNamePattern &= StringTable.GetString(386115)
            FileNamePattern &= StringTable.GetString(386220)
            FileNamePattern &= StringTable.GetString(386293)
            FileNamePattern &= StringTable.GetString(386398)

            ' Of the two report types that share the first case elsewhere, only this one gets the
            ' extra fragment.
            Select Case Me.ReportType
                Case StringTable.GetString(376202)
                    FileNamePattern &= StringTable.GetString(386558)
            End Select
            ' Trim of Nothing gives an empty string, so a missing ServerAddress is skipped rather
            ' than throwing. When present, the address is added with one fragment inside it
            ' replaced by another.
            If String.IsNullOrEmpty(Trim(ServerAddress)) = False Then FileNamePattern &= ServerAddress.Replace(StringTable.GetString(942), StringTable.GetString(386669))
            FileNamePattern &= StringTable.GetString(386710)

            Dim file As New DataTable
            ' The New DataTable above is discarded and replaced by FetchData's result.
            file = FetchData(FileNamePattern, LoginId, Password, DataString, FileName)
            ' FileName is read after the call as a status. If its leading slice is not the 679
            ' token, its whole text becomes LastError2 and lastResult is left unchanged. A
            ' FileName shorter than the slice makes Substring throw, and the catch records that
            ' exception.
            If (FileName.Substring(IntConstants.GetValue(9688), IntConstants.GetValue(9692)) = StringTable.GetString(679)) = False Then
                LastError2 = FileName
                Exit Sub
            End If

            ' The key comes from one named column, placed in an array whose size is a constant.
            ' Setting PrimaryKey throws if that column holds duplicate or null values, and the
            ' exception ends up in LastError2.
            Dim dc(IntConstants.GetValue(9708) - 1) As DataColumn
            dc(IntConstants.GetValue(9712)) = file.Columns(StringTable.GetString(386823))
            file.PrimaryKey = dc

            Dim dcMarginSpan As DataColumn
            ' Adds a computed Double column, with its expression chosen by ReportType. Columns.Add
            ' throws DuplicateNameException if the fetched table already has that name. With an
            ' unmatched ReportType no column is added and dcMarginSpan stays Nothing.
            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    dcMarginSpan = file.Columns.Add(StringTable.GetString(386846), GetType(Double), StringTable.GetString(386865))
                Case StringTable.GetString(376347)
                    dcMarginSpan = file.Columns.Add(StringTable.GetString(386846), GetType(Double), StringTable.GetString(387015))
                Case StringTable.GetString(376578)
                    dcMarginSpan = file.Columns.Add(StringTable.GetString(386846), GetType(Double), StringTable.GetString(387102))
            End Select
            ' This column is added for every ReportType before the report-specific columns, so
            ' expressions set later can refer to it. A DataTable rejects an expression that names
            ' a column it does not have.
            Dim dcAddedSpan As DataColumn = file.Columns.Add(StringTable.GetString(387159), GetType(Double), StringTable.GetString(387176))

            ' dcAddedSpan is reassigned here, so it ends up referring only to the last column
            ' added. The existing column named by 387349 must already exist, from FetchData or the
            ' additions above. Otherwise the indexer returns Nothing and setting Expression
            ' throws. Once set, Expression makes that column computed and read-only.
            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    dcAddedSpan = file.Columns.Add(StringTable.GetString(387237), GetType(Double), StringTable.GetString(387246))
                    file.Columns(StringTable.GetString(387349)).Expression = StringTable.GetString(387368)
                Case StringTable.GetString(376347)
                    dcAddedSpan = file.Columns.Add(StringTable.GetString(387237), GetType(Double), StringTable.GetString(387246))
                    file.Columns(StringTable.GetString(387349)).Expression = StringTable.GetString(387856)
                Case StringTable.GetString(376578)
                    ' This report type uses its own expression for the added column as well as for
                    ' the replaced one.
                    dcAddedSpan = file.Columns.Add(StringTable.GetString(387237), GetType(Double), StringTable.GetString(388228))
                    file.Columns(StringTable.GetString(387349)).Expression = StringTable.GetString(388279)
            End Select

            Select Case Me.ReportType
                Case StringTable.GetString(376185), StringTable.GetString(376202)
                    ' These two report types return the whole table, computed columns included.
                    lastResult = file
                Case StringTable.GetString(376347)
                    ' Select filters the rows and returns the matches as an array. CopyToDataTable
                    ' throws on an empty sequence, so when the length check fails, Clone is used
                    ' instead, giving the same schema with no rows.
                    Dim filteredRows As DataRow() = file.Select(StringTable.GetString(388599))
                    If filteredRows.Length > IntConstants.GetValue(9828) Then
                        lastResult = filteredRows.CopyToDataTable()
                    Else
                        lastResult = file.Clone()
                    End If
                Case StringTable.GetString(376578)
                    ' Uses the same pattern with a different filter. A copied result holds new
                    ' rows rather than the rows of file.
                    Dim filteredSkelRows As DataRow() = file.Select(StringTable.GetString(389043))
                    If filteredSkelRows.Length > IntConstants.GetValue(9840) Then
                        lastResult = filteredSkelRows.CopyToDataTable()
                    Else
                        lastResult = file.Clone()
                    End If
            End Select
        Catch Ex As Exception
            ' Any exception here, including one from Substring, PrimaryKey or an expression,
            ' becomes a message stamped with the current time. ClientPureRisk then applies the
            ' same 679-prefix check to it.
            LastError2 = String.Format(StringTable.GetString(291501), Ex.Message, Now)
        End Try
    End Sub
End Class
