''' <summary>
''' Builds the two obligation reports as single SQL texts and runs them through the base class under
''' the caller's login.
''' </summary>
Public NotInheritable Class clsBranchwiseObligation
    Inherits ApexClass

    ''' <summary>
    ''' Set on each call. An empty second argument and a resource match are handled before these are
    ''' read by callers.
    ''' </summary>
    Public BranchwiseObligationErrorMessage As String
    ''' <summary>
    ''' Holds the result text of BranchwiseObligationZoom only. It is set by the same steps as the
    ''' field above: the preset login-failed text, the base-class import message, a GetDT error, or
    ''' the unexpected-error text followed by the exception message.
    ''' </summary>
    Public BranchwiseObligationZoomErrorMessage As String

#Region "Variables"
    ''' <summary>
    ''' Both public methods overwrite these fields on every call, so one instance must not build two
    ''' reports at the same time.
    ''' </summary>
    Private _LoginId As String
    ''' <summary>
    ''' Kept with _LoginId so the import and GetDT calls of the current report use the same
    ''' credentials. It is overwritten on every call and never cleared afterwards.
    ''' </summary>
    Private _Password As String
    Private _DataString() As String
    ''' <summary>
    ''' Filled by splitting the second argument. Element 0 is read after the text is built, both to
    ''' name the working table and to pass to GetDT.
    ''' </summary>
    Private _TransactionDate As Date
    Private _TurnOverOnStrikePrice As Boolean
    ''' <summary>
    ''' Passed to TryImportRecords by both methods. The zoom's SmallTrader filter tests the
    ''' parameter of the same value directly, not this field.
    ''' </summary>
    Private _LocalOutPutDirectory As String
    ''' <summary>The last query built, kept for callers other than OLD.</summary>
    Private _QUERY As String
#End Region

    ''' <summary>
    ''' Builds the branch-wise obligation query over trades, savings and cash values up to the
    ''' transaction date, limited to the given branches when any are passed. The OLD caller gets the
    ''' result table. Other callers get an empty table, with the query left in _QUERY.
    ''' </summary>
    Public Function BranchwiseObligation(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, _
      ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, _
      ByVal BranchCode As String, ByVal ComputerName As String, ByVal TurnOverOnStrikePrice As Boolean) As DataTable
        ' Assigning the function name sets the default result. Every path that leaves before GetDT
        ' runs returns this empty table: an import failure, an exception, or a caller other than
        ' OLD.
        BranchwiseObligation = New DataTable
        Try
            ' The message is preset and replaced only on an import failure, a GetDT error or an
            ' exception. A successful run leaves it as set here.
            BranchwiseObligationErrorMessage = ErrorMsg.LoginFailed
            ' The login is stored before anything that can throw. The Finally block's KillData
            ' therefore always receives this call's login, even when the split below fails on a
            ' null second argument.
            _LoginId = LoginId
            _Password = Password
            ' The second argument is split on Chr(128). Element 0 is the working table name and
            ' element 1 is the grouping text checked below. With fewer than two parts, the read of
            ' element 1 throws and the Catch block reports it.
            _DataString = DataString.Split(Chr(128))
            _LocalOutPutDirectory = LocalOutPutDirectory
            _TransactionDate = TransactionDate
            ' A False return means the import failed. The base class message is passed on and an
            ' empty table is returned. The Finally block still runs KillData.
            If Not TryImportRecords(_LoginId, _Password, DataString, _LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then
                BranchwiseObligationErrorMessage = MyBase.ErrorMessage
                Exit Function
            End If

            ' Every fragment below starts with vbCrLf and most end with a space. This keeps
            ' adjacent pieces, such as a condition and its continuation, as separate tokens when
            ' they are joined.
            Dim strDML As String = ""

            ' The @series table variable is declared at the head of the batch. The Insert just
            ' below fills it, and the final detail selects read it back per contract through "left
            ' join @series d".
            strDML += vbCrLf & "declare @series Table "
            strDML += vbCrLf & "(ContractNo varchar(100), "
            strDML += vbCrLf & "BuyValue Numeric(21,2), "
            strDML += vbCrLf & "SellValue Numeric(21,2), "
            strDML += vbCrLf & "BCBuyValue Numeric(21,2), "
            strDML += vbCrLf & "BCSellValue Numeric(21,2), "
            strDML += vbCrLf & "SOSellValue Numeric(21,2), "
            strDML += vbCrLf & "BuyExcercisevalue Numeric(21,2), "
            strDML += vbCrLf & "SellExcercisevalue Numeric(21,2), "
            strDML += vbCrLf & "UnderLying Varchar(20)) "
            ' The #TradeSummaryTotal placeholder here is swapped for the user's table name once
            ' the whole text is built.
            strDML += vbCrLf & "Create Clustered Index I1 On #TradeSummaryTotal(ContractNo) "
            ' The select list that follows feeds @series by position, not by name. Any column
            ' added or removed here has to keep its place relative to the declared columns.
            strDML += vbCrLf & " Insert into @series"
            strDML += vbCrLf & " select a.contractno,"
            ' With TurnOverOnStrikePrice, buy-side stock turnover uses BuyValue and options are
            ' chosen by OptionType=4. Without it, Premium is used and options are chosen by strike
            ' above the trade rate.
            If TurnOverOnStrikePrice Then
                strDML += vbCrLf & " sum(case when buysell='B' AND CALLPUT='' then  BuyValue end),"
            Else
                strDML += vbCrLf & " Sum(case when buysell='B' AND CALLPUT='' then Premium end),"
            End If

            ' Sell-side stock turnover always uses OVal. Only the buy side and the option columns
            ' change with the strike-price switch.
            strDML += vbCrLf & " Sum(case when buysell='S' AND CALLPUT='' then OVal end),"

            ' The WHEN condition is split across two appended pieces. Whichever If branch runs
            ' must supply exactly the rest of the condition, the THEN value and the closing
            ' "end),", or the CASE would be left open.
            strDML += vbCrLf & " Sum(case when buysell='B' AND CALLPUT='CE' AND "
            If TurnOverOnStrikePrice Then
                strDML += vbCrLf & " OptionType=4 then BuyValue end),"
            Else
                strDML += vbCrLf & " StrikePrice>TradeValues.Rate then Premium end),"
            End If
            strDML += vbCrLf & " Sum(case when buysell='S' AND CALLPUT='PE' AND "
            If TurnOverOnStrikePrice Then
                strDML += vbCrLf & " OptionType=4 then OVal end),"
            Else
                strDML += vbCrLf & " StrikePrice>TradeValues.Rate then OVal end),"
            End If

            ' The exercise columns ignore the strike-price switch. Sold calls here, and bought
            ' puts on the next line, contribute their ExcerciseValue in both modes.
            strDML += vbCrLf & " Sum(case when buysell='S' AND CALLPUT='CE' then ExcerciseValue end),"
            ' The last five characters of the contract number are stored as UnderLying and are
            ' also part of the grouping.
            strDML += vbCrLf & " Sum(case when buysell='B' AND CALLPUT='PE' then ExcerciseValue end) , Right(TradeValues.CONTRACTNO,5) "

            ' Only RecordType 4 rows of TradeValues reach @series. The exercise sub-select named
            ' trade further down applies the same RecordType test.
            strDML += vbCrLf & " from TradeValues where RecordType=4 "

            ' mBranches is only used to test the list's length. The IN lists are built from
            ' BranchCode itself by Replace, not from this array.
            Dim mBranches As String() = BranchCode.Split(Chr(5))
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                ' BranchCode is a Chr(5)-separated list of codes. Quotes are doubled before the
                ' codes are spliced, so a list of B1 and O'K gives in('B1','O''K'). Split returns
                ' at least one element, so only the empty test decides whether the filter is
                ' added. The same filter is repeated in each sub-select below, because each one
                ' reads its own table.
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If

            ' The date bound is inclusive, so trades dated on the transaction day itself are kept.
            ' _QtsRd produces the literal placed after the operator.
            strDML += vbCrLf & " and TradeDate<=" & _QtsRd(_TransactionDate) & " "
            strDML += vbCrLf & " group by a.contractno,  Right(TradeValues.CONTRACTNO,5)  "


            ' Start of the first half of the per-client detail. Counterparty is a constant empty
            ' string so that both halves of the UNION ALL expose the same first column.
            strDML += vbCrLf & " select '' as Counterparty,a.ClientCode,"
            ' Each joined sub-select is already aggregated per contract. MAX over a client's
            ' contracts keeps the largest single contract's value, not their total.
            strDML += vbCrLf & " isnull(max(a.BuyValue),0) as StockBv,"

            strDML += vbCrLf & " isnull(max(b.BuyValue),0) as StockFBv,"
            ' Each left-joined sub-select is grouped by ContractNo, so on its own it adds at most
            ' one row per contract and does not multiply the rows of a. A sold row of a with OVal
            ' 300 therefore adds 300 once to its client's StockSv.
            strDML += vbCrLf & " sum(case when a.buysell='S' then isnull(a.OVal,0) else 0 end) as StockSv,"
            strDML += vbCrLf & " sum(case when a.buysell='S' then isnull(b.OVal,0) else 0 end) as StockFSv,"
            strDML += vbCrLf & " Max(isnull(small.BuyValue,0)) As SmallIndexBv,"
            strDML += vbCrLf & " ISNULL(MAX(bc.bvalue),0)  As BCBV, "
            ' Non-MCSTAR (bs) and MCSTAR (bSE) cash values come from separate joins and are added
            ' here. Each side is wrapped in ISNULL, so a contract missing from one side counts 0
            ' for it: bs 500 with no bSE row gives 500.
            strDML += vbCrLf & " ISNULL(MAX(bs.bvalue),0)  + ISNULL(MAX(bse.BuyValue),0) As BseBv, "
            strDML += vbCrLf & " Max(isnull(smallfut.BuyValue,0)) As SmallIndexFBv,"
            strDML += vbCrLf & " ISNULL(MAX(bcf.bvalue),0)  As BCFBV, "
            strDML += vbCrLf & " ISNULL(MAX(bsf.bvalue),0)  + ISNULL(MAX(fse.BuyValue),0) As BseFBv, "
            strDML += vbCrLf & " Max(isnull(small.Sellvalue,0)) As SmallIndexSv,"
            strDML += vbCrLf & " ISNULL(MAX(bc.svalue),0)  As BCSV, "
            strDML += vbCrLf & " ISNULL(MAX(bs.svalue),0)  + ISNULL(MAX(bse.sellvalue),0) As BseSv, "
            strDML += vbCrLf & " Max(isnull(smallfut.Sellvalue,0)) As SmallIndexFSv,"
            strDML += vbCrLf & " ISNULL(MAX(bcf.svalue),0)  As BCFSV, "
            strDML += vbCrLf & " ISNULL(MAX(bsf.svalue),0) + ISNULL(MAX(fse.sellvalue),0) As BseFSv, "
            ' d comes from @series, which has one row per contract. MAX therefore picks the
            ' largest per-contract exercise total among the client's contracts, like the other MAX
            ' columns.
            strDML += vbCrLf & " isnull(max(d.BuyExcercisevalue),0) as FsTotalExcerciseValue,"
            strDML += vbCrLf & " isnull(max(d.SellExcercisevalue),0) as FpTotalExcerciseValue"
            ' This is the plain TradeSummaryTotal. Only the "#TradeSummaryTotal" spelling is later
            ' replaced by the user's table, so this reference keeps its written name.
            strDML += vbCrLf & " from TradeSummaryTotal a "
            ' In this half smallindex is matched on both contract and underlying. The second half
            ' joins it on contract alone.
            strDML += vbCrLf & " left join smallindex on a.CONTRACTNO=smallindex.CONTRACTNO and a.UNDERLYING=smallindex.UNDERLYING "
            strDML += vbCrLf & " left join "
            ' Sub-select b sums TradeSavings buy and sell values per contract. It covers sector 9
            ' contracts that have no smallindex entry.
            strDML += vbCrLf & " (select ContractNo,BuyValue=sum(a.BuyValue),SellValue=sum(a.Sellvalue) "
            strDML += vbCrLf & " from tradesavings a "
            strDML += vbCrLf & " left Join smallindex on a.contractno=smallindex.contractno "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            ' A left join followed by "smallindex.CONTRACTNO is null" keeps only rows with no
            ' matching smallindex entry. A contract listed in smallindex is dropped here, and an
            ' unlisted one passes.
            strDML += vbCrLf & " where sector=9 and smallindex.CONTRACTNO is null "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            ' Savings rows count when both the trade date and the save date are on or before day
            ' D. The second branch names trades from day D-1 that were saved on day D. Every
            ' TradeSavings sub-select repeats this window so all columns cover the same rows.
            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            ' Grouping by ContractNo gives one row per contract, which keeps the outer join on
            ' ContractNo one-to-one.
            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )b on a.ContractNo=b.ContractNo "

            strDML += vbCrLf & " left join "
            ' bs totals cashvaluebifurcation buy and sell values per contract for Bseflag 1 rows.
            ' It leaves out the one named security, which bSE below handles on its own.
            strDML += vbCrLf & " (select ContractNo,SumBvalue=sum(b.Buyvalue), sumSvalue=sum(b.SellValue) from   "
            strDML += vbCrLf & " cashvaluebifurcation b "
            ' cashvaluebifurcation rows are filtered on trade date only, with no save-date limit
            ' for earlier trades.
            strDML += vbCrLf & " where (b.tradeDate <= " & _QtsRd(_TransactionDate) & " "
            strDML += vbCrLf & " Or (b.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " And b.Bseflag=1   AND SecurityName<>'MCSTAR' "
            strDML += vbCrLf & " group by ContractNo)bs on a.ContractNo=bs.ContractNo "
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sumbvalue=sum(b.BuyValue), sumSvalue=sum(b.SellValue) from   "
            strDML += vbCrLf & " cashvaluebifurcation b  "
            ' _QtsEq supplies both the comparison and the date, so no operator is written before
            ' it. The _QtsRd filters, by contrast, put "<=" or "=" in the text themselves.
            strDML += vbCrLf & " where  b.tradeDate  " & _QtsEq(_TransactionDate) & " "
            strDML += vbCrLf & " And b.Bseflag=1        AND SecurityName='MCSTAR' "
            ' bSE covers only the named security that bs leaves out. Together the pair splits each
            ' contract's Bseflag 1 cash values between two sources, which the outer select adds
            ' back together.
            strDML += vbCrLf & " group by ContractNo)bSE on a.ContractNo=bSE.ContractNo "
            strDML += vbCrLf & " left join "
            ' bf repeats the filters and date window of b under its own alias. The outer select
            ' reads its values from b.
            strDML += vbCrLf & " (select ContractNo,BuyValue=sum(a.BuyValue),SellValue=sum(a.Sellvalue) "
            strDML += vbCrLf & " from TradeSavings a "
            strDML += vbCrLf & " left Join smallindex on a.contractno=smallindex.contractno "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where sector=9 and smallindex.CONTRACTNO is null "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If

            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )bf on a.ContractNo=bf.ContractNo  "
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,SumBvalue=sum(b.Buyvalue), sumSvalue=sum(b.SellValue) from   "
            strDML += vbCrLf & " cashvaluebifurcation b  "
            strDML += vbCrLf & " where (b.tradeDate <= " & _QtsRd(_TransactionDate) & " "
            strDML += vbCrLf & " Or (b.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "


            strDML += vbCrLf & " And b.Bseflag=1    and smallindex.contractno  is null  AND SecurityName<>'MCSTAR' "
            strDML += vbCrLf & " group by ContractNo)bsf on a.ContractNo=bsf.ContractNo  "
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sumbvalue=sum(b.BuyValue), sumSvalue=sum(b.SellValue) from   "
            strDML += vbCrLf & " cashvaluebifurcation b "
            strDML += vbCrLf & " where  b.tradeDate   " & _QtsEq(_TransactionDate) & " "

            strDML += vbCrLf & " And b.Bseflag=1   and smallindex.contractno  is null       AND SecurityName='MCSTAR' "
            strDML += vbCrLf & " group by ContractNo)fse on a.ContractNo=fse.ContractNo  "
            strDML += vbCrLf & " left join "
            ' small sums TradeSummaryTotal values per contract for sector 9 contracts absent from
            ' smallindex. Whether a contract finds a row here decides which half of the UNION ALL
            ' it falls in.
            strDML += vbCrLf & " (select ContractNo,BuyValue=sum(a.BuyValue),SellValue=sum(a.Sellvalue), "
            strDML += vbCrLf & " 0 "

            strDML += vbCrLf & " From tradeSummaryTotal a left Join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & " where sector=9 and smallindex.CONTRACTNO is null "
            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )small on a.ContractNo=small.ContractNo  "

            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,BuyValue=sum(a.BuyValue),SellValue=sum(a.Sellvalue) , "
            strDML += vbCrLf & "     From TradeSummaryTotal a "
            strDML += vbCrLf & " left Join smallindex on a.contractno=smallindex.contractno "

            ' Smallfut mirrors small. It takes sector 9 contracts that do have a smallindex entry,
            ' through "is not null".
            strDML += vbCrLf & " where sector=9 and smallindex.CONTRACTNO is not null "
            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )Smallfut on a.ContractNo=smallfut.ContractNo "

            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.Sellvalue) from   "
            strDML += vbCrLf & " tradeSavings  a "
            ' An inner join to smallindex keeps only listed contracts. This is the opposite of the
            ' left-join-and-null test used in bseSmall below.
            strDML += vbCrLf & " inner join smallindex on a.contractno=smallindex.contractno "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where sector=9 "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If

            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )bselarge on a.ContractNo=bselarge.ContractNo "
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.sellvalue) from   "
            strDML += vbCrLf & " cashvaluebifurcation  a "
            strDML += vbCrLf & " inner join smallindex on a.contractno=smallindex.contractno "
            ' cashlarge and the other bseflag 0 sub-selects read cashvaluebifurcation rows flagged
            ' 0. bs, bsf and their counterparts read the rows flagged 1.
            strDML += vbCrLf & " where   bseflag=0 "
            strDML += vbCrLf & " and a.tradeDate <= " & _QtsRd(_TransactionDate) & "  "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "
            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )cashlarge on a.ContractNo=cashlarge.ContractNo  "

            ' bseSmall takes TradeSavings sell totals for contracts outside smallindex and outside
            ' sector 9. It uses the branch filter and the same save-date window as b.
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.Sellvalue) from   "
            strDML += vbCrLf & " tradeSavings  a "
            strDML += vbCrLf & " LEFT join smallindex on a.contractno=smallindex.contractno "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where smallindex.CONTRACTNO is null  AND SECTOR<>9 "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )bseSmall on a.ContractNo=bseSmall.ContractNo "

            ' Cashsmall totals sell values of bseflag 0 cash rows outside smallindex, leaving out
            ' the named security.
            strDML += vbCrLf & "  left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.sellvalue) from   "
            strDML += vbCrLf & " cashvaluebifurcation  a "
            strDML += vbCrLf & " LEFT join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & " where   bseflag=0     AND SecurityName<>'MCSTAR' "
            strDML += vbCrLf & " and smallindex.CONTRACTNO is null "
            strDML += vbCrLf & " and a.tradeDate <= " & _QtsRd(_TransactionDate) & "  "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )Cashsmall on a.ContractNo=Cashsmall.ContractNo"


            ' bselargefut sums TradeSavings sell values for smallindex contracts outside sector 9.
            ' bselarge, by contrast, keeps only sector 9.
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.Sellvalue) from   "
            strDML += vbCrLf & " tradeSavings  a "
            strDML += vbCrLf & " inner join smallindex on a.contractno=smallindex.contractno "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where  SECTOR<>9 "
            strDML += vbCrLf & " and smallindex.CONTRACTNO is NOT null "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )bselargefut on a.ContractNo=bselargefut.ContractNo "
            ' cashlargefut uses the same filters as cashlarge, joined under its own alias.
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.sellvalue) from   "
            strDML += vbCrLf & " cashvaluebifurcation  a "
            strDML += vbCrLf & " inner join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & " where   bseflag=0 "
            strDML += vbCrLf & " and a.tradeDate <= " & _QtsRd(_TransactionDate) & "  "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )cashlargefut on a.ContractNo=cashlargefut.ContractNo "

            ' bseSmallfut repeats bseSmall's filters under its own alias.
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.Sellvalue) from   "
            strDML += vbCrLf & " tradeSavings  a "
            strDML += vbCrLf & " LEFT join smallindex on a.contractno=smallindex.contractno "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where smallindex.CONTRACTNO is null  AND SECTOR<>9 "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )bseSmallfut on a.ContractNo=bseSmallfut.ContractNo "
            strDML += vbCrLf & "  left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.sellvalue) from   "
            strDML += vbCrLf & " cashvaluebifurcation  a "
            strDML += vbCrLf & " LEFT join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & " where   bseflag=0      AND SecurityName<>'MCSTAR' "
            strDML += vbCrLf & " and smallindex.CONTRACTNO is null "
            strDML += vbCrLf & " and a.tradeDate <= " & _QtsRd(_TransactionDate) & "  "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )Cashsmallfut on a.ContractNo=Cashsmallfut.ContractNo "


            ' trade stacks per-contract exercise totals from TradeValues with UNION ALL, inside a
            ' derived table aliased No1. Sold calls fill the first value column and bought puts
            ' the second.
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (Select *FROM "
            strDML += vbCrLf & " (select ContractNo,buyExcercisevalue=sum(ExcerciseValue),0 from TradeValues"
            strDML += vbCrLf & " where TradeDate<=" & _QtsRd(_TransactionDate) & " and  Buysell='S' and RecordType=4 and  CallPut='CE'  "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " group by ContractNo  "
            ' UNION ALL keeps every row, including identical ones, and matches columns by
            ' position. Each part therefore lists ContractNo first and the two value columns in
            ' the same order.
            strDML += vbCrLf & " UNION ALL"
            strDML += vbCrLf & " Select ContractNo,BuyExcerciseValue=0,sum(ExcerciseValue),2 "
            strDML += vbCrLf & " from TradeValues  "
            strDML += vbCrLf & " left join smallindex on TradeValues.contractno=smallindex.contractno "
            strDML += vbCrLf & " where TradeDate<=" & _QtsRd(_TransactionDate) & " and  Buysell='B' and RecordType=4 and  CallPut='PE'  "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " UNION ALL"
            strDML += vbCrLf & " Select ContractNo,BuyExcerciseValue=0,sum(ExcerciseValue),2 "
            strDML += vbCrLf & " from TradeValues  "
            strDML += vbCrLf & " left join smallindex on TradeValues.contractno=smallindex.contractno "
            strDML += vbCrLf & " where TradeDate<=" & _QtsRd(_TransactionDate) & " and  Buysell='B' and RecordType=4 and  CallPut='PE'  "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & "  ) AS No1 "
            strDML += vbCrLf & " )trade on a.ContractNo=trade.ContractNo "
            ' @series d adds the per-contract exercise totals built at the start of the batch.
            strDML += vbCrLf & " left join @series d on a.contractno=d.contractno"

            ' The suffix is the last four characters of the short date in the current culture.
            ' With a day-month-year or month-day-year pattern these are the year, so the
            ' underlying changes with the machine's date format.
            strDML += vbCrLf & " Where a.UNDERLYING ='CSP:IN:" & Right(_TransactionDate.ToShortDateString(), 4) & "' "

            ' BcPriceDiff is matched on both contract and security code. A contract with rows for
            ' several security codes picks up only the matching one.
            strDML += vbCrLf & " left join BcPriceDiff ON BcPriceDiff.ContractNo = a.ContractNo "
            strDML += vbCrLf & "	AND BcPriceDiff.SecurityCode = a.SecurityCode "

            ' This half keeps contracts with no match in small. The half after UNION ALL keeps the
            ' matched ones, so no client-contract row appears in both.
            strDML += vbCrLf & " where small.ContractNo IS NULL "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                ' The branch limit is applied through ClientDetails. Clients with any delete or
                ' frozen flag set, or entered after the transaction date, are left out.
                strDML += vbCrLf & " AND a.ClientCode in(select Clientcode from ClientDetails  where branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
                strDML += vbCrLf & "  and CD_FUTUREDELETE=0 and CD_BSEFUTUREDELETE=0 and CD_BSEDELETE=0 AND CD_FROZEN=0 "
                strDML += vbCrLf & " and convert(datetime,left(left('0' & cd_dateofentry,3) + '01' " & "+ substring('0' + cd_dateofentry,len('0' + cd_dateofentry) -1,27),4) + '0101')" & "<=" & _QtsRd(_TransactionDate) & " )"
            End If
            ' The detail is limited to TradeSummaryTotal rows dated on or before the transaction
            ' date, the same bound used when filling @series.
            strDML += vbCrLf & " and a.Tradedate<=" & _QtsRd(_TransactionDate)
            ' Grouping by ClientCode gives one row per client in this half.
            strDML += vbCrLf & " group by a.ClientCode "

            ' UNION ALL appends the second half without removing duplicates. The two halves are
            ' kept apart by the small.ContractNo null test, not by the union.
            strDML += vbCrLf & " Union All"
            ' The column list repeats the first half's names and order exactly, because UNION ALL
            ' pairs columns by position. A column added to one half must be added at the same
            ' place in the other.
            strDML += vbCrLf & " select '' as Counterparty,a.ClientCode,"
            strDML += vbCrLf & " IsNull(max(a.BuyValue),0) as StockBv,"
            strDML += vbCrLf & " isnull(max(b.BuyValue),0) as StockFBv,"
            strDML += vbCrLf & " sum(case when a.buysell='S' then isnull(a.OVal,0) else 0 end) as StockSv,"
            strDML += vbCrLf & " sum(case when a.buysell='S' then isnull(b.OVal,0) else 0 end) as StockFSv,"
            strDML += vbCrLf & " Max(isnull(small.BuyValue,0)) As SmallIndexBv,"
            strDML += vbCrLf & " ISNULL(MAX(bc.bvalue),0)  As BCBV, "
            strDML += vbCrLf & " ISNULL(MAX(bs.bvalue),0)  + ISNULL(MAX(bse.BuyValue),0) As BseBv, "
            strDML += vbCrLf & " Max(isnull(smallfut.BuyValue,0)) As SmallIndexFBv,"
            strDML += vbCrLf & " ISNULL(MAX(bcf.bvalue),0)  As BCFBV, "
            strDML += vbCrLf & " ISNULL(MAX(bsf.bvalue),0)  + ISNULL(MAX(fse.BuyValue),0) As BseFBv, "
            strDML += vbCrLf & " Max(isnull(small.Sellvalue,0)) As SmallIndexSv,"
            strDML += vbCrLf & " ISNULL(MAX(bc.svalue),0)  As BCSV, "
            strDML += vbCrLf & " ISNULL(MAX(bs.svalue),0)  + ISNULL(MAX(bse.sellvalue),0) As BseSv, "
            strDML += vbCrLf & " Max(isnull(smallfut.Sellvalue,0)) As SmallIndexFSv,"
            strDML += vbCrLf & " ISNULL(MAX(bcf.svalue),0)  As BCFSV, "
            strDML += vbCrLf & " ISNULL(MAX(bsf.svalue),0) + ISNULL(MAX(fse.sellvalue),0) As BseFSv, "
            strDML += vbCrLf & " isnull(max(d.BuyExcercisevalue),0) as FsTotalExcerciseValue,"
            strDML += vbCrLf & " isnull(max(d.SellExcercisevalue),0) as FpTotalExcerciseValue"

            ' Same base table and joins as the first half, except that smallindex is matched on
            ' contract only.
            strDML += vbCrLf & " from TradeSummaryTotal a "
            strDML += vbCrLf & " left join smallindex on a.CONTRACTNO=smallindex.CONTRACTNO left join "

            strDML += vbCrLf & " (select ContractNo,BuyValue=sum(a.BuyValue),SellValue=sum(a.Sellvalue) "
            strDML += vbCrLf & " from tradesavings a "
            strDML += vbCrLf & " left Join smallindex on a.contractno=smallindex.contractno "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "

            strDML += vbCrLf & " where sector=9 and smallindex.CONTRACTNO is null "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )b on a.ContractNo=b.ContractNo "

            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,SumBvalue=sum(b.Buyvalue), sumSvalue=sum(b.SellValue) from   "
            strDML += vbCrLf & " cashvaluebifurcation b "
            strDML += vbCrLf & " where (b.tradeDate <= " & _QtsRd(_TransactionDate) & " "
            strDML += vbCrLf & " Or (b.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "
            strDML += vbCrLf & " And b.Bseflag=1   AND SecurityName<>'MCSTAR' "
            strDML += vbCrLf & " group by ContractNo)bs on a.ContractNo=bs.ContractNo "

            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sumbvalue=sum(b.BuyValue), sumSvalue=sum(b.SellValue) from   "
            strDML += vbCrLf & " cashvaluebifurcation b  "
            strDML += vbCrLf & " where  b.tradeDate  " & _QtsEq(_TransactionDate) & " "
            strDML += vbCrLf & " And b.Bseflag=1     AND SecurityName='MCSTAR' "
            strDML += vbCrLf & " group by ContractNo)bSE on a.ContractNo=bSE.ContractNo "
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,BuyValue=sum(a.BuyValue),SellValue=sum(a.Sellvalue) "
            strDML += vbCrLf & " from TradeSavings a "
            strDML += vbCrLf & " left Join smallindex on a.contractno=smallindex.contractno "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "

            strDML += vbCrLf & " where sector=9 and smallindex.CONTRACTNO is null "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )bf on a.ContractNo=bf.ContractNo  "
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,SumBvalue=sum(b.Buyvalue), sumSvalue=sum(b.SellValue) from   "
            strDML += vbCrLf & " cashvaluebifurcation b  "
            strDML += vbCrLf & " where (b.tradeDate <= " & _QtsRd(_TransactionDate) & " "
            strDML += vbCrLf & " Or (b.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "
            strDML += vbCrLf & " And b.Bseflag=1    and smallindex.contractno  is null   AND SecurityName<>'MCSTAR'   "
            strDML += vbCrLf & " group by ContractNo)bsf on a.ContractNo=bsf.ContractNo  "
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sumbvalue=sum(b.BuyValue), sumSvalue=sum(b.SellValue) from   "
            strDML += vbCrLf & " cashvaluebifurcation b "
            strDML += vbCrLf & " where  b.tradeDate   " & _QtsEq(_TransactionDate) & " "

            strDML += vbCrLf & " And b.Bseflag=1   and smallindex.contractno  is null     AND SecurityName='MCSTAR' "
            strDML += vbCrLf & " group by ContractNo)fse on a.ContractNo=fse.ContractNo  "
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,BuyValue=sum(a.BuyValue),SellValue=sum(a.Sellvalue), "
            strDML += vbCrLf & " 0 "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where sector=9 and smallindex.CONTRACTNO is null "
            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )small on a.ContractNo=small.ContractNo  "

            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,BuyValue=sum(a.BuyValue),SellValue=sum(a.Sellvalue) , "
            strDML += vbCrLf & "    From TradeSummaryTotal a "
            strDML += vbCrLf & " left Join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where sector=9 and smallindex.CONTRACTNO is not null "
            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )Smallfut on a.ContractNo=smallfut.ContractNo "

            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.Sellvalue) from   "
            strDML += vbCrLf & " tradeSavings  a "
            strDML += vbCrLf & " inner join smallindex on a.contractno=smallindex.contractno "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where sector=9 "

            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )bselarge on a.ContractNo=bselarge.ContractNo "
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.sellvalue) from   "
            strDML += vbCrLf & " cashvaluebifurcation  a "
            strDML += vbCrLf & " inner join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & " where   bseflag=0 "
            strDML += vbCrLf & " and a.tradeDate <= " & _QtsRd(_TransactionDate) & "  "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )cashlarge on a.ContractNo=cashlarge.ContractNo  "

            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.Sellvalue) from   "
            strDML += vbCrLf & " tradeSavings  a "
            strDML += vbCrLf & " LEFT join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where smallindex.CONTRACTNO is null  AND SECTOR<>9 "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )bseSmall on a.ContractNo=bseSmall.ContractNo "

            strDML += vbCrLf & "  left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.sellvalue) from   "
            strDML += vbCrLf & " cashvaluebifurcation  a "
            strDML += vbCrLf & " LEFT join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & " where   bseflag=0    AND SecurityName<>'MCSTAR' "
            strDML += vbCrLf & " and smallindex.CONTRACTNO is null "
            strDML += vbCrLf & " and a.tradeDate <= " & _QtsRd(_TransactionDate) & "  "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )Cashsmall on a.ContractNo=Cashsmall.ContractNo"


            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.Sellvalue) from   "
            strDML += vbCrLf & " tradeSavings  a "
            strDML += vbCrLf & " inner join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where  SECTOR<>9 "
            strDML += vbCrLf & " and smallindex.CONTRACTNO is NOT null "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )bselargefut on a.ContractNo=bselargefut.ContractNo "
            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.sellvalue) from   "
            strDML += vbCrLf & " cashvaluebifurcation  a "
            strDML += vbCrLf & " inner join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & " where   bseflag=0 "
            strDML += vbCrLf & " and a.tradeDate <= " & _QtsRd(_TransactionDate) & "  "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )cashlargefut on a.ContractNo=cashlargefut.ContractNo "

            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.Sellvalue) from   "
            strDML += vbCrLf & " tradeSavings  a "
            strDML += vbCrLf & " LEFT join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where smallindex.CONTRACTNO is null  AND SECTOR<>9 "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " and ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )bseSmallfut on a.ContractNo=bseSmallfut.ContractNo "
            strDML += vbCrLf & "  left join "
            strDML += vbCrLf & " (select ContractNo,sx=sum(a.sellvalue) from   "
            strDML += vbCrLf & " cashvaluebifurcation  a "
            strDML += vbCrLf & " LEFT join smallindex on a.contractno=smallindex.contractno "
            strDML += vbCrLf & " where   bseflag=0    AND SecurityName<>'MCSTAR'  "
            strDML += vbCrLf & " and smallindex.CONTRACTNO is null "
            strDML += vbCrLf & " and a.tradeDate <= " & _QtsRd(_TransactionDate) & "  "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "

            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " )Cashsmallfut on a.ContractNo=Cashsmallfut.ContractNo "


            strDML += vbCrLf & " left join "
            strDML += vbCrLf & " (Select *FROM "
            strDML += vbCrLf & " (select ContractNo,buyExcercisevalue=sum(ExcerciseValue),0 from TradeValues"
            strDML += vbCrLf & " where TradeDate<=" & _QtsRd(_TransactionDate) & " and  Buysell='S' and RecordType=4 and  CallPut='CE'  "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " UNION ALL"
            strDML += vbCrLf & " Select ContractNo,BuyExcerciseValue=0,Sum(ExcerciseValue),2 "
            strDML += vbCrLf & " from TradeValues  "
            strDML += vbCrLf & " left join smallindex on TradeValues.contractno=smallindex.contractno "
            strDML += vbCrLf & " where TradeDate<=" & _QtsRd(_TransactionDate) & " and  Buysell='B' and RecordType=4 and  CallPut='PE'  "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " group by ContractNo  "
            strDML += vbCrLf & " UNION ALL"
            strDML += vbCrLf & " Select ContractNo,BuyExcerciseValue=0,Sum(ExcerciseValue),2 "
            strDML += vbCrLf & " from TradeValues  "
            strDML += vbCrLf & " left join smallindex on TradeValues.contractno=smallindex.contractno "
            strDML += vbCrLf & " where TradeDate<=" & _QtsRd(_TransactionDate) & " and  Buysell='B' and RecordType=4 and  CallPut='PE'  "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
            End If
            strDML += vbCrLf & " group by ContractNo  "

            strDML += vbCrLf & "  ) AS No1 "
            strDML += vbCrLf & " )trade on a.ContractNo=trade.ContractNo "

            strDML += vbCrLf & " left join @series d on a.contractno=d.contractno"

            strDML += vbCrLf & " Where a.UNDERLYING ='CSP:IN:" & Right(_TransactionDate.ToShortDateString(), 4) & "' "

            strDML += vbCrLf & " left join BcPriceDiff ON BcPriceDiff.ContractNo = a.ContractNo "
            strDML += vbCrLf & "	AND BcPriceDiff.SecurityCode = a.SecurityCode "

            ' The opposite test to the first half: this half keeps contracts that found a row in
            ' small.
            strDML += vbCrLf & " where small.ContractNo IS NOT NULL "
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                strDML += vbCrLf & " AND a.ClientCode in(select Clientcode from ClientDetails  where branchcode in('" & Replace(Replace(BranchCode, "'", "''"), Chr(5), "','") & "') "
                strDML += vbCrLf & "  and CD_FUTUREDELETE=0 and CD_BSEFUTUREDELETE=0 and CD_BSEDELETE=0 AND CD_FROZEN=0 "
                strDML += vbCrLf & " and convert(datetime,left(left('0' & cd_dateofentry,3) + '01' " & "+ substring('0' + cd_dateofentry,len('0' + cd_dateofentry) -1,27),4) + '0101')" & "<=" & _QtsRd(_TransactionDate) & " )"
            End If
            strDML += vbCrLf & " and a.Tradedate<=" & _QtsRd(_TransactionDate)
            strDML += vbCrLf & " group by a.ClientCode"

            ' This separate select reads the turnover figures kept for the caller's login in
            ' adminTurnover and renames them for the report.
            strDML += vbCrLf & " Select"
            strDML += vbCrLf & " BsecorpAdv as BranchAC,BsecorpSx as BseSx,BsecorpFx as BseFx,"
            strDML += vbCrLf & " BsecorpFsx as FTOSellx,BsecorpSmallSx as SmallIndexSx,"
            strDML += vbCrLf & " turnover,"
            strDML += vbCrLf & " BseSxOther,OSF,BcBvalue,BcSvalue,BseBvalue as BseBx,BseSvalue as BCSx"
            ' The login id has its quotes doubled and is prefixed with "adv" to match the userid
            ' in adminTurnover.
            strDML += vbCrLf & " From adminTurnover  where userid='adv" & Replace(_LoginId, "'", "''") & "'"

            ' Only the OLD caller runs the query below. Other callers get an empty table, and the
            ' SQL is kept in _QUERY, so the join shape only has to hold for the OLD path when it
            ' is executed here.
            If CalledFrom.ToUpper = "OLD" Then
                strDML += vbCrLf & " union all"
            Else
                strDML += vbCrLf & " inner join"
            End If
            ' Branch aggregates the BSECORP rows of TradeSavings that fall in the standard day
            ' window. Sector 9 and the named security are left out.
            strDML += vbCrLf & " (select"
            ' This CASE has no ELSE, so BsecorpAdv is NULL rather than 0 when there are no buy
            ' rows. The sell columns next to it use "else 0" and give 0 instead.
            strDML += vbCrLf & " sum(case when BuySell='B' then isnull(premium,0) end) as BsecorpAdv,"
            ' Sell premium net of BcValue: a sold row with premium 1000 and BcValue 150 adds 850.
            ' A NULL on either side counts as 0.
            strDML += vbCrLf & " sum(case when BuySell='S' then isnull(Premium,0) - isnull(BcValue,0) else 0 end) as BsecorpSx,"
            strDML += vbCrLf & " sum(case when BuySell='B' then isnull(OVal,0) else 0 end) as BsecorpFx,"
            strDML += vbCrLf & " 0 as BsecorpFsx,"
            ' Sector 13 sell rows add their premium net of BcValue to the small-index column.
            ' Other sectors add 0.
            strDML += vbCrLf & " sum(case when sector=13 then case when Buysell='S' then isnull(Premium,0) - isnull(BcValue,0) else 0 end else 0 end) as BsecorpSmallSx,"
            strDML += vbCrLf & " 0 as BsecorpSmallFX,"

            ' Both outcomes of this CASE are 0, so SxOther is 0 for every group.
            strDML += vbCrLf & " sum(Case When BuySell='S' then 0 else 0 END) as SxOther "
            strDML += vbCrLf & " From TradeSavings a "

            strDML += vbCrLf & "  left join Category on a.securitycode=category.securitycode "
            strDML += vbCrLf & " where ((a.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (a.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "
            strDML += vbCrLf & " and SECTOR<>9 AND SecurityName<>'MCSTAR' "
            ' Branch takes the BSECORP client from TradeSavings, and BranchBSE takes BCORPEQ. They
            ' are linked on Clientcode.
            strDML += vbCrLf & " And Clientcode='BSECORP'"
            strDML += vbCrLf & " Group by Clientcode )Branch"
            strDML += vbCrLf & " LEFT Join"
            strDML += vbCrLf & " (Select"
            strDML += vbCrLf & " Clientcode,"
            ' The leading "0 +" leaves the value unchanged. Unlike the Branch columns, Premium and
            ' BcValue are not wrapped in isnull here, so a sold row with either value NULL adds
            ' nothing to the sum.
            strDML += vbCrLf & " 0 + sum(case when BuySell='S' then Premium - BcValue else 0 end) as BsecorpSx,"
            strDML += vbCrLf & " 0 as BsecorpFx,"
            strDML += vbCrLf & " 0 as BsecorpFsx,"
            strDML += vbCrLf & " 0 as BsecorpSmallSx,"
            strDML += vbCrLf & " 0 as BsecorpSmallFSx,"
            strDML += vbCrLf & " sum(Case When BuySell='S' then 0 else 0 END) as SxOther "
            strDML += vbCrLf & " From tradeSavings  ts"
            strDML += vbCrLf & "  LEFT JOIN smallindex ON  smallindex.contractno =ts.contractno"
            strDML += vbCrLf & "  left join Category on Ts.securitycode=category.securitycode "
            ' This window uses Or between the trade and save dates, so a BCORPEQ row counts when
            ' either date is on or before day D.
            strDML += vbCrLf & " Where ((Ts.tradeDate <= " & _QtsRd(_TransactionDate) & " Or Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (Ts.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "
            strDML += vbCrLf & " and ts.SECTOR<>9 AND ts.SecurityName<>'MCSTAR' "
            ' Only contracts without a smallindex entry are counted for BCORPEQ.
            strDML += vbCrLf & " AND smallindex.contractno IS NULL "

            strDML += vbCrLf & " And Clientcode='BCORPEQ'"
            strDML += vbCrLf & " Group by Clientcode )BranchBSE On Branch.Clientcode=BranchBSE.Clientcode "

            ' BranchIBSE joins two BSECORP aggregates, linked on client code: cl1 from
            ' TradeSummaryTotal and cvb from cashvaluebifurcation.
            strDML += vbCrLf & "  LEFT JOIN"
            strDML += vbCrLf & " (Select"
            strDML += vbCrLf & " Cl1.Clientcode,"
            strDML += vbCrLf & " Cl1.BsecorpAdv,"
            strDML += vbCrLf & " Cl1.BsecorpSx,"
            strDML += vbCrLf & " Cl1.BsecorpFx,"
            strDML += vbCrLf & " Cl1.BsecorpFsx,"
            strDML += vbCrLf & " Cl1.BsecorpSmallSx,"
            strDML += vbCrLf & " Cl1.BsecorpSmallFSx,"
            strDML += vbCrLf & " Cvb.BsecorpSmallAdv,"
            strDML += vbCrLf & " Cl1.SxOther"
            strDML += vbCrLf & " From"
            strDML += vbCrLf & " (Select Clientcode,"
            ' BsecorpAdv here is the largest single buy value, not a total. BsecorpSx beside it is
            ' the sum of all sell values.
            strDML += vbCrLf & " isnull(Max(BuyValue),0) as BsecorpAdv,"
            strDML += vbCrLf & " isnull(sum(SellValue),0) as BsecorpSx,"
            strDML += vbCrLf & " sum(Case When BuySell='B' then isnull(Oval,0) else 0 END) as BsecorpFx,"
            ' Calls with strike above the trade rate are kept out of the BcValue deduction. Other
            ' sell premium has BcValue taken off.
            strDML += vbCrLf & " sum(Case When BuySell='S' then isnull(Premium,0) else 0 END) - isnull(sum(Case when Callput='CE' and strikeprice > Trv.Rate then 0 else BcValue end),0) - isnull(sum(Case when Callput='PE' and strikeprice < Trv.Rate then 0 else 0 end),0) as BsecorpFsx,"
            strDML += vbCrLf & " Max(Case When Sector=13 then case when Buysell='B' then isnull(BuyValue,0) else 0 end else 0 end) as BsecorpSmallAdv,"
            strDML += vbCrLf & " sum(case when sector=13 then case when Buysell='S' then isnull(SellValue,0) else 0 end else 0 end) as BsecorpSmallSx,"
            strDML += vbCrLf & " Max(Case When Sector=13 then case when Buysell='B' then isnull(Oval,0) else 0 end else 0 end) as BsecorpSmallFX,"

            ' SxOther sums sell values only for rows whose security code is the text '0'.
            strDML += vbCrLf & " Sum(case when ts.SECURITYCODE='0' then case when BUYSELL='S' then SELLVALUE else 0 end else 0 end) AS SxOther"


            strDML += vbCrLf & " From TradeSummaryTotal ts  "
            strDML += vbCrLf & " Left Join SmallIndex on ts.ContractNo=SmallIndex.ContractNo"
            strDML += vbCrLf & " Left Join Category c ON c.Securitycode=ts.Securitycode "
            ' Trv supplies the Rate compared with strikeprice in BsecorpFsx. Only TradeValues rows
            ' with Rectype below 9 are joined.
            strDML += vbCrLf & "  Left Join TradeValues Trv ON Trv.ContractNo = ts.ContractNo  and trv.Rectype <9"
            ' "Or SecurityName Is Null" keeps rows whose security name is missing. A plain "<>"
            ' test would drop them, because a comparison with NULL is not true.
            strDML += vbCrLf & " Where ts.clientcode='BSECORP' and ts.TRADEDATE <= " & _QtsRd(_TransactionDate) & "  AND (SecurityName<>'MCSTAR' Or SecurityName Is Null)"
            strDML += vbCrLf & " Group by Clientcode"
            strDML += vbCrLf & " )cl1"
            strDML += vbCrLf & " left Join"
            strDML += vbCrLf & " (Select Clientcode,"
            ' The largest buy value and the largest OVal are each taken over their own rows and
            ' then added. Values of 200 and 50 give 250 even when they come from different rows,
            ' and a NULL maximum counts as 0.
            strDML += vbCrLf & " isnull(Max(BuyValue),0) + isnull(Max(OVal),0) as BsecorpSmallAdv From cashvaluebifurcation cvb"
            strDML += vbCrLf & " Where cvb.clientcode='BSECORP' and Cvb.TRADEDATE <= " & _QtsRd(_TransactionDate) & " and Cvb.SecurityName<>'MCSTAR'"
            strDML += vbCrLf & " group by Clientcode"
            strDML += vbCrLf & " )cvb on cvb.clientcode=cl1.clientcode"
            strDML += vbCrLf & " )BranchIBSE On Branch.Clientcode=BranchIBSE.Clientcode "

            ' Non-OLD callers get the detail select wrapped in a derived table aliased a, then
            ' joined to TradeValues. The OLD path instead joins Obligation directly.
            If CalledFrom.ToUpper <> "OLD" Then
                strDML += vbCrLf & " Select * From "
                strDML += vbCrLf & " ( "
            End If
            ' Contract-level detail: each TradeSummaryTotal contract is joined to every client and
            ' security pairing listed for it in ClientSummaryTotal.
            strDML += vbCrLf & " Select"
            strDML += vbCrLf & " a.clientcode,TradeSummaryTotal.ContractNo,"
            strDML += vbCrLf & " StockBvalue,"
            strDML += vbCrLf & " StockFBvalue,StockSvalue,StockFSvalue,"
            strDML += vbCrLf & " SmallIndexBv,BCBv,BseBv,"
            strDML += vbCrLf & " SmallIndexFBv,BCFBv,BseFBv,"
            strDML += vbCrLf & " SmallIndexSv,BCSv,BseSv,"
            strDML += vbCrLf & " SmallIndexFSv,BCFSv,BseFSv,"
            strDML += vbCrLf & " FsTotalExcerciseValue,"
            strDML += vbCrLf & " FpTotalExcerciseValue"
            strDML += vbCrLf & " From TradeSummaryTotal "
            strDML += vbCrLf & " Inner join "
            strDML += vbCrLf & " (select ClientCode,contractNo,securitycode From ClientSummaryTotal"
            ' A UNION of the same select with itself returns the distinct client, contract and
            ' security rows of ClientSummaryTotal.
            strDML += vbCrLf & " UNION"
            strDML += vbCrLf & " select ClientCode,contractNo,securitycode From ClientSummaryTotal) a On a.contractNo=TradeSummaryTotal.contractNo "


            ' For callers other than OLD, the derived table opened before the select is closed
            ' here as alias a and joined to TradeValues on contract.
            If CalledFrom.ToUpper <> "OLD" Then
                strDML += vbCrLf & " ) a "
                strDML += vbCrLf & " LEFT JOIN TradeValues ON a.ContractNo=TradeValues.ContractNo "
            End If
            If CalledFrom.ToUpper <> "OLD" Then

                ' Callers other than OLD get a second clustered index statement on the placeholder
                ' table. The later replace also turns that placeholder into the user's table name.
                strDML = strDML & vbCrLf & "  Create Clustered Index I1 On #TradeSummaryTotal(ContractNo) "

            Else
                strDML = strDML & vbCrLf & "  -- Inner join for zoom"
                ' The OLD path restricts the detail to contracts that also appear in Obligation.
                strDML = strDML & vbCrLf & "   INNER JOIN Obligation ON Obligation.ContractNo=TradeSummaryTotal.ContractNo "
            End If

            ' strBranchList stays empty when no branches are given. In that case nothing is
            ' written between the commas that surround it in the exec call.
            Dim strBranchList As String = ""
            If BranchCode <> "" AndAlso mBranches.Length <> 0 Then
                ' Quotes in branch codes are doubled first. Each Chr(5) is turned into a comma,
                ' and each comma into "','". A Chr(5) list of B1 and O'K gives 'B1','O''K'. A
                ' comma inside a branch code also splits it.
                strBranchList = "'" & Replace(Replace(BranchCode, "'", "''").Replace(ChrW(5), ","), ",", "','") & "'"
            End If
            ' No line break is added here, so the exec follows the previous fragment directly and
            ' relies on its trailing space. The branch list is quoted the same way as the IN
            ' filters.
            strDML += " exec sp_vmbRMSPermissionBenchmarkOrder '" & My.Resources.HO & "','" & Replace(CalledFrom, "'", "''") & "'," & strBranchList & "," & _QtsRd(_TransactionDate)
            ' Split always yields at least one element, so element 0 exists even without a
            ' separator. QuoteTableName brackets each dotted part before the name is spliced into
            ' the text.
            Dim strTableName As String = QuoteTableName(_DataString(0))
            ' VB Replace compares case-sensitively by default. Only the exact text
            ' "#TradeSummaryTotal" becomes the user's table. The plain TradeSummaryTotal used
            ' elsewhere in the query is left as written.
            strDML = Replace(strDML, "#TradeSummaryTotal", strTableName)

            ' Element 1 is compared with the stock and index group texts from resources. Exact
            ' matches are swapped for the new group text. A partial match takes the new text with
            ' " Inner Join" changed to " Left Join".
            If _DataString(1) = "" Then
                ' With an empty grouping text, the inner join to ClientSummaryTotal is relaxed to
                ' a left join and the "After BodyClientcode" marker is filled with the table name.
                ' The general swaps below still run afterwards.
                strDML = Replace(strDML, "Inner join ClientSummaryTotal", "Left join ClientSummaryTotal")
                strDML = Replace(strDML, "After BodyClientcode", strTableName)
            ElseIf _DataString(1) = My.Resources.GetOutstandingSQLIndexgroup Then
                strDML = Replace(strDML, _DataString(1), My.Resources.GetOutstandingSQLNewIndexGroup)
            ElseIf _DataString(1) = My.Resources.GetOutstandingSQLStockgroup Then
                strDML = Replace(strDML, _DataString(1), My.Resources.GetOutstandingSQLNewStockGroup)
            ElseIf _DataString(1).Contains(My.Resources.GetOutstandingSQLStockgroup2) Then
                ' Whole-value matches were handled above, so here element 1 only contains one of
                ' the second-form group texts. Element 1 as a whole is then replaced wherever it
                ' occurs in the query.
                strDML = Replace(strDML, _DataString(1), Replace(My.Resources.GetOutstandingSQLNewStockGroup, " Inner Join", " Left Join"))
            ElseIf _DataString(1).Contains(My.Resources.OutstandingSQLNewIndexGroup2) Then
                strDML = Replace(strDML, _DataString(1), Replace(My.Resources.GetOutstandingSQLNewIndexGroup, " Inner Join", " Left Join"))
            End If

            ' Any @Securitycode placeholder, such as one carried in by the group texts, is bound
            ' to the ts alias.
            strDML = Replace(strDML, "@Securitycode", "ts.securitycode")
            ' On the empty-grouping path the marker was already replaced above, so this finds
            ' nothing. On the other paths, this is where the marker gets the table name.
            strDML = Replace(strDML, "After BodyClientcode", strTableName)

            ' Trade_Summary is another marker for the user's table and is filled with the same
            ' bracketed name.
            strDML = Replace(strDML, "Trade_Summary", strTableName)

            ' String.Replace is an ordinal, case-sensitive match, the same as the VB Replace calls
            ' around it.
            strDML = strDML.Replace(My.Resources.StockCriteria, My.Resources.SecWiseCriteria)

            ' These run after the element-1 swaps and replace any remaining old group text
            ' anywhere in the query, not only where element 1 matched.
            strDML = Replace(strDML, My.Resources.GetOutstandingSQLStockgroup, My.Resources.GetOutstandingSQLNewStockGroup)
            ' The same kind of swap for the NRML stock group text, which has its own old and new
            ' resource pair.
            strDML = Replace(strDML, My.Resources.GetOutstandingNRMLSQLStockgroup, My.Resources.GetOutstandingNRMlSQLNewStockGroup)

            strDML = Replace(strDML, My.Resources.GetOutstandingSQLIndexgroup, My.Resources.GetOutstandingSQLNewIndexGroup)

            ' The query is stored before any execution, so it can be read even when execution is
            ' skipped or fails.
            _QUERY = strDML

            ' ToUpper makes the comparison ignore case, so "old" and "Old" also run the query.
            If CalledFrom.ToUpper = "OLD" Then
                ' ErrMsg starts empty, so if GetDT leaves it untouched the run counts as
                ' successful.
                Dim ErrMsg As String = String.Empty
                ' A non-empty ErrMsg from GetDT replaces the message, and the method returns
                ' whatever GetDT produced.
                BranchwiseObligation = GetDT(strDML, _LoginId, _Password, _DataString(0), ErrMsg)
                ' On failure the method leaves at once with the GetDT result already assigned. The
                ' Finally block still runs KillData.
                If ErrMsg <> "" Then
                    BranchwiseObligationErrorMessage = ErrMsg
                    Exit Function
                End If

            End If

        Catch ex As Exception
            ' The exception is kept in ErrorCollection and its text is appended to the
            ' unexpected-error message, so callers reading BranchwiseObligationErrorMessage see
            ' the cause. CreateErrorLogTXT then writes the log.
            ErrorCollection.Add(ex)
            BranchwiseObligationErrorMessage = ErrorMsg.UnExpectedError(21) & ex.Message
            Log.CreateErrorLogTXT()
        Finally
            ' Runs on every exit, including the Exit Function calls inside Try, so the login's
            ' data is released after each report.
            KillData(_LoginId)
        End Try
        ' Returns the function variable: the table from GetDT on the OLD path, otherwise the empty
        ' table created at the start.
        Return BranchwiseObligation
    End Function

    ''' <summary>
    ''' Builds the per-client zoom for the transaction date, with value bands, corporate-account
    ''' turnover and shared BSE values. It uses the same import, error and cleanup steps as
    ''' BranchwiseObligation.
    ''' </summary>
    Public Function BranchwiseObligationZoom(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, _
       ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, _
       ByVal BranchCode As String, ByVal ComputerName As String, ByVal TurnOverOnStrikePrice As Boolean) As DataTable

        ' As in BranchwiseObligation, this empty table is the result unless GetDT runs.
        BranchwiseObligationZoom = New DataTable
        Try
            BranchwiseObligationZoomErrorMessage = ErrorMsg.LoginFailed
            _LoginId = LoginId
            _Password = Password
            ' Only element 0 is read in this method and element 1 is never used. A second argument
            ' with no Chr(128) separator therefore does not fail here as it does in
            ' BranchwiseObligation.
            _DataString = DataString.Split(Chr(128))
            _LocalOutPutDirectory = LocalOutPutDirectory
            _TransactionDate = TransactionDate
            ' Same import contract as the other report: on False the base-class message is copied
            ' and the method leaves with the empty table.
            If Not TryImportRecords(_LoginId, _Password, DataString, _LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then
                BranchwiseObligationZoomErrorMessage = MyBase.ErrorMessage
                Exit Function
            End If

            Dim strDML As String = ""
            ' small and med are named query parts added after the resource text. small ends with a
            ' comma and med does not, so med is the last of them.
            strDML += My.Resources.OutstandingSQL
            ' small totals S1, S3 and S5 per client for Obligation rows of the transaction day
            ' whose Value lies in the lower band.
            strDML += vbCrLf & " small as"
            strDML += vbCrLf & ""
            ' Band edges: a Value of exactly 1000 falls here, above 1000 goes to med, and zero or
            ' negative values fall in neither band.
            strDML += vbCrLf & " (Select Clientcode,isnull(sum(S1 + S3 + S5),0) as Below1 from Obligation where TradeDate=" & _QtsRd(_TransactionDate) & " and (Value>0 and Value<=1000) Group by ClientCode),"
            strDML += vbCrLf & " med as"
            strDML += vbCrLf & ""
            ' med totals S2, S4 and S6 per client for that day's rows above 1000. Below1 and
            ' Above1 therefore come from different S columns, not from the same columns split by
            ' band.
            strDML += vbCrLf & " (Select Clientcode,isnull(sum(S2 + S4 + S6),0) as Above1 from Obligation where TradeDate=" & _QtsRd(_TransactionDate) & " and (Value>1000) Group by ClientCode)"
            strDML += vbCrLf & ""
            strDML += vbCrLf & " Select"
            strDML += vbCrLf & " isnull(BranchBCBSE.*,0) as BCorpAdv,BseCorpSx,BseCorpFx,BseCorpFsx,isnull(BranchBCBSE.BCorpSxothers ,0)as BCorpSxothers,"
            strDML += vbCrLf & " BseTOSellX, BseSxOther,BseLargeSx, BseSmallSx, BseLargeFX, BseSmallFX, BseLargeFSx, BseSmallFSx,isnull(SharedValues.*,0),isnull(Below1,0) as Below1,"
            ' Zero sums become NULL and drop out of the numerator. The divisor adds 1 for each
            ' positive or negative row and NULL for each zero, so it counts the nonzero rows. That
            ' average is then multiplied by the number of positive rows. Example: S3 + S5 values
            ' of 100, 0, -40 and 60 give 120 / 3 = 40, and 40 * 2 = 80.
            strDML += vbCrLf & " (sum(case when (S3 + S5)=0 then null else (S3 + S5) end)/(sum(case when S3 + S5>0 then 1 else case when S3 + S5=0 then null else 1 end end)))*sum(case when S3 + S5>0 then 1 else 0 end) As BelowStockSx"
            ' Obligation is the row source of the zoom. The Where and Group by at the end decide
            ' which of its rows become output rows.
            strDML += vbCrLf & " From"
            strDML += vbCrLf & " Obligation"
            strDML += vbCrLf & " Inner join"
            ' Both bands are inner joined, so a client needs rows in both bands on the transaction
            ' date to appear at all.
            strDML += vbCrLf & " small on Obligation.Clientcode=small.Clientcode"
            strDML += vbCrLf & " Inner join"
            strDML += vbCrLf & " med  on Obligation.Clientcode=med.Clientcode"
            strDML += vbCrLf & " left Join"
            ' BranchBCBSE is a single aggregate over BCORP rows of TradeSummarytotal that have a
            ' non-null underlying. It is left joined, so clients without a match keep their row.
            strDML += vbCrLf & " (Select"
            strDML += vbCrLf & " Max(Case When BuySell='B' AND CALLPUT='' then isnull(BuyValue,0) else 0 end) as BCorpStockBv,"
            strDML += vbCrLf & " Sum(Case When BuySell='B' AND CALLPUT='' then isnull(Premium,0) else 0 end) as BCorpStockPre,"
            ' BCorpStockDiff is the largest stock buy value less the total stock buy premium. A
            ' largest value of 500 with premiums of 120 and 80 gives 500 - 200 = 300.
            strDML += vbCrLf & " Max(Case When BuySell='B' AND CALLPUT='' then isnull(BuyValue,0) else 0 end) - Sum(Case When BuySell='B' AND CALLPUT='' then isnull(Premium,0) else 0 end) as BCorpStockDiff,"
            ' The put and call codes are read from resources and spliced in as literals. FU rows
            ' and put rows are added together as futures.
            strDML += vbCrLf & " Max(Case When BuySell='B' AND CALLPUT='FU' then isnull(BuyValue,0) else 0 end) + Max(Case When BuySell='B' AND CALLPUT='" & My.Resources.Put & "' then isnull(BuyValue,0) else 0 end) as BCorpFx,"
            ' BCorpFxPut keeps the put part on its own. BCorpFx above adds the futures maximum to
            ' it.
            strDML += vbCrLf & " Max(Case When BuySell='B' AND CALLPUT='" & My.Resources.Put & "' then isnull(BuyValue,0) else 0 end) as BCorpFxPut,"
            strDML += vbCrLf & " Sum(Case When BuySell='B' AND CALLPUT='FU' then isnull(Oval,0) else 0 end) + Sum(Case When BuySell='B' AND CALLPUT='" & My.Resources.Put & "' then isnull(Oval,0) else 0 end) as BCorpFxPre,"
            ' BCorpFxDiff is BCorpFx less BCorpFxPre. Maxima of 400 for FU and 100 for puts, with
            ' OVal totals of 250 and 50, give 500 - 300 = 200.
            strDML += vbCrLf & " Max(Case When BuySell='B' AND CALLPUT='FU' then isnull(BuyValue,0) else 0 end) + Max(Case When BuySell='B' AND CALLPUT='" & My.Resources.Put & "' then isnull(BuyValue,0) else 0 end) - (Sum(Case When BuySell='B' AND CALLPUT='FU' then isnull(Oval,0) else 0 end) + Sum(Case When BuySell='B' AND CALLPUT='" & My.Resources.Put & "' then isnull(Oval,0) else 0 end)) as BCorpFxDiff,"
            strDML += vbCrLf & " sum(case when sector=13 then case when Buysell='B' then isnull(premium,0) else 0 end else 0 end) As BCorpSmallSxPre,"
            strDML += vbCrLf & " sum(case when sector=13 then case when Callput='CE' AND Buysell='S' then isnull(LongVarPremium,0) else 0 end else 0 end) As BCorpSmallFSxPre,"
            strDML += vbCrLf & " Max(Case When BuySell='B' AND CALLPUT='CE' then isnull(BuyValue,0) else 0 end) - Max(Case When BuySell='B' AND CALLPUT='CE' then isnull(ObligationValue,0) else 0 end) as BCorpFSxDiff,"

            strDML += vbCrLf & " Sum(Case When BuySell='B' AND CALLPUT='CE' then Max(NetExerciseValue) else 0 end)  "
            strDML += vbCrLf & " +  Sum(Case When BuySell='B' AND CALLPUT='PE' then Max(ClosingExerciseValue) else 0 end)  As BCorpFSxPre,"
            strDML += vbCrLf & " Sum(case when sector=13 then case when CALLPUT='" & My.Resources.[Call] & "' and Buysell='S' then isnull(longvarpremium,0) else 0 end else 0 end) As BCorpSmallFSxPre,"
            strDML += vbCrLf & " Max(Case When BuySell='B' AND CALLPUT='CE' then isnull(BuyValue,0) else 0 end) + Max(Case When BuySell='B' AND CALLPUT='CE' then isnull(ExerciseValue,0) else 0 end) - Sum(Case When BuySell='B' AND CALLPUT='CE' then isnull(NetExerciseValue,0) else 0 end)  As BCorpFSxDiff,"
            ' Sector 13 rows contribute LongVarPremium whatever their side, whereas the earlier
            ' columns also filter on BuySell.
            strDML += vbCrLf & " Sum(case when Sector=13 then LongVarPremium else 0 end) As BCorpSmallSxPre"
            strDML += vbCrLf & " From TradeSummarytotal a"
            strDML += vbCrLf & " left join smallindex on a.Contractno=smallindex.Contractno "
            ' Underlying IS NOT NULL drops rows whose underlying is missing before grouping.
            strDML += vbCrLf & " Where Underlying IS NOT NULL And clientcode='BCORP'"
            strDML += vbCrLf & " Group by Clientcode"
            strDML += vbCrLf & " )BranchBCBSE On Obligation.Clientcode=BranchBCBSE.Clientcode"
            ' A cross join pairs every Obligation row with each row of the aggregates that follow.
            ' Each aggregate has no GROUP BY and so yields exactly one row, which leaves the row
            ' count unchanged.
            strDML += vbCrLf & " Cross Join"
            ' Both branches lead into the shared aggregate columns that follow. OLD adds a
            ' TradeSavings aggregate over the day window, and other callers open an inner-joined
            ' derived table instead.
            If CalledFrom.ToUpper = "OLD" Then
                strDML += vbCrLf & " (Select"
                strDML += vbCrLf & " sum(case when BuySell='B' then isnull(Oval,0) else 0 end),"
                strDML += vbCrLf & " 0 + sum(case when BuySell='S' then isnull(Premium,0) - isnull(BcValue,0) else 0 end),"
                strDML += vbCrLf & " sum(case when BuySell='B' then isnull(premium,0) else 0 end),"
                strDML += vbCrLf & " 0 + sum(case when BuySell='S' then isnull(Premium,0) - isnull(BcValue,0) else 0 end),"
                strDML += vbCrLf & " sum(case when BuySell='S' then isnull(BCValue,0) else 0 end),"
                strDML += vbCrLf & " sum(case when BuySell='S' then isnull(BcValue,0) else 0 end),"
                strDML += vbCrLf & " sum(Case When BuySell='S' and sector=13 then isnull(Premium,0) - ISNULL(BcValue,0) else 0 END),"
                strDML += vbCrLf & " sum(Case When BuySell='S' and sector=13 then isnull(premium,0) else 0 END) + "
                strDML += vbCrLf & " sum(Case When BuySell='S' and sector=13 then isnull(BcValue,0) else 0 END),"
                strDML += vbCrLf & " sum(Case When BuySell='S' then isnull(Premium,0) - isnull(BcValue,0) else 0 END),"
                strDML += vbCrLf & " Sum(case when BuySell='S' and sector=13 then case when (CALLPUT='CE' or CALLPUT='PE')then isnull(premium,0) else 0 end else 0 end),"
                strDML += vbCrLf & " Sum(case when BuySell='S' and sector=13 then case when (CALLPUT='CE' or CALLPUT='PE') then isnull(BcValue,0) else 0 end else 0 end),"
                ' OVal has no isnull here. SUM skips NULLs, so rows without OVal add nothing.
                strDML += vbCrLf & " sum(case when BuySell='S' AND sector=13 then OVal else 0 end),"
                strDML += vbCrLf & " sum(Case When BuySell='S' AND sector=13 then (isnull(Premium,0) + isnull(BcValue,0)) else 0 END),"
                strDML += vbCrLf & " sum(case when BuySell='S' AND sector=13 then OVal else 0 end) + sum(Case When BuySell='S' AND sector=13 then (isnull(Premium,0) + isnull(BcValue,0)) else 0 END),"
                strDML += vbCrLf & " sum(Case When BuySell='S' then isnull(Premium,0) - isnull(BcValue,0) else 0 END),"

                strDML += vbCrLf & " sum(Case When BuySell='S' and clientcode='BSECORP' then isnull(Premium,0) - isnull(BcValue,0) else 0 END),"
                strDML += vbCrLf & " sum(case when BuySell='S'  then isnull(BcValue,0) else 0 end) as BSECorpSXBC,"
                strDML += vbCrLf & " sum(case when BuySell='S' AND sector=13 then OVal else 0 end) as BSECorpSmallFSX,"

                strDML += vbCrLf & " sum(Case When BuySell='S' and clientcode='BSE' then isnull(Premium,0) - ISNULL(BcValue,0) else 0 END),"
                strDML += vbCrLf & " sum(Case When BuySell='S' then isnull(Premium,0) - ISNULL(BcValue,0) else 0 END),"
                strDML += vbCrLf & " sum(Case When BuySell='S'  AND Clientcode<>'ADMIN' then isnull(Premium,0) else 0 END),"
                strDML += vbCrLf & " sum(Case When BuySell='S' AND Clientcode<>'ADMIN' AND sector=13 then isnull(Premium,0) else 0 END),"
                strDML += vbCrLf & " sum(Case When BuySell='S' AND Clientcode='ADMIN' AND sector=13 then isnull(Premium,0) else 0 END),"
                ' ScripCategory comes from the significant snapshot joined below. The category
                ' text to match is read from resources and spliced in as a literal.
                strDML += vbCrLf & " sum(case when BuySell='S' and ScripCategory='" & My.Resources.BCECExclusion & "' then premium else 0 end) As XC,"
                strDML += vbCrLf & " sum(case when BuySell='S' and ScripCategory='" & My.Resources.SchemeBonds & "' then premium else 0 end) As BonusSchemeScripsBSE,"
                strDML += vbCrLf & " sum(case when BuySell='S' then premium - BCValue else 0 end) as NetSxExculdingBC,"
                strDML += vbCrLf & " sum(case when BuySell='S' then premium else 0 end) as NetSx,"
                strDML += vbCrLf & " sum(case when BuySell='S' then isnull(BcValue,0) else 0 end) as BC,"
                strDML += vbCrLf & " sum(case when NSESecurityCode Is not Null and BuySell='B' then isnull(premium,0) else 0 end) "
                strDML += vbCrLf & " + sum(case when NSESecurityCode Is not Null and BuySell='S' then isnull(Premium,0) - ISNULL(BcValue,0) else 0 end) as BseTurnover"
                strDML += vbCrLf & " From TradeSavings"
                strDML += vbCrLf & " LEFT Join"
                strDML += vbCrLf & " (Select Scripcategory,securitycode from categoriesnsebse"
                ' Uses only the newest category snapshot dated on or before the transaction date.
                ' Every row sharing that date is kept.
                strDML += vbCrLf & " where resdate=(Select max(resdate) from categoriesnsebse"
                strDML += vbCrLf & " Where ResDate<=" & _QtsRd(_TransactionDate) & ")) AS significant On TradeSavings.Securitycode=significant.Securitycode"

                ' Category supplies the sector used by the sector filters.
                strDML += vbCrLf & "  left join Category c on TradeSavings.securitycode=c.securitycode "

                strDML += vbCrLf & " Where ((TradeSavings.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
                strDML += vbCrLf & " Or (TradeSavings.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "
                ' Sectors 13 and 9 and the named security are left out of this aggregate.
                strDML += vbCrLf & "  AND sector<>13 AND Sector <>9 AND SecurityName<>'MCSTAR' "
                strDML += vbCrLf & "),"
            Else
                ' Callers other than OLD instead open an inner-joined derived table, whose column
                ' list starts on the next line.
                strDML += vbCrLf & " Inner join"
                strDML += vbCrLf & " (Select"
            End If
            ' This CASE has no ELSE, so BseTOBuyx is NULL when there are no buy rows. The "else 0"
            ' columns below give 0 in that case.
            strDML += vbCrLf & " sum(case when BuySell='B' then isnull(premium,0) end) as BseTOBuyx,"
            strDML += vbCrLf & " sum(case when BuySell='S' then isnull(Premium,0) - isnull(BcValue,0) else 0 end) as BseTOSellX,"
            strDML += vbCrLf & " sum(case when BuySell='B' then isnull(OVal,0) else 0 end) as BseTOBFutX,"
            strDML += vbCrLf & " sum(case when BuySell='S' then isnull(Premium,0) - isnull(BcValue,0) else 0 end) as BseTSFutX,"
            ' BseTOBCSx and BseTSBCSx use the same expression, so they always hold equal values.
            strDML += vbCrLf & " sum(case when BuySell='S' then isnull(BCValue,0) else 0 end) as BseTOBCSx,"
            strDML += vbCrLf & " sum(case when BuySell='S'  then isnull(BCValue,0) else 0 end) as BseTSBCSx,"
            strDML += vbCrLf & " sum(Case When BuySell='S' and sector=13 then isnull(Premium,0) - ISNULL(BcValue,0) else 0 END) as BseTOSmallx,"
            strDML += vbCrLf & " sum(Case When BuySell='S' and sector=13 then isnull(premium,0) else 0 END) + "
            ' Premium and BcValue are added here, not netted. A sector 13 sale with premium 600
            ' and BcValue 100 gives 700 to BseTSSmallx but 500 to BseTOSmallx above.
            strDML += vbCrLf & " sum(Case When BuySell='S' and sector=13 then isnull(BcValue,0) else 0 END) as BseTSSmallx,"
            strDML += vbCrLf & " sum(Case When BuySell='S' then isnull(Premium,0) - ISNULL(BcValue,0) else 0 END) as BseFTOSellX,"
            strDML += vbCrLf & " Sum(case when BuySell='S' and sector=13 then case when (CALLPUT='CE' or CALLPUT='PE')then isnull(premium,0) else 0 end else 0 end) as BseTSmallFSxLong,"
            strDML += vbCrLf & " Sum(case when BuySell='S' and sector=13 then case when (CALLPUT='CE' or CALLPUT='PE') then isnull(BcValue,0) else 0 end else 0 end) as BseTSmallFSxBc,"
            strDML += vbCrLf & " sum(case when BuySell='S' AND sector=13 then OVal else 0 end) as BSECorpLFX,"
            strDML += vbCrLf & " sum(Case When BuySell='S' AND sector=13 then (isnull(Premium,0) + isnull(BcValue,0)) else 0 END) as BSECorpsmallPre,"
            ' BSECorpsmallFx is the sum of the two columns above it: OVal 300 plus a
            ' premium-and-BC total of 700 gives 1000.
            strDML += vbCrLf & " sum(case when BuySell='S' AND sector=13 then OVal else 0 end) + sum(Case When BuySell='S' AND sector=13 then (isnull(Premium,0) + isnull(BcValue,0)) else 0 END) as BSECorpsmallFx,"
            strDML += vbCrLf & " sum(Case When BuySell='S' then isnull(Premium,0) - ISNULL(BcValue,0) else 0 END) as BSETOTSellX,"

            ' BSECorpSx is the net sell amount for the BSECORP client only. BSETOTSellX above is
            ' the same amount over all clients.
            strDML += vbCrLf & " sum(Case When BuySell='S' and clientcode='BSECORP' then isnull(Premium,0) - isnull(BcValue,0) else 0 END) as BSECorpSx,"
            strDML += vbCrLf & " sum(case when BuySell='S' AND Clientcode='BSECORP' then isnull(BcValue,0) else 0 end) as BSECorpSXBC,"
            strDML += vbCrLf & " sum(case when BuySell='S' AND sector=13 AND Clientcode='BSECORP' then OVal else 0 end) as BSECorpSmallFSX,"
            strDML += vbCrLf & " sum(Case When BuySell='S' and clientcode='BSE' then isnull(Premium,0) - ISNULL(BcValue,0) else 0 END) as BSESx,"
            strDML += vbCrLf & " sum(Case When BuySell='S' then isnull(Premium,0) - ISNULL(BcValue,0) else 0 END) as BSETSellX,"
            ' ADMIN is excluded from BseUSell and BseUSmallx and isolated in AdminUSmallSx. The
            ' small columns here test the SMALL flag rather than sector 13.
            strDML += vbCrLf & " sum(Case When BuySell='S'  AND Clientcode<>'ADMIN' then isnull(Premium,0) else 0 END) as BseUSell,"
            strDML += vbCrLf & " sum(Case When BuySell='S' AND SMALL=1 AND Clientcode<>'ADMIN' then isnull(Premium,0) else 0 END) as BseUSmallx,"
            strDML += vbCrLf & " sum(Case When BuySell='S' AND SMALL=1 AND Clientcode='ADMIN' then isnull(Premium,0) else 0 END) as AdminUSmallSx,"
            strDML += vbCrLf & " sum(case when BuySell='S' and ScripCategory='" & My.Resources.BCECExclusion & "' then premium else 0 end) As XC,"
            strDML += vbCrLf & " sum(case when BuySell='S' and ScripCategory='" & My.Resources.SchemeBonds & "' then premium else 0 end) As BonusSchemeScripsBSE,"
            strDML += vbCrLf & " sum(case when BuySell='S' then premium - BCValue else 0 end) as NetSxExculdingBC,"
            strDML += vbCrLf & " sum(case when BuySell='S' then premium else 0 end) as NetSx,"
            ' BcValue is not wrapped in isnull here, so SUM skips NULL values. If only sold rows
            ' exist and all have NULL BcValue, BC is NULL rather than 0.
            strDML += vbCrLf & " sum(case when BuySell='S' then BcValue else 0 end) as BC,"
            strDML += vbCrLf & " sum(case when NSESecurityCode Is not Null and BuySell='B' then isnull(premium,0) else 0 end) "
            ' BseTurnover adds gross buy premium and net sell premium for rows that have an
            ' NSESecurityCode. A buy of 100 and a sale of 80 with BcValue 10 give 100 + 70 = 170.
            strDML += vbCrLf & " + sum(case when NSESecurityCode Is not Null and BuySell='S' then isnull(Premium,0) - ISNULL(BcValue,0) else 0 end) as BseTurnover"
            strDML += vbCrLf & " From TradeSummaryTotal ts"
            strDML += vbCrLf & "  left join Category c on ts.securitycode=c.securitycode "
            ' Same day window as the TradeSavings sub-selects: trades up to the transaction day
            ' that were saved by then, plus the previous day's trades saved on the day itself.
            strDML += vbCrLf & " Where ((ts.tradeDate <= " & _QtsRd(_TransactionDate) & " and Save_Date<=" & _QtsRd(_TransactionDate) & ") "
            strDML += vbCrLf & " Or (ts.tradeDate=" & _QtsRd(_TransactionDate.AddDays(-1)) & " and Save_Date=" & _QtsRd(_TransactionDate) & ")) "
            strDML += vbCrLf & " AND sector<>13 AND Sector <>9 AND SecurityName<>'MCSTAR' "
            strDML += vbCrLf & " ),"


            ' SharedValues is an aggregate without GROUP BY over Obligation, so it always yields
            ' one row. That row is cross joined to every client.
            strDML += vbCrLf & " (Select "
            ' LagacyFX adds buy OVal for the three listed client codes only.
            strDML += vbCrLf & " sum(case when clientcode in('WBOS','BLNKB','BSOL') AND BuySell='B' then isnull(Oval,0) else 0 end) as LagacyFX,"
            ' BSolFut adds net exercise values of bought calls and OVal of bought puts, for
            ' location account 'B' rows only.
            strDML += vbCrLf & " sum(case when Locationaccount='B' and BuySell='B' AND CALLPUT='CE' then NetExerciseValue else 0 end) + "
            strDML += vbCrLf & " sum(Case When Locationaccount='B' and BuySell='B' and CALLPUT='" & My.Resources.Put & "' then isnull(Oval,0) else 0 END) as BSolFut,"
            ' BSolPut sums bought-put OVal with no location filter, so it also includes the 'B'
            ' put rows counted in BSolFut.
            strDML += vbCrLf & " sum(case when BuySell='B' and CALLPUT='" & My.Resources.Put & "' then isnull(Oval,0) else 0 end) as BSolPut,"
            ' BSolIndCx sums buy premium for location account 'R'.
            strDML += vbCrLf & " sum(case when Locationaccount='R' and BuySell='B' then isnull(premium,0) else 0 end) as BSolIndCx,"
            ' LongBSEcashPUT sums LongVarPremium for bought location 'R' rows whose CALLPUT equals
            ' the call code from resources.
            strDML += vbCrLf & " sum(case when Locationaccount='R' and BuySell='B' and CallPut='" & My.Resources.[Call] & "' then isnull(LongVarPremium,0) else 0 end) As LongBSEcashPUT"
            strDML += vbCrLf & " From Obligation"
            ' SharedValues reads only BSE rows in the cash or BC segment of Obligation. As a
            ' single-row aggregate it is applied to every client.
            strDML += vbCrLf & " Where Exchange='" & _QtsRt(gExchangeName.BSE) & "' And (Obligation.Segment='" & _QtsRt(gSegmentType.CASH) & "' Or Obligation.Segment='" & _QtsRt(gSegmentType.BC) & "')"
            strDML += vbCrLf & ")SharedValues"

            ' Only Obligation rows of the transaction day itself become zoom rows.
            strDML += vbCrLf & " Where Obligation.Tradedate=" & _QtsRd(_TransactionDate) & ""
            ' An empty output directory limits the zoom to rows with SmallTrader='B'.
            If LocalOutPutDirectory = "" Then strDML += vbCrLf & " AND SmallTrader='B'"
            ' Every non-aggregated column of the select must appear in this list for the grouped
            ' select to be valid. A column added to the select list needs a matching entry here.
            strDML += vbCrLf & " Group by Obligation.Clientcode,BranchBCBSE.BCorpAdv,BCorpSx ,BseCorpFx ,BseCorpFsx,"
            strDML += vbCrLf & " BranchBCBSE.BCorpSxOthers,BseTOSellX, BseSxOther,Below1,BseLargeSx, BseSmallSx, BseLargeFX, BseSmallFX, BseLargeFSx, BseSmallFSx,"
            strDML += vbCrLf & " BSESellXOther,BSECorpVarBC,BSECorpFutBC,BseUsmallX, SXOther,BsECorpLargeSx,BseCorpFuticts,BseCorpFuticts20SX,BSESx,BSEFSX,LagacyFX,LagacyFXOption,"
            strDML += vbCrLf & " LagacyFx1,LagacyFx20,BSolFut,BSolPut,BSolIndCx,LongBSEcashPUT,SecuritySx,DebtFx,CashBc,DBfLtransBSe,FBfLtransBse,BRStaXError"
            ' A client whose S3 + S5 is zero on every row has a NULL sum, so this removes it from
            ' the zoom rows, and its BelowStockSx is never NULL.
            strDML += vbCrLf & " Having sum(case when (S3 + S5)=0 then null else (S3 + S5) end) is not null"

            ' The @BSECode placeholder becomes a sub-select that looks up security codes by
            ' company name.
            strDML = Replace(strDML, "@BSECode", "SELECT SecurityCode FROM DRV_Security WHERE CO_NAME LIKE '%BHARTI SHIPYARD LIMITED%'")

            ' The query is stored before execution, as in BranchwiseObligation, so callers other
            ' than OLD can read it.
            _QUERY = strDML

            ' As in BranchwiseObligation, only the OLD caller executes the query, and the
            ' comparison ignores case.
            If CalledFrom.ToUpper = "OLD" Then
                Dim ErrMsg As String = String.Empty
                BranchwiseObligationZoom = GetDT(strDML, _LoginId, _Password, _DataString(0), ErrMsg)
                If ErrMsg <> "" Then
                    BranchwiseObligationZoomErrorMessage = ErrMsg
                    Exit Function
                End If

            End If


            ' After a completed run, with or without GetDT, the zoom message is set back to
            ' ErrorMsg.LoginFailed, the value it started with.
            BranchwiseObligationZoomErrorMessage = ErrorMsg.LoginFailed

        Catch ex As Exception
            ' Same error handling as BranchwiseObligation, with the message written to the zoom
            ' field.
            ErrorCollection.Add(ex)
            BranchwiseObligationZoomErrorMessage = ErrorMsg.UnExpectedError(21) & ex.Message
            Log.CreateErrorLogTXT()
        Finally
            ' Releases the login's data on every exit, including the early exits inside Try.
            KillData(_LoginId)
        End Try
        Return BranchwiseObligationZoom
    End Function

    ''' <summary>
    ''' Quotes each dot-separated part in brackets and doubles any ']' inside it. A part that
    ''' already has brackets is unwrapped first, so quoting twice gives the same result. Examples:
    ''' "dbo.My]Tab" gives "[dbo].[My]]Tab]", and "[dbo].[x]" stays "[dbo].[x]". A dot inside
    ''' brackets is still treated as a separator.
    ''' </summary>
    Private Shared Function QuoteTableName(ByVal Name As String) As String
        ' Null or empty names come back unchanged and are not bracketed.
        If String.IsNullOrEmpty(Name) Then Return Name
        Dim parts As String() = Name.Split("."c)
        For i As Integer = 0 To parts.Length - 1
            ' Parts are trimmed first, so " dbo . t " gives "[dbo].[t]".
            Dim part As String = parts(i).Trim()
            ' The length check keeps a lone "[" or "]" from being unwrapped. Such a part is
            ' bracketed and escaped as it stands.
            If part.Length >= 2 AndAlso part.StartsWith("[") AndAlso part.EndsWith("]") Then
                ' An already-quoted part is unwrapped and its doubled "]]" turned back into "]",
                ' so the escaping below restores it. "[a]]b]" becomes "a]b" here and then "[a]]b]"
                ' again.
                part = part.Substring(1, part.Length - 2).Replace("]]", "]")
            End If
            ' An empty part stays empty, so "db..t" gives "[db]..[t]" and keeps the default-schema
            ' form.
            parts(i) = If(part = "", "", "[" & part.Replace("]", "]]") & "]")
        Next
        ' The parts are rejoined with dots in their original order.
        Return String.Join(".", parts)
    End Function

    ''' <summary>The text with each single quote doubled; it goes between the query's own quotes.</summary>
    Private Shared Function _QtsRt(ByVal Value As Object) As String
        ' Value is converted with CStr before the quotes are doubled, so O'K gives O''K.
        Return CStr(Value).Replace("'", "''")
    End Function

    ' The date literals (_QtsRd, and _QtsEq with its comparison) have a layout that is not in the
    ' source, and what KillData releases for the login is not either, so they throw saying so.

    Private Shared Function _QtsRd(ByVal Value As Date) As String
        Throw LogicNotInSource("clsBranchwiseObligation._QtsRd")
    End Function

    Private Shared Function _QtsEq(ByVal Value As Date) As String
        Throw LogicNotInSource("clsBranchwiseObligation._QtsEq")
    End Function

    Private Shared Sub KillData(ByVal LoginId As String)
        Throw LogicNotInSource("clsBranchwiseObligation.KillData")
    End Sub

    ''' <summary>Runs the obligation query; ErrMsg is "" on success, otherwise the reason.</summary>
    Private Shared Function GetDT(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrMsg As String) As DataTable
        ' Passes every argument straight through to ExecuteDataTable, including ErrMsg by
        ' reference. The caller sees whatever text ExecuteDataTable leaves there.
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrMsg)
    End Function

End Class
