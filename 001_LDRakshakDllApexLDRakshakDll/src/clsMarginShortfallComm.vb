''' <summary>
''' Builds a margin-shortfall table from commodity SPAN records. MarginShortfallComm runs the steps
''' in order: store the credentials, TryImportRecords, a session check, ReadMarginShortfallComm, an
''' error merge and column set-up. At any failing step it returns an empty DataTable and fills
''' MarginShortfallCommErrorMessage. ReadMarginShortfallComm reports back only through the shared
''' fields lastResult and LastError2, and it reads the inherited ResponseData, ClientId and
''' ServerAddress, so it runs only after the import step. CombinedReport switches both the query's
''' filter fragments and the set of column captions.
''' </summary>
Public Class clsMarginShortfallComm
    Inherits SpanCalculate
    ''' <summary>
    ''' Empty after a successful call; otherwise it holds why the call returned an empty table,
    ''' coming from the import, the session check, the query or a caught exception.
    ''' </summary>
    Public MarginShortfallCommErrorMessage As String = String.Empty

    Private LoginId As String
    Private Password As String
    Private DataString As String
    Private ComputerName As String
    ''' <summary>
    ''' Holds the table from the last successful query; it is returned by reference, so the caller
    ''' receives this same instance.
    ''' </summary>
    Private lastResult As New DataTable()
    ''' <summary>
    ''' Error text from ReadMarginShortfallComm; it is reset at the start of each read, so a blank
    ''' value afterwards means the query ran cleanly.
    ''' </summary>
    Private LastError2 As String = String.Empty
    Private ProcessError As String = String.Empty
    Private LocalOutPutDirectory As String = String.Empty
    ''' <summary>
    ''' Chooses the combined variant: an extra CP_Short column, the ClientId filter, an
    ''' always-applied branch filter and "CP"-prefixed captions.
    ''' </summary>
    Private CombinedReport As Boolean

    Public Function MarginShortfallComm(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal PrevDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, ByVal CombinedReport As Boolean) As DataTable
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Only the text before the first comma is kept for FillDatatable, so "a,b" keeps "a"
            ' and a string with no comma is kept whole; TryImportRecords below still receives the
            ' full parameter.
            Me.DataString = CStr(DataString.Split(New Char() {","c}).GetValue(0))
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            Me.CombinedReport = CombinedReport
            If TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                MarginShortfallCommErrorMessage = Me.SpanErrorMessage
                Return New DataTable()
            End If
            ' A blank SessionId after a successful import stops the call before any query is
            ' built.
            If SessionId.Trim() = "" Then
                MarginShortfallCommErrorMessage = "Session is not initialized."
                Return New DataTable()
            End If
            ReadMarginShortfallComm()
            ' Appending SpanErrorMessage means any text left there after a successful import also
            ' fails the call.
            LastError2 = String.Concat("", LastError2, SpanErrorMessage)
            If LastError2.Trim() <> "" Then
                MarginShortfallCommErrorMessage = String.Concat("Error: ", LastError2)
                Return New DataTable()
            End If
            ' Four Double columns are added empty, with no values filled here. The renamed columns
            ' must already exist under the query's aliases, or the lookup throws and the Catch
            ' returns an empty table. The added columns never clash because lastResult is a fresh
            ' query table after each successful read.
            If Me.CombinedReport Then
                Dim marginColumn As DataColumn = lastResult.Columns.Add("Margin", GetType(Double))
                lastResult.Columns("Margin").Caption = "Total Margin"
                Dim collateralColumn As DataColumn = lastResult.Columns.Add("Collateral", GetType(Double))
                lastResult.Columns("Collateral").Caption = "Collateral Available"
                Dim shortfallColumn As DataColumn = lastResult.Columns.Add("Shortfall", GetType(Double))
                lastResult.Columns("Shortfall").Caption = "Margin Shortfall"
                Dim percentColumn As DataColumn = lastResult.Columns.Add("Shortfall %", GetType(Double))
                lastResult.Columns("Shortfall %").Caption = "Shortfall (%)"
                ' Only captions change between the modes; the column names stay the same, so code
                ' that reads by name works with both reports.
                lastResult.Columns("Contract Price").Caption = "CP Contract Price"
                lastResult.Columns("Delta").Caption = "CP Delta"
                lastResult.Columns("IN/PUT/BO QTY").Caption = "Quantity"
                lastResult.Columns("L1").Caption = "CP Level 1"
                lastResult.Columns("L2").Caption = "CP Level 2"
                lastResult.Columns("L3").Caption = "Level 3"
            Else
                Dim marginColumn As DataColumn = lastResult.Columns.Add("Margin", GetType(Double))
                lastResult.Columns("Margin").Caption = "Margin"
                Dim collateralColumn As DataColumn = lastResult.Columns.Add("Collateral", GetType(Double))
                lastResult.Columns("Collateral").Caption = "Collateral"
                Dim shortfallColumn As DataColumn = lastResult.Columns.Add("Shortfall", GetType(Double))
                lastResult.Columns("Shortfall").Caption = "Shortfall"
                Dim percentColumn As DataColumn = lastResult.Columns.Add("Shortfall %", GetType(Double))
                lastResult.Columns("Shortfall %").Caption = "Shortfall (%)"
                lastResult.Columns("Contract Price").Caption = "Contract Price"
                lastResult.Columns("Delta").Caption = "Delta"
                lastResult.Columns("IN/PUT/BO QTY").Caption = "Quantity"
                lastResult.Columns("L1").Caption = "Level 1"
                lastResult.Columns("L2").Caption = "Level 2"
                lastResult.Columns("L3").Caption = "Level 3"
            End If

            ProcessError = ""
            If ProcessError.Trim() <> "" Then
                If ProcessError.Replace(ControlChars.Tab, " "c) <> "" Then
                    MarginShortfallCommErrorMessage = String.Concat("Error: ", ProcessError)
                    Return New DataTable()
                End If
            End If
            MarginShortfallCommErrorMessage = ""
            Return lastResult
        Catch ex As Exception
            Dim trace As New StackTrace(ex, True)
            ' The last frame of an exception's trace belongs to the method holding the Catch, so
            ' this is the line inside MarginShortfallComm where the failure surfaced; it reads 0
            ' when no line information is available.
            Dim lineNumber As Integer = trace.GetFrame(trace.FrameCount - 1).GetFileLineNumber()
            Me.MarginShortfallCommErrorMessage = String.Format("Error: {0}{1}Method: {2}, Line: {3}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name, lineNumber)
            Return New DataTable()
        End Try
    End Function

    Private Sub ReadMarginShortfallComm()
        Dim Sql As String = String.Empty
        Dim dtResult As New DataTable

        ' Cleared first so the caller can treat any text here as coming from this read alone.
        LastError2 = ""
        Dim queryErrorMessage As String
        Try
            queryErrorMessage = String.Empty
            Sql = ""

            ' Both variants share the joins, the violation filters and the file filter; they
            ' differ in the extra column, the ClientId fragment and how the branch filter is
            ' applied.
            If CombinedReport = True Then
                Sql = Sql + vbCrLf + "SELECT DISTINCT PartyShortName [Member]"
                Sql = Sql + vbCrLf + ", MemberReportingID [TMID]"
                Sql = Sql + vbCrLf + ", Comm.BranchCode [CP Code]"
                Sql = Sql + vbCrLf + ", Comm.BranchCode [BC]"
                Sql = Sql + vbCrLf + ", Comm.PAN [PAN No.]"
                Sql = Sql + vbCrLf + ", ClientCode [Security ID]"
                Sql = Sql + vbCrLf + ", MarketType [Contract Type]"
                Sql = Sql + vbCrLf + ", Right(ExpiryDate, 8) [EXP Date]"
                ' Stored values are scaled down: a StrikePrice of 2500000 reads as 250.
                ' ClosingPrice is divided by 10000 and Delta by 10000000, then converted to 2 and
                ' 5 decimal places.
                Sql = Sql + vbCrLf + ", (StrikePrice / 10000) [Strike Price]"
                Sql = Sql + vbCrLf + ", [OptionType] [Option Type]"
                Sql = Sql + vbCrLf + ", Convert(decimal(38,2), ClosingPrice / 10000) [Contract Price]"
                Sql = Sql + vbCrLf + ", Convert(decimal(38,5), Delta / 10000000) [Delta]"
                Sql = Sql + vbCrLf + ", PO_CL Sides"
                Sql = Sql + vbCrLf + ", Quantity [IN/PUT/BO QTY]"
                ' Extra quantity column present only in the combined report.
                Sql = Sql + vbCrLf + ", Quantity [CP_Short /BO QTY]"
                ' L1, L2 and L3 are all copies of Quantity; their captions are set later in
                ' MarginShortfallComm.
                Sql = Sql + vbCrLf + ", Quantity [L1]"
                Sql = Sql + vbCrLf + ", Quantity [L2]"
                Sql = Sql + vbCrLf + ", Quantity [L3]"
                Sql = Sql + vbCrLf + "FROM"
                Sql = Sql + vbCrLf + "SpanCommE WITH (NOLOCK)"
                Sql = Sql + vbCrLf + "Inner Join SpnParamsE Comm WITH (NOLOCK)"
                Sql = Sql + vbCrLf + " on "
                Sql = Sql + vbCrLf + "Comm.PartyCode = SpanCommE.Client_Code inner Join SPANFilesE WITH (NOLOCK)"
                Sql = Sql + vbCrLf + "on SpanCommE.FileName = SPANFilesE.FileName"
                Sql = Sql + vbCrLf + ""
                Sql = Sql + vbCrLf + ""
                Sql = Sql + vbCrLf + "WHERE Viol_Type=1 AND Member_Type=3"
                ' ClientId is used as an SQL fragment whose #TABLE# placeholder is rebound to the
                ' Comm alias.
                Sql = Sql + ClientId.Replace("#TABLE#", "Comm")
                ' Restricts rows to the file named by ResponseData, whose text is placed directly
                ' inside the quotes.
                Sql = Sql + String.Format(vbCrLf + "AND SpanCommE.FileName = '{0}'", ResponseData)
                ' Appended even when ServerAddress is blank, with #FIELD# becoming the qualified
                ' Comm.BranchCode.
                Sql = Sql + ServerAddress.Replace("#FIELD#", "Comm.BranchCode")
                Sql = Sql + vbCrLf + "order by [Member]"
            Else
                Sql = ""
                Sql = Sql + vbCrLf + "SELECT DISTINCT PartyShortName [Member]"
                Sql = Sql + vbCrLf + ", MemberReportingID [TMID]"
                Sql = Sql + vbCrLf + ", Comm.BranchCode [CP Code]"
                Sql = Sql + vbCrLf + ", Comm.BranchCode [BC]"
                Sql = Sql + vbCrLf + ", Comm.PAN [PAN No.]"
                Sql = Sql + vbCrLf + ", ClientCode [Security ID]"
                Sql = Sql + vbCrLf + ", MarketType [Contract Type]"
                Sql = Sql + vbCrLf + ", Right(ExpiryDate, 8) [EXP Date]"
                Sql = Sql + vbCrLf + ", (StrikePrice / 10000) [Strike Price]"
                Sql = Sql + vbCrLf + ", [OptionType] [Option Type]"
                Sql = Sql + vbCrLf + ", Convert(decimal(38,2), ClosingPrice / 10000) [Contract Price]"
                Sql = Sql + vbCrLf + ", Convert(decimal(38,5), Delta / 10000000) [Delta]"
                Sql = Sql + vbCrLf + ", PO_CL Sides"
                Sql = Sql + vbCrLf + ", Quantity [IN/PUT/BO QTY]"
                Sql = Sql + vbCrLf + ", Quantity [L1]"
                Sql = Sql + vbCrLf + ", Quantity [L2]"
                Sql = Sql + vbCrLf + ", Quantity [L3]"
                Sql = Sql + vbCrLf + "FROM"
                Sql = Sql + vbCrLf + "SpanCommE WITH (NOLOCK)"
                Sql = Sql + vbCrLf + "Inner Join SpnParamsE Comm WITH (NOLOCK)"
                Sql = Sql + vbCrLf + " on "
                Sql = Sql + vbCrLf + "Comm.PartyCode = SpanCommE.Client_Code inner Join SPANFilesE WITH (NOLOCK)"
                Sql = Sql + vbCrLf + "on SpanCommE.FileName = SPANFilesE.FileName"
                Sql = Sql + vbCrLf + ""
                Sql = Sql + vbCrLf + ""
                Sql = Sql + vbCrLf + "WHERE Viol_Type=1 AND Member_Type=3"
                Sql = Sql + String.Format(vbCrLf + "AND SpanCommE.FileName = '{0}'", ResponseData)
                ' Here the fragment is added only when non-blank, and #FIELD# becomes the
                ' unqualified BranchCode.
                If String.IsNullOrEmpty(ServerAddress.Trim()) = False Then Sql = Sql + ServerAddress.Replace("#FIELD#", "BranchCode")
                Sql = Sql + vbCrLf + "order by [Member]"
            End If

            ' Uses the first comma segment of DataString; a failure is detected by reading
            ' queryErrorMessage afterwards.
            dtResult = FillDatatable(Sql, LoginId, Password, DataString, queryErrorMessage)
            ' Any non-empty text counts as failure, even tabs or spaces alone. On failure
            ' lastResult keeps its previous table, which the caller then discards.
            If queryErrorMessage.Replace(ControlChars.Tab, " "c) <> "" Then
                LastError2 = queryErrorMessage
            Else
                lastResult = dtResult
                ' The primary key is set only when every Security ID is distinct: 5 rows with 5
                ' distinct IDs get the key, while 5 rows with 4 distinct IDs do not, since
                ' duplicate keys would throw.
                If lastResult.DefaultView.ToTable(True, "Security ID").Rows.Count = lastResult.Rows.Count Then
                    lastResult.PrimaryKey = New DataColumn() {lastResult.Columns("Security ID")}
                End If
            End If
        Catch ex As Exception
            ' The text ends with a newline, and the caller prefixes "Error: " before publishing
            ' it.
            LastError2 = String.Concat("Error. ReadMarginShortfallComm: ", ex.Message, Environment.NewLine)
        End Try
    End Sub
End Class
