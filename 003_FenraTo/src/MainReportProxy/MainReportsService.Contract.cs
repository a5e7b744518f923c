namespace FenraTo.MainReportProxy {
    using System.ServiceModel;

    using Model;



    [ServiceContract(Namespace="", ConfigurationName="MainReportProxy.MainReportsService")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial interface MainReportsService
    {
        [OperationContract(Action="urn:MainReportsService/Print", ReplyAction="urn:MainReportsService/PrintResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/PrintStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> Print(out string lcResult, System.Collections.Generic.List<Model.PaymentDetailsSC> lst, string tcLayout, bool tnIsPlainCheque, bool tnPrintBankDetails, bool tnPause, string tcBankCode, string p_OutputType, string ctxtFileName, int tnCopies);

        [OperationContract(Action="urn:MainReportsService/getPhysicalregister", ReplyAction="urn:MainReportsService/getPhysicalregisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getPhysicalregisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPhysicalregister(System.DateTime tdStartDate, System.DateTime tdEndDate);

        [OperationContract(Action="urn:MainReportsService/getMargindetails", ReplyAction="urn:MainReportsService/getMargindetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getMargindetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMargindetails(System.DateTime tdStartdate, System.DateTime tdEnddate, string OptionTyp);

        [OperationContract(Action="urn:MainReportsService/getDosMargin", ReplyAction="urn:MainReportsService/getDosMarginResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosMarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosMargin(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType);

        [OperationContract(Action="urn:MainReportsService/getFundReleaseClient", ReplyAction="urn:MainReportsService/getFundReleaseClientResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getFundReleaseClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFundReleaseClient(System.DateTime tdTrandate, System.DateTime tdVoucherDate, int tnBatchnumber, string tcClientcode, System.DateTime tdEndDate, bool IsRaiseException);

        [OperationContract(Action="urn:MainReportsService/getImageSEBI", ReplyAction="urn:MainReportsService/getImageSEBIResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getImageSEBIStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getImageSEBI(System.DateTime tdTrandate, string ClientCode);

        [OperationContract(Action="urn:MainReportsService/getBouncedRecordsPDF", ReplyAction="urn:MainReportsService/getBouncedRecordsPDFResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getBouncedRecordsPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBouncedRecordsPDF(System.Collections.Generic.List<Model.ModSebiFlushClient> listsebi);

        [OperationContract(Action="urn:MainReportsService/getBranchCode", ReplyAction="urn:MainReportsService/getBranchCodeResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getBranchCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchCode(string CalledFrom);

        [OperationContract(Action="urn:MainReportsService/getclientlistMainReport", ReplyAction="urn:MainReportsService/getclientlistMainReportResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getclientlistMainReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getclientlistMainReport();

        [OperationContract(Action="urn:MainReportsService/getSMSDetails", ReplyAction="urn:MainReportsService/getSMSDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getSMSDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [ServiceKnownType(typeof(System.Collections.Generic.List<int>))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.PaymentDetailsSC>))]
        [ServiceKnownType(typeof(Model.PaymentDetailsSC))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.clsZipFile>))]
        [ServiceKnownType(typeof(Model.clsZipFile))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.ModSebiFlushClient>))]
        [ServiceKnownType(typeof(Model.ModSebiFlushClient))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.modSMSDetailReportparam>))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.PDFStatus>))]
        [ServiceKnownType(typeof(Model.PDFStatus))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.PDFStatus>))]
        [ServiceKnownType(typeof(Model.ModTurnoverSC))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.ModTurnoverSC>))]
        [ServiceKnownType(typeof(Model.ModBreakupParamSC))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.GetMarRiskMonitor>))]
        [ServiceKnownType(typeof(Model.GetMarRiskMonitor))]
        [ServiceKnownType(typeof(Model.ModContractParam))]
        [ServiceKnownType(typeof(Model.FaultDetail))]
        [ServiceKnownType(typeof(Model.ExceptionType))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.getSettlementMaster>))]
        [ServiceKnownType(typeof(Model.getSettlementMaster))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.GetSebiRegJurisdiction>))]
        [ServiceKnownType(typeof(Model.GetSebiRegJurisdiction))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.GetSebiRegJurisdiction>))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.NotionalProfitLossDerEntity>))]
        [ServiceKnownType(typeof(Model.NotionalProfitLossDerEntity))]
        [ServiceKnownType(typeof(Model.NotionalPrfLossFilterCriteria))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.NotionalPrfLossFilterCriteria>))]
        [ServiceKnownType(typeof(Model.FormTypeName))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.GetClientBill>))]
        [ServiceKnownType(typeof(Model.GetClientBill))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.GetClientBill>))]
        [ServiceKnownType(typeof(Model.FinanceFilterCriteria))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.FinanceFilterCriteria>))]
        [ServiceKnownType(typeof(Model.ClientCriteria))]
        [ServiceKnownType(typeof(Model.FinancialGridFilter))]
        [ServiceKnownType(typeof(Model.FileDetailsFinStatement))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.AllCompanies>))]
        [ServiceKnownType(typeof(Model.AllCompanies))]
        [ServiceKnownType(typeof(Model.EmailParameter))]
        [ServiceKnownType(typeof(Model.ConfirmStateFilterCriteria))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.ConfirmStateFilterCriteria>))]
        [ServiceKnownType(typeof(Model.POAStockinTransit))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.POAStockinTransit>))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.GetCashBankDetail>))]
        [ServiceKnownType(typeof(Model.GetCashBankDetail))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.getSeriesmaster>))]
        [ServiceKnownType(typeof(Model.getSeriesmaster))]
        [ServiceKnownType(typeof(Model.ModBankSumParamSC))]
        [ServiceKnownType(typeof(Model.JvImportparam))]
        [ServiceKnownType(typeof(ViewModelBase))]
        [ServiceKnownType(typeof(BindableBase))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<object>))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<string>))]
        Model.clsZipFile getSMSDetails(Model.modSMSDetailReportparam vmodSMSDetailReportparam);

        [OperationContract(Action="urn:MainReportsService/DosSMSDetails", ReplyAction="urn:MainReportsService/DosSMSDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/DosSMSDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [ServiceKnownType(typeof(System.Collections.Generic.List<int>))]
        [ServiceKnownType(typeof(Model.FinanceFilterCriteria))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.AllCompanies>))]
        [ServiceKnownType(typeof(Model.FileDetailsFinStatement))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.PaymentDetailsSC>))]
        [ServiceKnownType(typeof(Model.PaymentDetailsSC))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.clsZipFile>))]
        [ServiceKnownType(typeof(Model.clsZipFile))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.ModSebiFlushClient>))]
        [ServiceKnownType(typeof(Model.ModSebiFlushClient))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.modSMSDetailReportparam>))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.PDFStatus>))]
        [ServiceKnownType(typeof(Model.PDFStatus))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.PDFStatus>))]
        [ServiceKnownType(typeof(Model.ModTurnoverSC))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.ModTurnoverSC>))]
        [ServiceKnownType(typeof(Model.ModBreakupParamSC))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.GetMarRiskMonitor>))]
        [ServiceKnownType(typeof(Model.GetMarRiskMonitor))]
        [ServiceKnownType(typeof(Model.ModContractParam))]
        [ServiceKnownType(typeof(Model.FaultDetail))]
        [ServiceKnownType(typeof(Model.ExceptionType))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.getSettlementMaster>))]
        [ServiceKnownType(typeof(Model.getSettlementMaster))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.GetSebiRegJurisdiction>))]
        [ServiceKnownType(typeof(Model.GetSebiRegJurisdiction))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.GetSebiRegJurisdiction>))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.NotionalProfitLossDerEntity>))]
        [ServiceKnownType(typeof(Model.NotionalProfitLossDerEntity))]
        [ServiceKnownType(typeof(Model.NotionalPrfLossFilterCriteria))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.NotionalPrfLossFilterCriteria>))]
        [ServiceKnownType(typeof(Model.FormTypeName))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.GetClientBill>))]
        [ServiceKnownType(typeof(Model.GetClientBill))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.GetClientBill>))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.FinanceFilterCriteria>))]
        [ServiceKnownType(typeof(Model.ClientCriteria))]
        [ServiceKnownType(typeof(Model.FinancialGridFilter))]
        [ServiceKnownType(typeof(Model.AllCompanies))]
        [ServiceKnownType(typeof(Model.EmailParameter))]
        [ServiceKnownType(typeof(Model.ConfirmStateFilterCriteria))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.ConfirmStateFilterCriteria>))]
        [ServiceKnownType(typeof(Model.POAStockinTransit))]
        [ServiceKnownType(typeof(Model.ModelBase<Model.POAStockinTransit>))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.GetCashBankDetail>))]
        [ServiceKnownType(typeof(Model.GetCashBankDetail))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<Model.getSeriesmaster>))]
        [ServiceKnownType(typeof(Model.getSeriesmaster))]
        [ServiceKnownType(typeof(Model.ModBankSumParamSC))]
        [ServiceKnownType(typeof(Model.JvImportparam))]
        [ServiceKnownType(typeof(ViewModelBase))]
        [ServiceKnownType(typeof(BindableBase))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<object>))]
        [ServiceKnownType(typeof(System.Collections.Generic.List<string>))]
        Model.clsZipFile DosSMSDetails(out string p_OutputType, Model.modSMSDetailReportparam vmodSMSDetailReportparam);

        [OperationContract(Action="urn:MainReportsService/getZonalCompairDetail", ReplyAction="urn:MainReportsService/getZonalCompairDetailResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getZonalCompairDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getZonalCompairDetail(string tcoption);

        [OperationContract(Action="urn:MainReportsService/getbrokdatecompare", ReplyAction="urn:MainReportsService/getbrokdatecompareResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getbrokdatecompareStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getbrokdatecompare(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter);

        [OperationContract(Action="urn:MainReportsService/getdosbrokdatecompare", ReplyAction="urn:MainReportsService/getdosbrokdatecompareResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getdosbrokdatecompareStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getdosbrokdatecompare(out string p_OutputType, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, int tnFileType, int tncopies, string tcfilename, int OrderBy);

        [OperationContract(Action="urn:MainReportsService/Nbfcctrl", ReplyAction="urn:MainReportsService/NbfcctrlResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/NbfcctrlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Nbfcctrl(int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnTransfermodeclearance);

        [OperationContract(Action="urn:MainReportsService/DosNbfcctrl", ReplyAction="urn:MainReportsService/DosNbfcctrlResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/DosNbfcctrlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DosNbfcctrl(out string p_OutputType, int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnFileType, int tncopies, string tcfilename, int OrderBy, int tnTransfermodeclearance);

        [OperationContract(Action="urn:MainReportsService/GetIvrMasterDetails", ReplyAction="urn:MainReportsService/GetIvrMasterDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetIvrMasterDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetIvrMasterDetails(out string tcOutputFile, out Model.clsZipFile vFileDetail, string tcCommodityFirmFilter);

        [OperationContract(Action="urn:MainReportsService/Dematreversal", ReplyAction="urn:MainReportsService/DematreversalResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/DematreversalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Dematreversal(string tcInternalfilter, string tcDematsettlementfilter, string tcInternalcode, System.DateTime tdSettleTrDate, System.DateTime tdDematTrDate, System.DateTime tdPurcTrDate);

        [OperationContract(Action="urn:MainReportsService/SaveDematreversal", ReplyAction="urn:MainReportsService/SaveDematreversalResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SaveDematreversalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveDematreversal(string tcXmlFilename, System.DateTime tdTransactiondate, string tcInternalcode, string tcRevExchange, string tcReverseBooktype, string tnRevSettlement);

        [OperationContract(Action="urn:MainReportsService/Provisionalauctiondr", ReplyAction="urn:MainReportsService/ProvisionalauctiondrResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ProvisionalauctiondrStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Provisionalauctiondr(int tnDratleastavg, string tcInternalsettlementfilter, string tcCashsettlementfilter, int tnMarkuppercentage, System.DateTime tdTransactiondate, int tnApplystdrate, int tnInternalshortage);

        [OperationContract(Action="urn:MainReportsService/SaveProvauctiondr", ReplyAction="urn:MainReportsService/SaveProvauctiondrResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SaveProvauctiondrStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveProvauctiondr(string tcXmlFilename, string tcReversalbooktype, int tnRevStockexchange, System.DateTime tdReversalDate);

        [OperationContract(Action="urn:MainReportsService/getreportdetails", ReplyAction="urn:MainReportsService/getreportdetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getreportdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getreportdetails();

        [OperationContract(Action="urn:MainReportsService/getUserProfDownldLoctn", ReplyAction="urn:MainReportsService/getUserProfDownldLoctnResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getUserProfDownldLoctnStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getUserProfDownldLoctn();

        [OperationContract(Action="urn:MainReportsService/CheckCommodityFirm", ReplyAction="urn:MainReportsService/CheckCommodityFirmResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/CheckCommodityFirmStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        int CheckCommodityFirm();

        [OperationContract(Action="urn:MainReportsService/CombineDatFilesServ", ReplyAction="urn:MainReportsService/CombineDatFilesServResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/CombineDatFilesServStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CombineDatFilesServ(System.Collections.Generic.List<Model.PDFStatus> pdfStatuslist, string RptLocation);

        [OperationContract(Action="urn:MainReportsService/OpenPositionLimit", ReplyAction="urn:MainReportsService/OpenPositionLimitResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/OpenPositionLimitStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string OpenPositionLimit(string tcOptionName, string tcTransDate, string tcExchange, string tcFilename, string tcFileName1, string tcFileName2);

        [OperationContract(Action="urn:MainReportsService/GetExchange", ReplyAction="urn:MainReportsService/GetExchangeResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetExchangeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExchange(string Option);

        [OperationContract(Action="urn:MainReportsService/GetCALTATRAContractSc", ReplyAction="urn:MainReportsService/GetCALTATRAContractScResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetCALTATRAContractScStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCALTATRAContractSc(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile);

        [OperationContract(Action="urn:MainReportsService/PoaTransfer", ReplyAction="urn:MainReportsService/PoaTransferResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/PoaTransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile PoaTransfer(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDematsettlementfilter, System.DateTime tdTransactiondate, string tcDepository, string tcOption);

        [OperationContract(Action="urn:MainReportsService/PoaTransferadd", ReplyAction="urn:MainReportsService/PoaTransferaddResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/PoaTransferaddStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string PoaTransferadd(string tcInstructionxmlfile, string tcOption);

        [OperationContract(Action="urn:MainReportsService/InsertDebarredEntiry", ReplyAction="urn:MainReportsService/InsertDebarredEntiryResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/InsertDebarredEntiryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile InsertDebarredEntiry(string tcFilename, string tcOptionName);

        [OperationContract(Action="urn:MainReportsService/getImportPinDtls", ReplyAction="urn:MainReportsService/getImportPinDtlsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getImportPinDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getImportPinDtls(string tcFilename, string tcOptionName, string lcmainfilename);

        [OperationContract(Action="urn:MainReportsService/Autoholdsettlementinstruction", ReplyAction="urn:MainReportsService/AutoholdsettlementinstructionResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/AutoholdsettlementinstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Autoholdsettlementinstruction(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreArstatus, System.DateTime tdExecutiondate, string tcDepository, int tnAcrossExchange, int tnIgnoreauction);

        [OperationContract(Action="urn:MainReportsService/getInterSettleDelivery", ReplyAction="urn:MainReportsService/getInterSettleDeliveryResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getInterSettleDeliveryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInterSettleDelivery(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreArstatus, System.DateTime tdExecutiondate, string tcDepository, int tnAcrossExchange);

        [OperationContract(Action="urn:MainReportsService/SaveAutoholdtransfer", ReplyAction="urn:MainReportsService/SaveAutoholdtransferResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SaveAutoholdtransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveAutoholdtransfer(string tcXmlFilename, System.DateTime tdTransactiondate, bool tbtransferholdtoBen, System.DateTime tdExecutiondate);

        [OperationContract(Action="urn:MainReportsService/Intersettlementinstruction", ReplyAction="urn:MainReportsService/IntersettlementinstructionResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/IntersettlementinstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Intersettlementinstruction(string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdExecutiondate, string tcDematLesssettlementfilter, int tnCdslGrossPayin, int tnNsdlGrosspayin, int tnBenTransfer, int tnPoaTransfer);

        [OperationContract(Action="urn:MainReportsService/FoTradeconfirmation", ReplyAction="urn:MainReportsService/FoTradeconfirmationResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/FoTradeconfirmationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FoTradeconfirmation(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcTradefile, string tcBooktype, string tcExchangeOperation);

        [OperationContract(Action="urn:MainReportsService/ImportInactScrip", ReplyAction="urn:MainReportsService/ImportInactScripResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ImportInactScripStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ImportInactScrip(string tcFilename, string tcExch);

        [OperationContract(Action="urn:MainReportsService/getBudgetDetails", ReplyAction="urn:MainReportsService/getBudgetDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getBudgetDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBudgetDetails(Model.ModTurnoverSC Param);

        [OperationContract(Action="urn:MainReportsService/SaveBudget", ReplyAction="urn:MainReportsService/SaveBudgetResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SaveBudgetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveBudget(string tcFilename, int inapplybudget, string icstartmonth);

        [OperationContract(Action="urn:MainReportsService/SaveAutointersettleinst", ReplyAction="urn:MainReportsService/SaveAutointersettleinstResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SaveAutointersettleinstStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveAutointersettleinst(Model.ModBreakupParamSC _Param);

        [OperationContract(Action="urn:MainReportsService/getMutFundNotRegister", ReplyAction="urn:MainReportsService/getMutFundNotRegisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getMutFundNotRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMutFundNotRegister();

        [OperationContract(Action="urn:MainReportsService/ImportPTSTInfo", ReplyAction="urn:MainReportsService/ImportPTSTInfoResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ImportPTSTInfoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ImportPTSTInfo(string tcFilename, System.DateTime tdTransactionDate, System.Collections.Generic.List<Model.GetMarRiskMonitor> lstMarginOption);

        [OperationContract(Action="urn:MainReportsService/Subscriptionchargesstatus", ReplyAction="urn:MainReportsService/SubscriptionchargesstatusResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SubscriptionchargesstatusStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Subscriptionchargesstatus(System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, string tcOptiontyp, int tnOnlyError, int tnAddmethod, string tcSelection);

        [OperationContract(Action="urn:MainReportsService/SaveSebiExcep", ReplyAction="urn:MainReportsService/SaveSebiExcepResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SaveSebiExcepStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SaveSebiExcep(Model.ModBreakupParamSC _Param);

        [OperationContract(Action="urn:MainReportsService/getprintingchrgdet", ReplyAction="urn:MainReportsService/getprintingchrgdetResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getprintingchrgdetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getprintingchrgdet(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcCgstchargecode, string tcSgstchargecode, string tcIgstchargecode, string tcUgstchargecode, string tcExchangecode, string tcBooktypecode);

        [OperationContract(Action="urn:MainReportsService/updateprintingchqdet", ReplyAction="urn:MainReportsService/updateprintingchqdetResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/updateprintingchqdetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile updateprintingchqdet(string tcxmlfilename, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, string tcExchcode, string tcBooktype, string tcCgstchargecode, string tcSgstchargecode, string tcIgstchargecode, string tcUgstchargecode);

        [OperationContract(Action="urn:MainReportsService/getPrintingChargesMaster", ReplyAction="urn:MainReportsService/getPrintingChargesMasterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getPrintingChargesMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPrintingChargesMaster(out int LastChqNo);

        [OperationContract(Action="urn:MainReportsService/InsertPrintingCharges", ReplyAction="urn:MainReportsService/InsertPrintingChargesResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/InsertPrintingChargesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string InsertPrintingCharges(string tcClientCode, string tcReportCode, System.DateTime tdDateofPrint, int tnNoofCopies);

        [OperationContract(Action="urn:MainReportsService/Sebimtfctrl", ReplyAction="urn:MainReportsService/SebimtfctrlResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SebimtfctrlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Sebimtfctrl(Model.ModContractParam _param);

        [OperationContract(Action="urn:MainReportsService/SEBIMTF_Malphodo", ReplyAction="urn:MainReportsService/SEBIMTF_MalphodoResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SEBIMTF_MalphodoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SEBIMTF_Malphodo(Model.ModContractParam _param);

        [OperationContract(Action="urn:MainReportsService/SEBIMTF_MalphodoExport", ReplyAction="urn:MainReportsService/SEBIMTF_MalphodoExportResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SEBIMTF_MalphodoExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SEBIMTF_MalphodoExport(Model.ModContractParam _param);

        [OperationContract(Action="urn:MainReportsService/Sebimtfctrlbreakup", ReplyAction="urn:MainReportsService/SebimtfctrlbreakupResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SebimtfctrlbreakupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Sebimtfctrlbreakup(Model.ModContractParam _param);

        [OperationContract(Action="urn:MainReportsService/getSettlementmaster", ReplyAction="urn:MainReportsService/getSettlementmasterResponse")]
        [FaultContract(typeof(Model.FaultDetail), Action="urn:MainReportsService/getSettlementmasterFaultDetailFault", Name="FaultDetail", Namespace="http://schemas.datacontract.org/2004/07/Model")]
        Model.clsZipFile getSettlementmaster(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTranDate, out string PreTrdDate, out string PreBankDate, out string PreTrd2Date, out string DateSetting, out System.Collections.Generic.List<string> RoleButton);

        [OperationContract(Action="urn:MainReportsService/getSettlementmasterwithtwodates", ReplyAction="urn:MainReportsService/getSettlementmasterwithtwodatesResponse")]
        [FaultContract(typeof(Model.FaultDetail), Action="urn:MainReportsService/getSettlementmasterwithtwodatesFaultDetailFault", Name="FaultDetail", Namespace="http://schemas.datacontract.org/2004/07/Model")]
        Model.clsZipFile getSettlementmasterwithtwodates(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdstartdate, System.DateTime tdendDate);

        [OperationContract(Action="urn:MainReportsService/getOtherFirmSettlementmaster", ReplyAction="urn:MainReportsService/getOtherFirmSettlementmasterResponse")]
        [FaultContract(typeof(Model.FaultDetail), Action="urn:MainReportsService/getOtherFirmSettlementmasterFaultDetailFault", Name="FaultDetail", Namespace="http://schemas.datacontract.org/2004/07/Model")]
        Model.clsZipFile getOtherFirmSettlementmaster(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTranDate, string OtherFirmNumber);

        [OperationContract(Action="urn:MainReportsService/SaveSebiMTFshortfall", ReplyAction="urn:MainReportsService/SaveSebiMTFshortfallResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SaveSebiMTFshortfallStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveSebiMTFshortfall(string tcXmlfile, System.DateTime tdTrandate);

        [OperationContract(Action="urn:MainReportsService/getproduct", ReplyAction="urn:MainReportsService/Response")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getproductStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getproduct();

        [OperationContract(Action="urn:MainReportsService/jvforReversalfin", ReplyAction="urn:MainReportsService/jvforReversalfinResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/jvforReversalfinStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile jvforReversalfin(out string tcOutputfile, string tcXmlfile, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcDebitac, int tnSebimtfproduct);

        [OperationContract(Action="urn:MainReportsService/createjvformat", ReplyAction="urn:MainReportsService/createjvformatResponse")]
        [FaultContract(typeof(Model.FaultDetail), Action="urn:MainReportsService/createjvformatFaultDetailFault", Name="FaultDetail", Namespace="http://schemas.datacontract.org/2004/07/Model")]
        Model.clsZipFile createjvformat(System.Collections.Generic.List<Model.ScReciptImport> mList2, string tcxmlfilename, string tcFilepath, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, double tnAmmount);

        [OperationContract(Action="urn:MainReportsService/getPoaInstructions", ReplyAction="urn:MainReportsService/getPoaInstructionsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getPoaInstructionsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPoaInstructions(string tcXmlfile, string tcFilepath, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcDebitac, out string tcOutputfile, out Model.clsZipFile vDatFile);

        [OperationContract(Action="urn:MainReportsService/GetExchangeDetails", ReplyAction="urn:MainReportsService/GetExchangeDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetExchangeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExchangeDetails();

        [OperationContract(Action="urn:MainReportsService/Bloombergcode", ReplyAction="urn:MainReportsService/BloombergcodeResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/BloombergcodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string Bloombergcode();

        [OperationContract(Action="urn:MainReportsService/cashplusfonetoutstandingposition", ReplyAction="urn:MainReportsService/cashplusfonetoutstandingpositionResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/cashplusfonetoutstandingpositionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile cashplusfonetoutstandingposition(Model.ModNetPosParam _param);

        [OperationContract(Action="urn:MainReportsService/getSubFinClientlisttable", ReplyAction="urn:MainReportsService/getSubFinClientlisttableResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getSubFinClientlisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSubFinClientlisttable(out string p_OutputType, out string p_SEBINo, System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientCode, string tcClientcodefilter, System.Collections.Generic.List<Model.getSubFinClientlisttable> lstCliImp, string PreFinancialYear, string tcProductfilter, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string lcDownloadDir);

        [OperationContract(Action="urn:MainReportsService/getSYDALIASuperSaver", ReplyAction="urn:MainReportsService/getSYDALIASuperSaverResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getSYDALIASuperSaverStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSYDALIASuperSaver(out string XMLFileName, int tnSelection, System.DateTime tdStartdt, System.DateTime tdEnddt);

        [OperationContract(Action="urn:MainReportsService/GetVoucherSignature", ReplyAction="urn:MainReportsService/GetVoucherSignatureResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetVoucherSignatureStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        byte[] GetVoucherSignature(string vVoucherNO);

        [OperationContract(Action="urn:MainReportsService/Contclifilter", ReplyAction="urn:MainReportsService/ContclifilterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ContclifilterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Contclifilter(string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, string tcContractselfilter, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCashClientFilter, string tcFutureClientFilter, string tcDigitalClientFilter, string tcNameFilter);

        [OperationContract(Action="urn:MainReportsService/Contdigitalclifilter", ReplyAction="urn:MainReportsService/ContdigitalclifilterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ContdigitalclifilterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Contdigitalclifilter(System.DateTime tdTransactiondate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, string tcDigitalprovider, int tnPrintonlybounced, int tnPrintonlyFailures, string tcCashsettlementfilter, string tcFosettlementfilter, int tnIgnoreeconfirm, int tnIgnoreFamily, int tnMergecontract, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, string tcContractselfilter, int tnIgnoresubbroker, string tcFileLocation, int tnIgnoreinstitution, int tnSegment);

        [OperationContract(Action="urn:MainReportsService/derivativescontract", ReplyAction="urn:MainReportsService/derivativescontractResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/derivativescontractStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile derivativescontract(out string vXmlFileName, string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, string ReportType, System.Collections.Generic.List<Model.getSettlementMaster> _SelectedSettle, string cLdParam1, string cLdParam2, string DataString, string FinancialYear, string FirmNumber, int tnIgnoreinstitution);

        [OperationContract(Action="urn:MainReportsService/MergedContract", ReplyAction="urn:MainReportsService/MergedContractResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/MergedContractStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile MergedContract(out string vXmlFileName, out string VOpenPosFile, out string VFinanceBalFile, string tcCashsettlementfilter, string tcFosettlementfilter, string tcSettlementfilter, string tcLedgerfilter, string tcDigitalfilter, string tcContractFilter, string tcBillChargesFilter, string tcClientfilter, string tcExchangefilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, int tnIgnoreinstitution, string tcStartClientCode, string tcEndClientCode, string tcDeliverystatus, int tnPrintatHo, bool tlLastTradetime, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber);

        [OperationContract(Action="urn:MainReportsService/getTrialBalanceDetails", ReplyAction="urn:MainReportsService/getTrialBalanceDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getTrialBalanceDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getTrialBalanceDetails(string OptionType);

        [OperationContract(Action="urn:MainReportsService/getFinancialsummary", ReplyAction="urn:MainReportsService/getFinancialsummaryResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getFinancialsummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFinancialsummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, int tnClubotheraccounts, int tnClubmarginaccounts, string PreFinancialYear, int tnIgnoreSubBroker);

        [OperationContract(Action="urn:MainReportsService/getFinforSummary", ReplyAction="urn:MainReportsService/getFinforSummaryResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getFinforSummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFinforSummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType);

        [OperationContract(Action="urn:MainReportsService/getcurrentandfuturedrcr", ReplyAction="urn:MainReportsService/getcurrentandfuturedrcrResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getcurrentandfuturedrcrStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getcurrentandfuturedrcr(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string lcReportSelect, string lcBalCheck, int tnIncludeholidays, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getExchangewisedrcr", ReplyAction="urn:MainReportsService/getExchangewisedrcrResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getExchangewisedrcrStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangewisedrcr(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, int tnIgnoreSubBrok, string tnReportOutput, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getExchangewisedrcrDosFile", ReplyAction="urn:MainReportsService/getExchangewisedrcrDosFileResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getExchangewisedrcrDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangewisedrcrDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string _ChkBreakup, string lcReportType, int tnIgnoreSubBrok, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getMultiFirmTrial", ReplyAction="urn:MainReportsService/getMultiFirmTrialResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getMultiFirmTrialStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMultiFirmTrial(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string tnReportOutput, string lcBalCheck, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getDosFile", ReplyAction="urn:MainReportsService/getDosFileResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string tcProductcode, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string ChkBreakup, string lcReportType, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getMultiTrialDosFile", ReplyAction="urn:MainReportsService/getMultiTrialDosFileResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getMultiTrialDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMultiTrialDosFile(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string _ChkBreakup, string lcReportType, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getCurForthDosFile", ReplyAction="urn:MainReportsService/getCurForthDosFileResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCurForthDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCurForthDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportType, string StatusOrder, int tnIncludeholidays, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getClientBillList", ReplyAction="urn:MainReportsService/getClientBillListResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getClientBillListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientBillList(int _Angleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, bool tlPrintatho);

        [OperationContract(Action="urn:MainReportsService/GetClientBill", ReplyAction="urn:MainReportsService/GetClientBillResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetClientBillStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientBill(out System.Collections.Generic.List<Model.GetSebiRegJurisdiction> listSebiRegno, out string XmlFilename, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, int tnProductcode, bool CclpostingCheck);

        [OperationContract(Action="urn:MainReportsService/getClientBillDosPrint", ReplyAction="urn:MainReportsService/getClientBillDosPrintResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getClientBillDosPrintStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientBillDosPrint(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcBillFilter, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportType, System.Collections.Generic.List<Model.NotionalProfitLossDerEntity> _listGetClientBillDerEntity, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, System.Collections.Generic.List<Model.GetClientBill> _listGetClientBill, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnEntireAccounts, int tnIgnoreConfirm, string OptionType, int tnProductcode, bool tlPrintatho);

        [OperationContract(Action="urn:MainReportsService/getFinanceBillDosFile", ReplyAction="urn:MainReportsService/getFinanceBillDosFileResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getFinanceBillDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFinanceBillDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string lcReportNo, string lcReportType, string ctxtFilename, int tnCopies, bool gcSetupDate, bool gcSetupTime, string OptType);

        [OperationContract(Action="urn:MainReportsService/GetDataMarginexcircallPDF", ReplyAction="urn:MainReportsService/GetDataMarginexcircallPDFResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetDataMarginexcircallPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> GetDataMarginexcircallPDF(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnIgnorecusaaccount, System.DateTime tdBentopoolenddate, int tnIncludelasclientstock, int tnSegment, int tnPersonalvalfactor, int tnUseAgreementNumber);

        [OperationContract(Action="urn:MainReportsService/Marginexcircall", ReplyAction="urn:MainReportsService/MarginexcircallResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/MarginexcircallStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Marginexcircall(out System.Collections.Generic.List<string> vXmlFileName, out Model.clsZipFile ClientDet, out string loCompanyDetails, int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnIgnorecusaaccount, System.DateTime tdBentopoolenddate, int tnIncludelasclientstock, int tnSegment, int tnPersonalvalfactor, int tnUseAgreementNumber);

        [OperationContract(Action="urn:MainReportsService/GetMarginEmailDetails", ReplyAction="urn:MainReportsService/GetMarginEmailDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetMarginEmailDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMarginEmailDetails(System.DateTime tdTransDate);

        [OperationContract(Action="urn:MainReportsService/Margincsvexport", ReplyAction="urn:MainReportsService/MargincsvexportResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/MargincsvexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Margincsvexport(out string tcCsvfile, int tnDatasessionid, string tcBackend, System.DateTime tdEnddate, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, System.DateTime tdMarketdate, System.DateTime tdVardate, string tcFilepath, int tnScripvarmargin);

        [OperationContract(Action="urn:MainReportsService/MarginClientList", ReplyAction="urn:MainReportsService/MarginClientListResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/MarginClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile MarginClientList(System.DateTime tdTodaydate, System.DateTime tdTranlessdate, int tnAngleNumber, string tcClientfilter, string tcClientNameFilter, int tnExcludeeconfirm, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, System.DateTime tdVardate, int tnSegment);

        [OperationContract(Action="urn:MainReportsService/Marginclientdigitallist", ReplyAction="urn:MainReportsService/MarginclientdigitallistResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/MarginclientdigitallistStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Marginclientdigitallist(System.DateTime tdTransactiondate, System.DateTime tdTranlessdate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm, string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, System.DateTime tdVardate, int tnSegment);

        [OperationContract(Action="urn:MainReportsService/MarginStatusDeclarationDet", ReplyAction="urn:MainReportsService/MarginStatusDeclarationDetResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/MarginStatusDeclarationDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile MarginStatusDeclarationDet(out string DownLoadLocation);

        [OperationContract(Action="urn:MainReportsService/getSelectionDetails", ReplyAction="urn:MainReportsService/getSelectionDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getSelectionDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSelectionDetails(out string lcDrColorIndicator, out string lcCrColorIndicator);

        [OperationContract(Action="urn:MainReportsService/getSelctDetails", ReplyAction="urn:MainReportsService/getSelctDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getSelctDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSelctDetails(string OptName);

        [OperationContract(Action="urn:MainReportsService/getSelectionDetailsForPrint", ReplyAction="urn:MainReportsService/getSelectionDetailsForPrintResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getSelectionDetailsForPrintStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSelectionDetailsForPrint();

        [OperationContract(Action="urn:MainReportsService/getAccounts", ReplyAction="urn:MainReportsService/getAccountsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getAccountsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAccounts();

        [OperationContract(Action="urn:MainReportsService/getAccountsAccCriteria", ReplyAction="urn:MainReportsService/getAccountsAccCriteriaResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getAccountsAccCriteriaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAccountsAccCriteria(string strQuery);

        [OperationContract(Action="urn:MainReportsService/getFinanceGrid", ReplyAction="urn:MainReportsService/getFinanceGridResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getFinanceGridStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFinanceGrid(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinancialGridFilter, bool IsLedgerTableUsed);

        [OperationContract(Action="urn:MainReportsService/getFinancialStatementGrid", ReplyAction="urn:MainReportsService/getFinancialStatementGridResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getFinancialStatementGridStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFinancialStatementGrid(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, int tnParticularexchange, string tcExchangecode, int tnParticularbranch, string tcBranchcode, string tcFirmFilter, int tnEconfirmFlag, int tnPrintacctwithouttran);

        [OperationContract(Action="urn:MainReportsService/getClientSubInfo", ReplyAction="urn:MainReportsService/getClientSubInfoResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getClientSubInfoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientSubInfo(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcBackend);

        [OperationContract(Action="urn:MainReportsService/getFirmNumbersAccCode", ReplyAction="urn:MainReportsService/getFirmNumbersAccCodeResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getFirmNumbersAccCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFirmNumbersAccCode(string ClientCode);

        [OperationContract(Action="urn:MainReportsService/getFinalSumAccCriteria", ReplyAction="urn:MainReportsService/getFinalSumAccCriteriaResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getFinalSumAccCriteriaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFinalSumAccCriteria(string strQuery);

        [OperationContract(Action="urn:MainReportsService/getFirmWithoutCurrent", ReplyAction="urn:MainReportsService/getFirmWithoutCurrentResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getFirmWithoutCurrentStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFirmWithoutCurrent();

        [OperationContract(Action="urn:MainReportsService/getClientlisttable", ReplyAction="urn:MainReportsService/getClientlisttableResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getClientlisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend);

        [OperationContract(Action="urn:MainReportsService/getClientListDOS", ReplyAction="urn:MainReportsService/getClientListDOSResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getClientListDOSStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientListDOS(int tnAngleselection, string tcMainstring, Model.FileDetailsFinStatement objFileDetailsFinStatement, Model.FinancialGridFilter objFinancialGridFilter, Model.FinanceFilterCriteria objFinanceFilterCriteria);

        [OperationContract(Action="urn:MainReportsService/getDOSFinConfirm", ReplyAction="urn:MainReportsService/getDOSFinConfirmResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDOSFinConfirmStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDOSFinConfirm(string tcMainstring, Model.FileDetailsFinStatement objFileDetailsFinStatement, Model.FinancialGridFilter objFinancialGridFilter, Model.FinanceFilterCriteria objFinanceFilterCriteria);

        [OperationContract(Action="urn:MainReportsService/getOpeningBalance", ReplyAction="urn:MainReportsService/getOpeningBalanceResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getOpeningBalanceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getOpeningBalance(int tnAngleselection, Model.FinanceFilterCriteria objFinanceFilterCriteria, string _ClientCode, System.Collections.Generic.List<Model.AllCompanies> listFirmsWithoutCurrent, System.DateTime _StartDate);

        [OperationContract(Action="urn:MainReportsService/SendEmail", ReplyAction="urn:MainReportsService/SendEmailResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SendEmailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        void SendEmail(Model.EmailParameter _EmailParam);

        [OperationContract(Action="urn:MainReportsService/GetFinancialReportName", ReplyAction="urn:MainReportsService/GetFinancialReportNameResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetFinancialReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetFinancialReportName(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria);

        [OperationContract(Action="urn:MainReportsService/getConfirmStatementDosFile", ReplyAction="urn:MainReportsService/getConfirmStatementDosFileResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getConfirmStatementDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getConfirmStatementDosFile(string ClientCode, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, Model.ConfirmStateFilterCriteria objConfirmStateFilterCriteria);

        [OperationContract(Action="urn:MainReportsService/GetConfirmReportName", ReplyAction="urn:MainReportsService/GetConfirmReportNameResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetConfirmReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetConfirmReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);

        [OperationContract(Action="urn:MainReportsService/getoleBilldisplay", ReplyAction="urn:MainReportsService/getoleBilldisplayResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getoleBilldisplayStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getoleBilldisplay(out double BillZoomTotalDr, out double BillZoomTotalCr, out string BillZoomTotalNet, out string BookTypeName, out System.DateTime SettlementDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, int tnIgnoreexchange, bool tlJustdownload, bool tlFullscripname, string tcClientcode, string tcOperationtype, string tcFirmValue);

        [OperationContract(Action="urn:MainReportsService/ClientListDet", ReplyAction="urn:MainReportsService/ClientListDetResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ClientListDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ClientListDet(string lcFilter);

        [OperationContract(Action="urn:MainReportsService/DPIDMasterDet", ReplyAction="urn:MainReportsService/DPIDMasterDetResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/DPIDMasterDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DPIDMasterDet();

        [OperationContract(Action="urn:MainReportsService/BranchMaster", ReplyAction="urn:MainReportsService/BranchMasterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/BranchMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BranchMaster();

        [OperationContract(Action="urn:MainReportsService/StockRegLoadData", ReplyAction="urn:MainReportsService/StockRegLoadDataResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/StockRegLoadDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile StockRegLoadData();

        [OperationContract(Action="urn:MainReportsService/SetPOATransit", ReplyAction="urn:MainReportsService/SetPOATransitResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SetPOATransitStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SetPOATransit(out bool POAinTransitValue, Model.POAStockinTransit poaStockintransit);

        [OperationContract(Action="urn:MainReportsService/Basket", ReplyAction="urn:MainReportsService/BasketResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/BasketStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Basket(string tcExchgroupvallan, string tcClientfilter, System.DateTime tdTransactiondate);

        [OperationContract(Action="urn:MainReportsService/getDosBasket", ReplyAction="urn:MainReportsService/getDosBasketResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosBasketStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosBasket(out string p_OutputType, string tcFilename, System.DateTime tdTransactiondate, int tnFileType, int tncopies, [System.ServiceModel.MessageParameterAttribute(Name="tcfilename")] string tcfilename1, string OptionType);

        [OperationContract(Action="urn:MainReportsService/getTransactionDetails", ReplyAction="urn:MainReportsService/getTransactionDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getTransactionDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getTransactionDetails(System.DateTime tdTransactiondate, string Optiontyp);

        [OperationContract(Action="urn:MainReportsService/getSaudaregisterRefresh", ReplyAction="urn:MainReportsService/getSaudaregisterRefreshResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getSaudaregisterRefreshStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSaudaregisterRefresh(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string Option, int tnZeroBrokerage, System.DateTime DtStartDate, System.DateTime DtEndDate, bool tlIgnoreDate, int tcselection, int tnIgnoreLMS, int tnIgnoreNRI, int tnIgnoreSEBIMTF, Model.SauRegParam _SauRegParam);

        [OperationContract(Action="urn:MainReportsService/getDematregister", ReplyAction="urn:MainReportsService/getDematregisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDematregisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDematregister(string tcSettlementfilter, string tcTransactiontype, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcScripfilter, string tcClientfilter, bool IsZoom);

        [OperationContract(Action="urn:MainReportsService/getDosDematregister", ReplyAction="urn:MainReportsService/getDosDematregisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosDematregisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosDematregister(out string p_OutputType, string tcSettlementfilter, string tcTransactiontype, System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcScripfilter, string tcClientfilter, bool IsZoom);

        [OperationContract(Action="urn:MainReportsService/getBrokerage", ReplyAction="urn:MainReportsService/getBrokerageResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBrokerage(System.Collections.Generic.List<Model.getSettlementMaster> _Settlement, System.DateTime tdStartdate, int tnAngleselection, string tcTransactiontype);

        [OperationContract(Action="urn:MainReportsService/getDosSaudaregister", ReplyAction="urn:MainReportsService/getDosSaudaregisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosSaudaregisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosSaudaregister(out string p_OutputType, int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnZeroBrokerage, int tnOnlyError);

        [OperationContract(Action="urn:MainReportsService/getDailyTransactionDos", ReplyAction="urn:MainReportsService/getDailyTransactionDosResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDailyTransactionDosStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDailyTransactionDos(out string p_OutputType, int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, System.DateTime DtStartDate, System.DateTime DtEndDate);

        [OperationContract(Action="urn:MainReportsService/LDSave_DematPenToInProc", ReplyAction="urn:MainReportsService/LDSave_DematPenToInProcResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/LDSave_DematPenToInProcStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string LDSave_DematPenToInProc();

        [OperationContract(Action="urn:MainReportsService/getCashBankStatDetail", ReplyAction="urn:MainReportsService/getCashBankStatDetailResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCashBankStatDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankStatDetail(string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getCashBankStatRefresh", ReplyAction="urn:MainReportsService/getCashBankStatRefreshResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCashBankStatRefreshStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankStatRefresh(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string OptionTyp, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getDosCBankStatement", ReplyAction="urn:MainReportsService/getDosCBankStatementResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosCBankStatementStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosCBankStatement(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string tcBankName, string OptionTyp, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getBankRecoClient", ReplyAction="urn:MainReportsService/getBankRecoClientResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getBankRecoClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBankRecoClient(string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getBankreco", ReplyAction="urn:MainReportsService/getBankrecoResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getBankrecoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBankreco(string tcBankcode, System.DateTime tdOpendate, int tnRecomade, string PreFinancialYear, int tnUsevaluedate);

        [OperationContract(Action="urn:MainReportsService/getDosBankreco", ReplyAction="urn:MainReportsService/getDosBankrecoResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosBankrecoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosBankreco(out string p_OutputType, string tcBankcode, string tcBankName, System.DateTime tdOpendate, int tnRecomade, string tcfilename, int tncopies, int tnFileType, string tcFirmname, bool gcSetupDate, bool gcSetupTime, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getCashBankRegi", ReplyAction="urn:MainReportsService/getCashBankRegiResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCashBankRegiStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankRegi(int tnClientAngleselection, string OptionName, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getcashbankdetails", ReplyAction="urn:MainReportsService/getcashbankdetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getcashbankdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getcashbankdetails(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string p_XmlFileName, string lcDosFileName, int tnCopies, string ctxtFileName, int tncopgReportoutput, string tcPreFinYear);

        [OperationContract(Action="urn:MainReportsService/getcashbankDos", ReplyAction="urn:MainReportsService/getcashbankDosResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getcashbankDosStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getcashbankDos(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, string tcBranchcode, int tnProductcode, string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string tcCashbankName, int tncopgReportoutput, int tnEntireexchange, int tnEntirebranch, string TelnoFen, int tnEntFirm, string Firmname, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcproductDisp, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/UpdateProcessGrid", ReplyAction="urn:MainReportsService/UpdateProcessGridResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/UpdateProcessGridStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateProcessGrid(out string LcFileNamePath, System.Collections.Generic.List<Model.GetCashBankDetail> selectItem, int BancrecoYN, int nchkEntNarr, string ccboCbcode, string loNarration1, string loNarration2, string loNarration3, string loNarration4, string NPRODUCTCODE, bool RevDtEntDt, System.Collections.Generic.List<Model.getSeriesmaster> PickupSearies);

        [OperationContract(Action="urn:MainReportsService/getDosBankrecoSummary", ReplyAction="urn:MainReportsService/getDosBankrecoSummaryResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosBankrecoSummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosBankrecoSummary(out string p_OutputType, System.DateTime tdRecouptodate, int tnRecomade, int tnFileType, int tncopies, string tcFirmname, string tcfilename, int tnDaytodaypledge, string tcCommodityfirmnumber, string PreFinancialYear, int tnMg13varfile);

        [OperationContract(Action="urn:MainReportsService/getBankrecoSummaryDetails", ReplyAction="urn:MainReportsService/getBankrecoSummaryDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getBankrecoSummaryDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBankrecoSummaryDetails(out string cFileName1, out string cFilefinalsegregationalloc, Model.ModBankSumParamSC _Param);

        [OperationContract(Action="urn:MainReportsService/ExportExcBankAccBal", ReplyAction="urn:MainReportsService/ExportExcBankAccBalResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ExportExcBankAccBalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportExcBankAccBal(System.DateTime tdTransactiondate, string tcXmlFile, string tccircularid, string tcDocpath, string tcoptiontype, string cscripcode, out Model.clsZipFile vFileDetail);

        [OperationContract(Action="urn:MainReportsService/getPreFinancialYear", ReplyAction="urn:MainReportsService/getPreFinancialYearResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getPreFinancialYearStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPreFinancialYear(string tcOption);

        [OperationContract(Action="urn:MainReportsService/SaveActiveflag", ReplyAction="urn:MainReportsService/SaveActiveflagResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SaveActiveflagStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveActiveflag(string lcFileName);

        [OperationContract(Action="urn:MainReportsService/GetRolesDetails", ReplyAction="urn:MainReportsService/GetRolesDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetRolesDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> GetRolesDetails(string AddRole, string EditRole, string DeleteRole);

        [OperationContract(Action="urn:MainReportsService/getCashBankLOGRegiDeatils", ReplyAction="urn:MainReportsService/getCashBankLOGRegiDeatilsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCashBankLOGRegiDeatilsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankLOGRegiDeatils();

        [OperationContract(Action="urn:MainReportsService/getCashCankLOGregRefresh", ReplyAction="urn:MainReportsService/getCashCankLOGregRefreshResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCashCankLOGregRefreshStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashCankLOGregRefresh(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnAngleselection, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/UpdateProcessCashbankLog", ReplyAction="urn:MainReportsService/UpdateProcessCashbankLogResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/UpdateProcessCashbankLogStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateProcessCashbankLog(out string LcFileNamePath, System.Collections.Generic.List<Model.GetCashBankDetail> selectItem, int BancrecoYN, int nchkEntNarr, string loNarration1, string loNarration2, string loNarration3, string loNarration4, string NPRODUCTCODE, System.Collections.Generic.List<Model.getSeriesmaster> PickupSearies);

        [OperationContract(Action="urn:MainReportsService/getCashBankLOGReport", ReplyAction="urn:MainReportsService/getCashBankLOGReportResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCashBankLOGReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankLOGReport(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getJournalRegister", ReplyAction="urn:MainReportsService/getJournalRegisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getJournalRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getJournalRegister(string tcOptionType, out System.Collections.Generic.List<string> RoleButton);

        [OperationContract(Action="urn:MainReportsService/getJVSeries", ReplyAction="urn:MainReportsService/getJVSeriesResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getJVSeriesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getJVSeries(string tcMainstring);

        [OperationContract(Action="urn:MainReportsService/getJournalvoucherRefresh", ReplyAction="urn:MainReportsService/getJournalvoucherRefreshResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getJournalvoucherRefreshStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getJournalvoucherRefresh(string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getDosReportJournalvoucher", ReplyAction="urn:MainReportsService/getDosReportJournalvoucherResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosReportJournalvoucherStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosReportJournalvoucher(out string p_OutputType, string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getCashBankChkrMakerDeatils", ReplyAction="urn:MainReportsService/getCashBankChkrMakerDeatilsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCashBankChkrMakerDeatilsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankChkrMakerDeatils();

        [OperationContract(Action="urn:MainReportsService/getCashbankcheckermakerRefresh", ReplyAction="urn:MainReportsService/getCashbankcheckermakerRefreshResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCashbankcheckermakerRefreshStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashbankcheckermakerRefresh(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getDosCashbankcheckermaker", ReplyAction="urn:MainReportsService/getDosCashbankcheckermakerResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosCashbankcheckermakerStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosCashbankcheckermaker(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnFileType, int tncopies, string tcfilename, string tcVouchertyp, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/ImportDPCDetails", ReplyAction="urn:MainReportsService/ImportDPCDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ImportDPCDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ImportDPCDetails(out Model.clsZipFile BadFile, string tcFilename, string tcOptionName, string tcExch, System.DateTime tdDateTime, string tcMainFileName);

        [OperationContract(Action="urn:MainReportsService/ClientWiseDPCDetails", ReplyAction="urn:MainReportsService/ClientWiseDPCDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ClientWiseDPCDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ClientWiseDPCDetails(out string cFileName, out string CsvFileName, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, int tnChargeabove);

        [OperationContract(Action="urn:MainReportsService/getClientList", ReplyAction="urn:MainReportsService/getClientListResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientList();

        [OperationContract(Action="urn:MainReportsService/JvParamList", ReplyAction="urn:MainReportsService/JvParamListResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/JvParamListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string JvParamList(out Model.clsZipFile SaveFile, Model.JvImportparam vJvImportparam);

        [OperationContract(Action="urn:MainReportsService/getNCDClientBen", ReplyAction="urn:MainReportsService/getNCDClientBenResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getNCDClientBenStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNCDClientBen();

        [OperationContract(Action="urn:MainReportsService/ImportMarginStatement", ReplyAction="urn:MainReportsService/ImportMarginStatementResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ImportMarginStatementStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ImportMarginStatement(string tcFilename, string tcOptionName, System.DateTime tdTransactionDate, System.Collections.Generic.List<Model.GetMarRiskMonitor> lstMarginOption, string tdBenDPID, string strSegment, string strExchange, int iIsMutual, string lcmainfilename);

        [OperationContract(Action="urn:MainReportsService/getNotionalProfitLossSummary", ReplyAction="urn:MainReportsService/getNotionalProfitLossSummaryResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getNotionalProfitLossSummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNotionalProfitLossSummary(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter);

        [OperationContract(Action="urn:MainReportsService/PositionSquareOff", ReplyAction="urn:MainReportsService/PositionSquareOffResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/PositionSquareOffStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile PositionSquareOff(System.DateTime tdCurrentDate, System.DateTime tdMarketdate, System.DateTime tdIlliquiddate, System.DateTime tdPoadate, int tnpreviousyear, int tnIgnoresebimtf, int tnSebimtfproductcode, int tnOnlySebimtf);

        [OperationContract(Action="urn:MainReportsService/AutoPositionsqoff", ReplyAction="urn:MainReportsService/AutoPositionsqoffResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/AutoPositionsqoffStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile AutoPositionsqoff(System.DateTime tdTrandate, System.DateTime tdMarketdate, double tnMinbrokerage, double tnBrokpercent, double tnBelowmktpercent, string tcSqoffmethod, int tnMinSquareoffdebit, int tnPreviousyear, int tnIgnoresebimtf, int tnSebimtfproductcode);

        [OperationContract(Action="urn:MainReportsService/AutoPositionsqoffSave", ReplyAction="urn:MainReportsService/AutoPositionsqoffSaveResponse")]
        string AutoPositionsqoffSave(System.DateTime tdDfTranDate, double tnMinBrok, double tnBrokPercentage, double tnSquareOFFValue, double tnBelowMktPercentage, string tcSquareOFFMethod, int tnIgnoreAmount, string lcXmlFileName);

        [OperationContract(Action="urn:MainReportsService/InsertTransiFunds", ReplyAction="urn:MainReportsService/InsertTransiFundsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/InsertTransiFundsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string InsertTransiFunds(string fileName, System.DateTime fundDate);

        [OperationContract(Action="urn:MainReportsService/AutoposReconcile", ReplyAction="urn:MainReportsService/AutoposReconcileResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/AutoposReconcileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile AutoposReconcile(System.DateTime tdTrandate);

        [OperationContract(Action="urn:MainReportsService/getNBFCRegister", ReplyAction="urn:MainReportsService/getNBFCRegisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getNBFCRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNBFCRegister(string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate);

        [OperationContract(Action="urn:MainReportsService/getNotionalRegister", ReplyAction="urn:MainReportsService/getNotionalRegisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getNotionalRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNotionalRegister(string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate);

        [OperationContract(Action="urn:MainReportsService/getPledgeRegister", ReplyAction="urn:MainReportsService/getPledgeRegisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getPledgeRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPledgeRegister(System.DateTime tdStartdate, System.DateTime tdEnddate);

        [OperationContract(Action="urn:MainReportsService/getCashEquivalentBalance", ReplyAction="urn:MainReportsService/getCashEquivalentBalanceResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCashEquivalentBalanceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashEquivalentBalance(out string XMLFileName, out string ExpFileName, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnMargin, int tnCustodian, int tnNewformat, int tnSummaryfile, string tcCommodityfirmnumber, int tnExcludepro, string tcOption, int tnIncludefdrandepi, int tnOnlcommodityclients, string tcExchangeOperation, int tnGrossDebtorsCreditors);

        [OperationContract(Action="urn:MainReportsService/getImportedPOAStk", ReplyAction="urn:MainReportsService/getImportedPOAStkResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getImportedPOAStkStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getImportedPOAStk(System.DateTime tdStartdate, System.DateTime tdEnddate);

        [OperationContract(Action="urn:MainReportsService/getDematRequestRegister", ReplyAction="urn:MainReportsService/getDematRequestRegisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDematRequestRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDematRequestRegister(System.DateTime tdStartdate, System.DateTime tdEnddate);

        [OperationContract(Action="urn:MainReportsService/getDosPledgeRegister", ReplyAction="urn:MainReportsService/getDosPledgeRegisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosPledgeRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosPledgeRegister(out string p_Output, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOrderDataby, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnOnlyError);

        [OperationContract(Action="urn:MainReportsService/getDosNBFCRegister", ReplyAction="urn:MainReportsService/getDosNBFCRegisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosNBFCRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosNBFCRegister(out string p_OutputType, System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType);

        [OperationContract(Action="urn:MainReportsService/getDosNotionalRegister", ReplyAction="urn:MainReportsService/getDosNotionalRegisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosNotionalRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosNotionalRegister(out string p_OutputType, System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType);

        [OperationContract(Action="urn:MainReportsService/SaveDematReqRegister", ReplyAction="urn:MainReportsService/SaveDematReqRegisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SaveDematReqRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveDematReqRegister(string tcDematReqFile, System.DateTime tdTransactiondate, string OptionType);

        [OperationContract(Action="urn:MainReportsService/getSchedule", ReplyAction="urn:MainReportsService/getScheduleResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getScheduleStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSchedule(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision);

        [OperationContract(Action="urn:MainReportsService/getBalanceSheet", ReplyAction="urn:MainReportsService/getBalanceSheetResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getBalanceSheetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBalanceSheet(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getProfitloss", ReplyAction="urn:MainReportsService/getProfitlossResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getProfitlossStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProfitloss(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear);

        [OperationContract(Action="urn:MainReportsService/getSttClientSearch", ReplyAction="urn:MainReportsService/getSttClientSearchResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getSttClientSearchStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSttClientSearch(int tnAngleSelection, string tcFilterString, int tnIgnoreconfirm);

        [OperationContract(Action="urn:MainReportsService/getCourierMasterSearch", ReplyAction="urn:MainReportsService/getCourierMasterSearchResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCourierMasterSearchStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCourierMasterSearch(string tcFilterString, string tcOptionType);

        [OperationContract(Action="urn:MainReportsService/getDebitCreditNoteDetails", ReplyAction="urn:MainReportsService/getDebitCreditNoteDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDebitCreditNoteDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDebitCreditNoteDetails(string tcOpType, string tcMainstring);

        [OperationContract(Action="urn:MainReportsService/getCashBankClient", ReplyAction="urn:MainReportsService/getCashBankClientResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCashBankClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankClient(string tcMainstring);

        [OperationContract(Action="urn:MainReportsService/Financedigitalclifilter", ReplyAction="urn:MainReportsService/FinancedigitalclifilterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/FinancedigitalclifilterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Financedigitalclifilter(string tcClientFilter, int tnSortorder, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyclients, int tnAngleselection, string tcClientnamefilter, string tcDigitalprovider, int tnMergeclientmargin, int tnPrintacctwithouttran, int tnIgnoreinactiveclient, string tcFileLocation);

        [OperationContract(Action="urn:MainReportsService/GetFinanceDematConfDetails", ReplyAction="urn:MainReportsService/GetFinanceDematConfDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetFinanceDematConfDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFinanceDematConfDetails();

        [OperationContract(Action="urn:MainReportsService/getClientPrintInformation", ReplyAction="urn:MainReportsService/getClientPrintInformationResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getClientPrintInformationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientPrintInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients);

        [OperationContract(Action="urn:MainReportsService/getClientEmailInformation", ReplyAction="urn:MainReportsService/getClientEmailInformationResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getClientEmailInformationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientEmailInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients);

        [OperationContract(Action="urn:MainReportsService/getClientFDInformation", ReplyAction="urn:MainReportsService/getClientFDInformationResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getClientFDInformationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientFDInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularExchange, string tcExchangecode, string tcMainString, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients);

        [OperationContract(Action="urn:MainReportsService/GetHoldingStatementDetails", ReplyAction="urn:MainReportsService/GetHoldingStatementDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/GetHoldingStatementDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetHoldingStatementDetails(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, int tnIncludenotionalentries, int tnAngleSelection, string tcClientfilter, int tnchkIncomplete, string lcOptionType);

        [OperationContract(Action="urn:MainReportsService/DematTransactionReconciliation", ReplyAction="urn:MainReportsService/DematTransactionReconciliationResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/DematTransactionReconciliationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DematTransactionReconciliation(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, string tcDematfilter, string Option);

        [OperationContract(Action="urn:MainReportsService/Contractregister", ReplyAction="urn:MainReportsService/ContractregisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ContractregisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Contractregister(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOptiontyp);

        [OperationContract(Action="urn:MainReportsService/getDosContractregister", ReplyAction="urn:MainReportsService/getDosContractregisterResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getDosContractregisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosContractregister(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, int OrderBy);

        [OperationContract(Action="urn:MainReportsService/getCBCode", ReplyAction="urn:MainReportsService/getCBCodeResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getCBCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCBCode(long tnBatchnumber);

        [OperationContract(Action="urn:MainReportsService/Chequedetails", ReplyAction="urn:MainReportsService/ChequedetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ChequedetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Chequedetails(out string p_error, string tcStartchequeno, string tcEndchequeno, string tcExportcriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStartPhysicalno, string tcCashbankcode, string tcRtgsExportFormat, string tcAcceptedmode, Model.PaymentDetailsSC _PaymentDetailsSC, int tnchqprintforreversal);

        [OperationContract(Action="urn:MainReportsService/Chequeexport", ReplyAction="urn:MainReportsService/ChequeexportResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/ChequeexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Chequeexport(out System.Collections.Generic.List<string> FilePath, string lstDetailsFile, out string vBatchResult);

        [OperationContract(Action="urn:MainReportsService/createChequeZip", ReplyAction="urn:MainReportsService/createChequeZipResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/createChequeZipStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile createChequeZip(System.Collections.Generic.List<string> lstFiles);

        [OperationContract(Action="urn:MainReportsService/getChequeDetails", ReplyAction="urn:MainReportsService/getChequeDetailsResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/getChequeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getChequeDetails(System.DateTime ldStartDate, System.DateTime ldEndDate, string lcMainString, string lcOownCode);

        [OperationContract(Action="urn:MainReportsService/PaymentBatchReInitilizaion", ReplyAction="urn:MainReportsService/PaymentBatchReInitilizaionResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/PaymentBatchReInitilizaionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile PaymentBatchReInitilizaion(int tnBatch, out string tcXmlfilename);

        [OperationContract(Action="urn:MainReportsService/SetPaymentBatchReInitilizaion", ReplyAction="urn:MainReportsService/SetPaymentBatchReInitilizaionResponse")]
        [FaultContract(typeof(string), Action="urn:MainReportsService/SetPaymentBatchReInitilizaionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SetPaymentBatchReInitilizaion(string tcXmlfilename, int tnBatch);
    }
}
