#Region " Client-turnover class "
''' <summary>
''' Builds and runs two Oracle turnover reports for a caller who must first pass TryImportRecords
''' with the given login, selection string and machine details. Jobbing sums quantity times rate per
''' client, security and transaction account by joining, with UNION ALL, a query over current
''' transaction rows to one over modified rows. Breakup totals buy, sell, total and net turnover
''' plus brokerage per transaction account. Both methods add shared filter fragments after replacing
''' their placeholders with column names, pass the SQL to CompanyDBCON, and report failure by
''' returning Nothing with a ByRef message that no longer starts with the fixed class-and-function
''' prefix.
''' </summary>
Public NotInheritable Class Clientturnover
    Inherits ApexClass

#Region " Jobbing "
    ' ---------------------------------------------------
    ' <Summary>
    '	Returns Jobbing turnover as DataTable
    ' <Parameter>
    '	LoginId						I	-	Login Id
    '	Password					I	-	Password
    '	DataString					I	-	User Selection Criteria
    '	TransactionDate				I	-	Date of transactions
    '	StrikePremium				I	-	For Boolean TURNOVER type
    '							;	true	-	Strike
    '							;	false	-	Premium
    '	LocalOutPutDirectory		I	-	Output location for Logs
    '	CalledFrom					I	-	"WS" or "CON" (CONSOLE or WEBSERVICE)
    '	BranchCode					I	-	Id of branch
    '	ComputerName				I	-	Name of computer
    '	JobbingErrorMessage			O	-	Error returned back to calling function (ByRef)
    ' <Return>
    '	Jobbing As DataTable
    ' </Summary>
    ' ---------------------------------------------------
    Public Function Jobbing(ByVal LoginId As String,
                            ByVal Password As String,
                            ByVal DataString As String,
                            ByVal TransactionDate As Date,
                            ByVal StrikePremium As Boolean,
                            ByVal LocalOutPutDirectory As String,
                            ByVal CalledFrom As String,
                            ByVal BranchCode As String,
                            ByVal ComputerName As String,
                            ByRef JobbingErrorMessage As String) As DataTable
        ' Starts as an empty table but is replaced by whatever CompanyDBCON returns, so callers
        ' should test for Nothing rather than for zero rows.
        Dim dtJobbing As DataTable = New DataTable
        Dim strSQL As String = String.Empty

        ' This 37-character prefix is the success marker: any later step that overwrites the
        ' message with something else is treated as failure at the Mid check after the query runs.
        JobbingErrorMessage = "Class=Clienturnover;Function=Jobbing;"
        Try
            ' Any value other than "CON", including Nothing or lower-case "con", is normalised to
            ' "WS" before it reaches TryImportRecords and the logging check at the end.
            If CalledFrom <> "CON" Then
                ' ------------------------------------------
                '	Called from WebService.
                ' ------------------------------------------
                CalledFrom = "WS"
            End If

            ' ---------------------------------------------
            '	Get Logged In
            ' ---------------------------------------------
            If TryImportRecords(LoginId, Password, DataString, LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                ' On a failed login the base-class message replaces the prefix, so the caller sees
                ' that text and a Nothing result.
                JobbingErrorMessage = MyClass.ErrorMessage
                Return Nothing
            End If

            ' ---------------------------------------------
            '	Authentication success. Proceed
            ' ---------------------------------------------
            strSQL &= "SELECT Nvl(Sum(AIS_TRN.Qty * AIS_TRN.Rate),0) As TurnOver"
            ' The second half of the UNION ALL supplies literal zeros for this column and the
            ' next, so only unmodified-path rows carry StT and BserviceTax values. NVL on STTRate
            ' here makes a missing rate count as zero.
            strSQL &= ",Sum(ABS(AIS_TRN.Qty * NVL(AIS_TRN.STTRate,0) / 100)) As StT"
            strSQL &= ",Sum(ABS(AIS_TRN.Qty * AIS_TRN.STTRate / 100)) As BserviceTax"
            ' The first select fixes the 22 output columns and their names; the "modified segment"
            ' select later must list the same number of columns in the same order or the UNION ALL
            ' fails.
            strSQL &= ",AIS1.ExchangeIsin, AIS1.ISINCode, AIS1.ISINDesc"
            strSQL &= ",AI_CLI.ClientRegNo, AI_CLI.ClientMobileNo1 "
            strSQL &= ",AI_BG.Name As BranchName"
            strSQL &= ",AI_BG.Code As BCode "
            strSQL &= ",AI_GRP.Code As TMCode "
            strSQL &= ",AI_BHO.Code As BHO_Code"
            strSQL &= ",AI_BHO.Name As BHOName"
            strSQL &= ",AIS1.SymbolISID, AI_TR.YTransaction "
            strSQL &= ",Ai_Cli.ClientEmailid, Ai_Cli.ClientEmailid2 "
            strSQL &= ",AI_CLI.ClientStatus, AI_CLI.ClientRegDate, AI_CT.ClientType "
            strSQL &= ",Ai_Cli.ModifiedDate, Ai_Cli.CreatedDate "
            ' The inline view AIS_TRN merges two slices of AT_TRN: rows never modified
            ' (LastModified null, Series required) and rows that were modified (LastModified set).
            ' Both slices drop cancelled rows, adjustment rows flagged 'A', zero quantity or rate,
            ' and any type other than 'D' or 'V'.
            strSQL &= " FROM (SELECT AT_TRN.*"
            ' The tabs and line breaks added between fragments are only whitespace inside the SQL
            ' text and do not change the query.
            strSQL &= vbTab
            strSQL &= " FROM AT_TRN"
            strSQL &= " WHERE AT_TRN.YTransaction IS NOT NULL"
            strSQL &= " AND AT_TRN.LastModified IS NULL"
            strSQL &= " AND AT_TRN.Qty <> 0"
            strSQL &= " AND NVL(AT_TRN.Cancelled,'N') <> 'Y'"
            strSQL &= " AND NVL(AT_TRN.AdjFlag,'N') <> 'A'"
            strSQL &= " AND (AT_TRN.TranType = 'D' OR AT_TRN.TranType = 'V')"
            strSQL &= " AND AT_TRN.Rate <> 0"
            strSQL &= " AND AT_TRN.Series IS NOT NULL"
            strSQL &= " AND AT_TRN.SecurityId IS NOT NULL"
            strSQL &= " "
            strSQL &= vbCrLf
            strSQL &= " UNION ALL SELECT AT_TRN.*"
            strSQL &= vbTab
            strSQL &= " FROM AT_TRN"
            strSQL &= " WHERE AT_TRN.YTransaction IS NOT NULL"
            strSQL &= " AND AT_TRN.LastModified IS NOT NULL"
            strSQL &= " AND NVL(AT_TRN.Cancelled,'N') <> 'Y'"
            strSQL &= " AND NVL(AT_TRN.AdjFlag,'N') <> 'A'"
            strSQL &= " AND (AT_TRN.TranType = 'D' OR AT_TRN.TranType = 'V')"
            strSQL &= " AND AT_TRN.Qty <> 0 AND AT_TRN.Rate <> 0"
            strSQL &= " AND AT_TRN.SecurityId IS NOT NULL"
            strSQL &= ") AIS_TRN"
            ' ai_client is read across the @ROSETTA database link, so client columns come from
            ' that remote schema while AT_TRN and the lookup tables are local.
            strSQL &= ",(Select * FROM ai_client@ROSETTA) Ai_Cli"
            strSQL &= ",AI_TR"
            strSQL &= ",(Select SymbolISID, Series, ExchangeIsin, ISINCode, ISINDesc From AI_SYMBOL) AIS1"
            strSQL &= ",Ai_BranchGroup AI_BG"
            strSQL &= ",Ai_BranchHO AI_BHO "
            strSQL &= " "
            strSQL &= vbCrLf
            strSQL &= ",AI_ClientType AI_CT"
            strSQL &= ",(Select Code, ClientId From Ai_Group Where Type = 'TM') AI_GRP"
            strSQL &= " WHERE AI_CLI.ClientId = AIS_TRN.ClientId"
            strSQL &= " AND AIS_TRN.YTransaction = AI_TR.YTransaction"
            strSQL &= " AND AIS_TRN.SecurityId = AIS1.SymbolISID"
            strSQL &= " AND AIS_TRN.Series = AIS1.Series"
            strSQL &= " AND AI_BG.BranchId = AI_CLI.BranchId AND AI_BG.Type = 'BO'"
            strSQL &= " AND AI_BG.Co_Code = AI_BHO.Code AND AI_BHO.Type = 'EX'"
            strSQL &= " AND AI_CT.ClientTypeId = AI_CLI.ClientTypeId AND AI_GRP.ClientId(+) = AI_CLI.ClientId"
            ' A client counts only if created on or before TransactionDate; the date is written as
            ' a string literal with day, abbreviated month and four-digit year, so the database
            ' converts it for the comparison.
            strSQL &= String.Format(" AND AI_Cli.CREATEDDATE <= '{0:dd-MMM-yyyy}'", TransactionDate)
            ' Each shared fragment holds a named placeholder that is swapped for the column this
            ' half filters on; here the settlement placeholder in AccessToken becomes
            ' AIS_TRN.SettlementNo, while the modified half maps it to A$Transaction.Y$TXNNo.
            strSQL &= ServerAddress.Replace("@Transaction", "AIS_TRN.YTransaction")
            strSQL &= ClientId.Replace("@Client", "AIS_TRN.ClientId")
            strSQL &= AccessToken.Replace("@Settlement", "AIS_TRN.SettlementNo")
            ' This half keeps only active ('A') clients, whereas the modified half accepts 'A' and
            ' 'D'.
            strSQL &= " AND AI_TR.DMATYPE <> 'N' AND AI_CLI.CLIENTSTATUS = 'A'"
            ' Every non-aggregated select column is listed here, so adding a column to the select
            ' also needs it here and in the second GROUP BY.
            strSQL &= " GROUP BY AIS1.ExchangeIsin, AIS1.ISINCode, AIS1.ISINDesc, AI_CLI.ClientRegNo, AI_CLI.ClientMobileNo1"
            strSQL &= ",AI_BG.Name, AI_BG.Code, AI_GRP.Code, AI_BHO.Code, AI_BHO.Name, AIS1.SymbolISID, AI_TR.YTransaction, Ai_Cli.ClientEmailid, Ai_Cli.ClientEmailid2, AI_CLI.ClientStatus, AI_CLI.ClientRegDate, AI_CT.ClientType, Ai_Cli.ModifiedDate, Ai_Cli.CreatedDate"

            strSQL &= " UNION ALL "  ' Fetch Modified Segment
            ' Only turnover is summed in this half; the two zeros stand in the StT and BserviceTax
            ' positions so the column layout matches the first select.
            strSQL &= "SELECT Nvl(Sum(AIS_TRN.Qty * AIS_TRN.Rate),0), 0, 0, AIS1.ExchangeIsin, AIS1.ISINCode, AIS1.ISINDesc, AI_CLI.ClientRegNo, AI_CLI.ClientMobileNo1, AI_BG1.Name, AI_BG1.Code, AI_GRP.Code, AI_BHO.Code, AI_BHO.Name"
            strSQL &= ",AIS1.SymbolISID, AI_TR.YTransaction "
            strSQL &= ",Ai_Cli.ClientEmailid, Ai_Cli.ClientEmailid2 "
            strSQL &= ",AI_CLI.ClientStatus, AI_CLI.ClientRegDate, AI_CT.ClientType "
            strSQL &= ",Ai_Cli.ModifiedDate, Ai_Cli.CreatedDate "
            strSQL &= " FROM AT_TRN AIS_TRN"
            strSQL &= ",ai_client@ROSETTA Ai_Cli"
            strSQL &= vbTab
            ' A$Transaction@ROSETTA is joined on Y$AccNo to the transaction account, and its
            ' cancel, adjustment, CIB and type flags filter the modified rows below.
            strSQL &= ",AI_TR, Ai_BranchGroup AI_BG1, Ai_BranchHO AI_BHO, AI_ClientType AI_CT, A$Transaction@ROSETTA, AI_SYMBOL AIS1, Ai_Group AI_GRP WHERE AI_GRP.Type = 'TM'"
            strSQL &= " AND AIS1.SymbolISID IS NOT NULL"
            strSQL &= " "
            strSQL &= vbCrLf
            strSQL &= " AND AIS_TRN.ClientId = AI_CLI.ClientId"
            strSQL &= vbTab
            strSQL &= " AND AI_TR.YTransaction = AIS_TRN.YTransaction"
            strSQL &= " AND AIS_TRN.SecurityId = AIS1.SymbolISID AND AIS_TRN.Series = AIS1.Series"
            ' Branch matching has two routes: a normal 'BO' branch matching the client's branch,
            ' or, for clients whose registration number starts with '9', a 'Z' branch whose code
            ' equals the transaction centre. Either route must also tie the branch company code to
            ' an 'EX' head office.
            strSQL &= " AND (((AI_BG1.BranchId = AI_CLI.BranchId"
            ' StrikePremium true keeps only symbols starting 'CC' or 'IO'; false excludes those
            ' two prefixes and also 'IBOND'. For example, with false, a symbol 'IBOND7' is dropped
            ' and 'EQX1' is kept.
            strSQL &= If(StrikePremium, " AND (AIS1.SymbolISID LIKE 'CC%' Or AIS1.SymbolISID Like 'IO%')", " AND AIS1.SymbolISID NOT LIKE 'CC%' And AIS1.SymbolISID NOT LIKE 'IO%' And AIS1.SymbolISID NOT LIKE 'IBOND%'")
            strSQL &= " AND AI_BG1.Type = 'BO'"
            strSQL &= ")"
            strSQL &= ")"
            ' The same symbol-prefix condition is repeated inside this route because each OR
            ' branch is bracketed separately and must apply it on its own.
            strSQL &= " OR ((AI_BG1.BranchId = AI_CLI.BranchId AND AI_CLI.ClientRegNo Like '9%'"
            strSQL &= " AND AI_BG1.Code = A$Transaction.Y$Centre"
            strSQL &= If(StrikePremium, " AND (AIS1.SymbolISID LIKE 'CC%' Or AIS1.SymbolISID Like 'IO%')", " AND AIS1.SymbolISID NOT LIKE 'CC%' And AIS1.SymbolISID NOT LIKE 'IO%' And AIS1.SymbolISID NOT LIKE 'IBOND%'")
            strSQL &= " AND AI_BG1.Type = 'Z'"
            strSQL &= ")"
            strSQL &= ")"
            strSQL &= " AND AI_BG1.CO_Code = AI_BHO.Code AND AI_BHO.Type = 'EX')"
            strSQL &= " "
            strSQL &= vbCrLf
            ' Client type is joined with (+) here, unlike the first half, so a missing type row
            ' does not by itself drop a modified transaction.
            strSQL &= " AND AI_CT.ClientTypeId(+) = AI_CLI.ClientTypeId"
            strSQL &= vbTab
            strSQL &= " AND AI_GRP.ClientId(+) = AI_CLI.ClientId"
            strSQL &= " AND A$Transaction.Y$AccNo = AIS_TRN.YTransaction"
            strSQL &= " AND AIS1.SymbolISID IS NOT NULL"
            strSQL &= " "
            strSQL &= vbCrLf
            strSQL &= " AND AI_TR.DMATYPE <> 'N'"
            strSQL &= vbTab
            strSQL &= " AND AI_TR.YTransaction = AIS_TRN.YTransaction"
            strSQL &= " AND A$Transaction.Y$AccNo = AIS_TRN.YTransaction"
            ' For the strike case the symbol must also be in a union of lists from AI_SYMBOL,
            ' AI_CHARTSERIES (lot size 1000) and AI_INDEX. AND binds tighter than OR, so
            ' "ExchangeId = 'NSE' AND SymbolISID LIKE 'CC%' OR SymbolISID LIKE 'IO%'" reads as
            ' (NSE and CC) or any IO symbol.
            If StrikePremium = True Then
                strSQL &= " AND AIS1.SymbolISID IN (SELECT SymbolISID FROM AI_SYMBOL WHERE"
                strSQL &= " SymbolISID LIKE 'CC%'"
                strSQL &= " OR SymbolISID LIKE 'IO%'"
                strSQL &= " UNION SELECT SymbolISID FROM AI_SYMBOL WHERE "
                strSQL &= "("
                strSQL &= "("
                strSQL &= "ExchangeId = 'NSE'"
                strSQL &= " AND"
                strSQL &= " SymbolISID LIKE 'CC%'"
                strSQL &= " OR SymbolISID LIKE 'IO%'"
                strSQL &= "))"
                strSQL &= " OR"
                strSQL &= " ExchangeId = 'BSE' AND"
                strSQL &= " Series"
                strSQL &= " = 'EQ'"
                strSQL &= " UNION SELECT SymbolISID FROM AI_CHARTSERIES WHERE"
                strSQL &= " ChartId IS NOT NULL AND"
                strSQL &= " SymbolISID LIKE 'CC%'"
                strSQL &= " AND Tolotsize = 1000"
                strSQL &= " UNION SELECT SymbolISID FROM AI_INDEX WHERE "
                strSQL &= "("
                strSQL &= "("
                strSQL &= "Exchange = 'NSE'"
                strSQL &= " AND "
                strSQL &= " SymbolISID LIKE 'CC%'"
                strSQL &= " AND Tolotsize = 1000"
                strSQL &= ") )"
                strSQL &= " OR"
                strSQL &= " Exchange = 'BSE' AND"
                strSQL &= " Series"
                strSQL &= " = 'M'"
                strSQL &= " )"
            Else
                strSQL &= " AND AIS1.SymbolISID IS NOT NULL"
            End If
            strSQL &= " "
            strSQL &= vbCrLf
            strSQL &= " AND A$Transaction.Y$TRANTYPE IN ('D','V')"
            strSQL &= vbTab
            strSQL &= " AND AI_GRP.ClientId(+) = AI_CLI.ClientId"
            strSQL &= " AND NVL(A$Transaction.Y$CANCELLED,'N') <> 'Y'"
            strSQL &= " AND AIS1.SymbolISID IS NOT NULL"
            strSQL &= " "
            strSQL &= vbCrLf
            strSQL &= " AND A$Transaction.Y$ADJFLAG <> 'A'"
            strSQL &= vbTab
            strSQL &= " AND AI_TR.YTransaction = AIS_TRN.YTransaction"
            strSQL &= " AND NVL(A$Transaction.Y$CANCELLED,'N') <> 'Y'"
            ' The same membership condition is appended a second time, so the candidate symbol
            ' list applies once more with identical contents.
            If StrikePremium = True Then
                strSQL &= " AND AIS1.SymbolISID IN (SELECT SymbolISID FROM AI_SYMBOL WHERE"
                strSQL &= " SymbolISID LIKE 'CC%'"
                strSQL &= " OR SymbolISID LIKE 'IO%'"
                strSQL &= " UNION SELECT SymbolISID FROM AI_SYMBOL WHERE "
                strSQL &= "("
                strSQL &= "("
                strSQL &= "ExchangeId = 'NSE'"
                strSQL &= " AND"
                strSQL &= " SymbolISID LIKE 'CC%'"
                strSQL &= " OR SymbolISID LIKE 'IO%'"
                strSQL &= "))"
                strSQL &= " OR"
                strSQL &= " ExchangeId = 'BSE' AND"
                strSQL &= " Series"
                strSQL &= " = 'EQ'"
                strSQL &= " UNION SELECT SymbolISID FROM AI_CHARTSERIES WHERE"
                strSQL &= " ChartId IS NOT NULL AND"
                strSQL &= " SymbolISID LIKE 'CC%'"
                strSQL &= " AND Tolotsize = 1000"
                strSQL &= " UNION SELECT SymbolISID FROM AI_INDEX WHERE "
                strSQL &= "("
                strSQL &= "("
                strSQL &= "Exchange = 'NSE'"
                strSQL &= " AND "
                strSQL &= " SymbolISID LIKE 'CC%'"
                strSQL &= " AND Tolotsize = 1000"
                strSQL &= ") )"
                strSQL &= " OR"
                strSQL &= " Exchange = 'BSE' AND"
                strSQL &= " Series"
                strSQL &= " = 'M'"
                strSQL &= " )"
            Else
                strSQL &= " AND AIS1.SymbolISID IS NOT NULL"
            End If
            strSQL &= " "
            strSQL &= vbCrLf
            ' Only transactions with no CIB code or with code '0' or '4' are counted, and the
            ' branch company code must also equal the transaction's Y$CIBBCo.
            strSQL &= " AND (A$Transaction.Y$CIBCODE IS NULL OR A$Transaction.Y$CIBCODE = '0' OR A$Transaction.Y$CIBCODE = '4')"
            strSQL &= " AND AI_BG1.CO_Code = A$Transaction.Y$CIBBCo"
            strSQL &= " AND AI_CLI.ClientStatus IN ('A','D')"
            strSQL &= " AND A$Transaction.LASTMODIFIED IS NOT NULL "
            strSQL &= " AND AIS_TRN.Qty <> 0"
            strSQL &= " AND AIS_TRN.Rate <> 0"
            strSQL &= " AND AI_Cli.ModifiedDate IS NOT NULL"
            strSQL &= " AND AI_GRP.Code IS NOT NULL"
            strSQL &= " AND AIS1.Series IS NOT NULL"
            strSQL &= " AND AIS1.ExchangeIsin IS NOT NULL"
            ' The modified half compares the client's modified date, not the creation date,
            ' against TransactionDate.
            strSQL &= String.Format(" AND AI_Cli.MODIFIEDDATE <= '{0:dd-MMM-yyyy}'", TransactionDate)
            strSQL &= ServerAddress.Replace("@Transaction", "AIS_TRN.YTransaction")
            ' Here the client placeholder maps to AI_CLI.ClientId, while the first half maps it to
            ' AIS_TRN.ClientId; the two are equal through the join, so either column filters the
            ' same clients.
            strSQL &= ClientId.Replace("@Client", "AI_CLI.ClientId")
            strSQL &= AccessToken.Replace("@Settlement", "A$Transaction.Y$TXNNo")
            strSQL &= " AND AI_GRP.ClientId = AI_CLI.ClientId"
            strSQL &= " GROUP BY AIS1.ExchangeIsin, AIS1.ISINCode, AIS1.ISINDesc, AI_CLI.ClientRegNo, AI_CLI.ClientMobileNo1"
            strSQL &= ",AI_BG1.Name, AI_BG1.Code, AI_GRP.Code, AI_BHO.Code, AI_BHO.Name"
            strSQL &= ",AIS1.SymbolISID, AI_TR.YTransaction, Ai_Cli.ClientEmailid, Ai_Cli.ClientEmailid2"
            strSQL &= ",AI_CLI.ClientStatus, AI_CLI.ClientRegDate, AI_CT.ClientType, Ai_Cli.ModifiedDate, Ai_Cli.CreatedDate"

            ' Only the part of DataString before the first '|' is passed to CompanyDBCON; a string
            ' with no '|' is passed whole. The error message variable is passed along so a
            ' database failure can overwrite it.
            dtJobbing = CompanyDBCON(strSQL, LoginId, Password, CStr(DataString.Split("|"c).GetValue(0)), JobbingErrorMessage)

            ' Success is judged from the message text, not the table: if the first 37 characters
            ' differ from the prefix set at the start, the query result is discarded and Nothing
            ' is returned.
            If Mid(JobbingErrorMessage, 1, 37) <> "Class=Clienturnover;Function=Jobbing;" Then
                Return Nothing
            End If

            ' Because CalledFrom was normalised above, this logs the row count for every call not
            ' marked "CON".
            If CalledFrom <> "CON" Then
                ' ------------------------------------------
                '	Called from WebServices
                ' ------------------------------------------
                LDLog.AccessLog.Write(dtJobbing.Rows.Count & " records to export.", "Jobbing")
            End If

        Catch ex As Exception
            ' Any exception, including one raised while the SQL is built or logged, ends with
            ' Nothing and the exception text after the prefix.
            JobbingErrorMessage = "Class=Clienturnover;Function=Jobbing;Message=" & ex.Message
            Return Nothing
        End Try
        Return dtJobbing
    End Function
#End Region

#Region " Brokerage "
    ' ---------------------------------------------------
    ' <Summary>
    '	Returns Brokerage breakup as DataTable
    ' <Parameter>
    '	LoginId						I	-	Login Id
    '	Password					I	-	Password
    '	DataString					I	-	User Selection Criteria
    '	TransactionDate				I	-	Date of transactions
    '	ClientStatus				I	-	Active/Inactive/Both
    '	StrikePremium				I	-	For Boolean TURNOVER type
    '							;	true	-	Strike
    '							;	false	-	Premium
    '	Exchange                    I   -   NSE or BSE
    '	LocalOutPutDirectory		I	-	Output location for Logs
    '	CalledFrom					I	-	"WS" or "CON" (CONSOLE or WEBSERVICE)
    '	BranchCode					I	-	Id of branch
    '	ComputerName				I	-	Name of computer
    '	BreakupErrorMessage			O	-	Error returned back to calling function (ByRef)
    ' <Return>
    '	Brokerage As DataTable
    ' </Summary>
    ' ---------------------------------------------------
    Public Function Breakup(ByVal LoginId As String,
                            ByVal Password As String,
                            ByVal DataString As String,
                            ByVal TransactionDate As Date,
                            ByVal ClientStatus As String,
                            ByVal StrikePremium As Boolean,
                            ByVal Exchange As String,
                            ByVal LocalOutPutDirectory As String,
                            ByVal CalledFrom As String,
                            ByVal BranchCode As String,
                            ByVal ComputerName As String,
                            ByRef BreakupErrorMessage As String) As DataTable
        ' As in Jobbing, the table from CompanyDBCON replaces this empty one, and failure returns
        ' Nothing.
        Dim dtBreakup As DataTable = New DataTable
        Dim strSQL As String = String.Empty

        ' This method uses the same prefix text as Jobbing, and the 37-character check after the
        ' query compares against that exact text, so the two must stay identical.
        BreakupErrorMessage = "Class=Clienturnover;Function=Jobbing;"
        Try
            If CalledFrom <> "CON" Then
                ' ------------------------------------------
                '	Called from WebService.
                ' ------------------------------------------
                CalledFrom = "WS"
            End If

            ' ---------------------------------------------
            '	Get Logged In
            ' ---------------------------------------------
            If TryImportRecords(LoginId, Password, DataString, LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                ' A failed TryImportRecords leaves the base-class message in place of the prefix,
                ' which the caller receives along with Nothing.
                BreakupErrorMessage = MyClass.ErrorMessage
                Return Nothing
            End If

            ' ---------------------------------------------
            '	Authentication success. Proceed
            ' ---------------------------------------------
            Dim TurnOverCriteria As String
            ' The per-row turnover expression is spliced into four aggregates below. For strike it
            ' uses Rate / 100, for premium it uses Premium / LOTSIZE. For example, Quantity 200,
            ' Modifier -1, Rate 50 gives ABS(-10000/100) = 100, and Premium 12 with LOTSIZE 4
            ' gives ABS(-2400/4) = 600.
            If StrikePremium = True Then
                TurnOverCriteria = "ABS(AIL.Quantity * AIL.Modifier * AIS.Rate / 100)"
            Else
                TurnOverCriteria = "ABS(AIL.Quantity * AIL.Modifier * AIS.Premium / AICSS.LOTSIZE)"
            End If

            strSQL = ""
            strSQL &= "SELECT AI_TR.YTransaction "
            strSQL &= ",A$Transaction.Y$Centre Branch "
            ' Branch office and TM code are wrapped in Max because they are not in the GROUP BY,
            ' so one value is picked per group.
            strSQL &= ",Max(A$Transaction.Y$CincCenter) BO "
            strSQL &= ",Y$DStNo Investorid "
            strSQL &= ",AI_CG.name Region "
            strSQL &= ",AI_CLI.Clientregno "
            strSQL &= ",AI_CLI.ClientMobileNo1 CMOBILEtel "
            strSQL &= ",Ai_Cli.ClientEmailid "
            strSQL &= ",Ai_Cli.ClientEmailid2 "
            strSQL &= ",AI_CLI.ClientStatus "
            strSQL &= ",AI_CLI.ClientRegDate "
            strSQL &= ",AI_CT.ClientType "
            strSQL &= ",Max(AI_GRP.CODE) TMCode "
            ' These totals read quantity, rate and brokerage from the remote AT_TRN copy (AIT),
            ' while the buy and sell figures come from the ledger modifier and the symbol or
            ' chart-series values.
            strSQL &= ",Nvl(Sum(ABS(AIT.Qty * AIT.Rate)),0) As TurnOver "
            strSQL &= ",Nvl(Sum(ABS(AIT.Brokerage)), 0) As Brok "
            strSQL &= ",Nvl(Sum(ABS(AIT.Qty)), 0) As Qty "
            strSQL &= ",Count(Distinct AIT.YTransaction) As Trades "
            ' The sign of AIL.Modifier decides the side: positive goes to BuyTurnOver, negative
            ' goes to SellTurnOver as a negative amount, and zero counts in neither. For example,
            ' buy 100 and sell 100 give Buy 100, Sell -100, Total 200 (the expression is already
            ' absolute) and Net 0.
            strSQL &= ",Nvl(Sum("
            strSQL &= "Case When AIL.Modifier > 0 Then "
            strSQL &= "ABS(" & TurnOverCriteria & ")"
            strSQL &= " Else 0 End), 0) As BuyTurnOver "
            strSQL &= ",Nvl(Sum(Case When AIL.Modifier < 0"
            strSQL &= " Then "
            strSQL &= "-ABS(" & TurnOverCriteria & ")"
            strSQL &= " Else 0 End), 0) As SellTurnOver "
            strSQL &= ",Nvl(Sum(" & TurnOverCriteria & "), 0) As TotalTurnOver "
            strSQL &= ",Nvl(Sum("
            strSQL &= "Case When AIL.Modifier > 0 Then "
            strSQL &= "ABS(" & TurnOverCriteria & ")"
            ' For non-positive modifiers NetTurnOver subtracts the absolute amount, so net equals
            ' buy minus sell magnitude.
            strSQL &= " Else -" & TurnOverCriteria & " End), 0) As NetTurnOver "

            ' Local AT_TRN is matched to AT_TRN@ROSETTA (AIT) on YTransaction, and client,
            ' transaction-account and A$Transaction data come across the @ROSETTA link as well.
            strSQL &= " FROM AT_TRN, AI_Ledger AIL"
            strSQL &= ",AI_Symbol AIS"
            strSQL &= ",(Select * FROM ai_client@ROSETTA ) Ai_Cli "
            strSQL &= ",AT_TRN@ROSETTA AIT"
            strSQL &= ",AI_TR@ROSETTA AI_TR, AI_ChartSeries AICSS "
            strSQL &= ",AI_BranchGroup AI_BG"
            strSQL &= ",AI_CountryGroup AI_CG"
            strSQL &= ",Ai_Group AI_GRP "
            strSQL &= ",AI_ClientType AI_CT "
            strSQL &= ",A$Transaction@ROSETTA "

            strSQL &= " WHERE AT_TRN.Series = AIS.Series"
            strSQL &= " AND AT_TRN.SecurityId = AIS.SymbolISID"
            strSQL &= " AND AT_TRN.ClientId = AI_CLI.ClientId"
            strSQL &= " AND AT_TRN.YTransaction = AIT.YTransaction"
            ' Clients created after TransactionDate are excluded, using the same day-month-year
            ' literal format as Jobbing.
            strSQL &= " AND AI_Cli.CREATEDDATE <= '" & TransactionDate.ToString("dd-MMM-yyyy") & "'"
            ' The settlement filter comes from SessionId. A null SessionId becomes an empty
            ' string, and single quotes are doubled so the value stays inside its SQL literal.
            strSQL &= " AND AT_TRN.SettlementNo = '" & If(SessionId, String.Empty).Replace("'", "''") & "'"
            strSQL &= " AND AI_TR.DMATYPE <> 'N' "
            strSQL &= " AND AI_TR.YTransaction = AT_TRN.YTransaction "
            ' An empty or null Exchange adds no exchange filter, so symbols from every exchange
            ' are included.
            If String.IsNullOrEmpty(Exchange) = False Then
                strSQL &= " And AIS.ExchangeId = '" & Exchange.Replace("'", "''") & "' "
            End If
            ' Only the transaction and client fragments are applied here; their placeholders map
            ' to AT_TRN columns.
            strSQL &= ServerAddress.Replace("@Transaction", "AT_TRN.YTransaction")
            strSQL &= ClientId.Replace("@Client", "AT_TRN.ClientId")

            ' Only "A" and "D" add a status filter; any other value, including empty, leaves both
            ' active and inactive clients in the report.
            If ClientStatus = "A" Then
                ' active
                strSQL &= " AND AI_CLI.CLIENTSTATUS = 'A'"
            ElseIf ClientStatus = "D" Then
                ' de-active
                strSQL &= " AND AI_CLI.CLIENTSTATUS = 'D'"
            End If

            strSQL &= " AND AI_BG.BranchId = AI_CLI.BranchId"
            strSQL &= " AND AI_CG.CountryId = AI_CLI.CountryId"
            strSQL &= " AND AI_CT.ClientTypeId = AI_CLI.ClientTypeId"
            ' Unlike Jobbing, the TM group is joined through the client's TMCode column and is
            ' required, so a client without a matching 'TM' group row is left out.
            strSQL &= " AND AI_GRP.Code = AI_CLI.TMCode"
            strSQL &= " AND AI_GRP.Type = 'TM'"
            strSQL &= " AND A$Transaction.Y$AccNo = AT_TRN.YTransaction"
            strSQL &= " AND (A$Transaction.Y$TRANTYPE = 'D' OR A$Transaction.Y$TRANTYPE = 'V')"
            strSQL &= " AND A$Transaction.Y$CANCELLED <> 'Y'"
            ' Only A$Transaction rows with adjustment flag 'T', not cancelled, and CIB code other
            ' than '1' contribute.
            strSQL &= " AND A$Transaction.Y$ADJFLAG = 'T'"
            strSQL &= " AND A$Transaction.Y$CibCODE <> '1'"
            ' Grouping is per transaction account, centre, Y$DStNo, region and client detail
            ' columns; any new non-aggregated select column must also be added here.
            strSQL &= " GROUP BY"
            strSQL &= " AI_TR.YTransaction "
            strSQL &= ",A$Transaction.Y$Centre, Y$DStNo "
            strSQL &= ",AI_CG.name "
            strSQL &= ",AI_CLI.Clientregno, AI_CLI.ClientMobileNo1 "
            strSQL &= ",Ai_Cli.ClientEmailid , Ai_Cli.ClientEmailid2 "
            strSQL &= ",AI_CLI.ClientStatus , AI_CLI.ClientRegDate , AI_CT.ClientType "
            strSQL &= " ORDER BY AI_CLI.Clientregno"

            ' As in Jobbing, only the text before the first '|' in DataString is passed as the
            ' fourth argument, and the message is handed over so a database error can replace it.
            dtBreakup = CompanyDBCON(strSQL, LoginId, Password, CStr(DataString.Split("|"c).GetValue(0)), BreakupErrorMessage)

            ' A message that no longer starts with the 37-character prefix means CompanyDBCON
            ' reported a problem, so the table is discarded.
            If Mid(BreakupErrorMessage, 1, 37) <> "Class=Clienturnover;Function=Jobbing;" Then
                Return Nothing
            End If

        Catch ex As Exception
            ' Exceptions are reported with the same prefix followed by the exception text, and the
            ' caller gets Nothing instead of a partial table.
            BreakupErrorMessage = "Class=Clienturnover;Function=Jobbing;Message=" & ex.Message
            Return Nothing
        End Try
        Return dtBreakup
    End Function
#End Region

End Class
#End Region
