' Builds a report of trades in scrips whose Group_Name starts with MF for one transaction date. It
' first imports records through TryImportRecords and then runs one of two generated SQL batches
' through PullDataTable. The public method stores its arguments in private fields and chooses a
' row-per-trade query when DetailReport equals ConstReportType.Detail. Otherwise it chooses a
' per-broker query that packs grouped rows into one delimited text column. Any failure returns
' Nothing and leaves the reason in the public message field, so callers must test the result for
' Nothing rather than rely on the message text.
Imports System.IO
Imports System.Data.SqlClient

Public NotInheritable Class IllequidScripTransactions

    Inherits ApexClass

    ''' <summary>
    ''' Copies of the arguments used by the query step; every call overwrites them, so one instance
    ''' cannot run two reports at once.
    ''' </summary>
    Private _LoginId As String
    Private _Password As String
    Private _DataString As String
    Private _LocalOutPutDirectory As String
    Private _TrnxDate As Date
    Private _DetailReport As String

    ''' <summary>
    ''' After a successful call this still holds the data-not-found text set inside the Try block,
    ''' so only a Nothing result signals failure.
    ''' </summary>
    Public IllequidScripTransactionsReportErrorMessage As String = String.Empty

    Public Function IllequidScripTransactionsReport(ByVal LoginId As String, ByVal Password As String, _
                                                    ByVal DataString As String, ByVal TransactionDate As Date, _
                                                    ByVal LocalOutPutDirectory As String, _
                                                    ByVal CalledFrom As String, ByVal BranchCode As String, ByVal EntireExchange As Boolean, _
                                                    ByVal ExchangeCode As String, ByVal DetailReport As String, ByVal ComputerName As String) As DataTable

        Dim cnSql As Integer = 13
        Dim cnDetail As Integer = 9
        Dim QueryString As String = String.Empty

        Dim IllequidScripTransactionsTable As DataTable = FrameEmptyReportDataTable()

        _LoginId = LoginId
        _Password = Password
        ' Keeps only the second space-separated token, so "A B C" gives "B". A DataString without
        ' a space throws IndexOutOfRangeException here, outside the Try block, so the exception
        ' reaches the caller. TryImportRecords still receives the full string.
        _DataString = DataString.Split(" "c)(1)
        _LocalOutPutDirectory = LocalOutPutDirectory
        _TrnxDate = TransactionDate
        _DetailReport = DetailReport

        ' A False result ends the call with the default message and no table.
        If Not TryImportRecords(_LoginId, _Password, DataString, _LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then
            IllequidScripTransactionsReportErrorMessage = ReportErrorMessageDefault
            Return Nothing
        End If

        Try

            ' Preset because the check after PullDataTable treats a message that begins with this
            ' same text as success.
            IllequidScripTransactionsReportErrorMessage = ValidationResource.DataNotFound_ValidationMessage

            QueryString = ""
            ' Detail mode returns one row per joined trade leg; any other value, including
            ' Nothing, selects the per-broker summary batch.
            If _DetailReport = ConstReportType.Detail Then

                QueryString = String.Concat(QueryString, " SELECT ")
                QueryString = String.Concat(QueryString, " Branch, ClientCode, ClientName, UscCode, Depository, DpAccount, TradeDate, ContractNo, ")
                QueryString = String.Concat(QueryString, " TradeTime, Exchange, OrderNumber, Macro, ISIN, Symbol, BuyAvg, SellAvg, Quantity, ")
                QueryString = String.Concat(QueryString, " StampDuty, STT, ServieTax, TradePrice, BrokeragePer, BrokerageActual, ")
                QueryString = String.Concat(QueryString, " NSETurnOverTax, SebiTurnOverTax, ExchangeTurnOverTax, ExchangeTurnOverChrg, ChargeablePercent, ")
                QueryString = String.Concat(QueryString, " PayInPayOut, DPCharges, RemisierCode, RemisierName, GrossBrokerageAmount, ")
                QueryString = String.Concat(QueryString, " NetBrokerageAmount, GrossAmount, IncomeTax, ServiceTax1, EducationCess, ")
                QueryString = String.Concat(QueryString, " GSTAmount, SGSTAmount, CGSTAmount, UTGSTAmount " & vbCrLf)
                QueryString = String.Concat(QueryString, " FROM fmslowner.TodaysBillPosition a" & vbCrLf)
                ' Inner joins drop any trade that lacks a matching row in any joined table, from
                ' the bill detail through to the scrip master.
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.TodaysBillPosition_detail b ON a.ContractNo = b.ContractNo AND a.BrokerCode = b.BrokerCode" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.TodaysSettDetail C ON (C.ContractNo = A.ContractNo AND C.Combinedcode = b.Combinedcode AND C.Scripcode  = b.Scripcode AND C.TradeNo  = b.TradeNo AND C.Scrip = b.Scrip)" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.TodaysSett SD ON SD.CONTRACTNO  = C.CONTRACTNO AND SD.Combinedcode = C.Combinedcode AND SD.Scripcode  = C.Scripcode AND SD.TRADENO = C.TRADENO AND SD.CommissionCode = C.CommissionCode" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.AccMast d on C.Cl_Code = d.Cl_Code AND C.CommissionCode = d.Br_Code" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.AccAdd e on d.Cl_Code = e.Cl_Code AND d.Br_Code = e.Br_Code" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.members f on b.BrokerCode = f.Code" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.trddet_log icode on C.Tag = icode.Tag AND C.CLTag = icode.CLTag" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.Scrip1 scrip on icode.ScripCode = scrip.ScripCode" & vbCrLf)
                ' The IN list opened in the exchange branch below is closed by the parenthesis
                ' appended after that branch, so ExchangeString must supply only the quoted items.
                QueryString = String.Concat(QueryString, " WHERE scrip.Group_Name LIKE 'MF%'")

                If EntireExchange Then
                    QueryString = String.Concat(QueryString, " AND scrip.Exchange IN (", ExchangeString)
                Else
                    ' A single exchange code is quoted with apostrophes doubled, so O'X becomes
                    ' 'O''X' in the SQL.
                    QueryString = String.Concat(QueryString, " AND scrip.Exchange IN ('", Replace(ExchangeCode, "'", "''"), "'")
                End If

                QueryString = String.Concat(QueryString, ")" & vbCrLf)
                QueryString = String.Concat(QueryString, " AND a.ContractNo = b.ContractNo" & vbCrLf)
                ' The date is inserted unquoted as eight digits, year then month then day, and
                ' compared with TEXTTranDate.
                QueryString = String.Concat(QueryString, " AND b.TEXTTranDate = ", _TrnxDate.ToString("yyyyMMdd"), vbCrLf)

                ' ServerAddress, when non-empty, is appended as raw SQL straight after the date
                ' filter.
                If ServerAddress <> "" Then QueryString = String.Concat(QueryString, ServerAddress)
            Else
                ' The batch fills a temporary table with one row per BrokerCode of
                ' TodaysBillPosition and ends by selecting it, so the returned rows come from that
                ' last SELECT.
                QueryString = String.Concat(QueryString, " CREATE TABLE #TBL (BRANCHCODE VARCHAR(15), DETAILS VARCHAR(MAX))" & vbCrLf)
                QueryString = String.Concat(QueryString, " INSERT INTO #TBL" & vbCrLf)
                ' STUFF(..., 1, 1, '') removes the leading tilde, so Details reads as entries
                ' separated by "~". Each entry is a set of pipe-separated fields ending in a pipe.
                QueryString = String.Concat(QueryString, " SELECT ob.BrokerCode BRANCHCODE, STUFF( (" & vbCrLf)
                QueryString = String.Concat(QueryString, " SELECT '~' +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,ISNULL(C.TradeDate,'')) + '|' +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,ISNULL(c.CL_Code,'')) + '|'       +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,ISNULL(d.Long_Name,'')) + '|'       +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,ISNULL(e.Channel_Cat,0)) + '|'      +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,ISNULL(icode.Exchange + '_' + scrip.isin,'')) + '|'  +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,ISNULL(f.OrderNo,'')) + '|'  +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,ISNULL(f.market_type,'')) + '|'  +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,ISNULL(c.ScripCode,'')) + '|'  +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,ISNULL(scrip.ELMARK,'')) + '|'  +" & vbCrLf)
                ' TradeType 1 uses SqOffPrice times Qty. For other trades with ExchShare 7 or 8,
                ' MBrokera minus Brokdiff is used when positive, else SqOffPrice times Qty. For
                ' example, MBrokera 10 and Brokdiff 4 give 6, while Brokdiff 12 gives -2 and so
                ' falls back to price times quantity. The next column mirrors this rule with
                ' TradeType 0.
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,SUM(ISNULL(CASE WHEN C.TradeType = 1 THEN SD.SqOffPrice * b.Qty ELSE (CASE WHEN B.ExchShare IN (7,8) AND (C.MBrokera - C.Brokdiff) > 0 THEN ISNULL(C.MBrokera - C.Brokdiff,0) ELSE ISNULL(SD.SqOffPrice * b.Qty, 0) END) END,0))) + '|' +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,SUM(ISNULL(CASE WHEN C.TradeType = 0 THEN SD.SqOffPrice * b.Qty ELSE (CASE WHEN B.ExchShare IN (7,8) AND (C.MBrokera - C.Brokdiff) > 0 THEN ISNULL(C.MBrokera - C.Brokdiff,0) ELSE ISNULL(SD.SqOffPrice * b.Qty, 0) END) END,0))) + '|' +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,SUM(b.Qty)) + '|'  +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,SUM(C.StampDuty)) + '|'  +" & vbCrLf)
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,SUM(C.Tax)) + '|'  +" & vbCrLf)
                ' Sums TotalTaxes and Tax separately and subtracts, giving the group's taxes other
                ' than Tax.
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,SUM(C.TotalTaxes) - SUM(C.Tax)) + '|'  +" & vbCrLf)
                ' The [Text()] alias with FOR XML PATH('') emits each grouped row as bare text, so
                ' all entries join into one string.
                QueryString = String.Concat(QueryString, " CONVERT(VARCHAR,SUM(ISNULL(SD.SqOffPrice * b.Qty, 0))) + '|' AS [Text()] " & vbCrLf)
                QueryString = String.Concat(QueryString, " FROM fmslowner.TodaysBillPosition a" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.TodaysBillPosition_detail b ON a.ContractNo = b.ContractNo AND a.BrokerCode = b.BrokerCode" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.TodaysSettDetail C ON (C.ContractNo = A.ContractNo AND C.Combinedcode = b.Combinedcode AND C.Scripcode  = b.Scripcode AND C.TradeNo  = b.TradeNo AND C.Scrip = b.Scrip)" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.TodaysSett SD ON SD.CONTRACTNO  = C.CONTRACTNO AND SD.Combinedcode = C.Combinedcode AND SD.Scripcode  = C.Scripcode AND SD.TRADENO = C.TRADENO AND SD.CommissionCode = C.CommissionCode" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.AccMast d on C.Cl_Code = d.Cl_Code AND C.CommissionCode = d.Br_Code" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.AccAdd e on d.Cl_Code = e.Cl_Code AND d.Br_Code = e.Br_Code" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.members f on b.BrokerCode = f.Code" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.trddet_log icode on C.Tag = icode.Tag AND C.CLTag = icode.CLTag" & vbCrLf)
                QueryString = String.Concat(QueryString, " INNER JOIN fmslowner.Scrip1 scrip on icode.ScripCode = scrip.ScripCode" & vbCrLf)
                QueryString = String.Concat(QueryString, " WHERE scrip.Group_Name LIKE 'MF%'")

                If EntireExchange Then
                    QueryString = String.Concat(QueryString, " AND scrip.Exchange IN (", ExchangeString)
                Else
                    QueryString = String.Concat(QueryString, " AND scrip.Exchange IN ('", Replace(ExchangeCode, "'", "''"), "'")
                End If

                QueryString = String.Concat(QueryString, ")" & vbCrLf)
                ' Correlates the subquery with the outer ob row, so each broker's Details holds
                ' only its own groups.
                QueryString = String.Concat(QueryString, " AND ob.BrokerCode = b.BrokerCode" & vbCrLf)
                QueryString = String.Concat(QueryString, " AND b.TEXTTranDate = ", _TrnxDate.ToString("yyyyMMdd"), vbCrLf)

                ' In summary mode ServerAddress lands inside the subquery, before its GROUP BY.
                If ServerAddress <> "" Then QueryString = String.Concat(QueryString, ServerAddress)
                ' Each tilde-separated entry sums one client's trades in one scrip on one exchange
                ' and trade date.
                QueryString = String.Concat(QueryString, "GROUP BY a.BrokerCode, c.Cl_Code, d.Long_Name, e.Channel_Cat, f.OrderNo, f.market_type, c.TradeDate, scrip.isin, icode.Exchange, c.scripCode, SCRIP.ELMARK FOR XML PATH('')" & vbCrLf)
                QueryString = String.Concat(QueryString, "), 1, 1, '') Details" & vbCrLf)
                ' The outer query yields one row per distinct BrokerCode; a broker with no
                ' matching trade gets NULL Details.
                QueryString = String.Concat(QueryString, " FROM fmslowner.TodaysBillPosition ob GROUP BY ob.BrokerCode" & vbCrLf)
                QueryString = String.Concat(QueryString, " SELECT BRANCHCODE, DETAILS FROM #TBL" & vbCrLf)
            End If

            Dim ReportMessage As String = String.Empty
            ' This call receives the second DataString token, not the full string that the import
            ' received.
            IllequidScripTransactionsTable = PullDataTable(Me, QueryString, _LoginId, _Password, _DataString, ReportMessage)

            ' Mid compares only the leading characters, so a message that starts with the
            ' data-not-found text passes. Any other message replaces the table with Nothing.
            If Mid(ReportMessage, 1, Len(ValidationResource.DataNotFound_ValidationMessage)) <> ValidationResource.DataNotFound_ValidationMessage Then
                IllequidScripTransactionsReportErrorMessage = ReportMessage : Return Nothing
            End If

        Catch ex As Exception
            ' Exceptions raised while building or running the query become the message, and
            ' Nothing is returned.
            IllequidScripTransactionsReportErrorMessage = ex.Message : Return Nothing
        End Try

        Return IllequidScripTransactionsTable

    End Function
    ''' <summary>The empty report table; its columns are not in the source.</summary>
    Private Function FrameEmptyReportDataTable() As DataTable
        ' Runs at the start of every report call, before the fields are set, so whatever it raises
        ' reaches the caller outside the Try block.
        Throw LogicNotInSource("IllequidScripTransactions.FrameEmptyReportDataTable")
    End Function

End Class
