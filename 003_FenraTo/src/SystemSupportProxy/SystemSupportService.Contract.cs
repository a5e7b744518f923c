/*
 * Declares the operations of one SOAP service: every method is a request-reply call whose request
 * and reply are routed by explicit Action and ReplyAction URIs under urn:SystemSupportService.
 * Each operation may also return a typed fault whose detail is a single string. Most operations
 * return a Model.clsZipFile or a string. Some also hand back values through out parameters, which
 * travel only in the reply message, and list, dictionary and byte-array arguments are serialized
 * whole into the request. The contract holds no shared state and fixes no call order, so each
 * method is a separate message exchange that blocks the caller until the reply, a fault or a
 * timeout.
 */
namespace FenraTo.SystemSupportProxy {
    public partial interface SystemSupportService {
        
        /// <summary>
        /// Sends a single string and receives a string. The parameter name tcMstLblxmlfile becomes
        /// the element name inside the request wrapper, and the method name becomes the wrapper
        /// element, so renaming either in C# changes the wire format even though the Action URI
        /// stays fixed. A fault raised with a string detail arrives at the caller as
        /// FaultException&lt;string&gt;, with the text in its Detail property.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/updateMasterlabel", ReplyAction="urn:SystemSupportService/updateMasterlabelResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/updateMasterlabelStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string updateMasterlabel(string tcMstLblxmlfile);

        /// <summary>
        /// Takes no arguments, so the request body is an empty getDalvezoMenu wrapper and the
        /// dispatcher tells it apart by its Action header alone. The reply carries one clsZipFile
        /// in a getDalvezoMenuResponse wrapper.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getDalvezoMenu", ReplyAction="urn:SystemSupportService/getDalvezoMenuResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getDalvezoMenuStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDalvezoMenu();
        
        /// <summary>
        /// Takes three strings in a fixed order. All three have the same type, so a call that swaps
        /// CroleID and cSameAsUserName still compiles and sends the wrong values. The capital U is
        /// part of both the Action URI and the wrapper element name, and XML names are
        /// case-sensitive.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateDalvezoMenuSecurity", ReplyAction="urn:SystemSupportService/UpdateDalvezoMenuSecurityResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateDalvezoMenuSecurityStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateDalvezoMenuSecurity(string CfileName, string CroleID, string cSameAsUserName);
        
        /// <summary>
        /// The List argument is serialized as a repeated sequence of ExchSpanMarginSC elements in
        /// list order. An empty list is sent as an empty collection element, while a null list is
        /// sent as a nil element, and the service receives these two cases differently.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getSettleMastImport", ReplyAction="urn:SystemSupportService/getSettleMastImportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getSettleMastImportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettleMastImport(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch);
        
        /// <summary>
        /// Takes no input and returns a string. Like every operation here, the call blocks until
        /// the reply arrives or the binding's send timeout expires, which is one minute unless the
        /// binding configures another value.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ExProcDeleteOpeningDet", ReplyAction="urn:SystemSupportService/ExProcDeleteOpeningDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ExProcDeleteOpeningDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExProcDeleteOpeningDet();
        
        /// <summary>
        /// Has exactly the same parameter and return shape as getSettleMastImport. Only the Action
        /// URI and the wrapper name tell the two apart, so routing a call to the wrong one of these
        /// methods would not be caught at compile time.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/TerminalUpdate", ReplyAction="urn:SystemSupportService/TerminalUpdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/TerminalUpdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile TerminalUpdate(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch);
        
        /// <summary>
        /// Parameterless request that returns one clsZipFile. With no inputs, two calls send
        /// identical request bodies.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getBranchCode", ReplyAction="urn:SystemSupportService/getBranchCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getBranchCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchCode();
        
        /// <summary>
        /// Sends the fileName string as the only request part and receives a clsZipFile. The method
        /// name is spelled getDirectPayoutddetails, and that exact spelling is both the operation
        /// name and the wrapper element.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getDirectPayoutddetails", ReplyAction="urn:SystemSupportService/getDirectPayoutddetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getDirectPayoutddetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDirectPayoutddetails(string fileName);
        
        /// <summary>
        /// Same shape as getDirectPayoutddetails: one string named fileName in, one clsZipFile out.
        /// Both requests therefore carry an element named fileName, and they differ only in Action
        /// and wrapper.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getAutobenformula", ReplyAction="urn:SystemSupportService/getAutobenformulaResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getAutobenformulaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAutobenformula(string fileName);
        
        /// <summary>
        /// Sends the fileName string and expects a string result. A result that comes back normally
        /// is a reply, not a fault; faults reach the caller only as exceptions.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SaveDirectpayout", ReplyAction="urn:SystemSupportService/SaveDirectpayoutResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SaveDirectpayoutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveDirectpayout(string fileName);
        
        /// <summary>
        /// Sends one modDirectPayoutparam object. The whole object graph is serialized by the data
        /// contract rules, so every member it exposes for serialization travels with the request.
        /// ExportNotionalDemat takes the same parameter type.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ExportDirectpayout", ReplyAction="urn:SystemSupportService/ExportDirectpayoutResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ExportDirectpayoutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportDirectpayout(Model.modDirectPayoutparam param);
        
        /// <summary>
        /// One string named CalledFrom goes in and a clsZipFile comes back. The capitalised
        /// parameter name is the element name on the wire as written.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getreportdetails", ReplyAction="urn:SystemSupportService/getreportdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getreportdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getreportdetails(string CalledFrom);
        
        /// <summary>
        /// Sends RptCode as the only argument and receives a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getReportwiseBody", ReplyAction="urn:SystemSupportService/getReportwiseBodyResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getReportwiseBodyStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getReportwiseBody(string RptCode);
        
        /// <summary>
        /// Sends a list of ReportDetailsEmailSend objects and gets a string back. The whole list
        /// goes in one message, so a long list grows the request and counts against the receiving
        /// binding's message size quota.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SaveMailBody", ReplyAction="urn:SystemSupportService/SaveMailBodyResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SaveMailBodyStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveMailBody(System.Collections.Generic.List<Model.ReportDetailsEmailSend> listreports);
        
        /// <summary>
        /// Takes four strings: Calledfrom followed by three filter strings. The filter names
        /// lcBranchfilter, lcFamilyfilter and lcClientfilter recur in getClientFiltereddetails in
        /// the same leading order. Because all four are strings, their order is enforced only by
        /// position.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getClientdetails", ReplyAction="urn:SystemSupportService/getClientdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getClientdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientdetails(string Calledfrom, string lcBranchfilter, string lcFamilyfilter, string lcClientfilter);
        
        /// <summary>
        /// Sends the three filter strings, in the order used by getClientdetails, plus a list of
        /// SendEmailClientDetails appended last. The result is one clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getClientFiltereddetails", ReplyAction="urn:SystemSupportService/getClientFiltereddetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getClientFiltereddetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientFiltereddetails(string lcBranchfilter, string lcFamilyfilter, string lcClientfilter, System.Collections.Generic.List<Model.SendEmailClientDetails> listClients);
        
        /// <summary>
        /// Sends two strings and a modSendEmail object and returns a string. The object is
        /// serialized alongside tcSourcefile and tcFilename in the same request body.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Serverfileupload", ReplyAction="urn:SystemSupportService/ServerfileuploadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ServerfileuploadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string Serverfileupload(string tcSourcefile, string tcFilename, Model.modSendEmail param);
        
        /// <summary>
        /// Sends two int values, a start date, an end date, a string, an int and a client-code
        /// string. DateTime is a value type, so both dates are always serialized; the contract has
        /// no way to leave either one out. DataContractSerializer keeps each date's Kind, so UTC
        /// and local values reach the service marked as such.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getInternetTradingvolume", ReplyAction="urn:SystemSupportService/getInternetTradingvolumeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getInternetTradingvolumeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInternetTradingvolume(int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnStrikepriceplusprem, string tcClientCode);
        
        /// <summary>
        /// p_OutputType is an out parameter, so it is absent from the request and is written into
        /// the reply after the clsZipFile return value. The caller must pass a variable with the
        /// out keyword. If the call throws a FaultException, the method never returns normally and
        /// no reply value reaches that variable. The remaining eight arguments are inputs in
        /// declaration order.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getDosInternetTradingvolume", ReplyAction="urn:SystemSupportService/getDosInternetTradingvolumeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getDosInternetTradingvolumeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosInternetTradingvolume(out string p_OutputType, int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnFileType, int tncopies, string tcfilename, int tnStrikepriceplusprem);
        
        /// <summary>
        /// Takes one list of ExchSpanMarginSC named lstCALTATRAContract, the same element type used
        /// by getSettleMastImport and TerminalUpdate. The different parameter name gives a
        /// different element name inside the request.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/CALTATRAContractSC", ReplyAction="urn:SystemSupportService/CALTATRAContractSCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/CALTATRAContractSCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CALTATRAContractSC(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstCALTATRAContract);
        
        /// <summary>
        /// Shares its modDirectPayoutparam parameter type with ExportDirectpayout. A single
        /// parameter object can be built once and passed to either call, but each call reaches its
        /// own operation through its own Action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ExportNotionalDemat", ReplyAction="urn:SystemSupportService/ExportNotionalDematResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ExportNotionalDematStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportNotionalDemat(Model.modDirectPayoutparam param);
        
        /// <summary>
        /// Sends an int, then a start date and an end date, and receives a clsZipFile. Both dates
        /// are always present in the message whatever value tnTrandatechk has.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/FileImpExpstat", ReplyAction="urn:SystemSupportService/FileImpExpstatResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/FileImpExpstatStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FileImpExpstat(int tnTrandatechk, System.DateTime tdStartdate, System.DateTime tdEnddate);
        
        /// <summary>
        /// Sends two strings and an int and returns a clsZipFile. The parameter named
        /// tnchkSuccessflag is an int, so the contract itself accepts any 32-bit value, not only 0
        /// and 1.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/CtclExport", ReplyAction="urn:SystemSupportService/CtclExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/CtclExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CtclExport(string tcExchange, string tcOperation, int tnchkSuccessflag);
        
        /// <summary>
        /// No inputs; returns a clsZipFile. It shares its name stem with SetNewFinancialYear, but
        /// the contract itself does not connect the two calls.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetCreateNewFinancialYear", ReplyAction="urn:SystemSupportService/GetCreateNewFinancialYearResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetCreateNewFinancialYearStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCreateNewFinancialYear();
        
        /// <summary>
        /// Returns a bool rather than a clsZipFile. A false result is an ordinary reply, while a
        /// string fault arrives as FaultException&lt;string&gt;; callers that want to separate
        /// these outcomes must handle both. The three string arguments go in the order vUserName,
        /// vPassword, vServiceName.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetTestConnection", ReplyAction="urn:SystemSupportService/GetTestConnectionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetTestConnectionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        bool GetTestConnection(string vUserName, string vPassword, string vServiceName);
        
        /// <summary>
        /// Takes a list whose element type, modCreateNewFinancialYear, lives in the nested
        /// Model.SystemSupport namespace rather than directly in Model. Its data contract name and
        /// namespace decide how each element is written on the wire.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SetNewFinancialYear", ReplyAction="urn:SystemSupportService/SetNewFinancialYearResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SetNewFinancialYearStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SetNewFinancialYear(System.Collections.Generic.List<Model.SystemSupport.modCreateNewFinancialYear> vFile);
        
        /// <summary>
        /// Sends one modSystemConfigure object, also from Model.SystemSupport, and returns a
        /// string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SetSystemConfiguration", ReplyAction="urn:SystemSupportService/SetSystemConfigurationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SetSystemConfigurationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SetSystemConfiguration(Model.SystemSupport.modSystemConfigure vSystemConfigure);
        
        /// <summary>
        /// Takes 22 inputs. Two are dates: tdTransactiondate in third place and tdPreviousdate in
        /// seventeenth. Exchange code, book type code and settlement recur as string, string, int
        /// triples for the plain, Sec, Buy and SecBuy variants. Because neighbouring triples share
        /// types, shifting one argument by a position still compiles and sends values under the
        /// wrong element names. The T1 and T1Sq pairs close the list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getSebiMTFDetails", ReplyAction="urn:SystemSupportService/getSebiMTFDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getSebiMTFDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSebiMTFDetails(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSecExchangecode, string tcSecBooktypecode, int tnSecSettlement, string tcBuyExchangecode, string tcBuyBooktypecode, int tnBuySettlement, string tcSecBuyExchangecode, string tcSecBuyBooktypecode, int tnSecBuySettlement, int tnIgnorePrevioustrades, System.DateTime tdPreviousdate, int tnPartialsquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1SqBooktypecode, int tnT1SqSettlement);
        
        /// <summary>
        /// Has 32 parameters, 31 of them inputs. loGrid, the eighteenth, is an out clsZipFile, so
        /// the reply carries two clsZipFile values: the return value first, then loGrid. The
        /// request keeps the other parameters in declaration order with loGrid skipped.
        /// tnTotalfundsrequired, the sixth parameter, is the only double and is serialized as an
        /// xs:double. The four dates tdTransactiondate, tdMarketdate, tdFinancedate and
        /// tdFinanceplusdate are always sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ExportSebiMTFDetails", ReplyAction="urn:SystemSupportService/ExportSebiMTFDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ExportSebiMTFDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportSebiMTFDetails(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, string tcOperation, string tcXmlFilename, double tnTotalfundsrequired, string tcBuyExchangecode, string tcBuyBooktypecode, int tnBuySettlement, string tcSecOperation, string tcBuySecExchangecode, string tcBuySecBooktypecode, int tnBuySecSettlement, System.DateTime tdMarketdate, int tnApplyelmrate, int tnNewformat, System.DateTime tdFinancedate, out Model.clsZipFile loGrid, System.DateTime tdFinanceplusdate, int tnIncluderepledgestocks, int tnActualLedgermethod, string tcSqExchangecode, string tcSqBooktypecode, int tnSqSettlement, int tnIgnorePrevioustrades, System.DateTime tdPreviousdate, int tnPartialsquareoff, int tnUseAgreementnumber, string tcT1Booktypecode, int tnT1Settlement, string tcT1SqBooktypecode, int tnT1SqSettlement);
        
        /// <summary>
        /// Parameterless; returns one clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getProductMaster", ReplyAction="urn:SystemSupportService/getProductMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getProductMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProductMaster();
        
        /// <summary>
        /// Sends Coperator and OptionType as strings and returns a clsZipFile. The OptionType
        /// element name is the same here, in getOperatorWiseDetails and in SaveOperatorWiseDetail.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getOperatorWiseSecurity", ReplyAction="urn:SystemSupportService/getOperatorWiseSecurityResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getOperatorWiseSecurityStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getOperatorWiseSecurity(string Coperator, string OptionType);
        
        /// <summary>
        /// One string, OptionType, goes in; a clsZipFile comes back.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getOperatorWiseDetails", ReplyAction="urn:SystemSupportService/getOperatorWiseDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getOperatorWiseDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getOperatorWiseDetails(string OptionType);
        
        /// <summary>
        /// Sends tcFilename and OptionType and returns a string result. The result comes back in
        /// the reply body, not as a fault.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SaveOperatorWiseDetail", ReplyAction="urn:SystemSupportService/SaveOperatorWiseDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SaveOperatorWiseDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveOperatorWiseDetail(string tcFilename, string OptionType);
        
        /// <summary>
        /// Sends a list of modCheckSettingOption followed by seven bool flags, from FtpPath to
        /// PortNo. Each bool is serialized as true or false, and all seven are always present.
        /// Their order is positional, so passing, for example, WCFService's value in the
        /// WCFDuplexService slot compiles without complaint.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getCheckSettingOptions", ReplyAction="urn:SystemSupportService/getCheckSettingOptionsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getCheckSettingOptionsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCheckSettingOptions(System.Collections.Generic.List<Model.modCheckSettingOption> settingoptions, bool FtpPath, bool Email, bool SeverMapPath, bool WCFDuplexService, bool WCFService, bool AppDependencies, bool PortNo);
        
        /// <summary>
        /// The transaction date comes before the list here. ImportBenTransction uses the same
        /// order, while Importspanexchangemargin and ImportExposureMargin put the list before the
        /// date, so argument order cannot be copied between these calls.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ImportPoolTransction", ReplyAction="urn:SystemSupportService/ImportPoolTransctionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ImportPoolTransctionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ImportPoolTransction(System.DateTime tdTransDate, System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch);
        
        /// <summary>
        /// Sends three strings, tcExchange, tcfilename and tcOperation, and returns a clsZipFile.
        /// The lowercase f in tcfilename is kept in the element name.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetSebiMtfdata", ReplyAction="urn:SystemSupportService/GetSebiMtfdataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetSebiMtfdataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetSebiMtfdata(string tcExchange, string tcfilename, string tcOperation);
        
        /// <summary>
        /// Has 34 inputs and no out values. Most are string filters, codes and int flags, with six
        /// dates: tdLedgerupto, tdTransactiondate, tdTransactionplus2date, tdBuyindate,
        /// tdHoldingupto and tdPledgedate. DeleteDP89, the twenty-fifth, is the only bool and the
        /// only name without a type prefix; its name is written to the wire exactly as spelled. The
        /// whole parameter set goes in a single request.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Payoutupload", ReplyAction="urn:SystemSupportService/PayoutuploadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/PayoutuploadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Payoutupload(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcPayinpayoutsettlementfilter, string tcExCashsettlementfilter, string tcSource, string tcDematdetails, string tcFilename, string tcFileDirectory, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdLedgerupto, System.DateTime tdTransactiondate, System.DateTime tdTransactionplus2date, System.DateTime tdBuyindate, string tcPayoutallocation, string tcNodeliverysettlementfilter, int tnNextsalesdeliveryfirst, int tnTilldateholding, System.DateTime tdHoldingupto, int tnGrossPayin, bool DeleteDP89, int tnSettlementtype, string tcIgnorePayinpayoutsettlementfilter, int tnDp57enabled, int tnMultidp, string tcOddlotBooktypecode, int tnOddlotSettlement, int tnAdjustPledgeqty, System.DateTime tdPledgedate, string tcMainFilename);
        
        /// <summary>
        /// Returns a Model.ModDematDetails object directly instead of a clsZipFile. Callers
        /// therefore get a typed object back from this operation.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getClientmasterdetails", ReplyAction="urn:SystemSupportService/getClientmasterdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getClientmasterdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.ModDematDetails getClientmasterdetails(string tcExchangecode, string tcClientcode, int tnProductcode, string tcDepository, System.DateTime tdLedgerupto);
        
        /// <summary>
        /// One string, tcMainfilter, in; a clsZipFile out.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getClientlisttable", ReplyAction="urn:SystemSupportService/getClientlisttableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getClientlisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientlisttable(string tcMainfilter);
        
        /// <summary>
        /// Has 13 inputs, including three dates: tdTransactiondate sixth, tdPayoutdate ninth and
        /// tdDeliveryoutdate eleventh. tlDirectupload is a bool, while the other flags
        /// tnHoldalwaysclear and tnBlockrecord are ints. It returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SavePayoutupload", ReplyAction="urn:SystemSupportService/SavePayoutuploadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SavePayoutuploadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SavePayoutupload(string tcSource, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdTransactiondate, string tcPayoutxmlfile, int tnHoldalwaysclear, System.DateTime tdPayoutdate, string tcDematdetails, System.DateTime tdDeliveryoutdate, bool tlDirectupload, int tnBlockrecord);
        
        /// <summary>
        /// Has 20 inputs, many with the same names as in Payoutupload but at different positions.
        /// For example, tdTransactiondate is last here, twentieth, but sixteenth in Payoutupload,
        /// and tcSource does not appear at all. Argument lists therefore cannot be reused between
        /// the two by position.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/DirectPayoutupload", ReplyAction="urn:SystemSupportService/DirectPayoutuploadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/DirectPayoutuploadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DirectPayoutupload(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcPayinpayoutsettlementfilter, string tcExCashsettlementfilter, string tcDematdetails, string tcFilename, string tcFileDirectory, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdLedgerupto, string tcNodeliverysettlementfilter, string tcExchangeOperation, System.DateTime tdNextSettleDate, int tnSettlementtype, string tcMainFilename, System.DateTime tdTransactiondate);
        
        /// <summary>
        /// A Dictionary&lt;string, byte[]&gt; is serialized as a collection of key and value pairs,
        /// with each byte array base64-encoded. Dictionary keys cannot be null or duplicated, so
        /// each key appears once in the message. Large arrays count against the binding's reader
        /// quotas for array length and message size.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateTilesThm", ReplyAction="urn:SystemSupportService/UpdateTilesThmResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateTilesThmStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateTilesThm(System.Collections.Generic.Dictionary<string, byte[]> _Param);
        
        /// <summary>
        /// Takes no inputs and has four out parameters: two strings and two byte arrays. The reply
        /// therefore carries five values, the string return first and then mBackground,
        /// mForeground, vWallpaper and MyLogo in declaration order. The byte arrays travel
        /// base64-encoded.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getBackImgColr", ReplyAction="urn:SystemSupportService/getBackImgColrResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getBackImgColrStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getBackImgColr(out string mBackground, out string mForeground, out byte[] vWallpaper, out byte[] MyLogo);
        
        /// <summary>
        /// Sends tdIlliquiddate followed by two strings and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/FrrNowVarmargin", ReplyAction="urn:SystemSupportService/FrrNowVarmarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/FrrNowVarmarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FrrNowVarmargin(System.DateTime tdIlliquiddate, string tcScripmasterfile, string tcBsebhavcopycsvfile);
        
        /// <summary>
        /// Sends tdTransct and tcSaveFile and returns a string. The date goes first, as it does in
        /// FrrNowVarmargin.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SaveFrrNowVarmargin", ReplyAction="urn:SystemSupportService/SaveFrrNowVarmarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SaveFrrNowVarmarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveFrrNowVarmargin(System.DateTime tdTransct, string tcSaveFile);
        
        /// <summary>
        /// Sends a single bool, tilemasterForm, which is always serialized as true or false. It
        /// returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getMenuDetaila", ReplyAction="urn:SystemSupportService/getMenuDetailaResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getMenuDetailaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMenuDetaila(bool tilemasterForm);
        
        /// <summary>
        /// Sends tcXmlfile and returns a string. The same parameter name, tcXmlfile, appears in
        /// GetBenupload and Execubentoclient.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateMenusTiles", ReplyAction="urn:SystemSupportService/UpdateMenusTilesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateMenusTilesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateMenusTiles(string tcXmlfile);
        
        /// <summary>
        /// Takes no input and returns a plain string, not a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetStronPass", ReplyAction="urn:SystemSupportService/GetStronPassResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetStronPassStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetStronPass();
        
        /// <summary>
        /// GetDetail, with no s, is a separate operation from getDetails, which has a different
        /// spelling, capitalisation and an out list. XML and Action matching are case-sensitive, so
        /// these two never collide.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetDetail", ReplyAction="urn:SystemSupportService/GetDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDetail();
        
        /// <summary>
        /// Sends tcOperator and returns a string. The operation name starts with a lowercase s, and
        /// that spelling is part of both the Action URI and the wrapper element.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/saveResetSession", ReplyAction="urn:SystemSupportService/saveResetSessionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/saveResetSessionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string saveResetSession(string tcOperator);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getFirmLvlSecDetails", ReplyAction="urn:SystemSupportService/getFirmLvlSecDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getFirmLvlSecDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFirmLvlSecDetails();
        
        /// <summary>
        /// Sends an int, tnAngleselection, then two strings, tcOperator and tcCalledFor, and
        /// returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getFirmrights", ReplyAction="urn:SystemSupportService/getFirmrightsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getFirmrightsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFirmrights(int tnAngleselection, string tcOperator, string tcCalledFor);
        
        /// <summary>
        /// Sends a list of getFirmSecuritySC followed by lcOperator and returns a string. The whole
        /// list travels in one request.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/FirmLvlSecuritySave", ReplyAction="urn:SystemSupportService/FirmLvlSecuritySaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/FirmLvlSecuritySaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string FirmLvlSecuritySave(System.Collections.Generic.List<Model.getFirmSecuritySC> listSave, string lcOperator);
        
        /// <summary>
        /// Returns a clsZipFile even though its name starts with Update. It takes six strings and a
        /// date, with dTransactionDate last. cOldClientCode and cNewClientCode are adjacent
        /// strings, so reversing them still compiles.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateClientNameWithNetRate", ReplyAction="urn:SystemSupportService/UpdateClientNameWithNetRateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateClientNameWithNetRateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UpdateClientNameWithNetRate(string cFileName, string cOldClientCode, string cNewClientCode, string cExchCode, string cExchangeOperation, string cBooktypeCode, System.DateTime dTransactionDate);
        
        /// <summary>
        /// One string, tcCalledFor, in; a clsZipFile out.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetDBAUsers", ReplyAction="urn:SystemSupportService/GetDBAUsersResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetDBAUsersStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDBAUsers(string tcCalledFor);
        
        /// <summary>
        /// Sends tcfirmnumber and tcOperator, in that order, and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetDBAUserDetails", ReplyAction="urn:SystemSupportService/GetDBAUserDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetDBAUserDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDBAUserDetails(string tcfirmnumber, string tcOperator);
        
        /// <summary>
        /// Sends only lcOperator. GetIeBrok, GetBrokMast and GetMachconfigureDetails have the
        /// identical signature, so the Action and wrapper name are the only things that separate
        /// these four requests.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetIeuser", ReplyAction="urn:SystemSupportService/GetIeuserResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetIeuserStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetIeuser(string lcOperator);
        
        /// <summary>
        /// Identical signature to GetIeuser: one lcOperator string in, one clsZipFile out.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetIeBrok", ReplyAction="urn:SystemSupportService/GetIeBrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetIeBrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetIeBrok(string lcOperator);
        
        /// <summary>
        /// Another single lcOperator operation that returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetBrokMast", ReplyAction="urn:SystemSupportService/GetBrokMastResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetBrokMastStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBrokMast(string lcOperator);
        
        /// <summary>
        /// Single lcOperator input, clsZipFile output. The last of the four operations with this
        /// same shape.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetMachconfigureDetails", ReplyAction="urn:SystemSupportService/GetMachconfigureDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetMachconfigureDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMachconfigureDetails(string lcOperator);
        
        /// <summary>
        /// Has 45 inputs: mostly strings and ints, plus one date, tdBiosdate, in twenty-third
        /// place. tnVpnLogin and tcVpnLogin are adjacent, an int and then a string, and both are
        /// always sent as separate elements. With this many same-typed neighbours, values must be
        /// supplied strictly in declaration order. It returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateUserBranchMaster", ReplyAction="urn:SystemSupportService/UpdateUserBranchMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateUserBranchMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateUserBranchMaster(string tcOperator, string tcAccountcodeprefix, int tnAllowldlogin, string tcBiosvendor, string tcBiosversion, int tnEntirebranch, string tcBranchcode, string tcComputername, string tcDnsserveripaddress, string tcFileextension, string tcFloppydriveno, string tcIpaddress, int tnIpfilter, string tcLogincreatedby, string tcMacaddress, string tcMainboardname, string tcMainboardserialno, string tcMainboardversion, string tcMotherboardmanufacturer, string tcNetworkcarddescription, int tnVpnLogin, string tcVpnLogin, System.DateTime tdBiosdate, int tnCdrompresent, int tnDealer, int tnDrivecapacity, int tnFamily, int tnIntroducer, int tnLargediskspace, int tnLddiet, int tnLogicaldrivecapacity, int tnMemorysize, int tnOsbuild, int tnOstype, int tnOsversion, int tnProcessorspeed, int tnRelationshipcode, int tnSubfamily, int tnSubho, int tnTeamleader, int tnStandardversion, string tcSoftwareType, string tcString, string tcFirmFilter, string tcBrokString);
        
        /// <summary>
        /// Sends a Model.Machconfigure object, whose element name on the wire is o, and then
        /// lcOperator. It returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateIeuserMaster", ReplyAction="urn:SystemSupportService/UpdateIeuserMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateIeuserMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateIeuserMaster(Model.Machconfigure o, string lcOperator);
        
        /// <summary>
        /// Sends three strings. lcAllowldlogin is a string here, whereas UpdateUserBranchMaster
        /// takes the similarly named tnAllowldlogin as an int, so values are not interchangeable in
        /// type.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateIeSubBranchMaster", ReplyAction="urn:SystemSupportService/UpdateIeSubBranchMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateIeSubBranchMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateIeSubBranchMaster(string lcOperator, string lcBranchcode, string lcAllowldlogin);
        
        /// <summary>
        /// Sends tcSoftwareType and tcOperator and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetMasterDetails", ReplyAction="urn:SystemSupportService/GetMasterDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetMasterDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMasterDetails(string tcSoftwareType, string tcOperator);
        
        /// <summary>
        /// One string, lcOperator, in; a clsZipFile out.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetSubCodesDetails", ReplyAction="urn:SystemSupportService/GetSubCodesDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetSubCodesDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetSubCodesDetails(string lcOperator);
        
        /// <summary>
        /// Sends tcCountryName and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getBankrecoimportDetail", ReplyAction="urn:SystemSupportService/getBankrecoimportDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getBankrecoimportDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBankrecoimportDetail(string tcCountryName);
        
        /// <summary>
        /// Sends a list of BankRecoImportSC named LoListBankImport and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Bankstmtimpo", ReplyAction="urn:SystemSupportService/BankstmtimpoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/BankstmtimpoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Bankstmtimpo(System.Collections.Generic.List<Model.BankRecoImportSC> LoListBankImport);
        
        /// <summary>
        /// loSampleFile is an out list, so it comes back in the reply after the clsZipFile and is
        /// not sent in the request. The only request part is OptionCalled.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getExchDetails", ReplyAction="urn:SystemSupportService/getExchDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getExchDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchDetails(string OptionCalled, out System.Collections.Generic.List<Model.SampleFiles> loSampleFile);
        
        /// <summary>
        /// Sends FileName and lcCalledState and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetClMktRateImport", ReplyAction="urn:SystemSupportService/GetClMktRateImportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetClMktRateImportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClMktRateImport(string FileName, string lcCalledState);
        
        /// <summary>
        /// Six inputs, then an out list of SampleFiles called loSampleFile, the same name
        /// getExchDetails uses. The reply carries the clsZipFile and then that list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getSettlementmaster_RBIRef", ReplyAction="urn:SystemSupportService/getSettlementmaster_RBIRefResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getSettlementmaster_RBIRefStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettlementmaster_RBIRef(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTranDate, string OptionCalled, out System.Collections.Generic.List<Model.SampleFiles> loSampleFile);
        
        /// <summary>
        /// Three out parameters come first: a ModSettleExchMast list, a bool SaveButton and a
        /// SampleFiles list named loSampleFiles, with a plural s unlike the loSampleFile of
        /// getExchDetails. They are followed by seven inputs. The request contains only the seven
        /// inputs, and the reply carries four values.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getSettlementmaster", ReplyAction="urn:SystemSupportService/getSettlementmasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getSettlementmasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettlementmaster(out System.Collections.Generic.List<Model.ModSettleExchMast> _clientList, out bool SaveButton, out System.Collections.Generic.List<Model.SampleFiles> loSampleFiles, int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string strRoleName);
        
        /// <summary>
        /// Has 13 inputs and returns a string, not a number. Four inputs are doubles:
        /// inproductcode, inmarketrate, instrikeprice and inquantity. They are written as
        /// xs:double, so they keep binary floating-point values rather than exact decimals.
        /// idtransactiondate is the eighth argument.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/fn_getclientnetrate", ReplyAction="urn:SystemSupportService/fn_getclientnetrateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/fn_getclientnetrateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string fn_getclientnetrate(string icexchcode, string icexchangeoperation, string icbooktypecode, double inproductcode, string icclientcode, string icinternalclientcode, string icscripcode, System.DateTime idtransactiondate, string icbuyselltype, double inmarketrate, double instrikeprice, string icinstrumenttype, double inquantity);
        
        /// <summary>
        /// Both parameters are strings, including TrnDate, so the date travels as text in whatever
        /// format the caller builds. The contract checks no date format.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetClAuotTrdUpload", ReplyAction="urn:SystemSupportService/GetClAuotTrdUploadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetClAuotTrdUploadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClAuotTrdUpload(string FileName, string TrnDate);
        
        /// <summary>
        /// Returns a bool. Its nine inputs include tnVallan as an int and tlClienttoclient as a
        /// bool in last place. A false result is a normal reply and is separate from a string
        /// fault.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Tradeupload", ReplyAction="urn:SystemSupportService/TradeuploadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/TradeuploadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        bool Tradeupload(string tcExchangecode, string tcBooktypecode, int tnVallan, string tcTradesxmlfile, string tcOperation, System.DateTime tdTransactiondate, string tcBooktype, string tcMembercode, bool tlClienttoclient);
        
        /// <summary>
        /// Sends tcScripcode and returns a string directly.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getScripName", ReplyAction="urn:SystemSupportService/getScripNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getScripNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getScripName(string tcScripcode);
        
        /// <summary>
        /// Has five out parameters ahead of a single ModSydaliaWmsReport input. The reply therefore
        /// carries the clsZipFile return, the SaveFile clsZipFile and four strings, in declaration
        /// order. The request carries only the report object.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ExportWMSReport", ReplyAction="urn:SystemSupportService/ExportWMSReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ExportWMSReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportWMSReport(out Model.clsZipFile SaveFile, out string lcJavellinSuccessFileName, out string lcJavellingErrorFileName, out string lcJavellingLedgerFileName, out string FileStatus, Model.ModSydaliaWmsReport ModWMCReport);
        
        /// <summary>
        /// Sends one date, tdTrandate, and returns a clsZipFile. The method name is spelled
        /// Intialized, and that spelling is part of the Action URI.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ExchangeListIntialized", ReplyAction="urn:SystemSupportService/ExchangeListIntializedResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ExchangeListIntializedStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExchangeListIntialized(System.DateTime tdTrandate);
        
        /// <summary>
        /// CsvFileName is an out string that comes back with the reply. tnAngleSelection is a
        /// short, the only short in this contract, so an int value needs an explicit cast before
        /// the call. tnApplyreversemargin stays an int.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getGridData", ReplyAction="urn:SystemSupportService/getGridDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getGridDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGridData(out string CsvFileName, string Exchange, string Operator, System.DateTime tdTransactiondate, short tnAngleSelection, int tnApplyreversemargin);
        
        /// <summary>
        /// Returns a bool and fills two out clsZipFile parameters, mcCollatfile and mcSpanlevied.
        /// The request carries the ModImportPcMargin list, tcFileName and tdTrandate. A normal
        /// reply always contains all three returned values.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SavepcMargin", ReplyAction="urn:SystemSupportService/SavepcMarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SavepcMarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        bool SavepcMargin(out Model.clsZipFile mcCollatfile, out Model.clsZipFile mcSpanlevied, System.Collections.Generic.List<Model.ModImportPcMargin> Exchlist, string tcFileName, System.DateTime tdTrandate);
        
        /// <summary>
        /// Sends a getExchangemaster list, a date and four strings: file type, book type code, bank
        /// code and bank file format. It returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getExchangefilename", ReplyAction="urn:SystemSupportService/getExchangefilenameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getExchangefilenameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangefilename(System.Collections.Generic.List<Model.getExchangemaster> lolist, System.DateTime tdTransactiondate, string tcFileType, string tcBooktypecode, string tcBankcode, string tcBankfileformat);
        
        /// <summary>
        /// Sends one ModBreakupParamSC object and returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SaveIntCalc", ReplyAction="urn:SystemSupportService/SaveIntCalcResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SaveIntCalcStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveIntCalc(Model.ModBreakupParamSC _Param);
        
        /// <summary>
        /// Four out strings precede the inputs. tdTransactiondate is a string here, not a DateTime,
        /// so its format is whatever the caller puts in it. The out value tcXmlmarginfile has the
        /// same name as an input of globalmarginsave and globalposmargincalc, but the contract
        /// itself does not pass it between calls.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Margin", ReplyAction="urn:SystemSupportService/MarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/MarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Margin(out string NcdxHeader, out string tcXmlmarginfile, out string Icexheader, out string NmceHeader, string tdTransactiondate, int tnEntireclients, System.Collections.Generic.List<Model.getExchangemaster> loExchGrd);
        
        /// <summary>
        /// Returns a bool. It sends a date and two strings, tcXmlmarginfile and
        /// tcMarginbreakupXmlfile, and string faults are reported separately from a false result.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/globalmarginsave", ReplyAction="urn:SystemSupportService/globalmarginsaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/globalmarginsaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        bool globalmarginsave(System.DateTime tdTransactiondate, string tcXmlmarginfile, string tcMarginbreakupXmlfile);
        
        /// <summary>
        /// Has 7 out parameters and 56 inputs. The reply holds six clsZipFile values, the return
        /// plus mPOAStock, mCollateralII, mBentoClient, mCollateral and mDemat, and two strings,
        /// CsvFileName and vXmlFileName. Among the inputs the three dates are declared as
        /// tdTranminus2date, tdTranminus1date, tdTranminus3date, in that non-numeric order, so
        /// positional callers must follow the declaration. The whole set is one message, and its
        /// size counts against the binding quota.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/globalposmargincalc", ReplyAction="urn:SystemSupportService/globalposmargincalcResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/globalposmargincalcStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile globalposmargincalc(out string CsvFileName, out Model.clsZipFile mPOAStock, out Model.clsZipFile mCollateralII, out Model.clsZipFile mBentoClient, out Model.clsZipFile mCollateral, out Model.clsZipFile mDemat, out string vXmlFileName, System.DateTime tdMarketdate, int tnDatasessionid, string tcNsefocode, string tcMcxcurcode, string tcNsecurcode, string tcBsefocode, System.DateTime tdIllstartdate, System.DateTime tdTransactiondate, System.DateTime tdFinancedate, int tnSettlement, string tcBackend, int tnBenstocks, int tnLasPoastock, System.DateTime tdPoadate, System.DateTime tdBentopooldate, System.DateTime tdBentopoolenddate, string tcXmlmarginfile, int tnEnablerules, string tcFilepath, int tnPoamovement, string tcMcxfocode, int tnEntireclients, string tcBsecurcode, int tnClearbalance, int tnMasterstockposition, int tnBentopoolactualcr, System.DateTime tdMtmfinancedate, string tcMcxcomexchange, string tcNcdexcomexchange, string tcNmceexchange, int tnApplybouncedebit, System.DateTime tdMargincrdate, int tnIgnorespan, int tnFamilymargincredit, int tnPersonalpoastocks, int tnExcludecashmargin, System.DateTime tdMargincr1date, int tnNetMtmcredit, int tnExcludeSebimtf, string tcIcexexchangecode, System.DateTime tdTplus1date, int tnApplyCommoditylogic, string tcBsecomexchange, string tcNsecomexchange, int tnIgnorecusaaccount, string tcBsecashexchange, string tcNsecashexchange, int tnPledgeinvocation, System.DateTime tdMtmplus2financedate, int tnIncludet1credit, System.DateTime tdTranminus2date, System.DateTime tdTranminus1date, System.DateTime tdTranminus3date, int tnFullEarlypayincredit, int tnExcludefomargin, int tnIgnoremarginbenefit);
        
        /// <summary>
        /// Has 48 inputs and no out values: 43 strings, the tdTransactiondate date and four ints.
        /// NcdxHeader, Icexheader and NmceHeader have the same names as out values of Margin, but
        /// nothing in this contract links them. With so many adjacent strings, argument order is
        /// the only thing keeping each value under its element name.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/marginexport", ReplyAction="urn:SystemSupportService/marginexportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/marginexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile marginexport(string tcMtmrepxmlfile, string tcNsefoxmlfile, string tcNsecurxmlfile, string tcMcxcurxmlfile, string tcBsefxmlfile, string tcMcxfoxmlfile, string tcNsemarginfile, string tcNsecurmarginfile, string tcMcxcurmarginfile, string tcBsefmarginfile, string tcNseexchange, string tcNsecurexchange, string tcMcxcurexchange, string tcBsefexchange, System.DateTime tdTransactiondate, string tcMcxcapexchange, string tcMcxcapmarginfile, int tnDatasessionid, string tcFilepath, string tcBackend, string tcBsecurxmlfile, string tcBsecurcode, string tcBsecurmarginfile, string tcMcxcomexchange, string tcMcxcommarginfile, string tcMcxcomxmlfile, string tcNcdexexchange, string tcNcdexmarginfile, string tcNcdexxmlfile, string tcNmceexchange, string tcNmceexchangefile, string tcNmcexmlfile, string NcdxHeader, string tcIcexexchange, string tcIcexexchangefile, string Icexheader, string NmceHeader, int tnEntireclients, int tnSettlement, int tnIncludecollformtm, string tcNsecomexchange, string tcNsecomexchangefile, string tcBsecomexchange, string tcBsecomexchangefile, string tcNsecashexchange, string tcNsecashexchangefile, string tcBsecashexchange, string tcBsecashexchangefile);
        
        /// <summary>
        /// Sends ldTranDate and OptionName and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetExchangeDetails", ReplyAction="urn:SystemSupportService/GetExchangeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetExchangeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExchangeDetails(System.DateTime ldTranDate, string OptionName);
        
        /// <summary>
        /// Sends tcXmlfile and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetBenupload", ReplyAction="urn:SystemSupportService/GetBenuploadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetBenuploadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBenupload(string tcXmlfile);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetBenDPlist", ReplyAction="urn:SystemSupportService/GetBenDPlistResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetBenDPlistStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBenDPlist();
        
        /// <summary>
        /// Sends tcXmlfile and a list of BenExchlist named _listExch, with its leading underscore
        /// kept on the wire. It returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Execubentoclient", ReplyAction="urn:SystemSupportService/ExecubentoclientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ExecubentoclientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string Execubentoclient(string tcXmlfile, System.Collections.Generic.List<Model.BenExchlist> _listExch);
        
        /// <summary>
        /// Sends a Beneficiaryupload list followed by lcOption and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SaveInvalidBenfecRec", ReplyAction="urn:SystemSupportService/SaveInvalidBenfecRecResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SaveInvalidBenfecRecStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SaveInvalidBenfecRec(System.Collections.Generic.List<Model.Beneficiaryupload> objlstbenup, string lcOption);
        
        /// <summary>
        /// Returns a clsZipFile rather than a bool, so any result about tcClientcode comes back
        /// inside that object. A string fault arrives as an exception.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/CheckClientCode", ReplyAction="urn:SystemSupportService/CheckClientCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/CheckClientCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CheckClientCode(string tcClientcode);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetCompDetails", ReplyAction="urn:SystemSupportService/GetCompDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetCompDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCompDetails();
        
        /// <summary>
        /// Sends lcRole and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getUserDetails", ReplyAction="urn:SystemSupportService/getUserDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getUserDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getUserDetails(string lcRole);
        
        /// <summary>
        /// Sends lcRole and OpType and returns a clsZipFile. lcRole is the same element name that
        /// getUserDetails uses.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getRoleGridDetails", ReplyAction="urn:SystemSupportService/getRoleGridDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getRoleGridDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getRoleGridDetails(string lcRole, string OpType);
        
        /// <summary>
        /// The first argument, RoleList, is a byte array sent base64-encoded, so its length counts
        /// against the binding's maximum array length quota. The eleven strings that follow, from
        /// UserAction to lcEmailId, include icpasswordexpire, iclocked and icadmin, which are
        /// strings and not bools. The result is a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ExProcMenuLvlSec", ReplyAction="urn:SystemSupportService/ExProcMenuLvlSecResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ExProcMenuLvlSecStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExProcMenuLvlSec(byte[] RoleList, string UserAction, string lcUsername, string lcPassword, string lcConfPassword, string lcProfile, string icpasswordexpire, string iclocked, string icadmin, string lcResetPass, string lcMobile, string lcEmailId);
        
        /// <summary>
        /// Sends seven strings and three ints in declaration order: allowclient, allowusr2save and
        /// regloginno are the ints, in sixth to eighth place. It returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateInsertMenus", ReplyAction="urn:SystemSupportService/UpdateInsertMenusResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateInsertMenusStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateInsertMenus(string UserMenu, string lcoperatorName, string lcFirm, string OptionType, string tcoptionname, int allowclient, int allowusr2save, int regloginno, string regedno, string deviceinfo);
        
        /// <summary>
        /// Two out strings, FilePath and FilePathMargPledge, come back in the reply after the
        /// clsZipFile. The only request input is lcOptionName.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getDPIDdetails", ReplyAction="urn:SystemSupportService/getDPIDdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getDPIDdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDPIDdetails(out string FilePath, out string FilePathMargPledge, string lcOptionName);
        
        /// <summary>
        /// Has 18 inputs: one date first, then eight strings and nine ints mixed together. For
        /// example, lnPersonalFee is tenth and is followed by the two strings cMarginFileName and
        /// tcMailMarginFileName. The last input, SHCILNSDLPledge, is an int, and every int is
        /// always sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/PoaBenimpo", ReplyAction="urn:SystemSupportService/PoaBenimpoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/PoaBenimpoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile PoaBenimpo(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SHCILNSDLPledge);
        
        /// <summary>
        /// Takes only an out List&lt;string&gt; named RoleButton, so the request body is empty. The
        /// reply carries the clsZipFile and then the string list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getGroupDetails", ReplyAction="urn:SystemSupportService/getGroupDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getGroupDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGroupDetails(out System.Collections.Generic.List<string> RoleButton);
        
        /// <summary>
        /// Sends tcGroupID and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getMenuRoleDetails", ReplyAction="urn:SystemSupportService/getMenuRoleDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getMenuRoleDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMenuRoleDetails(string tcGroupID);
        
        /// <summary>
        /// Sends six strings, ending with UserAction, and returns a string. Because all six are
        /// strings, positional swaps compile silently.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateInsertGroup", ReplyAction="urn:SystemSupportService/UpdateInsertGroupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateInsertGroupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateInsertGroup(string GroupMenuRole, string lcGroupID, string lcGroupName, string lcProfile, string lcSoftwareType, string UserAction);
        
        /// <summary>
        /// Same shape as getGroupDetails: no inputs, one out RoleButton list, and a clsZipFile
        /// return.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getUserGroupRoleDetails", ReplyAction="urn:SystemSupportService/getUserGroupRoleDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getUserGroupRoleDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getUserGroupRoleDetails(out System.Collections.Generic.List<string> RoleButton);
        
        /// <summary>
        /// Has 20 inputs, all strings except lnMobile, which is a double. The three dates
        /// ldFromDate, ldToDate and ldDormantdate travel as strings, so their format is up to the
        /// caller. A double holds integers exactly only up to 2^53, 9,007,199,254,740,992; lnMobile
        /// keeps its exact digits only while it stays within that range.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UserDetailsUpdate", ReplyAction="urn:SystemSupportService/UserDetailsUpdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UserDetailsUpdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UserDetailsUpdate(string lcUserID, string lcUserName, string lcDepartment, string lcPassExpired, string lcPassword, string lcGroupID, string lcLock, string lcBranch, string lcPSID, string lcEmailID, string lcLoginStatus, string lcUserIDStatus, string ldFromDate, string ldToDate, string lcProfileName, string UserAction, string lcFirm, double lnMobile, string lcDormant, string ldDormantdate);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile. The name's spelling, Aprrov, is part of the Action
        /// URI.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getUserAprrovDetails", ReplyAction="urn:SystemSupportService/getUserAprrovDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getUserAprrovDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getUserAprrovDetails();
        
        /// <summary>
        /// Sends UserlvlAppro and tcOptionName and returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateUserApproval", ReplyAction="urn:SystemSupportService/UpdateUserApprovalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateUserApprovalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateUserApproval(string UserlvlAppro, string tcOptionName);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getGroupApprovDetails", ReplyAction="urn:SystemSupportService/getGroupApprovDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getGroupApprovDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGroupApprovDetails();
        
        /// <summary>
        /// Sends four strings, tcfirmfilter, tcFiletrcond, tcBranchFilter and tcSubmainstring, and
        /// returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetSearchClientforUcc", ReplyAction="urn:SystemSupportService/GetSearchClientforUccResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetSearchClientforUccStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetSearchClientforUcc(string tcfirmfilter, string tcFiletrcond, string tcBranchFilter, string tcSubmainstring);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetfirmDet", ReplyAction="urn:SystemSupportService/GetfirmDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetfirmDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetfirmDet();
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetBranch", ReplyAction="urn:SystemSupportService/GetBranchResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetBranchStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBranch();
        
        /// <summary>
        /// No inputs and an out RoleButton list, the same shape as getGroupDetails and getDetails.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetExchforUCC", ReplyAction="urn:SystemSupportService/GetExchforUCCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetExchforUCCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExchforUCC(out System.Collections.Generic.List<string> RoleButton);
        
        /// <summary>
        /// Sends three strings and the bool tlKraucc and returns a string. The name is spelled
        /// responce in both the method and the Action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdateUccresponce", ReplyAction="urn:SystemSupportService/UpdateUccresponceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdateUccresponceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateUccresponce(string tcFirmnumber, string tcExchOperation, string tcResponcefile, bool tlKraucc);
        
        /// <summary>
        /// Has 23 inputs that mix int flags and bool flags. tlEntiredate, tlModifiedDate,
        /// tlCashsegment and tlKraucc are bools, while the tn parameters are ints. Both dates,
        /// tdStartdate and tdEnddate, are always sent even when tlEntiredate is true.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getUccClient", ReplyAction="urn:SystemSupportService/getUccClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getUccClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getUccClient(string tcExchcode, int tnCompulsoryBank, int tnOnlyUnexportedClients, int tnIgnoreInActiveclient, int tnExportOnlyPan, int tnEntireclient, string tcStartClient, string tcEndclient, int tnentirebranch, string tcStartBranch, string tcOpeningDatecriteria, bool tlEntiredate, bool tlModifiedDate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcfirmnumber, string tcExchOperation, bool tlCashsegment, bool tlKraucc, int tnBulkemailmobile, int tnCommodityItemsTradingstatus, int tnBulkIncome, int tnAccountclosure);
        
        /// <summary>
        /// Returns a List&lt;clsZipFile&gt;, which goes on the wire as a sequence and may be empty.
        /// Its 26 inputs include the bool tbAPIlink, twenty-second, and a Model.tblld list named
        /// _mlist, twenty-third. tnBulkIncome, tnAccountclosure and tnBseCustodian come after the
        /// list.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Excecuteproc", ReplyAction="urn:SystemSupportService/ExcecuteprocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ExcecuteprocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> Excecuteproc(string tcXmlfile, int tnSelectiveclient, int tnOnlyUnexported, int tnOnlyPAN, int tnEntireBranch, string tcBranchcode, string tcStartClient, string tcEndClient, int tnBatchnumber, int tnIgnoreInactivecl, int tnCompulsorybank, int tnBulkModification, int tnClearExportedcl, int tncashorderivative, int tnonlyModified, int tnBankBranch, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnBulkEmailmobilemodification, int tnUIDUpdation, int tnCommodityItemsTradingstatus, bool tbAPIlink, System.Collections.Generic.List<Model.tblld> _mlist, int tnBulkIncome, int tnAccountclosure, int tnBseCustodian);
        
        /// <summary>
        /// RoleButton is an out list, declared before the input Appru. It is still excluded from
        /// the request and returned after the clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getProfileDetails", ReplyAction="urn:SystemSupportService/getProfileDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getProfileDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProfileDetails(out System.Collections.Generic.List<string> RoleButton, string Appru);
        
        /// <summary>
        /// Sends eleven parameters: all strings except lnminpswlength, an int in ninth place.
        /// UserAction comes last. It returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ProfileDetailsUpdate", ReplyAction="urn:SystemSupportService/ProfileDetailsUpdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ProfileDetailsUpdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ProfileDetailsUpdate(string lcprofileid, string lcfaillogattempt, string lcpwdlifetime, string lcpwdreusetime, string lcpwdreusemax, string lcpwdlocktime, string lcpwdgracetime, string lcapproved, int lnminpswlength, string lcconcurrentsession, string UserAction);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getExchangeSecurityCode", ReplyAction="urn:SystemSupportService/getExchangeSecurityCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getExchangeSecurityCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangeSecurityCode();
        
        /// <summary>
        /// Sends seven parameters, ending with the bool tlOnlyFile. tnInternalcodecompare, just
        /// before it, is an int.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Myportfoliotransfer", ReplyAction="urn:SystemSupportService/MyportfoliotransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/MyportfoliotransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Myportfoliotransfer(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile);
        
        /// <summary>
        /// Sends ChkDate as a string and then two DateTime values, DtFrom and DtTo.
        /// AuditProfileDetails, UserAuditRepDeatails, GroupAuditRepDetails and UserLoginRepDetails
        /// share this exact signature. The method name is spelled Deatails.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UserReportDeatails", ReplyAction="urn:SystemSupportService/UserReportDeatailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UserReportDeatailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UserReportDeatails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GroupProfileReportDetails", ReplyAction="urn:SystemSupportService/GroupProfileReportDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GroupProfileReportDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GroupProfileReportDetails();
        
        /// <summary>
        /// Same (string, DateTime, DateTime) input shape as UserReportDeatails, with a separate
        /// Action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/AuditProfileDetails", ReplyAction="urn:SystemSupportService/AuditProfileDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/AuditProfileDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile AuditProfileDetails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo);
        
        /// <summary>
        /// Same three inputs again. The method name is spelled Deatails, and that spelling is part
        /// of its Action and wrapper element.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UserAuditRepDeatails", ReplyAction="urn:SystemSupportService/UserAuditRepDeatailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UserAuditRepDeatailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UserAuditRepDeatails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo);
        
        /// <summary>
        /// Same input shape, separate Action and wrapper.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GroupAuditRepDetails", ReplyAction="urn:SystemSupportService/GroupAuditRepDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GroupAuditRepDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GroupAuditRepDetails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo);
        
        /// <summary>
        /// The last of the five operations that share the ChkDate, DtFrom, DtTo signature.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UserLoginRepDetails", ReplyAction="urn:SystemSupportService/UserLoginRepDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UserLoginRepDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UserLoginRepDetails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo);
        
        /// <summary>
        /// Has 12 inputs. tcOddlotbooktypecode and tcOddlotBooktype are adjacent strings whose
        /// names differ by the code suffix and letter case, and both are always sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Clientcodechange", ReplyAction="urn:SystemSupportService/ClientcodechangeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ClientcodechangeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Clientcodechange(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, int tnIgnoreInstitution, int tnFamilyinstmovement);
        
        /// <summary>
        /// tcClientcodeFiletoimport is an out string returned after the clsZipFile. The first five
        /// of the 21 inputs match Clientcodechange, but tcFilepath is then inserted in sixth place,
        /// so each later shared argument sits one position further on. The N-prefixed group, from
        /// tcNExchangecode to tnNOddlotSettlement, follows tcClichnXmlfile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Clientcodechangeexport", ReplyAction="urn:SystemSupportService/ClientcodechangeexportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ClientcodechangeexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Clientcodechangeexport(out string tcClientcodeFiletoimport, int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, int tnIgnoreInstitution, int tnFamilyinstmovement, string tcClichnXmlfile, string tcNExchangecode, string tcNBooktypecode, string tcNBooktype, int tnNSettlement, string tcNOddlotbooktypecode, string tcNOddlotBooktype, int tnNOddlotSettlement);
        
        /// <summary>
        /// Has 20 inputs. The thirteenth, _FormTypeName, is of type Model.FormTypeName and is
        /// serialized by that type's data contract. The T1 and odd-lot T1 book type and settlement
        /// values come after tcExTradefile, and the int tnCPMismatch is last.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Cpdeals", ReplyAction="urn:SystemSupportService/CpdealsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/CpdealsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Cpdeals(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcTradefile, int tnTerminalfile, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, Model.FormTypeName _FormTypeName, int tnNewformat, string tcExTradefile, string tcT1booktypecode, int tnT1Settlement, string tcOddlotT1booktypecode, int tnT1OddlotSettlement, int tnCPMismatch);
        
        /// <summary>
        /// Sends one string, cConfirmPassword, and returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UpdatePasswordExpired", ReplyAction="urn:SystemSupportService/UpdatePasswordExpiredResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UpdatePasswordExpiredStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdatePasswordExpired(string cConfirmPassword);
        
        /// <summary>
        /// No inputs; returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetUserLoginDetails", ReplyAction="urn:SystemSupportService/GetUserLoginDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetUserLoginDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetUserLoginDetails();
        
        /// <summary>
        /// No inputs; returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getDisclaimer", ReplyAction="urn:SystemSupportService/getDisclaimerResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getDisclaimerStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getDisclaimer();
        
        /// <summary>
        /// Sends tdTransactiondate and a string named Option and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getTransactiondateDetails", ReplyAction="urn:SystemSupportService/getTransactiondateDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getTransactiondateDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getTransactiondateDetails(System.DateTime tdTransactiondate, string Option);
        
        /// <summary>
        /// The list comes first and the transaction date second, the reverse of
        /// ImportPoolTransction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/Importspanexchangemargin", ReplyAction="urn:SystemSupportService/ImportspanexchangemarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ImportspanexchangemarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Importspanexchangemargin(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExchSpn, System.DateTime tdTransactiondate);
        
        /// <summary>
        /// Sends a getSettlementMaster list named Param and returns a single clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/OddLotconversion", ReplyAction="urn:SystemSupportService/OddLotconversionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/OddLotconversionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile OddLotconversion(System.Collections.Generic.List<Model.getSettlementMaster> Param);
        
        /// <summary>
        /// Takes the same getSettlementMaster element type as OddLotconversion, plus FileName, but
        /// returns a List&lt;clsZipFile&gt;. An empty list is a valid reply.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SaveOddlotconversion", ReplyAction="urn:SystemSupportService/SaveOddlotconversionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SaveOddlotconversionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> SaveOddlotconversion(System.Collections.Generic.List<Model.getSettlementMaster> SaveParam, string FileName);
        
        /// <summary>
        /// Sends a date and OptionName and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getImportExchangeTransdate", ReplyAction="urn:SystemSupportService/getImportExchangeTransdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getImportExchangeTransdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getImportExchangeTransdate(System.DateTime tdTransactiondate, string OptionName);
        
        /// <summary>
        /// Sends an ExchSpanMarginSC list and OptionName and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ImportExchange", ReplyAction="urn:SystemSupportService/ImportExchangeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ImportExchangeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ImportExchange(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName);
        
        /// <summary>
        /// _clientList is an out ModSettleExchMast list with the same name and type as the first
        /// out value of getSettlementmaster. It comes back after the clsZipFile, and the request
        /// carries only the date and OptionName.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getCloseOutTranDate", ReplyAction="urn:SystemSupportService/getCloseOutTranDateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getCloseOutTranDateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCloseOutTranDate(out System.Collections.Generic.List<Model.ModSettleExchMast> _clientList, System.DateTime tdTransactiondate, string OptionName);
        
        /// <summary>
        /// Sends an ExchSpanMarginSC list and the date Dtransaction and returns a
        /// List&lt;clsZipFile&gt;. The lowercase method name is part of the Action.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/focloseout", ReplyAction="urn:SystemSupportService/focloseoutResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/focloseoutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> focloseout(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listFoclose, System.DateTime Dtransaction);
        
        /// <summary>
        /// Sends one MasterFileTransmissionPara object and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetMasterFileTransmissionUpdate", ReplyAction="urn:SystemSupportService/GetMasterFileTransmissionUpdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetMasterFileTransmissionUpdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMasterFileTransmissionUpdate(Model.MasterFileTransmissionPara vMasterFileTransmissionPara);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetOperatorWiseProfileSettings", ReplyAction="urn:SystemSupportService/GetOperatorWiseProfileSettingsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetOperatorWiseProfileSettingsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetOperatorWiseProfileSettings();
        
        /// <summary>
        /// Sends one ModOperatorWiseProfileSetting object and returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SaveOperatorWiseProfileSetting", ReplyAction="urn:SystemSupportService/SaveOperatorWiseProfileSettingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SaveOperatorWiseProfileSettingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveOperatorWiseProfileSetting(Model.ModOperatorWiseProfileSetting param);
        
        /// <summary>
        /// Sends tcMainstring and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getProCliDtls", ReplyAction="urn:SystemSupportService/getProCliDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getProCliDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProCliDtls(string tcMainstring);
        
        /// <summary>
        /// Sends two dates and a string, option, and returns a string rather than a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ServiceGetdatLandevex", ReplyAction="urn:SystemSupportService/ServiceGetdatLandevexResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ServiceGetdatLandevexStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ServiceGetdatLandevex(System.DateTime startdate, System.DateTime enddate, string option);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getExchangeBooktypeDetail", ReplyAction="urn:SystemSupportService/getExchangeBooktypeDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getExchangeBooktypeDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangeBooktypeDetail();
        
        /// <summary>
        /// Sends seven parameters: tcFirmnumber, a getSettlementMaster list, a date, two file
        /// strings and two int flags. It returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getMutualTrades", ReplyAction="urn:SystemSupportService/getMutualTradesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getMutualTradesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMutualTrades(string tcFirmnumber, System.Collections.Generic.List<Model.getSettlementMaster> _objSelectionDetail, System.DateTime ldTransactiondate, string tcImportFile, string tcRedmptionFile, int lnProvisiontrade, int lnallotmenttrade);
        
        /// <summary>
        /// Sends a raw byte array, base64-encoded on the wire and limited by the binding's array
        /// length quota. It returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getRecReqMIS", ReplyAction="urn:SystemSupportService/getRecReqMISResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getRecReqMISStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getRecReqMIS(byte[] _RecMIS);
        
        /// <summary>
        /// Sends the list, then OptionName, then the date. The date is last here, unlike in
        /// ImportExposureMargin, where it is second.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ImportIlliquid", ReplyAction="urn:SystemSupportService/ImportIlliquidResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ImportIlliquidStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ImportIlliquid(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, System.DateTime dtTransaction);
        
        /// <summary>
        /// Puts the date first and the list second, with the same parameter names as
        /// ImportPoolTransction.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ImportBenTransction", ReplyAction="urn:SystemSupportService/ImportBenTransctionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ImportBenTransctionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ImportBenTransction(System.DateTime tdTransDate, System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch);
        
        /// <summary>
        /// Sends OptionName and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetExchDet", ReplyAction="urn:SystemSupportService/GetExchDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetExchDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExchDet(string OptionName);
        
        /// <summary>
        /// Returns a List&lt;clsZipFile&gt; and an out string, WarningMsg, that comes back in the
        /// reply. The request carries the ExchSpanMarginSC list and OptionName.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getPledgeSetup", ReplyAction="urn:SystemSupportService/getPledgeSetupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getPledgeSetupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> getPledgeSetup(out string WarningMsg, System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem, string OptionName);
        
        /// <summary>
        /// Sends an ExchSpanMarginSC list and OptionName and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ImportNavDetails", ReplyAction="urn:SystemSupportService/ImportNavDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ImportNavDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ImportNavDetails(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName);
        
        /// <summary>
        /// Sends the list, then the date, then OptionName, and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ImportExposureMargin", ReplyAction="urn:SystemSupportService/ImportExposureMarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ImportExposureMarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ImportExposureMargin(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, System.DateTime tdTransactiondate, string OptionName);
        
        /// <summary>
        /// Has ten inputs, with lnFileType as an int and tdTranDate last. lcVallan is a string
        /// here, while Tradeupload's tnVallan and BFTrans's Vallan are ints.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/prodCodeUpdate", ReplyAction="urn:SystemSupportService/prodCodeUpdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/prodCodeUpdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string prodCodeUpdate(string lcExch, string lcGroupCode, string lcVallan, string lcOperation, string lcNewFile, int lnFileType, string OptionName, string lcmainfilename, string lcGroupName, System.DateTime tdTranDate);
        
        /// <summary>
        /// Sends two strings, an int Vallan, a double PrevSett and two ints, and returns a string.
        /// PrevSett is written as an xs:double.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/BFTrans", ReplyAction="urn:SystemSupportService/BFTransResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/BFTransStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string BFTrans(string Exch, string GroupCode, int Vallan, double PrevSett, int nMethodType, int UseIntCode);
        
        /// <summary>
        /// Sends Exch, grCode, startDate and UseIntCode and returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getDematBal", ReplyAction="urn:SystemSupportService/getDematBalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getDematBalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getDematBal(string Exch, string grCode, System.DateTime startDate, int UseIntCode);
        
        /// <summary>
        /// Sends AccCode, startDate and UseIntCode and returns a string. UseIntCode is also the
        /// last parameter of getDematBal and BFTrans.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getFinBal", ReplyAction="urn:SystemSupportService/getFinBalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getFinBalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getFinBal(string AccCode, System.DateTime startDate, int UseIntCode);
        
        /// <summary>
        /// Sends VoucherSer and returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/UnRecoEntries", ReplyAction="urn:SystemSupportService/UnRecoEntriesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/UnRecoEntriesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UnRecoEntries(string VoucherSer);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getProdDesc", ReplyAction="urn:SystemSupportService/getProdDescResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getProdDescStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProdDesc();
        
        /// <summary>
        /// Sends tcOptionType and tdtransdate, then returns a clsZipFile and the out RoleButton
        /// list in the reply.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getScriptCode", ReplyAction="urn:SystemSupportService/getScriptCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getScriptCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getScriptCode(string tcOptionType, System.DateTime tdtransdate, out System.Collections.Generic.List<string> RoleButton);
        
        /// <summary>
        /// Sends nine parameters: strings, the ints Settlement and prodCode, and the date SaudaDate
        /// in fifth place. It returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SEBIMTFPos", ReplyAction="urn:SystemSupportService/SEBIMTFPosResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SEBIMTFPosStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SEBIMTFPos(string Exch, string GrCode, string grName, int Settlement, System.DateTime SaudaDate, string FileName, int prodCode, string ScriptCode, string tcOperation);
        
        /// <summary>
        /// Sends FileName and tcBooktype and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getMarginDetails", ReplyAction="urn:SystemSupportService/getMarginDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getMarginDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMarginDetails(string FileName, string tcBooktype);
        
        /// <summary>
        /// No inputs; returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/CollateralDet", ReplyAction="urn:SystemSupportService/CollateralDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/CollateralDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CollateralDet();
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getExchMaster", ReplyAction="urn:SystemSupportService/getExchMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getExchMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchMaster();
        
        /// <summary>
        /// Two out strings, cMemberCode and datPath, come back after the clsZipFile. The request
        /// carries seven inputs: tcExch, two dates, tnFileGen, tcFileName, tnIgnoreFO and
        /// tnLedgerBal.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getClientFund", ReplyAction="urn:SystemSupportService/getClientFundResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getClientFundStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientFund(out string cMemberCode, out string datPath, string tcExch, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnFileGen, string tcFileName, int tnIgnoreFO, int tnLedgerBal);
        
        /// <summary>
        /// Sends two separate string lists. Nothing in the contract requires them to have the same
        /// length or ties their entries by index.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/CreateDAT", ReplyAction="urn:SystemSupportService/CreateDATResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/CreateDATStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CreateDAT(System.Collections.Generic.List<string> lstFileName, System.Collections.Generic.List<string> lstFileData);
        
        /// <summary>
        /// Sends a List&lt;string&gt; named arr and returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/CreateZip", ReplyAction="urn:SystemSupportService/CreateZipResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/CreateZipStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CreateZip(System.Collections.Generic.List<string> arr);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getExchForActInAct", ReplyAction="urn:SystemSupportService/getExchForActInActResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getExchForActInActStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchForActInAct();
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getActInactClient", ReplyAction="urn:SystemSupportService/getActInactClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getActInactClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getActInactClient();
        
        /// <summary>
        /// Sends a List&lt;string&gt; named lstFileName, the same name as the first list of
        /// CreateDAT, and returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/CreateZipForActInact", ReplyAction="urn:SystemSupportService/CreateZipForActInactResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/CreateZipForActInactStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CreateZipForActInact(System.Collections.Generic.List<string> lstFileName);
        
        /// <summary>
        /// lcOutFile is an out List&lt;string&gt; that returns in the reply after the clsZipFile.
        /// The 14 inputs start with a GetFirmMaster list, and the bools tlKra and tlFatca are
        /// twelfth and thirteenth, just before tcClientCategory.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/CreateKraUccfile", ReplyAction="urn:SystemSupportService/CreateKraUccfileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/CreateKraUccfileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CreateKraUccfile(out System.Collections.Generic.List<string> lcOutFile, System.Collections.Generic.List<Model.GetFirmMaster> lstFirm, string tcxmlfilename, string tcExportType, int tnClientSelection, int tnOnlyUnexported, int tnEntireBranch, string tcBranchcode, string tcStartClient, string tcEndClient, int tnIgnoreInactivecl, int tnonlyModified, bool tlKra, bool tlFatca, string tcClientCategory);
        
        /// <summary>
        /// Has three out clsZipFile values, vFileDetail, GstIntDet and JvImport, so a normal reply
        /// holds four clsZipFile values. The 46 inputs begin with three dates and the double
        /// lnInterestAmt. lnInterestFreq is a string despite its prefix, and lnProductCode, an int,
        /// and tcProductcode, a string, are separate elements that are both always sent.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/InterestCalc", ReplyAction="urn:SystemSupportService/InterestCalcResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/InterestCalcStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile InterestCalc(out Model.clsZipFile vFileDetail, out Model.clsZipFile GstIntDet, out Model.clsZipFile JvImport, System.DateTime dtJournal, System.DateTime dtStartDate, System.DateTime dtEndDate, double lnInterestAmt, string lcSeriesCode, string lcAccountCode, int lnEntireBranch, string lcBranchCode, int lnSetOffExch, string lcExchCode, int lnExcludeDerivative, int lnEntireFirm, string lcFirmNum, int lnSetOffCashAcc, int lnEntireProduct, int lnProductCode, int lnCreditInterest, string lcNarr1, string lcNarr2, string lcNarr3, string lcNarr4, int lnIgnoreFamily, int lnFileGen, int lnProductInterest, string lcProductString, string lnInterestFreq, int lnIgnoreInactive, int lnclearbalance, int lnIgnoreMutualfund, string tcBlockomgeo, string tccgstaccount, string tcsgstaccount, string tcigstaccount, string tcugstaccount, int tnapplygst, string tcProductcode, string tcClientFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcServicestate, string tcIncomeIntoffsetaccount, int tnreceiptonrealized, int tnMarkettype, int tnUsePaymentstop);
        
        /// <summary>
        /// No inputs and an out RoleButton list. It is a different operation from GetDetail, which
        /// has no out values.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getDetails", ReplyAction="urn:SystemSupportService/getDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDetails(out System.Collections.Generic.List<string> RoleButton);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getIntCalcFirm", ReplyAction="urn:SystemSupportService/getIntCalcFirmResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getIntCalcFirmStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getIntCalcFirm();
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getIntCalcBranch", ReplyAction="urn:SystemSupportService/getIntCalcBranchResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getIntCalcBranchStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getIntCalcBranch();
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getIntCalcProduct", ReplyAction="urn:SystemSupportService/getIntCalcProductResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getIntCalcProductStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getIntCalcProduct();
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getClientList", ReplyAction="urn:SystemSupportService/getClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientList();
        
        /// <summary>
        /// Sends lcClientCode and returns a string directly.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getClientName", ReplyAction="urn:SystemSupportService/getClientNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getClientNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getClientName(string lcClientCode);
        
        /// <summary>
        /// Sends OptionName and tdDate and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getAdhocDetails", ReplyAction="urn:SystemSupportService/getAdhocDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getAdhocDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAdhocDetails(string OptionName, System.DateTime tdDate);
        
        /// <summary>
        /// Sends three strings and the bool lbStockhold and returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/ImportAdhocFile", ReplyAction="urn:SystemSupportService/ImportAdhocFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/ImportAdhocFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ImportAdhocFile(string tcFileName, string OptionName, string lcmainfilename, bool lbStockhold);
        
        /// <summary>
        /// Returns a List&lt;clsZipFile&gt; and an out WarningMsg string, like getPledgeSetup, but
        /// it takes only the ExchSpanMarginSC list and no OptionName.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getExpoDemattrans", ReplyAction="urn:SystemSupportService/getExpoDemattransResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getExpoDemattransStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> getExpoDemattrans(out string WarningMsg, System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem);
        
        /// <summary>
        /// Sends tcMessage and returns a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetChatMessage", ReplyAction="urn:SystemSupportService/GetChatMessageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetChatMessageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetChatMessage(string tcMessage);
        
        /// <summary>
        /// Parameterless; returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/getMasterLabelidentifier", ReplyAction="urn:SystemSupportService/getMasterLabelidentifierResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/getMasterLabelidentifierStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMasterLabelidentifier();
        
        /// <summary>
        /// Sends an int, nSoftwareType, and a string, cKey, and returns a clsZipFile.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/GetAppWebConfig", ReplyAction="urn:SystemSupportService/GetAppWebConfigResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/GetAppWebConfigStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetAppWebConfig(int nSoftwareType, string cKey);
        
        /// <summary>
        /// Sends a list of Model.SystemSupport.modAppWebConfig named UpdateDataSource and returns a
        /// clsZipFile rather than a string.
        /// </summary>
        [System.ServiceModel.OperationContractAttribute(Action="urn:SystemSupportService/SetAppWebConfig", ReplyAction="urn:SystemSupportService/SetAppWebConfigResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:SystemSupportService/SetAppWebConfigStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SetAppWebConfig(System.Collections.Generic.List<Model.SystemSupport.modAppWebConfig> UpdateDataSource);
    }
}
