''' <summary>
''' Builds a scrip-wise circuit brokerage report on top of ApexClass, with one public method and a
''' public error-message field the caller reads afterwards. The method copies its arguments into
''' private fields and calls TryImportRecords with the full data string. It then composes a two-part
''' SQL text: a grouped brokerage summary per commodity, branch, scheme, sub-broker, client and
''' scrip, joined with UNION ALL to a per-branch commodity row set. It returns a DataTable on
''' success or when an exception is caught, and Nothing when the import reports failure; in every
''' case the error field holds the outcome text.
''' </summary>
Public Class ClsScripWiseCircuitInformation
    Inherits ApexClass
    ''' <summary>
    ''' Set at the start of every call and replaced only on import failure or exception, so after a
    ''' call it always holds some text for the caller to inspect.
    ''' </summary>
    Public ScripWiseCircuitInformationErrorMessage As String = String.Empty
    Private LoginId As String
    Private Password As String
    ''' <summary>
    ''' Holds a single '?'-separated segment of the incoming data string, not the whole string.
    ''' </summary>
    Private Data As String
    Private TransDate As Date
    Private LocalOutPutDirectory As String

    ''' <summary>
    ''' Flow is: store arguments, import records, then compose the query. A False import result
    ''' returns Nothing, while an exception returns the table created at the start; callers must
    ''' treat both outcomes alongside ScripWiseCircuitInformationErrorMessage.
    ''' </summary>
    Public Function ScripWiseCircuitInformation(ByVal LoginId As String, ByVal Password As String,
                                                ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String,
                                                ByVal BranchCode As String,
                                                ByVal ComputerName As String, ByVal Check As Boolean) As DataTable
        ' Created before the Try block so that the Catch path can still fall through to the final
        ' Return with a non-null table.
        Dim dtTemp As DataTable = New DataTable
        ScripWiseCircuitInformationErrorMessage = "Not Implemented Yet."
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Splitting on '?' and indexing 100 needs at least 101 segments: "a?b" yields two
            ' parts, so index 100 throws IndexOutOfRangeException, which the Catch below turns
            ' into the error message.
            Me.Data = DataString.Split(New Char() {"?"c})(100)
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            Me.TransDate = TransactionDate

            ' The whole DataString is passed here, not the extracted segment; on failure the
            ' message comes from GetLastError and the method exits before any query text is built.
            If TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                ScripWiseCircuitInformationErrorMessage = GetLastError()
                Return Nothing
            End If

            ' The query is assembled by concatenation, so each fragment must begin or end with
            ' whitespace or a comma to keep SQL tokens from running together.
            Dim strQuery As String = ""

            ' The first SELECT mixes SUM/MAX aggregates with plain columns such as CommodityName,
            ' SubBrokerCode, SEBICode and Isn; each plain column must stay compatible with the
            ' grouping of this part.
            strQuery = strQuery & " SELECT SUM(tblad_branchdetails.Address) AS branchcode, "
            strQuery = strQuery & " sum(tblCommodityMaster.CommodityCode) AS CommCode, "
            strQuery = strQuery & " tblCommodityMaster.CommodityName as Commname, "
            strQuery = strQuery & " sum(tblGeneralBrokerageScheme.BrokerageCode) as GroupCode, "
            strQuery = strQuery & " sum(tblGeneralBrokerageScheme.BrokerageName) as BrokerageName, "
            strQuery = strQuery & " tblSubBrokerMaster.SubBrokerCode as SBCode, "
            strQuery = strQuery & " Max(tblad_branchdetails.BranchName) as BranchName,  "
            strQuery = strQuery & " Max(isnull(tblad_branchdetails.BranchName,0)) as Ter9, "
            strQuery = strQuery & " Max(tblSubBrokerMaster.SubBrokerName) as SBName, "
            strQuery = strQuery & " Max(tblad_Masters.EmployeeName) as SBTrader, "

            ' LEFT(...,6) keeps the first six characters, e.g. a branch named "Northgate" gives
            ' Location "Northg".
            strQuery = strQuery & " Max(left( tblad_branchDetails.BranchName   ,6 )) as Location, "

            strQuery = strQuery & " Max(BranchType) as BranchCategory, "
            strQuery = strQuery & " Max(contrcntr) as Contract, "
            ' Year, month and day of the latest contract date are split into three numeric
            ' columns; the second SELECT fills the same three positions with 0.
            strQuery = strQuery & " max(year(tblCircuitBrokerageScheme.ContractDate)) as TradDt1, max(month(tblCircuitBrokerageScheme.ContractDate)) as Month1, max(Day(tblCircuitBrokerageScheme.ContractDate)) as Day1, "
            strQuery = strQuery & " sum(DPCode) as DPCode, "
            strQuery = strQuery & " Max(DPName)  as DPName, "

            ' ISNULL runs per row before SUM, so rows without a settlement code count as 0 instead
            ' of being skipped.
            strQuery = strQuery & " Sum(isnull(tblSettlementMaster.SettlementCode,0) ) as RollNo, "
            strQuery = strQuery & " sum(isnull(tblSettlementMaster.SettlementYear,0) ) as RollYear, "
            strQuery = strQuery & " ROUND(IsNull(SUM(tblCircuitBrokerageScheme.Quantity),0),2) as Qty, "
            ' Turnover is the rounded sum of Quantity times Rate, with ISNULL yielding 0 when
            ' every product is null.
            strQuery = strQuery & " ROUND(IsNull(SUM(tblCircuitBrokerageScheme.Quantity* tblCircuitBrokerageScheme.Rate),0),2) as Turnover, "
            strQuery = strQuery & " ROUND(SUM(tblCircuitBrokerageScheme.Brokerage),2) as Brokerage, "
            ' The Normal and Varible columns split rows on BrokerageRate = 0. For a row with
            ' quantity 10, rate 5 and BrokerageRate 0, NormalQty gets 10 and NormalTurnOver 50
            ' while VaribleTurnOver gets 0; with BrokerageRate 2 the same row adds 50 to
            ' VaribleTurnOver, and its Normal CASE yields NULL, which SUM ignores.
            strQuery = strQuery & "Sum( case when tblCircuitBrokerageScheme.BrokerageRate = 0 then tblCircuitBrokerageScheme.quantity end) as NormalQty , "
            strQuery = strQuery & "Sum(tblCircuitBrokerageScheme.quantity* case when tblCircuitBrokerageScheme.BrokerageRate = 0  then tblCircuitBrokerageScheme.Rate end) as NormalTurnOver, "
            strQuery = strQuery & "SUM( Case when tblCircuitBrokerageScheme.BrokerageRate = 0 then tblCircuitBrokerageScheme.Brokerage End) as NormalBrokerage, "
            ' ISNULL treats a null BrokerageRate as zero, so such rows fall on the normal side and
            ' add 0 to the variable turnover.
            strQuery = strQuery & " sum( case when isnull(tblCircuitBrokerageScheme.BrokerageRate,0) = 0 then 0 else  tblCircuitBrokerageScheme.Quantity* case when tblCircuitBrokerageScheme.BrokerageRate = 0  then 0 else tblCircuitBrokerageScheme.Rate end end) as VaribleTurnOver, "
            strQuery = strQuery & " Sum( Case when tblCircuitBrokerageScheme.BrokerageRate = 0 then 0 else tblCircuitBrokerageScheme.Brokerage END ) as VaribleBrokerage, "

            strQuery = strQuery & " tblad_branchdetails.SEBICode as AMC,  "
            strQuery = strQuery & " Max(tblClientBrokerageScheme.WebSiteClientCode) as CALTATRA_Unique_Code, "
            strQuery = strQuery & " Max(tblClientBrokerageScheme.Introducer ) as ClientPAN, "
            strQuery = strQuery & " Max(tblClientBrokerageScheme.ClientName ) as ClientName, "
            ' NetBrokerage adds five charge columns per row and rounds the total to two decimals.
            strQuery = strQuery & " ROUND(sum(brokerage+LotNumber+tblCircuitBrokerageScheme.TurnOver+TurnOverTax+AddtionalBrokerage),2) as NetBrokerage,  "
            strQuery = strQuery & " Sum(if (tblCircuitBrokerageScheme.BrokerageRate = 0,tblCircuitBrokerageScheme.TurnOverTax,0) )  as Normal,  "
            ' For non-zero brokerage rates this sums normalBrokerage plus AddtionalBrokerage; zero
            ' or null rates contribute 0.
            strQuery = strQuery & " Sum(Case when isnull(tblCircuitBrokerageScheme.BrokerageRate,0) = 0 then 0 else (normalBrokerage+AddtionalBrokerage) end) as variable ,"
            strQuery = strQuery & " tblCircuitBrokerageScheme.Isn as ScripCode, "
            strQuery = strQuery & " tblad_branchdetails.BranchCode as LocationCode,  "
            strQuery = strQuery & " max(tblCircuitBrokerageScheme.ContractDate) as TradDt, "

            strQuery = strQuery & " tblInstrumentTypes.InstrumentName as instname, "
            strQuery = strQuery & " Max(tblCircuitBrokerageScheme.ScripName) as ScripName, "
            strQuery = strQuery & " Max(tblClientBrokerageScheme.ClientCode) as ClientCode, "
            strQuery = strQuery & " SUM(tblClientBrokerageScheme.TradingFee) as TradingFee, "
            strQuery = strQuery & " Max(tblClientBrokerageScheme.EEFC) as EEFC, "
            strQuery = strQuery & " max(tblClientBrokerageScheme.BrokerageRate) as BlankBrok, "
            ' Schemeandperiod is built only when the highest brokerage rate in the group is
            ' positive: the first 20 characters of the effective date text, '-', '00307', '-', the
            ' brokerage name and a trailing '-'; otherwise it is an empty string.
            strQuery = strQuery & " max(tblCircuitBrokerageScheme.InternalSpecialRate) ,'Schemeandperiod' =  CASE  when max(tblCircuitBrokerageScheme.BrokerageRate) > 0 then max(''+Convert(varchar, SUBSTRING(convert(varchar(40),tblGeneralBrokerageScheme.EffectiveDate ),1,20))+'-'+'00307' + '-' + tblGeneralBrokerageScheme.BrokerageName + '-' )  else '' END, "

            strQuery = strQuery & " tblCity.CityName, tblad_Masters.etrname, "
            strQuery = strQuery & " settlementGroup, tblCommodityMaster.commodityname, "
            ' A constant column placed last so that the second SELECT can supply a matching value
            ' in the same position.
            strQuery = strQuery & "0 as NICEBrokerage"

            ' Settlement rows match circuit rows on both number and year, so the same settlement
            ' number in different years stays separate.
            strQuery = strQuery & " FROM tblSettlementMaster INNER JOIN "
            strQuery = strQuery & " tblCircuitBrokerageScheme ON tblSettlementMaster.SettlementNumber"
            strQuery = strQuery & " = tblCircuitBrokerageScheme.SettlementNumber AND "
            strQuery = strQuery & " tblSettlementMaster.SettlementYear = tblCircuitBrokerageScheme.SettlementYear INNER "
            strQuery = strQuery & " JOIN tblad_branchdetails ON tblad_branchdetails.CompanyCode  "
            ' Outer-joining client schemes on settlement number, year and ClientID keeps circuit
            ' rows that have no client scheme, leaving client columns null.
            strQuery = strQuery & " = tblCircuitBrokerageScheme.branchcode LEFT OUTER JOIN tblClientBrokerageScheme ON "
            strQuery = strQuery & " tblClientBrokerageScheme.SettlementNumber  "
            strQuery = strQuery & " = tblCircuitBrokerageScheme.SettlementNumber AND  "
            strQuery = strQuery & "tblClientBrokerageScheme.SettlementYear  "
            strQuery = strQuery & " = tblCircuitBrokerageScheme.SettlementYear AND tblClientBrokerageScheme.ClientID = tblCircuitBrokerageScheme.ClientID LEFT "
            strQuery = strQuery & " OUTER JOIN tblInstrumentTypes ON tblInstrumentTypes.InstrumentTypeCode = "
            strQuery = strQuery & " tblCircuitBrokerageScheme.InstrumentTypeCode LEFT OUTER "
            strQuery = strQuery & " JOIN tblClientMaster ON tblClientMaster.ClientCode "
            strQuery = strQuery & " = tblClientBrokerageScheme.ClientID "
            strQuery = strQuery & " Left OUTER JOIN tblad_masters ON tblad_masters.EmployeeNumber = tblCircuitBrokerageScheme.scheme LEFT OUTER JOIN "
            strQuery = strQuery & " tblSubBrokerMaster ON tblSubBrokerMaster.SubBrokerCode = strsubbroker "
            strQuery = strQuery & " LEFT OUTER JOIN "
            ' The nested INNER JOIN between DP accounts and slip ranges binds first, and the
            ' resulting pair is outer-joined as a unit, so main rows survive when no pair matches.
            strQuery = strQuery & " tblDPAccounts INNER JOIN "
            strQuery = strQuery & " tblSlipNumberrange ON tblDPAccounts.DPCode = tblSlipNumberrange.DPCode ON "
            strQuery = strQuery & " tblSlipNumberrange.SlipNumber = '' AND "
            strQuery = strQuery & " tblSlipNumberrange.SlipYear = ''  "

            strQuery = strQuery & " LEFT OUTER JOIN "
            strQuery = strQuery & " tblGeneralBrokerageScheme "
            strQuery = strQuery & " On"
            strQuery = strQuery & " tblGeneralBrokerageScheme.BrokerageCode "
            strQuery = strQuery & " = tblCircuitBrokerageScheme.BrokSchemeCode  "
            strQuery = strQuery & " LEFT OUTER JOIN tblCity ON "
            strQuery = strQuery & " tblCircuitBrokerageScheme.CityEntitlecode = "
            strQuery = strQuery & " tblCity.CityCode "
            ' Commodity names come from the circuit row's commodity code here, whereas the second
            ' SELECT takes the commodity from the branch record.
            strQuery = strQuery & " left outer join tblCommodityMaster on tblcircuitbrokeragescheme.commoditycode = tblcommoditymaster.commoditycode  "

            strQuery = strQuery & " LEFT JOIN "

            ' The sort runs commodity, branch, brokerage name, sub-broker, client, then contract
            ' year, month and date, scrip and settlement, followed by positive-rate rows and the
            ' scheme text.
            strQuery = strQuery & " order by tblCommodityMaster.CommodityName, Max(tblad_branchDetails.branchname), tblGeneralBrokerageScheme.BrokerageName 	,tblSubBrokerMaster.SubBrokerCode, tblClientBrokerageScheme.ClientCode, Max(tblClientBrokerageScheme.CircuitOrScripCode), max(year(tblCircuitBrokerageScheme.ContractDate)), max(month(tblCircuitBrokerageScheme.ContractDate)) , TblCircuitBrokerageScheme.ContractDate, tblCircuitBrokerageScheme.NscScripCode, tblSEttlementmaster.SettlementNumber,tblSEttlementmaster.SettlementYear  	,	Case when Max(tblClientBrokerageScheme.BrokerageRate) > 0 then 1 else 0 end , max(tblclientbrokeragescheme.brokeragerate) 	,'Schemeandperiod' =  CASE  when max(tblCircuitBrokerageScheme.BrokerageRate) > 0 then max(''+Convert(varchar, SUBSTRING(convert(varchar(40),tblGeneralBrokerageScheme.EffectiveDate ),1,20))+'-'+'00307' + '-' + tblGeneralBrokerageScheme.BrokerageName + '-' )  else '' END, 						tblCity.CityName, tblad_Masters.etrname, 					tblad_Masters.EmployeeNumber,  						max(tblCircuitBrokerageScheme.Scheme) "

            ' Each row's five charges are rounded before summing, and groups whose total is zero
            ' are dropped; e.g. per-row totals 0.004 and -0.003 both round to 0.00.
            strQuery = strQuery & " Having sum(ROUND(LotNumber+TurnOver+TurnOverTax+Brokerage+AddtionalBrokerage,2)) <> 0   "
            ' UNION ALL keeps duplicate rows; the second SELECT must list the same number of
            ' columns in the same order as the first.
            strQuery = strQuery & " Union ALL "
            ' The second part yields one row per branch code and commodity name, filling the
            ' report columns with '' or 0 and keeping only scrip code, location, latest trade
            ' date, scrip name and special rate.
            strQuery = strQuery & "Select tblad_branchDetails.branchCode as branchcode,0 as commcode,"
            strQuery = strQuery & "max(tblCommodityMaster.commodityName) as CommodityName, "
            strQuery = strQuery & "'' as GroupCode,"
            strQuery = strQuery & "'' as BrokerageName,"
            strQuery = strQuery & "'' as SBCode,"
            strQuery = strQuery & "'' as branchName,"
            strQuery = strQuery & "'' as Ter9,"
            strQuery = strQuery & "'' as SBName,"
            strQuery = strQuery & "'' as SBTrader,"
            strQuery = strQuery & "'' as Location,"

            strQuery = strQuery & "'' as BranchCategory,"
            strQuery = strQuery & "'' as Contract,"
            strQuery = strQuery & "0 as TradDt1,0 as Month1,0 as Day1,0 as DPCode,'' as DPName,"
            strQuery = strQuery & "'' as RollNo,'' as RollYear,'' as Qty,'' as Turnover,'' as Brokerage,"
            strQuery = strQuery & "'' as NormalQty ,'' as NormalTurnOver,'' as NormalBrokerage,"
            strQuery = strQuery & "'' as VaribleTurnOver,'' as VaribleBrokerage,"
            strQuery = strQuery & "'' as CALTATRA_Unique_Code,  '' as ClientPAN, '' as ClientName,"
            strQuery = strQuery & "'' as NetBrokerage,'' as Normal,'' as variable,tblcircuitbrokeragescheme.Isn as scripCode,tblad_branchDetails.BranchCode as LocationCode ,Max(tblcircuitbrokeragescheme.contractDate) as TradDt, "
            strQuery = strQuery & "'' as instname, "
            strQuery = strQuery & " max(tblcircuitbrokeragescheme.scripname) as ScripName, "
            strQuery = strQuery & "'' as ClientCode, '' as TradingFee, '' as EEFC, '' as BlankBrok, "
            strQuery = strQuery & " max(tblcircuitbrokeragescheme.internalSpecialrate) as internalSpecialRate ,'' as SchemeAndPeriod ,'' as Cityname,'' etrname,  '' as settlementgroup, tblCommodityMaster.commodityname,"
            strQuery = strQuery & "'' as NICEBrokerage "
            strQuery = strQuery & "From tblSettlementMaster Inner Join tblcircuitbrokeragescheme  "
            strQuery = strQuery & "ON tblSettlementMaster.Settlementnumber = tblcircuitbrokeragescheme.settlementNumber and  "
            strQuery = strQuery & "tblSettlementMaster.Settlementyear = tblcircuitbrokeragescheme.SettlementYear "
            ' Scheme-instrument rows are matched on both scheme code and instrument type code.
            strQuery = strQuery & "JOIN tblSchemeInstrumentType ON  "
            strQuery = strQuery & "tblSchemeInstrumentType.schemeCode = "
            strQuery = strQuery & "tblad_masters.EmployeeNumber AND  "
            strQuery = strQuery & "tblSchemeInstrumentType.Instrumentcode =  "
            strQuery = strQuery & "tblcircuitbrokeragescheme.InstrumentTypeCode "
            strQuery = strQuery & "Join tblad_branchDetails On tblad_branchDetails.CompanyCode=tblcircuitbrokeragescheme.branchcode "
            strQuery = strQuery & "Join tblCommodityMaster on tblCommoditymaster.commoditycode = tblad_BranchDetails.commoditycode "
            strQuery = strQuery & "where tblcircuitbrokeragescheme.contactnumber='' "
            strQuery = strQuery & "Group By tblad_branchDetails.branchcode, tblCommodityMaster.commodityname "
            ' The final ordering groups the rows by commodity name, then by branch code.
            strQuery = strQuery & " Order By tblCommodityMaster.Commodityname, tblad_branchdetails.branchcode "

        Catch ex As Exception
            ' The message combines a fixed prefix, the exception's full type name and its text;
            ' execution then continues to return dtTemp instead of Nothing.
            ScripWiseCircuitInformationErrorMessage = "Scrip Wise Circuit Information : " & ex.GetType.FullName & " - " & ex.Message
        End Try
        ' Reached after normal completion and after a caught exception, so only the import-failure
        ' branch returns Nothing.
        Return dtTemp
    End Function

End Class
