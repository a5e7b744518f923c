namespace FenraTo.DayToDayProxy {
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        /// <summary>
        /// Shared pattern for every wrapper in this class: the service call runs on a thread-pool
        /// task and this method returns right away, before the call has run. Callers therefore
        /// cannot rely on any ordering between this method returning and the request reaching the
        /// service.
        /// </summary>
        public void getSebiMtfSqrOffAsync(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, System.DateTime tdLedgerdate, int tnOnlyproductcr, string OptionName, int tnMtfvalfactor, double tnManualvalfactor, System.DateTime tdPreviousDt, object userState = null) {
            // The task started here is never stored or awaited, so nothing outside this delegate
            // observes it. Any outcome must come back through the completed event.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // The catch below only covers exceptions thrown while this channel call runs
                    // on the task. This path raises the completed event only for such a failure,
                    // never for success.
                    base.Channel.getSebiMtfSqrOffAsync(tnProductcode, tcProducttype, tdTransactiondate, tdLedgerdate, tnOnlyproductcr, OptionName, tnMtfvalfactor, tnManualvalfactor, tdPreviousDt);
                } catch (System.Exception e) {
                    // Raised on the thread-pool thread, not on the caller's thread, so handlers
                    // that touch UI state must marshal back themselves. The result is null and
                    // cancelled is false. userState comes back unchanged so a caller with several
                    // requests in flight can tell which one failed.
                    getSebiMtfSqrOffCompleted(this, new getSebiMtfSqrOffCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// Same pattern as above. Every argument is captured by the delegate and forwarded
        /// unchanged to the channel in the same order.
        /// </summary>
        public void setSebiMtfSqrOffAsync(string tcFileName, string tcExchangecode, string tcBooktypecode, string tcExchangeOperation, string tcBooktype, string tcProducttype, System.DateTime tdTransactiondate, int tnSettlement, int tnProductcode, string tcSqExchangecode, string tcSqExchangeOperation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.setSebiMtfSqrOffAsync(tcFileName, tcExchangecode, tcBooktypecode, tcExchangeOperation, tcBooktype, tcProducttype, tdTransactiondate, tnSettlement, tnProductcode, tcSqExchangecode, tcSqExchangeOperation);
                } catch (System.Exception e) {
                    setSebiMtfSqrOffCompleted(this, new setSebiMtfSqrOffCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// Arguments are passed through as given, with no checks on this side. IsNsdl and
        /// IsDP28file are forwarded with their types as they stand.
        /// </summary>
        public void getipoallocationAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDp29file, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, bool IsNsdl, int IsDP28file, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getipoallocationAsync(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tcDp29file, tdTransactiondate, tcBooktype, tcExchangeOperation, IsNsdl, IsDP28file);
                } catch (System.Exception e) {
                    getipoallocationCompleted(this, new getipoallocationCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// tnMarketrate is a double, so the service receives binary floating-point and not a
        /// decimal value.
        /// </summary>
        public void saveipoallocAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcScripcode, string tcXmlFile, System.DateTime tdTransactiondt, double tnMarketrate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.saveipoallocAsync(tcExchcode, tcBooktypecode, tnSettlement, tcScripcode, tcXmlFile, tdTransactiondt, tnMarketrate);
                } catch (System.Exception e) {
                    saveipoallocCompleted(this, new saveipoallocCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void ExProcTurnbrokrestoremktprocAsync(string tcOption, string tcxmlfile, System.DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.ExProcTurnbrokrestoremktprocAsync(tcOption, tcxmlfile, tdTrandate, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tcOptionType);
                } catch (System.Exception e) {
                    ExProcTurnbrokrestoremktprocCompleted(this, new ExProcTurnbrokrestoremktprocCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// No service arguments are sent; only userState is kept, so the failure event can be
        /// matched to this request.
        /// </summary>
        public void getProductAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getProductAsync();
                } catch (System.Exception e) {
                    getProductCompleted(this, new getProductCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void UpdateBulkbrokerageAsync(string tcXmlfilename, System.DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.UpdateBulkbrokerageAsync(tcXmlfilename, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
                } catch (System.Exception e) {
                    UpdateBulkbrokerageCompleted(this, new UpdateBulkbrokerageCompletedEventArgs(null, e, false, userState));
                }
            });
        }

        /// <summary>
        /// Takes the same trailing product, segment and client arguments as
        /// UpdateBulkbrokerageAsync, in the same order.
        /// </summary>
        public void getBulkbrokeragedetAsync(string tcXmlfilename, double tnBrokerage, string tcBroktype, string tcOptionname, string tcBrokcode, System.DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getBulkbrokeragedetAsync(tcXmlfilename, tnBrokerage, tcBroktype, tcOptionname, tcBrokcode, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
                } catch (System.Exception e) {
                    getBulkbrokeragedetCompleted(this, new getBulkbrokeragedetCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void getLotbrokAsync(string tcXmlfile, double tnBrokerageamount, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getLotbrokAsync(tcXmlfile, tnBrokerageamount);
                } catch (System.Exception e) {
                    getLotbrokCompleted(this, new getLotbrokCompletedEventArgs(null, e, false, userState));
                }
            });
        }

        public void setLotbrokAsync(string tcXmlfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.setLotbrokAsync(tcXmlfile);
                } catch (System.Exception e) {
                    setLotbrokCompleted(this, new setLotbrokCompletedEventArgs(null, e, false, userState));
                }
            });
        }

        public void NonEligibleScripsAsync(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnOdinfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.NonEligibleScripsAsync(tnProductcode, tcProducttype, tdTransactiondate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcExchangeOperation, tnOdinfile);
                } catch (System.Exception e) {
                    NonEligibleScripsCompleted(this, new NonEligibleScripsCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void mtfstockmovementAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcClientfilter, string tcCalledFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.mtfstockmovementAsync(tdStartdate, tdEnddate, tnAngleselection, tcClientfilter, tcCalledFor);
                } catch (System.Exception e) {
                    mtfstockmovementCompleted(this, new mtfstockmovementCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void getCompanyListAsync(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getCompanyListAsync(tnAngleselection, tcMainstring, tcSubstring, tdTransactiondate);
                } catch (System.Exception e) {
                    getCompanyListCompleted(this, new getCompanyListCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// vExchangeCode defaults to a single space, not an empty string, so callers that omit it
        /// send " " to the service. dEndDate may be null, and that null is forwarded as is.
        /// </summary>
        public void getCustodialTradesPOARequestAsync(System.DateTime dPOADate, string cScripfilter, System.DateTime tdFinancedate, string cCutOffTime, string OptionName, System.Nullable<System.DateTime> dEndDate, string vExchangeCode = " ", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getCustodialTradesPOARequestAsync(dPOADate, cScripfilter, tdFinancedate, cCutOffTime, OptionName, dEndDate, vExchangeCode);
                } catch (System.Exception e) {
                    getCustodialTradesPOARequestCompleted(this, new getCustodialTradesPOARequestCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// As with the POA request, vExchangeCode defaults to a single space when the caller leaves
        /// it out.
        /// </summary>
        public void getCustodialTradesNonPOARequestAsync(System.DateTime dPOADate, string cClientFilter, string cScripFilter, System.DateTime tdFinanceDate, string OptionName, string vExchangeCode = " ", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getCustodialTradesNonPOARequestAsync(dPOADate, cClientFilter, cScripFilter, tdFinanceDate, OptionName, vExchangeCode);
                } catch (System.Exception e) {
                    getCustodialTradesNonPOARequestCompleted(this, new getCustodialTradesNonPOARequestCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// dEndDate may be null and is passed through without substitution. IsNonPOA selects
        /// between the two request kinds on the service side.
        /// </summary>
        public void setCustodialTradesPOARequestAsync(string tcPoaxmlfile, System.DateTime tdPoadate, bool IsNonPOA, System.Nullable<System.DateTime> dEndDate, string cCutOffTime, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.setCustodialTradesPOARequestAsync(tcPoaxmlfile, tdPoadate, IsNonPOA, dEndDate, cCutOffTime);
                } catch (System.Exception e) {
                    setCustodialTradesPOARequestCompleted(this, new setCustodialTradesPOARequestCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void setOfferForSaleRequestAsync(string tcPoaxmlfile, System.DateTime tdPoadate, string vExchangeCode, string vOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.setOfferForSaleRequestAsync(tcPoaxmlfile, tdPoadate, vExchangeCode, vOptionType);
                } catch (System.Exception e) {
                    setOfferForSaleRequestCompleted(this, new setOfferForSaleRequestCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void GetExchangeListAsync(string mFilterString, string vOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetExchangeListAsync(mFilterString, vOptionType);
                } catch (System.Exception e) {
                    GetExchangeListCompleted(this, new GetExchangeListCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void OfferForSellExportAsync(System.DateTime dPOADate, string cScripfilter, string vExchangeCode, string vExchangeOperation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.OfferForSellExportAsync(dPOADate, cScripfilter, vExchangeCode, vExchangeOperation);
                } catch (System.Exception e) {
                    OfferForSellExportCompleted(this, new OfferForSellExportCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// mList is captured by reference in the delegate. If the caller changes the list after
        /// this returns but before the task runs, the service may receive the changed contents.
        /// </summary>
        public void GetPOADivAllocationAsync(System.Collections.Generic.List<Model.BeneficiaryDivAllocationSC> mList, string tcScripcode, System.DateTime tdRecorddate, double tnRatepershare, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetPOADivAllocationAsync(mList, tcScripcode, tdRecorddate, tnRatepershare, tdEnddate);
                } catch (System.Exception e) {
                    GetPOADivAllocationCompleted(this, new GetPOADivAllocationCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void SavePoaDivallocAsync(string tcXmlFile, System.DateTime tdRecorddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.SavePoaDivallocAsync(tcXmlFile, tdRecorddate);
                } catch (System.Exception e) {
                    SavePoaDivallocCompleted(this, new SavePoaDivallocCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// No arguments are sent. A failure here arrives only as an exception on the completed
        /// event, with a null result.
        /// </summary>
        public void CheckSoftwareInstalledAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.CheckSoftwareInstalledAsync();
                } catch (System.Exception e) {
                    CheckSoftwareInstalledCompleted(this, new CheckSoftwareInstalledCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void GetIpvDetailsAsync(System.DateTime dStartDate, System.DateTime dEndDate, string cClientCode, string cStatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetIpvDetailsAsync(dStartDate, dEndDate, cClientCode, cStatus);
                } catch (System.Exception e) {
                    GetIpvDetailsCompleted(this, new GetIpvDetailsCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void SetIpvDetailsAsync(System.DateTime dStartDate, System.DateTime dEndDate, string cClientCode, string cFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.SetIpvDetailsAsync(dStartDate, dEndDate, cClientCode, cFileName);
                } catch (System.Exception e) {
                    SetIpvDetailsCompleted(this, new SetIpvDetailsCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void GetIpvDocumentDetailsAsync(System.DateTime dReceiptDate, string cClientCode, string cMobileNo, string cDocumentType, string cStatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetIpvDocumentDetailsAsync(dReceiptDate, cClientCode, cMobileNo, cDocumentType, cStatus);
                } catch (System.Exception e) {
                    GetIpvDocumentDetailsCompleted(this, new GetIpvDocumentDetailsCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void GetsearchtdsClientAsync(string tcFirmnumber, string tcFiltercond, string tcBranchFilter, string tcSubstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetsearchtdsClientAsync(tcFirmnumber, tcFiltercond, tcBranchFilter, tcSubstring);
                } catch (System.Exception e) {
                    GetsearchtdsClientCompleted(this, new GetsearchtdsClientCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// The machine IP and entry location are supplied by the caller and forwarded verbatim.
        /// This wrapper does not derive them.
        /// </summary>
        public void UpdatePoatoMarginPledgeAsync(string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachinIP, string tcEntryDoneAt, System.DateTime tdExecutiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.UpdatePoatoMarginPledgeAsync(tcPledgeeDpcode, tcPledgeeDpid, tcMarginreqfile, tcMachinIP, tcEntryDoneAt, tdExecutiondate);
                } catch (System.Exception e) {
                    UpdatePoatoMarginPledgeCompleted(this, new UpdatePoatoMarginPledgeCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void getPoatoMarginPledgeAsync(System.DateTime tdPoadate, string tcScripfilter, string tcClientfilter, System.DateTime tdMarketdate, string tcPledgeedpcode, string tcPledgeedpid, int tnAngleselection, string tcOptiontype, string tcXmlfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getPoatoMarginPledgeAsync(tdPoadate, tcScripfilter, tcClientfilter, tdMarketdate, tcPledgeedpcode, tcPledgeedpid, tnAngleselection, tcOptiontype, tcXmlfile);
                } catch (System.Exception e) {
                    getPoatoMarginPledgeCompleted(this, new getPoatoMarginPledgeCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// No arguments are sent. Failures surface only through getPledgeExecutiondtCompleted.
        /// </summary>
        public void getPledgeExecutiondtAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getPledgeExecutiondtAsync();
                } catch (System.Exception e) {
                    getPledgeExecutiondtCompleted(this, new getPledgeExecutiondtCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        public void getproductdetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getproductdetailsAsync();
                } catch (System.Exception e) {
                    getproductdetailsCompleted(this, new getproductdetailsCompletedEventArgs(null, e, false, userState));
                }
            });
        }
        
        /// <summary>
        /// Four strings are forwarded in order. Swapping tcBankcode and tcBankname would still
        /// compile, because both are strings.
        /// </summary>
        public void ExchangerecpayconversionAsync(string tcRecpayfile, string tcExchangeOperation, string tcBankcode, string tcBankname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.ExchangerecpayconversionAsync(tcRecpayfile, tcExchangeOperation, tcBankcode, tcBankname);
                } catch (System.Exception e) {
                    ExchangerecpayconversionCompleted(this, new ExchangerecpayconversionCompletedEventArgs(null, e, false, userState));
                }
            });
        }
    }
}
