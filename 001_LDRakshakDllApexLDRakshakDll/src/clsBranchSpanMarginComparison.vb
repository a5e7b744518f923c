Imports System.Reflection
Imports System.Threading

''' <summary>
''' Derives from SpanCalculate and offers two routes to a client-wise comparison table. The public
''' BranchSpanMarginComparison imports records and then runs one assembled query. The private
''' CalculateBranchSpanMarginComparison runs four worker threads and then merges their client-wise
''' tables. Both routes return Nothing on failure and leave the reason in
''' BranchSpanMarginComparisonErrorMessage.
''' </summary>
Public NotInheritable Class clsBranchSpanMarginComparison
    Inherits SpanCalculate
    ''' <summary>
    ''' Callers read this field whenever a method returns Nothing. Each successful path sets it back
    ''' to String.Empty just before returning its table.
    ''' </summary>
    Public BranchSpanMarginComparisonErrorMessage As String = String.Empty
    ''' <summary>
    ''' Replaced after each successful run: with an empty TableStructure layout in the public path,
    ''' or with a copy of a period table in the threaded path.
    ''' </summary>
    Public BranchSpanComparisonZoom As DataTable = New DataTable()
    ''' <summary>
    ''' These are stored so the query call and the worker argument strings can read them. DataString
    ''' keeps only the second pipe-separated segment of the caller's string.
    ''' </summary>
    Private LoginId, Password, DataString As String
    Private CurrentDate, ComparisonDate As DateTime
    Private EntireExchange As Boolean
    Private Exchange As String
    ''' <summary>
    ''' Holds the table last produced. It becomes Nothing when GetBranchSpanComparisonDataTable
    ''' fails.
    ''' </summary>
    Private lastResult As DataTable = New DataTable()
    Private LocalOutPutDirectory As String
    ''' <summary>
    ''' Cleared before each step that can report through it. Afterwards a non-blank value means that
    ''' step failed. GetBhavCopyDataTable and the catch block of GetBranchSpanComparisonDataTable
    ''' both write here.
    ''' </summary>
    Private ErrorDescription As String = String.Empty
    ''' <summary>
    ''' Filled by LoadAllSpanTables only after the workers finish. GetBranchSpanComparisonDataTable
    ''' reads its tables, so this must be loaded before that call.
    ''' </summary>
    Private DataSetPeriods As DataSet

    ''' <summary>
    ''' Stores every argument, imports records, builds one SQL text from fragments and runs it
    ''' through GetBhavCopyDataTable. On success it returns that table unchanged.
    ''' </summary>
    Public Function BranchSpanMarginComparison(ByVal LoginId As String, _
                                             ByVal Password As String, _
                                             ByVal DataString As String, _
                                             ByVal CurrentDate As DateTime, _
                                             ByVal ComparisonDate As DateTime, _
                                             ByVal EntireExchange As Boolean, _
                                             ByVal Exchange As String, _
                                             ByVal LocalOutPutDirectory As String, _
                                             ByVal CalledFrom As String, _
                                             ByVal BranchCode As String, _
                                             ByVal ComputerName As String) As DataTable
        Me.LoginId = LoginId
        Me.Password = Password
        ' GetValue(1) keeps the part after the first '|', so "a|b|c" yields "b". A string with no
        ' '|' makes GetValue(1) throw. TryImportRecords below still receives the caller's unsplit
        ' string, while the query uses this segment.
        Me.DataString = DataString.Split("|"c).GetValue(1)
        Me.CurrentDate = CurrentDate
        Me.ComparisonDate = ComparisonDate
        Me.EntireExchange = EntireExchange
        Me.Exchange = Exchange
        Me.LocalOutPutDirectory = LocalOutPutDirectory
        ' The import must succeed before any query runs. On failure the inherited ErrorMessage is
        ' copied to the public field and nothing else is attempted.
        If TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
            Me.BranchSpanMarginComparisonErrorMessage = Me.ErrorMessage
            Return Nothing
        End If

        ' The text is built in three similar parts. Each part appends the server-address fragments
        ' only when ServerAddress is non-blank after Trim, then the client filter, then the
        ' exchange filter if one is set. ResponseData is spliced in twice near the start.
        Dim Query As String = String.Empty
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= "" & ResponseData
        Query &= ""
        Query &= "" & ResponseData
        Query &= ""
        Query &= ""
        If String.IsNullOrEmpty(Trim(ServerAddress)) = False Then
            Query &= ""
        End If
        Query &= ""
        If String.IsNullOrEmpty(Trim(ServerAddress)) = False Then
            Query &= ""
            Query &= ServerAddress.Replace("", "")
        End If
        Query = Query & "" & ClientId.Replace("", "")
        ' The exchange filter is added only when Exchange is non-empty. Single quotes are doubled
        ' so the value stays inside a SQL literal, for example N'E becomes N''E.
        If String.IsNullOrEmpty(Me.Exchange) = False Then
            Query &= "" & Exchange.Replace("'", "''")
        End If
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        If String.IsNullOrEmpty(Trim(ServerAddress)) = False Then
            Query &= ""
        End If
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        If String.IsNullOrEmpty(Trim(ServerAddress)) = False Then
            Query &= ""
            Query &= ServerAddress.Replace("", "")
        End If
        Query = Query & "" & ClientId.Replace("", "")
        If String.IsNullOrEmpty(Me.Exchange) = False Then
            Query &= "" & Exchange.Replace("'", "''")
        End If
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        If String.IsNullOrEmpty(Trim(ServerAddress)) = False Then
            Query &= ""
        End If
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""
        If String.IsNullOrEmpty(Trim(ServerAddress)) = False Then
            Query &= ""
            Query &= ServerAddress.Replace("", "")
        End If
        Query &= ""
        Query = Query & "" & ClientId.Replace("", "")
        If String.IsNullOrEmpty(Me.Exchange) = False Then
            Query &= "" & Exchange.Replace("'", "''")
        End If
        Query &= ""
        Query &= ""
        Query &= ""
        Query &= ""

        ' Cleared first, so a non-empty value after the call can only come from this call.
        Me.ErrorDescription = String.Empty
        Me.lastResult = GetBhavCopyDataTable(Me, Query, Me.LoginId, Me.Password, Me.DataString, Me.ErrorDescription)
        If Not Me.ErrorDescription = String.Empty Then
            Me.BranchSpanMarginComparisonErrorMessage = ErrorDescription
            Return Nothing
        End If
        ' On success the zoom table is reset to the empty TableStructure layout before the result
        ' is handed back.
        Me.BranchSpanComparisonZoom = UserDefineFunctions.TableStructure()
        Me.BranchSpanMarginComparisonErrorMessage = String.Empty
        Return Me.lastResult
    End Function

    ''' <summary>
    ''' Threaded variant: it imports, starts four workers that fill shared inherited tables and
    ''' error fields, waits for them, loads the period tables and merges everything. It returns
    ''' Nothing if any worker or the merge reports an error.
    ''' </summary>
    Private Function CalculateBranchSpanMarginComparison(ByVal LoginId As String, _
                                             ByVal Password As String, _
                                             ByVal DataString As String, _
                                             ByVal CurrentDate As DateTime, _
                                             ByVal ComparisonDate As DateTime, _
                                             ByVal EntireExchange As Boolean, _
                                             ByVal Exchange As String, _
                                             ByVal LocalOutPutDirectory As String, _
                                             ByVal CalledFrom As String, _
                                             ByVal BranchCode As String, _
                                             ByVal ComputerName As String) As DataTable
        Me.LoginId = LoginId
        Me.Password = Password
        Me.DataString = DataString.Split("|"c).GetValue(1)
        Me.CurrentDate = CurrentDate
        Me.ComparisonDate = ComparisonDate
        Me.EntireExchange = EntireExchange
        Me.Exchange = Exchange
        Me.LocalOutPutDirectory = LocalOutPutDirectory

        Dim ClientSpanArguments, PreviousSpanArguments As String
        Dim ReportThread, PremiumThread, PreviousSpanThread, ClientSpanThread As Thread

        ' As in the public method, the unsplit DataString goes to the import while the workers get
        ' the split segment.
        If TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
            Me.BranchSpanMarginComparisonErrorMessage = Me.ErrorMessage
            Return Nothing
        End If

        ' Each worker takes a single Object argument, so its inputs are packed into one formatted
        ' string. When EntireExchange is False, Exchange is added to both the previous-span and
        ' the client-span arguments; otherwise neither carries it.
        ClientSpanArguments = String.Format("", Me.LoginId, Me.Password, Me.DataString, Me.CurrentDate)
        PreviousSpanArguments = String.Empty
        If Me.EntireExchange Then
            PreviousSpanArguments = String.Format("", Me.LoginId, Me.Password, Me.DataString, ComparisonDate)
            ClientSpanArguments &= ""
        Else
            PreviousSpanArguments = String.Format("", Me.LoginId, Me.Password, Me.DataString, ComparisonDate, Exchange)
            ClientSpanArguments = ClientSpanArguments & Exchange & ""
        End If
        ClientSpanArguments &= ""

        ' All five error fields must be blank before the threads start. The wait loop stops at the
        ' first non-blank one, so text left over from an earlier run would end the wait at once.
        Me.BranchSpanMarginComparisonErrorMessage = String.Empty
        SpanErrorMessage = String.Empty
        PreviousSpanErrorMessage = String.Empty
        PremiumErrorMessage = String.Empty
        MtmForSquareOffWErrorMessage = String.Empty
        Me.ErrorDescription = String.Empty

        ' The four workers run at the same time and share inherited fields with this method. Their
        ' results land in tables such as ClientWisePreviousSpan, ClientWiseFomtm and
        ' ClientWisePremium.
        ClientSpanThread = New Thread(AddressOf GetClientSpanCallPutTrade) With {.Name = ""}
        ClientSpanThread.Start(ClientSpanArguments)
        ReportThread = New Thread(AddressOf BuildSpanReport) With {.Name = ""}
        ReportThread.Start(String.Format("", Me.LoginId, Me.Password, Me.DataString, CurrentDate))
        PreviousSpanThread = New Thread(AddressOf CalculatePreviousSpan) With {.Name = ""}
        PreviousSpanThread.Start(PreviousSpanArguments)
        PremiumThread = New Thread(AddressOf BuildPremiumTable) With {.Name = ""}
        PremiumThread.Start(String.Format("", Me.LoginId, Me.Password, Me.DataString, CurrentDate))

        ' Polls once a second. It leaves when all four threads are Stopped or Aborted, or as soon
        ' as any error field holds non-blank text, whichever comes first.
        Do
            If (ClientSpanThread.ThreadState = ThreadState.Stopped Or ClientSpanThread.ThreadState = ThreadState.Aborted) _
                And (ReportThread.ThreadState = ThreadState.Stopped Or ReportThread.ThreadState = ThreadState.Aborted) _
                And (PreviousSpanThread.ThreadState = ThreadState.Stopped Or PreviousSpanThread.ThreadState = ThreadState.Aborted) _
                And (PremiumThread.ThreadState = ThreadState.Stopped Or PremiumThread.ThreadState = ThreadState.Aborted) Then
                Exit Do
            End If
            If Trim(Me.BranchSpanMarginComparisonErrorMessage) <> "" Then
                Exit Do
            End If
            If Trim(SpanErrorMessage) <> "" Then
                Exit Do
            End If
            If Trim(PreviousSpanErrorMessage) <> "" Then
                Exit Do
            End If
            If Trim(PremiumErrorMessage) <> "" Then
                Exit Do
            End If
            If Trim(MtmForSquareOffWErrorMessage) <> "" Then
                Exit Do
            End If
            Thread.Sleep(1000)
        Loop

        ' Worker messages are appended in a fixed order, span, previous span, premium, then MTM,
        ' so several failures appear as one concatenated string.
        Me.BranchSpanMarginComparisonErrorMessage &= SpanErrorMessage
        Me.BranchSpanMarginComparisonErrorMessage &= PreviousSpanErrorMessage
        Me.BranchSpanMarginComparisonErrorMessage &= PremiumErrorMessage
        Me.BranchSpanMarginComparisonErrorMessage &= MtmForSquareOffWErrorMessage
        ' Abort is called on every thread, including finished ones, so that workers still running
        ' when the loop ended on an error are stopped.
        ClientSpanThread.Abort()
        PreviousSpanThread.Abort()
        PremiumThread.Abort()
        ReportThread.Abort()

        ' Any collected error ends the run here, before the period tables are loaded or merged.
        If Trim(Me.BranchSpanMarginComparisonErrorMessage) <> "" Then
            Return Nothing
        End If

        ' The period tables are loaded only now, after the workers have finished filling the
        ' client-wise tables the merge also reads.
        Me.DataSetPeriods = LoadAllSpanTables(True, False, False)
        Me.lastResult = GetBranchSpanComparisonDataTable()
        ' A non-blank ErrorDescription here comes from the catch block of the merge.
        If Trim(Me.ErrorDescription) <> "" Then
            Me.BranchSpanMarginComparisonErrorMessage &= Me.ErrorDescription
            Return Nothing
        End If
        ' Copy duplicates both schema and rows, so later edits to the zoom table leave
        ' DataSetPeriods untouched.
        If Not Me.lastResult Is Nothing Then
            Me.BranchSpanComparisonZoom = UserDefineFunctions.TableStructure()
            Me.BranchSpanComparisonZoom = Me.DataSetPeriods.Tables("").Copy()
        End If
        Me.BranchSpanMarginComparisonErrorMessage = String.Empty
        Return Me.lastResult
    End Function

    ''' <summary>
    ''' Builds the comparison from the TableStructure layout: three existing key and text columns
    ''' plus eight Decimal columns, keyed on column 0. It fills rows in four passes: period rows,
    ''' previous span, FOMTM, then premium. Each client is looked up with Select and a row is added
    ''' when none matches.
    ''' </summary>
    Private Function GetBranchSpanComparisonDataTable() As DataTable
        Dim LineNumber As Integer
        Dim Result As DataTable
        Dim SecondAmount, FirstAmount As Double
        Dim DTBranchSpanComparison As DataTable
        Dim SecondResetRows, FirstResetRows As DataRow()
        Dim Count, Count1 As Integer
        Dim PreviousRows As DataRow()
        Dim PreviousIndex, Count2, Count3, Count4 As Integer
        Dim FomtmRows As DataRow()
        Dim FomtmIndex, Count5 As Integer
        Dim PremiumRows As DataRow()
        Dim PremiumIndex As Integer

        Try
            DTBranchSpanComparison = UserDefineFunctions.TableStructure()
            Dim Column1 As DataColumn = DTBranchSpanComparison.Columns("")
            Dim Column2 As DataColumn = DTBranchSpanComparison.Columns("")
            Dim Column3 As DataColumn = DTBranchSpanComparison.Columns("")
            Dim Column4 As DataColumn = DTBranchSpanComparison.Columns.Add("", GetType(Decimal))
            Dim Column5 As DataColumn = DTBranchSpanComparison.Columns.Add("", GetType(Decimal))
            Dim Column6 As DataColumn = DTBranchSpanComparison.Columns.Add("", GetType(Decimal))
            Dim Column7 As DataColumn = DTBranchSpanComparison.Columns.Add("", GetType(Decimal))
            Dim Column8 As DataColumn = DTBranchSpanComparison.Columns.Add("", GetType(Decimal))
            Dim Column9 As DataColumn = DTBranchSpanComparison.Columns.Add("", GetType(Decimal))
            Dim Column10 As DataColumn = DTBranchSpanComparison.Columns.Add("", GetType(Decimal))
            Dim Column11 As DataColumn = DTBranchSpanComparison.Columns.Add("", GetType(Decimal))
            ' With column 0 as primary key, adding a second row with the same key throws a
            ' ConstraintException. The catch below turns that into Nothing plus ErrorDescription.
            DTBranchSpanComparison.PrimaryKey = New DataColumn() {DTBranchSpanComparison.Columns(0)}

            ' Each period row adds one new row. Both amounts are clamped at zero, so -250 becomes
            ' 0 and 400 stays 400. The first amount goes to the fifth value and the second to the
            ' seventh, and the rest are zero.
            For Count = 0 To Me.DataSetPeriods.Tables("").Rows.Count - 1
                FirstAmount = 0
                FirstAmount = CDbl(Me.DataSetPeriods.Tables("").Rows(Count)(""))
                If FirstAmount < 0 Then
                    FirstAmount = 0
                End If
                SecondAmount = 0
                SecondAmount = CDbl(Me.DataSetPeriods.Tables("").Rows(Count)(""))
                If SecondAmount < 0 Then SecondAmount = 0
                DTBranchSpanComparison.Rows.Add(New Object() {CStr(Me.DataSetPeriods.Tables("").Rows(Count)("")), _
                                                              CStr(Me.DataSetPeriods.Tables("").Rows(Count)("")), _
                                                              CStr(Me.DataSetPeriods.Tables("").Rows(Count)("")), _
                                                              0, FirstAmount, 0, SecondAmount, 0, 0, 0, 0})
            Next

            ' Previous-span amounts are not clamped. For a matched client they are added to two
            ' existing columns, so 100 plus 40 gives 140. An unmatched client gets a new row with
            ' the amounts in the fourth and sixth values instead.
            For Count1 = 0 To ClientWisePreviousSpan.Rows.Count - 1
                PreviousRows = DTBranchSpanComparison.Select("" & ClientWisePreviousSpan.Rows(Count1)("") & "")
                FirstAmount = 0
                FirstAmount = CDbl(ClientWisePreviousSpan.Rows(Count1)(""))
                SecondAmount = 0
                SecondAmount = CDbl(ClientWisePreviousSpan.Rows(Count1)(""))
                If PreviousRows.Length > 0 Then
                    PreviousIndex = 0
                    PreviousIndex = DTBranchSpanComparison.Rows.IndexOf(PreviousRows(0))
                    DTBranchSpanComparison.Rows(PreviousIndex)("") = DTBranchSpanComparison.Rows(PreviousIndex)("") + FirstAmount
                    DTBranchSpanComparison.Rows(PreviousIndex)("") = DTBranchSpanComparison.Rows(PreviousIndex)("") + SecondAmount
                Else
                    DTBranchSpanComparison.Rows.Add(New Object() {CStr(ClientWisePreviousSpan.Rows(Count1)("")), _
                                                                  CStr(ClientWisePreviousSpan.Rows(Count1)("")), _
                                                                  CStr(ClientWisePreviousSpan.Rows(Count1)("")), _
                                                                  FirstAmount, 0, SecondAmount, 0, 0, 0, 0, 0})
                End If
            Next

            ' Both resets run after the period and previous-span passes. Every row matching each
            ' filter has that column set to zero, whatever those passes wrote.
            FirstResetRows = DTBranchSpanComparison.Select("")
            For Count2 = 0 To FirstResetRows.Length - 1
                FirstResetRows(Count2)("") = 0
            Next

            SecondResetRows = DTBranchSpanComparison.Select("")
            For Count3 = 0 To SecondResetRows.Length - 1
                SecondResetRows(Count3)("") = 0
            Next

            ' This pass only ensures a row exists for each FOMTM client. New rows get all-zero
            ' amounts, and rows already present are left unchanged.
            For Count4 = 0 To ClientWiseFomtm.Rows.Count - 1
                FomtmRows = DTBranchSpanComparison.Select("" & ClientWiseFomtm.Rows(Count4)("") & "")
                If FomtmRows.Length > 0 Then
                    FomtmIndex = 0
                    FomtmIndex = DTBranchSpanComparison.Rows.IndexOf(FomtmRows(0))
                Else
                    DTBranchSpanComparison.Rows.Add(New Object() {CStr(ClientWiseFomtm.Rows(Count4)("")), _
                                                                  CStr(ClientWiseFomtm.Rows(Count4)("")), _
                                                                  CStr(ClientWiseFomtm.Rows(Count4)("")), _
                                                                  0, 0, 0, 0, 0, 0, 0, 0})
                End If
            Next

            ' A matched client has one column overwritten with the premium value in string form. A
            ' new client gets a row whose eleventh value carries the premium, with all other
            ' amounts zero.
            For Count5 = 0 To ClientWisePremium.Rows.Count - 1
                PremiumRows = DTBranchSpanComparison.Select("" & ClientWisePremium.Rows(Count5)("") & "")
                If PremiumRows.Length > 0 Then
                    PremiumIndex = 0
                    PremiumIndex = DTBranchSpanComparison.Rows.IndexOf(PremiumRows(0))
                    DTBranchSpanComparison.Rows(PremiumIndex)("") = CStr(ClientWisePremium.Rows(Count5)(""))
                Else
                    DTBranchSpanComparison.Rows.Add(New Object() {CStr(ClientWisePremium.Rows(Count5)("")), _
                                                                  CStr(ClientWisePremium.Rows(Count5)("")), _
                                                                  CStr(ClientWisePremium.Rows(Count5)("")), _
                                                                  0, 0, 0, 0, 0, 0, 0, _
                                                                  CStr(ClientWisePremium.Rows(Count5)(""))})
                End If
            Next

            Result = DTBranchSpanComparison

        Catch ex As Exception
            ' LineNumber stays 0 unless the marker is found. LastIndexOf is 0-based and Mid is
            ' 1-based, so Mid(…, i + 5) starts reading four characters past the marker's first
            ' character.
            If ex.StackTrace.Contains("") Then
                If Val(ex.StackTrace.LastIndexOf("")) > 0 Then
                    LineNumber = CInt(Mid(ex.StackTrace, ex.StackTrace.LastIndexOf("") + 5))
                End If
            End If
            ' The message carries the exception text, this method's name and the parsed line
            ' number. The caller appends it to the public error field.
            Me.ErrorDescription = "" & ex.Message & "" & MethodBase.GetCurrentMethod().Name & "" & CStr(LineNumber)
            Result = Nothing
        End Try

        Return Result
    End Function

    ''' <summary>The client SPAN worker; what it queries is not in the source, so it reports that where the job reads its failures.</summary>
    Private Sub GetClientSpanCallPutTrade(ByVal ParameterString As Object)
        ' The returned message is stored in the field the wait loop polls. If it is non-blank, the
        ' loop exits early and the message ends up in BranchSpanMarginComparisonErrorMessage.
        MtmForSquareOffWErrorMessage = LogicNotInSource("clsBranchSpanMarginComparison.GetClientSpanCallPutTrade").Message
    End Sub

End Class
