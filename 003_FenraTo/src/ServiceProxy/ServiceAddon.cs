namespace FenraTo.ServiceProxy {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="ServiceProxy.ServiceAddon")]
    public interface ServiceAddon {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/GetCountry", ReplyAction="urn:ServiceAddon/GetCountryResponse")]
        Model.clsZipFile GetCountry(string datastring, string uid, string pass);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/GetCountry", ReplyAction="urn:ServiceAddon/GetCountryResponse")]
        System.IAsyncResult BeginGetCountry(string datastring, string uid, string pass, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndGetCountry(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/InsertUpdateDomicileCountry", ReplyAction="urn:ServiceAddon/InsertUpdateDomicileCountryResponse")]
        string InsertUpdateDomicileCountry(Model.DomicileCountryLookup mDomicileCountryLookup, string FirmNumber, string FinYear);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/InsertUpdateDomicileCountry", ReplyAction="urn:ServiceAddon/InsertUpdateDomicileCountryResponse")]
        System.IAsyncResult BeginInsertUpdateDomicileCountry(Model.DomicileCountryLookup mDomicileCountryLookup, string FirmNumber, string FinYear, System.AsyncCallback callback, object asyncState);
        
        string EndInsertUpdateDomicileCountry(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/GetDomicileCountry", ReplyAction="urn:ServiceAddon/GetDomicileCountryResponse")]
        Model.clsZipFile GetDomicileCountry(string datastring, string uid, string pass, string Firmnumber);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/GetDomicileCountry", ReplyAction="urn:ServiceAddon/GetDomicileCountryResponse")]
        System.IAsyncResult BeginGetDomicileCountry(string datastring, string uid, string pass, string Firmnumber, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndGetDomicileCountry(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/InsertRulesToDeliver", ReplyAction="urn:ServiceAddon/InsertRulesToDeliverResponse")]
        string InsertRulesToDeliver(Model.DeliveryContract mDeliveryContract, string FirmNumber);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/InsertRulesToDeliver", ReplyAction="urn:ServiceAddon/InsertRulesToDeliverResponse")]
        System.IAsyncResult BeginInsertRulesToDeliver(Model.DeliveryContract mDeliveryContract, string FirmNumber, System.AsyncCallback callback, object asyncState);
        
        string EndInsertRulesToDeliver(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/GetRules", ReplyAction="urn:ServiceAddon/GetRulesResponse")]
        Model.clsZipFile GetRules(string datastring, string uid, string pass, string Firmnumber);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/GetRules", ReplyAction="urn:ServiceAddon/GetRulesResponse")]
        System.IAsyncResult BeginGetRules(string datastring, string uid, string pass, string Firmnumber, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndGetRules(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/Getjobs", ReplyAction="urn:ServiceAddon/GetjobsResponse")]
        byte[] Getjobs(string UserName, string Password, string DataString);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/Getjobs", ReplyAction="urn:ServiceAddon/GetjobsResponse")]
        System.IAsyncResult BeginGetjobs(string UserName, string Password, string DataString, System.AsyncCallback callback, object asyncState);
        
        byte[] EndGetjobs(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/GetMailLog", ReplyAction="urn:ServiceAddon/GetMailLogResponse")]
        byte[] GetMailLog(string UserName, string Password, string DataString, Model.EmailLog emailLog, string FinYear);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/GetMailLog", ReplyAction="urn:ServiceAddon/GetMailLogResponse")]
        System.IAsyncResult BeginGetMailLog(string UserName, string Password, string DataString, Model.EmailLog emailLog, string FinYear, System.AsyncCallback callback, object asyncState);
        
        byte[] EndGetMailLog(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/GetFirmDetails", ReplyAction="urn:ServiceAddon/GetFirmDetailsResponse")]
        byte[] GetFirmDetails(string UserName, string Password, string DataString);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/GetFirmDetails", ReplyAction="urn:ServiceAddon/GetFirmDetailsResponse")]
        System.IAsyncResult BeginGetFirmDetails(string UserName, string Password, string DataString, System.AsyncCallback callback, object asyncState);
        
        byte[] EndGetFirmDetails(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/InsertJobMaster", ReplyAction="urn:ServiceAddon/InsertJobMasterResponse")]
        string InsertJobMaster(string UserName, string Password, string DataString, Model.MailClientParameter MailClientParameter);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/InsertJobMaster", ReplyAction="urn:ServiceAddon/InsertJobMasterResponse")]
        System.IAsyncResult BeginInsertJobMaster(string UserName, string Password, string DataString, Model.MailClientParameter MailClientParameter, System.AsyncCallback callback, object asyncState);
        
        string EndInsertJobMaster(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getClientCOntractDetail", ReplyAction="urn:ServiceAddon/getClientCOntractDetailResponse")]
        void getClientCOntractDetail(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getClientCOntractDetail", ReplyAction="urn:ServiceAddon/getClientCOntractDetailResponse")]
        System.IAsyncResult BegingetClientCOntractDetail(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType, System.AsyncCallback callback, object asyncState);
        
        void EndgetClientCOntractDetail(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getManualReportCLientData", ReplyAction="urn:ServiceAddon/getManualReportCLientDataResponse")]
        System.Collections.Generic.List<Model.ManualReport> getManualReportCLientData(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getManualReportCLientData", ReplyAction="urn:ServiceAddon/getManualReportCLientDataResponse")]
        System.IAsyncResult BegingetManualReportCLientData(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<Model.ManualReport> EndgetManualReportCLientData(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getManualReport", ReplyAction="urn:ServiceAddon/getManualReportResponse")]
        System.Collections.Generic.List<string> getManualReport(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date, string Type);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getManualReport", ReplyAction="urn:ServiceAddon/getManualReportResponse")]
        System.IAsyncResult BegingetManualReport(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date, string Type, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<string> EndgetManualReport(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getReportToExport", ReplyAction="urn:ServiceAddon/getReportToExportResponse")]
        void getReportToExport(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getReportToExport", ReplyAction="urn:ServiceAddon/getReportToExportResponse")]
        System.IAsyncResult BegingetReportToExport(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType, System.AsyncCallback callback, object asyncState);
        
        void EndgetReportToExport(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getJobMasterDetails", ReplyAction="urn:ServiceAddon/getJobMasterDetailsResponse")]
        byte[] getJobMasterDetails(string UserName, string Password, string DataString, string JobName, string JobType, string FirmName);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getJobMasterDetails", ReplyAction="urn:ServiceAddon/getJobMasterDetailsResponse")]
        System.IAsyncResult BegingetJobMasterDetails(string UserName, string Password, string DataString, string JobName, string JobType, string FirmName, System.AsyncCallback callback, object asyncState);
        
        byte[] EndgetJobMasterDetails(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/sendManualMail", ReplyAction="urn:ServiceAddon/sendManualMailResponse")]
        void sendManualMail(byte[] mByte, string Type, string DataPath, Model.MailContent mMailContent);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/sendManualMail", ReplyAction="urn:ServiceAddon/sendManualMailResponse")]
        System.IAsyncResult BeginsendManualMail(byte[] mByte, string Type, string DataPath, Model.MailContent mMailContent, System.AsyncCallback callback, object asyncState);
        
        void EndsendManualMail(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/deleteJob", ReplyAction="urn:ServiceAddon/deleteJobResponse")]
        string deleteJob(string jobType, string JobName);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/deleteJob", ReplyAction="urn:ServiceAddon/deleteJobResponse")]
        System.IAsyncResult BegindeleteJob(string jobType, string JobName, System.AsyncCallback callback, object asyncState);
        
        string EnddeleteJob(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getJobMaster", ReplyAction="urn:ServiceAddon/getJobMasterResponse")]
        byte[] getJobMaster();
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getJobMaster", ReplyAction="urn:ServiceAddon/getJobMasterResponse")]
        System.IAsyncResult BegingetJobMaster(System.AsyncCallback callback, object asyncState);
        
        byte[] EndgetJobMaster(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/GetPetra", ReplyAction="urn:ServiceAddon/GetPetraResponse")]
        string GetPetra(Model.MailClientParameter item, System.DateTime rptDate);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/GetPetra", ReplyAction="urn:ServiceAddon/GetPetraResponse")]
        System.IAsyncResult BeginGetPetra(Model.MailClientParameter item, System.DateTime rptDate, System.AsyncCallback callback, object asyncState);
        
        string EndGetPetra(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getETL", ReplyAction="urn:ServiceAddon/getETLResponse")]
        void getETL(string JobType, System.DateTime rptDate, string ManualPath);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getETL", ReplyAction="urn:ServiceAddon/getETLResponse")]
        System.IAsyncResult BegingetETL(string JobType, System.DateTime rptDate, string ManualPath, System.AsyncCallback callback, object asyncState);
        
        void EndgetETL(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getClientDetail", ReplyAction="urn:ServiceAddon/getClientDetailResponse")]
        System.Collections.Generic.List<Model.ClientDetail> getClientDetail(out string DatPath, System.DateTime rptDate, int FinancialYear, bool FamilyWise);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getClientDetail", ReplyAction="urn:ServiceAddon/getClientDetailResponse")]
        System.IAsyncResult BegingetClientDetail(System.DateTime rptDate, int FinancialYear, bool FamilyWise, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<Model.ClientDetail> EndgetClientDetail(out string DatPath, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/generateReport", ReplyAction="urn:ServiceAddon/generateReportResponse")]
        System.Collections.Generic.List<string> generateReport(System.Collections.Generic.List<string> clientID, string Path, bool FamilyWise, bool OptOutlag);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/generateReport", ReplyAction="urn:ServiceAddon/generateReportResponse")]
        System.IAsyncResult BegingenerateReport(System.Collections.Generic.List<string> clientID, string Path, bool FamilyWise, bool OptOutlag, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<string> EndgenerateReport(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getStatement", ReplyAction="urn:ServiceAddon/getStatementResponse")]
        string getStatement(System.DateTime from_Date, System.DateTime to_Date, string MailBody, string mailsubject, string Sender, string DataPath, System.Collections.Generic.List<string> Clients);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getStatement", ReplyAction="urn:ServiceAddon/getStatementResponse")]
        System.IAsyncResult BegingetStatement(System.DateTime from_Date, System.DateTime to_Date, string MailBody, string mailsubject, string Sender, string DataPath, System.Collections.Generic.List<string> Clients, System.AsyncCallback callback, object asyncState);
        
        string EndgetStatement(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/generateStatement", ReplyAction="urn:ServiceAddon/generateStatementResponse")]
        string generateStatement(System.Collections.Generic.List<string> clientID, string DataPath);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/generateStatement", ReplyAction="urn:ServiceAddon/generateStatementResponse")]
        System.IAsyncResult BegingenerateStatement(System.Collections.Generic.List<string> clientID, string DataPath, System.AsyncCallback callback, object asyncState);
        
        string EndgenerateStatement(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getStatementClient", ReplyAction="urn:ServiceAddon/getStatementClientResponse")]
        System.Collections.Generic.List<Model.ClientDetail> getStatementClient(out string DataPath, System.DateTime Fromdate, System.DateTime ToDate);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getStatementClient", ReplyAction="urn:ServiceAddon/getStatementClientResponse")]
        System.IAsyncResult BegingetStatementClient(System.DateTime Fromdate, System.DateTime ToDate, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<Model.ClientDetail> EndgetStatementClient(out string DataPath, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getAuditReportRulesToDeliver", ReplyAction="urn:ServiceAddon/getAuditReportRulesToDeliverResponse")]
        byte[] getAuditReportRulesToDeliver(System.DateTime stDate, System.DateTime EndDate, string Operator);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getAuditReportRulesToDeliver", ReplyAction="urn:ServiceAddon/getAuditReportRulesToDeliverResponse")]
        System.IAsyncResult BegingetAuditReportRulesToDeliver(System.DateTime stDate, System.DateTime EndDate, string Operator, System.AsyncCallback callback, object asyncState);
        
        byte[] EndgetAuditReportRulesToDeliver(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getAuditReportUsUkJobSetting", ReplyAction="urn:ServiceAddon/getAuditReportUsUkJobSettingResponse")]
        byte[] getAuditReportUsUkJobSetting(System.DateTime stDate, System.DateTime EndDate, string Operator);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getAuditReportUsUkJobSetting", ReplyAction="urn:ServiceAddon/getAuditReportUsUkJobSettingResponse")]
        System.IAsyncResult BegingetAuditReportUsUkJobSetting(System.DateTime stDate, System.DateTime EndDate, string Operator, System.AsyncCallback callback, object asyncState);
        
        byte[] EndgetAuditReportUsUkJobSetting(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getAuditReportDomicileCountryLookUp", ReplyAction="urn:ServiceAddon/getAuditReportDomicileCountryLookUpResponse")]
        byte[] getAuditReportDomicileCountryLookUp(System.DateTime stDate, System.DateTime EndDate, string Operator);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getAuditReportDomicileCountryLookUp", ReplyAction="urn:ServiceAddon/getAuditReportDomicileCountryLookUpResponse")]
        System.IAsyncResult BegingetAuditReportDomicileCountryLookUp(System.DateTime stDate, System.DateTime EndDate, string Operator, System.AsyncCallback callback, object asyncState);
        
        byte[] EndgetAuditReportDomicileCountryLookUp(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getOperator", ReplyAction="urn:ServiceAddon/getOperatorResponse")]
        byte[] getOperator();
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getOperator", ReplyAction="urn:ServiceAddon/getOperatorResponse")]
        System.IAsyncResult BegingetOperator(System.AsyncCallback callback, object asyncState);
        
        byte[] EndgetOperator(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getBounceMailData", ReplyAction="urn:ServiceAddon/getBounceMailDataResponse")]
        byte[] getBounceMailData(out string Message, string MailUserName, string MailPassword);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getBounceMailData", ReplyAction="urn:ServiceAddon/getBounceMailDataResponse")]
        System.IAsyncResult BegingetBounceMailData(string MailUserName, string MailPassword, System.AsyncCallback callback, object asyncState);
        
        byte[] EndgetBounceMailData(out string Message, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/ResendEmail", ReplyAction="urn:ServiceAddon/ResendEmailResponse")]
        string ResendEmail(string UserName, string Password, System.Collections.Generic.List<string> lstTransection);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/ResendEmail", ReplyAction="urn:ServiceAddon/ResendEmailResponse")]
        System.IAsyncResult BeginResendEmail(string UserName, string Password, System.Collections.Generic.List<string> lstTransection, System.AsyncCallback callback, object asyncState);
        
        string EndResendEmail(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/SendClientWise", ReplyAction="urn:ServiceAddon/SendClientWiseResponse")]
        void SendClientWise(System.Collections.Generic.List<string> ContractNos, string Path, bool FamilyWise, bool OptOutlag, System.DateTime rptDate, Model.ContractsPermits mContractsPermits, string Sender, int XFieldNo, System.Collections.Generic.List<Model.FiiFormats> lstFiiFormats);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/SendClientWise", ReplyAction="urn:ServiceAddon/SendClientWiseResponse")]
        System.IAsyncResult BeginSendClientWise(System.Collections.Generic.List<string> ContractNos, string Path, bool FamilyWise, bool OptOutlag, System.DateTime rptDate, Model.ContractsPermits mContractsPermits, string Sender, int XFieldNo, System.Collections.Generic.List<Model.FiiFormats> lstFiiFormats, System.AsyncCallback callback, object asyncState);
        
        void EndSendClientWise(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getManualSendingData", ReplyAction="urn:ServiceAddon/getManualSendingDataResponse")]
        System.Collections.Generic.List<Model.ClientDetail> getManualSendingData(out string DatPath, System.DateTime rptDate, int FinancialYear, bool IsFii, string FilterType, string Code, string segment);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getManualSendingData", ReplyAction="urn:ServiceAddon/getManualSendingDataResponse")]
        System.IAsyncResult BegingetManualSendingData(System.DateTime rptDate, int FinancialYear, bool IsFii, string FilterType, string Code, string segment, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<Model.ClientDetail> EndgetManualSendingData(out string DatPath, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceAddon/getPSGLInterface", ReplyAction="urn:ServiceAddon/getPSGLInterfaceResponse")]
        Model.clsZipFile getPSGLInterface(string tcDateCheck, System.DateTime tdTransactionDate);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceAddon/getPSGLInterface", ReplyAction="urn:ServiceAddon/getPSGLInterfaceResponse")]
        System.IAsyncResult BegingetPSGLInterface(string tcDateCheck, System.DateTime tdTransactionDate, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndgetPSGLInterface(System.IAsyncResult result);
    }
}
