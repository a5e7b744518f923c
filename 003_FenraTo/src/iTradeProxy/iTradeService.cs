namespace FenraTo.iTradeProxy {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="iTradeProxy.iTradeService")]
    public interface iTradeService {

        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/GetClScriptAddMargin", ReplyAction="urn:iTradeService/GetClScriptAddMarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/GetClScriptAddMarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        Model.clsZipFile GetClScriptAddMargin(out int vCount, System.Nullable<int> vRecordnumber, bool AllRecords);
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/GetClScriptAddMarginGrid", ReplyAction="urn:iTradeService/GetClScriptAddMarginGridResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/GetClScriptAddMarginGridStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        Model.clsZipFile GetClScriptAddMarginGrid(string ClientCode, string FirmDetails);
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/GetClientScriptMarginSearch", ReplyAction="urn:iTradeService/GetClientScriptMarginSearchResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/GetClientScriptMarginSearchStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        Model.clsZipFile GetClientScriptMarginSearch(out int vCount, System.Nullable<int> vRecordnumber, string tcSubString, string ViewState);
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/GetEquateInstrumentID", ReplyAction="urn:iTradeService/GetEquateInstrumentIDResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/GetEquateInstrumentIDStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        Model.clsZipFile GetEquateInstrumentID();
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/getclScAddiMarginSave", ReplyAction="urn:iTradeService/getclScAddiMarginSaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/getclScAddiMarginSaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        string getclScAddiMarginSave(string lcFileUploadName, string cUserState);
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/getclientTermCode", ReplyAction="urn:iTradeService/getclientTermCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/getclientTermCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        bool getclientTermCode(string tcTermcode);
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/InsertEquateSpanfiledetails", ReplyAction="urn:iTradeService/InsertEquateSpanfiledetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/InsertEquateSpanfiledetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        string InsertEquateSpanfiledetails(string credential, System.Collections.Generic.List<string> fileName, string ExchangeCode);
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/ValtetoScheduler", ReplyAction="urn:iTradeService/ValtetoSchedulerResponse")]

        Model.clsZipFile ValtetoScheduler(string tcDataString, string tcUserid, string tcUserpass, string branchID, string tcDataCriteria, string tcFirmFilter, System.DateTime tdPOAdate, string tcStockfile, string tcPOAFile, string tcFilePath, string tcFirmnumber, string tcFinancialYear, string tcExportdatafor, int tnPoaSeperateFile, int tnTodelben, [System.ServiceModel.MessageParameterAttribute(Name="tnPoaseperatefile")] int tnPoaseperatefile1, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnBranchsort, int tnEntirestock, string tcStockOutputFilename, string tcPoaOutputFilename, int tnExternalpoa, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, string tcAppType, int tnModified, System.DateTime tdStartdate, System.DateTime tdEnddate, Model.FTPositionExportParam vParam, ref string p_Error, ref Model.clsZipFile toGridVal, ref Model.ValtetoFinishJobLog finishJobParam);
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/getScheduledJobLog", ReplyAction="urn:iTradeService/getScheduledJobLogResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/getScheduledJobLogStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        Model.clsZipFile getScheduledJobLog();
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/InsertJobDetails", ReplyAction="urn:iTradeService/InsertJobDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/InsertJobDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        Model.clsZipFile InsertJobDetails(string fileName, bool isDelete, int naspuniqueid);
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/GetFinishJobDetails", ReplyAction="urn:iTradeService/GetFinishJobDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/GetFinishJobDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        Model.clsZipFile GetFinishJobDetails(int jobFor);
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/getOnlineOfflineData", ReplyAction="urn:iTradeService/getOnlineOfflineDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/getOnlineOfflineDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        Model.clsZipFile getOnlineOfflineData();
        [System.ServiceModel.OperationContractAttribute(Action="urn:iTradeService/getjobs", ReplyAction="urn:iTradeService/getjobsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:iTradeService/getjobsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]

        Model.clsZipFile getjobs(int jobFor);
    }
}
