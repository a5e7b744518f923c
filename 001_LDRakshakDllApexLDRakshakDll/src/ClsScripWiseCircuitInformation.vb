Public Class ClsScripWiseCircuitInformation
    Inherits ApexClass
    ''' <summary>
    ''' Holds the outcome text of the last call. Read it after every call.
    ''' </summary>
    Public ScripWiseCircuitInformationErrorMessage As String = String.Empty
    ''' <summary>
    ''' Each call overwrites these fields, so one instance should not serve overlapping calls.
    ''' </summary>
    Private LoginId As String
    Private Password As String
    Private Data As String
    Private TransDate As Date
    Private LocalOutPutDirectory As String

    ''' <summary>
    ''' Checks access through the import step, then builds the circuit brokerage report query.
    ''' Returns Nothing when the import fails, otherwise the table created at the start.
    ''' </summary>
    Public Function ScripWiseCircuitInformation(ByVal LoginId As String, ByVal Password As String,
                                                ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String,
                                                ByVal BranchCode As String,
                                                ByVal ComputerName As String, ByVal Check As Boolean) As DataTable
        Dim dtTemp As DataTable = New DataTable
        ' Callers see this text unless a failed import or the catch replaces it.
        ScripWiseCircuitInformationErrorMessage = "Not Implemented Yet."
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Splits on '?' and keeps the 101st field, so DataString needs at least 101 fields. A
            ' shorter or null string throws here, before the access check, and ends in the catch
            ' below.
            Me.Data = DataString.Split(New Char() {"?"c})(100)
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            Me.TransDate = TransactionDate

            ' The whole DataString goes to the import, not the extracted field. A failed import
            ' returns Nothing rather than a table, so callers must handle both.
            If TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                ScripWiseCircuitInformationErrorMessage = GetLastError()
                Return Nothing
            End If

            ' Fragments are joined with no separator, so each must keep a space or comma at its
            ' edge or keywords run together.
            Dim strBrakes As String = ""

            strBrakes = strBrakes & " SELECT SUM(tblad_branchdetails.Address) AS branchcode, "
            strBrakes = strBrakes & " sum(tblCommodityMaster.CommodityCode) AS CommCode, "
            strBrakes = strBrakes & " tblCommodityMaster.CommodityName as Commname, "
            strBrakes = strBrakes & " sum(tblGeneralBrokerageScheme.BrokerageCode) as GroupCode, "
            strBrakes = strBrakes & " sum(tblGeneralBrokerageScheme.BrokerageName) as BrokerageName, "
            strBrakes = strBrakes & " tblSubBrokerMaster.SubBrokerCode as SBCode, "
            strBrakes = strBrakes & " Max(tblad_branchdetails.BranchName) as BranchName,  "
            strBrakes = strBrakes & " Max(isnull(tblad_branchdetails.BranchName,0)) as Ter9, "
            strBrakes = strBrakes & " Max(tblSubBrokerMaster.SubBrokerName) as SBName, "
            strBrakes = strBrakes & " Max(tblad_Masters.EmployeeName) as SBTrader, "

            strBrakes = strBrakes & " Max(left( tblad_branchDetails.BranchName   ,6 )) as Location, "

            strBrakes = strBrakes & " Max(BranchType) as BranchCategory, "
            strBrakes = strBrakes & " Max(contrcntr) as Contract, "
            strBrakes = strBrakes & " max(year(tblCircuitBrokerageScheme.ContractDate)) as TradDt1, max(month(tblCircuitBrokerageScheme.ContractDate)) as Month1, max(Day(tblCircuitBrokerageScheme.ContractDate)) as Day1, "
            strBrakes = strBrakes & " sum(DPCode) as DPCode, "
            strBrakes = strBrakes & " Max(DPName)  as DPName, "

            strBrakes = strBrakes & " Sum(isnull(tblSettlementMaster.SettlementCode,0) ) as RollNo, "
            strBrakes = strBrakes & " sum(isnull(tblSettlementMaster.SettlementYear,0) ) as RollYear, "
            ' IsNull turns an empty SUM into 0 before rounding to 2 places. Brokerage below has no
            ' IsNull and can come back NULL.
            strBrakes = strBrakes & " ROUND(IsNull(SUM(tblCircuitBrokerageScheme.Quantity),0),2) as Qty, "
            strBrakes = strBrakes & " ROUND(IsNull(SUM(tblCircuitBrokerageScheme.Quantity* tblCircuitBrokerageScheme.Rate),0),2) as Turnover, "
            strBrakes = strBrakes & " ROUND(SUM(tblCircuitBrokerageScheme.Brokerage),2) as Brokerage, "
            ' A CASE with no ELSE yields NULL for nonzero rates, and SUM skips NULLs. Rows (rate
            ' 0, qty 10) and (rate 0.5, qty 5) give NormalQty 10. With no zero-rate rows the
            ' column is NULL, not 0.
            strBrakes = strBrakes & "Sum( case when tblCircuitBrokerageScheme.BrokerageRate = 0 then tblCircuitBrokerageScheme.quantity end) as NormalQty , "
            strBrakes = strBrakes & "Sum(tblCircuitBrokerageScheme.quantity* case when tblCircuitBrokerageScheme.BrokerageRate = 0  then tblCircuitBrokerageScheme.Rate end) as NormalTurnOver, "
            strBrakes = strBrakes & "SUM( Case when tblCircuitBrokerageScheme.BrokerageRate = 0 then tblCircuitBrokerageScheme.Brokerage End) as NormalBrokerage, "
            ' Rows with a NULL or zero rate add 0. Others add quantity times rate, so qty 5 at 200
            ' adds 1000.
            strBrakes = strBrakes & " sum( case when isnull(tblCircuitBrokerageScheme.BrokerageRate,0) = 0 then 0 else  tblCircuitBrokerageScheme.Quantity* case when tblCircuitBrokerageScheme.BrokerageRate = 0  then 0 else tblCircuitBrokerageScheme.Rate end end) as VaribleTurnOver, "
            ' A NULL BrokerageRate fails the "= 0" test and falls to ELSE, so such rows add their
            ' brokerage here. The turnover column above counts them as 0.
            strBrakes = strBrakes & " Sum( Case when tblCircuitBrokerageScheme.BrokerageRate = 0 then 0 else tblCircuitBrokerageScheme.Brokerage END ) as VaribleBrokerage, "

            strBrakes = strBrakes & " tblad_branchdetails.SEBICode as AMC,  "
            strBrakes = strBrakes & " Max(tblClientBrokerageScheme.WebSiteClientCode) as CALTATRA_Unique_Code, "
            strBrakes = strBrakes & " Max(tblClientBrokerageScheme.Introducer ) as ClientPAN, "
            strBrakes = strBrakes & " Max(tblClientBrokerageScheme.ClientName ) as ClientName, "
            ' The five columns are added per row before summing. A NULL in any of them turns that
            ' row's sum to NULL, which SUM then skips.
            strBrakes = strBrakes & " ROUND(sum(brokerage+LotNumber+tblCircuitBrokerageScheme.TurnOver+TurnOverTax+AddtionalBrokerage),2) as NetBrokerage,  "
            strBrakes = strBrakes & " Sum(if (tblCircuitBrokerageScheme.BrokerageRate = 0,tblCircuitBrokerageScheme.TurnOverTax,0) )  as Normal,  "
            strBrakes = strBrakes & " Sum(Case when isnull(tblCircuitBrokerageScheme.BrokerageRate,0) = 0 then 0 else (normalBrokerage+AddtionalBrokerage) end) as variable ,"
            strBrakes = strBrakes & " tblCircuitBrokerageScheme.Isn as ScripCode, "
            strBrakes = strBrakes & " tblad_branchdetails.BranchCode as LocationCode,  "
            strBrakes = strBrakes & " max(tblCircuitBrokerageScheme.ContractDate) as TradDt, "

            strBrakes = strBrakes & " tblInstrumentTypes.InstrumentName as instname, "
            strBrakes = strBrakes & " Max(tblCircuitBrokerageScheme.ScripName) as ScripName, "
            strBrakes = strBrakes & " Max(tblClientBrokerageScheme.ClientCode) as ClientCode, "
            strBrakes = strBrakes & " SUM(tblClientBrokerageScheme.TradingFee) as TradingFee, "
            strBrakes = strBrakes & " Max(tblClientBrokerageScheme.EEFC) as EEFC, "
            strBrakes = strBrakes & " max(tblClientBrokerageScheme.BrokerageRate) as BlankBrok, "
            ' When the largest rate is above 0, this joins the first 20 characters of the
            ' effective-date text, '-00307-', the scheme name and '-'. Otherwise it is ''.
            strBrakes = strBrakes & " max(tblCircuitBrokerageScheme.InternalSpecialRate) ,'Schemeandperiod' =  CASE  when max(tblCircuitBrokerageScheme.BrokerageRate) > 0 then max(''+Convert(varchar, SUBSTRING(convert(varchar(40),tblGeneralBrokerageScheme.EffectiveDate ),1,20))+'-'+'00307' + '-' + tblGeneralBrokerageScheme.BrokerageName + '-' )  else '' END, "

            strBrakes = strBrakes & " tblCity.CityName, tblad_Masters.etrname, "
            strBrakes = strBrakes & " settlementGroup, tblCommodityMaster.commodityname, "
            strBrakes = strBrakes & "0 as NICEBrokerage"

            ' Settlements are matched on both number and year.
            strBrakes = strBrakes & " FROM tblSettlementMaster INNER JOIN "
            strBrakes = strBrakes & " tblCircuitBrokerageScheme ON tblSettlementMaster.SettlementNumber"
            strBrakes = strBrakes & " = tblCircuitBrokerageScheme.SettlementNumber AND "
            strBrakes = strBrakes & " tblSettlementMaster.SettlementYear = tblCircuitBrokerageScheme.SettlementYear INNER "
            strBrakes = strBrakes & " JOIN tblad_branchdetails ON tblad_branchdetails.CompanyCode  "
            ' The outer join keeps circuit rows that have no client scheme, leaving their client
            ' columns NULL.
            strBrakes = strBrakes & " = tblCircuitBrokerageScheme.branchcode LEFT OUTER JOIN tblClientBrokerageScheme ON "
            strBrakes = strBrakes & " tblClientBrokerageScheme.SettlementNumber  "
            strBrakes = strBrakes & " = tblCircuitBrokerageScheme.SettlementNumber AND  "
            strBrakes = strBrakes & "tblClientBrokerageScheme.SettlementYear  "
            strBrakes = strBrakes & " = tblCircuitBrokerageScheme.SettlementYear AND tblClientBrokerageScheme.ClientID = tblCircuitBrokerageScheme.ClientID LEFT "
            strBrakes = strBrakes & " OUTER JOIN tblInstrumentTypes ON tblInstrumentTypes.InstrumentTypeCode = "
            strBrakes = strBrakes & " tblCircuitBrokerageScheme.InstrumentTypeCode LEFT OUTER "
            strBrakes = strBrakes & " JOIN tblClientMaster ON tblClientMaster.ClientCode "
            strBrakes = strBrakes & " = tblClientBrokerageScheme.ClientID "
            strBrakes = strBrakes & " Left OUTER JOIN tblad_masters ON tblad_masters.EmployeeNumber = tblCircuitBrokerageScheme.scheme LEFT OUTER JOIN "
            strBrakes = strBrakes & " tblSubBrokerMaster ON tblSubBrokerMaster.SubBrokerCode = strsubbroker "
            strBrakes = strBrakes & " LEFT OUTER JOIN "
            ' DP accounts are inner joined to slip ranges first, and that pair is then outer
            ' joined through the ON clause that follows.
            strBrakes = strBrakes & " tblDPAccounts INNER JOIN "
            strBrakes = strBrakes & " tblSlipNumberrange ON tblDPAccounts.DPCode = tblSlipNumberrange.DPCode ON "
            strBrakes = strBrakes & " tblSlipNumberrange.SlipNumber = '' AND "
            strBrakes = strBrakes & " tblSlipNumberrange.SlipYear = ''  "

            strBrakes = strBrakes & " LEFT OUTER JOIN "
            strBrakes = strBrakes & " tblGeneralBrokerageScheme "
            strBrakes = strBrakes & " On"
            strBrakes = strBrakes & " tblGeneralBrokerageScheme.BrokerageCode "
            strBrakes = strBrakes & " = tblCircuitBrokerageScheme.BrokSchemeCode  "
            strBrakes = strBrakes & " LEFT OUTER JOIN tblCity ON "
            strBrakes = strBrakes & " tblCircuitBrokerageScheme.CityEntitlecode = "
            strBrakes = strBrakes & " tblCity.CityCode "
            strBrakes = strBrakes & " left outer join tblCommodityMaster on tblcircuitbrokeragescheme.commoditycode = tblcommoditymaster.commoditycode  "

            strBrakes = strBrakes & " LEFT JOIN "

            strBrakes = strBrakes & " order by tblCommodityMaster.CommodityName, Max(tblad_branchDetails.branchname), tblGeneralBrokerageScheme.BrokerageName 	,tblSubBrokerMaster.SubBrokerCode, tblClientBrokerageScheme.ClientCode, Max(tblClientBrokerageScheme.CircuitOrScripCode), max(year(tblCircuitBrokerageScheme.ContractDate)), max(month(tblCircuitBrokerageScheme.ContractDate)) , TblCircuitBrokerageScheme.ContractDate, tblCircuitBrokerageScheme.NscScripCode, tblSEttlementmaster.SettlementNumber,tblSEttlementmaster.SettlementYear  	,	Case when Max(tblClientBrokerageScheme.BrokerageRate) > 0 then 1 else 0 end , max(tblclientbrokeragescheme.brokeragerate) 	,'Schemeandperiod' =  CASE  when max(tblCircuitBrokerageScheme.BrokerageRate) > 0 then max(''+Convert(varchar, SUBSTRING(convert(varchar(40),tblGeneralBrokerageScheme.EffectiveDate ),1,20))+'-'+'00307' + '-' + tblGeneralBrokerageScheme.BrokerageName + '-' )  else '' END, 						tblCity.CityName, tblad_Masters.etrname, 					tblad_Masters.EmployeeNumber,  						max(tblCircuitBrokerageScheme.Scheme) "

            ' Each row is rounded before summing, and groups whose total is exactly 0 are dropped.
            strBrakes = strBrakes & " Having sum(ROUND(LotNumber+TurnOver+TurnOverTax+Brokerage+AddtionalBrokerage,2)) <> 0   "
            ' UNION ALL keeps duplicates. The second SELECT must match the first column for column
            ' in count and order, so each '' or 0 placeholder holds a position.
            strBrakes = strBrakes & " Union ALL "
            strBrakes = strBrakes & "Select tblad_branchDetails.branchCode as branchcode,0 as commcode,"
            strBrakes = strBrakes & "max(tblCommodityMaster.commodityName) as CommodityName, "
            strBrakes = strBrakes & "'' as GroupCode,"
            strBrakes = strBrakes & "'' as BrokerageName,"
            strBrakes = strBrakes & "'' as SBCode,"
            strBrakes = strBrakes & "'' as branchName,"
            strBrakes = strBrakes & "'' as Ter9,"
            strBrakes = strBrakes & "'' as SBName,"
            strBrakes = strBrakes & "'' as SBTrader,"
            strBrakes = strBrakes & "'' as Location,"

            strBrakes = strBrakes & "'' as BranchCategory,"
            strBrakes = strBrakes & "'' as Contract,"
            strBrakes = strBrakes & "0 as TradDt1,0 as Month1,0 as Day1,0 as DPCode,'' as DPName,"
            strBrakes = strBrakes & "'' as RollNo,'' as RollYear,'' as Qty,'' as Turnover,'' as Brokerage,"
            strBrakes = strBrakes & "'' as NormalQty ,'' as NormalTurnOver,'' as NormalBrokerage,"
            strBrakes = strBrakes & "'' as VaribleTurnOver,'' as VaribleBrokerage,"
            strBrakes = strBrakes & "'' as CALTATRA_Unique_Code,  '' as ClientPAN, '' as ClientName,"
            strBrakes = strBrakes & "'' as NetBrokerage,'' as Normal,'' as variable,tblcircuitbrokeragescheme.Isn as scripCode,tblad_branchDetails.BranchCode as LocationCode ,Max(tblcircuitbrokeragescheme.contractDate) as TradDt, "
            strBrakes = strBrakes & "'' as instname, "
            strBrakes = strBrakes & " max(tblcircuitbrokeragescheme.scripname) as ScripName, "
            strBrakes = strBrakes & "'' as ClientCode, '' as TradingFee, '' as EEFC, '' as BlankBrok, "
            strBrakes = strBrakes & " max(tblcircuitbrokeragescheme.internalSpecialrate) as internalSpecialRate ,'' as SchemeAndPeriod ,'' as Cityname,'' etrname,  '' as settlementgroup, tblCommodityMaster.commodityname,"
            strBrakes = strBrakes & "'' as NICEBrokerage "
            strBrakes = strBrakes & "From tblSettlementMaster Inner Join tblcircuitbrokeragescheme  "
            strBrakes = strBrakes & "ON tblSettlementMaster.Settlementnumber = tblcircuitbrokeragescheme.settlementNumber and  "
            strBrakes = strBrakes & "tblSettlementMaster.Settlementyear = tblcircuitbrokeragescheme.SettlementYear "
            strBrakes = strBrakes & "JOIN tblSchemeInstrumentType ON  "
            strBrakes = strBrakes & "tblSchemeInstrumentType.schemeCode = "
            strBrakes = strBrakes & "tblad_masters.EmployeeNumber AND  "
            strBrakes = strBrakes & "tblSchemeInstrumentType.Instrumentcode =  "
            strBrakes = strBrakes & "tblcircuitbrokeragescheme.InstrumentTypeCode "
            strBrakes = strBrakes & "Join tblad_branchDetails On tblad_branchDetails.CompanyCode=tblcircuitbrokeragescheme.branchcode "
            strBrakes = strBrakes & "Join tblCommodityMaster on tblCommoditymaster.commoditycode = tblad_BranchDetails.commoditycode "
            strBrakes = strBrakes & "where tblcircuitbrokeragescheme.contactnumber='' "
            strBrakes = strBrakes & "Group By tblad_branchDetails.branchcode, tblCommodityMaster.commodityname "
            ' This ORDER BY sorts the combined result of both SELECTs.
            strBrakes = strBrakes & " Order By tblCommodityMaster.Commodityname, tblad_branchdetails.branchcode "

        Catch ex As Exception
            ' Reads as "Scrip Wise Circuit Information : <exception type> - <message>". After an
            ' exception the method returns the table made at the start, not Nothing.
            ScripWiseCircuitInformationErrorMessage = "Scrip Wise Circuit Information : " & ex.GetType.FullName & " - " & ex.Message
        End Try
        Return dtTemp
    End Function

End Class
