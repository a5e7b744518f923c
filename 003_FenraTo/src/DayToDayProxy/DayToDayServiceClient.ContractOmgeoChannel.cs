/*
 * Wraps DayToDayService operations in Async methods that run each call on a thread-pool task, so
 * the calling thread never waits for the service. Most of them send the call through this
 * instance's shared base.Channel and return nothing to the caller. GetExContractprint,
 * GetSTPClientDet, GetBlockOmgeo and GetSubScrpCharge instead obtain a client from ServiceFactory,
 * catch any exception, and raise their Completed event on the WPF dispatcher thread. That event
 * carries the result array, the exception, cancelled=false and the caller's userState. A handler
 * only needs to be attached before the dispatcher runs the callback, because the event field is
 * read at that moment.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Markup;
using System.ServiceModel;
namespace FenraTo.DayToDayProxy {
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// Like every other method here, two calls made back to back are not ordered. Each gets its
        /// own task, so the service may receive them in either order.
        /// </summary>
        public void GetCustmrkupsumAsync(string tcClientfilter, System.DateTime tdTransactiondate, string tcCashclientfilter, string tcTrantype, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetCustmrkupsum(tcClientfilter, tdTransactiondate, tcCashclientfilter, tcTrantype); });
        }
        
        /// <summary>
        /// Runs on a thread-pool task through base.Channel, which every channel-based method of
        /// this instance shares, so several of these calls can be in flight on one channel at once.
        /// </summary>
        public void GetfilepathnameAsync(string tcfinancialyear, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.Getfilepathname(tcfinancialyear); });
        }
        
        /// <summary>
        /// Thirteen values are forwarded positionally to the channel, so their order here must
        /// match GetClientCumulativeorddet's parameter order.
        /// </summary>
        public void GetClientCumulativeorddetAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstmark, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.GetClientCumulativeorddet(tcExchangecode, tcBooktypecode, tnSettlement, tcClientCode, tcScripCode, tnBlockdeal, tnInstmark, tcBuySell, tnStrikeprice, tcOptiontype, tbCashSegment, tcMenuOptiontype, tnProductcode); });
        }
        
        public void GetExContractprintAsync(System.Collections.Generic.List<Model.Institutionalsumm> _ListContract, System.DateTime tdTrandate, int tnInstrateupdate, string tcOutput, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcScripfilter, int tnPrintbouncedcontract, string tcClientfilter, int tnOnlyfailures, int tnSortorder, int tnNewFormat, int tnUseStrikeprice, string tcOptionname, bool tblasttradedt, int tnNoofCopies, int tnGSTContract, string tcBuysellindicator, int tnEnableclearcorp, int tnentireproduct, int tnproductcode, object userState = null) {
            // Client creation, the service call and the out values are all handled inside the
            // task, so none of them block the caller.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The out values are collected in locals declared inside the task, so each call
                // has its own copies and parallel calls cannot overwrite each other's results.
                string lcXmlFile = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Calls through a client from ServiceFactory rather than base.Channel, so this
                    // call does not go through this instance's channel.
                    mResult = ServiceFactory.CreateDayToDayClient().GetExContractprint(out lcXmlFile, _ListContract, tdTrandate, tnInstrateupdate, tcOutput, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcScripfilter, tnPrintbouncedcontract, tcClientfilter, tnOnlyfailures, tnSortorder, tnNewFormat, tnUseStrikeprice, tcOptionname, tblasttradedt, tnNoofCopies, tnGSTContract, tcBuysellindicator, tnEnableclearcorp, tnentireproduct, tnproductcode);
                }
                catch (System.Exception e) {
                    // Catching here keeps a failure from ending the task silently. The handler
                    // instead gets the exception, with mResult still null because it is only
                    // assigned when the call returns.
                    _Exception = e;
                }
                // Application.Current.Dispatcher is read on the worker thread, so a running WPF
                // Application is required. BeginInvoke queues the callback without waiting, so the
                // task ends before handlers run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // If no handler is attached when the dispatcher runs this, the results are
                    // dropped.
                    if (this.GetExContractprintCompleted != null) {
                        // The array order is what the event args receive: index 0 is mResult and
                        // index 1 is lcXmlFile.
                        this.GetExContractprintCompleted(this, new GetExContractprintCompletedEventArgs(new object[] {
                                mResult, lcXmlFile}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void GetSTPClientDetAsync(string tcCashsettlementfilter, string tcExCashsettlementfilter, string tcClientfilter, System.DateTime tdTransactiondate, string tcFileformat, int tnBatchno, string tcExportforprovider, string tcfilepathforFT, string tcfilepathforNSDL, string tcfilepathforNSEIT, bool tbCashsegment, System.Collections.Generic.List<Model.Institutionalsumm> mlist, int tnSinglestp, int tnNewformat, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The three counts start at 0 from default(int) and reach the handler as ints
                // inside the object array.
                int tnFTcount = default(int);
                int tnNSDLcount = default(int);
                int tnNSEITcount = default(int);
                Model.clsZipFile tcFTfilename = default(Model.clsZipFile);
                Model.clsZipFile tcNSDLfilename = default(Model.clsZipFile);
                Model.clsZipFile tcNSEITfilename = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Six out values come back besides the main result, one count and one zip file
                    // for each of the FT, NSDL and NSEIT exports.
                    mResult = ServiceFactory.CreateDayToDayClient().GetSTPClientDet(out tnFTcount, out tnNSDLcount, out tnNSEITcount, out tcFTfilename, out tcNSDLfilename, out tcNSEITfilename, tcCashsettlementfilter, tcExCashsettlementfilter, tcClientfilter, tdTransactiondate, tcFileformat, tnBatchno, tcExportforprovider, tcfilepathforFT, tcfilepathforNSDL, tcfilepathforNSEIT, tbCashsegment, mlist, tnSinglestp, tnNewformat);
                }
                catch (System.Exception e) {
                    // The exception is passed to the handler along with whatever the seven locals
                    // hold at this point.
                    _Exception = e;
                }
                // Same dispatcher marshalling as GetExContractprintAsync, so handlers can touch UI
                // objects directly.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetSTPClientDetCompleted != null) {
                        // Seven slots: index 0 is mResult, indexes 1 to 3 are the FT, NSDL and
                        // NSEIT counts, and indexes 4 to 6 are the matching zip files in the same
                        // provider order.
                        this.GetSTPClientDetCompleted(this, new GetSTPClientDetCompletedEventArgs(new object[] {
                                mResult, tnFTcount, tnNSDLcount, tnNSEITcount, tcFTfilename, tcNSDLfilename, tcNSEITfilename}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Follows the same pattern as the other event-raising methods, returning two out values
        /// besides the main zip result.
        /// </summary>
        public void GetBlockOmgeoAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdtrandate, string tcExchangeOperation, int tnBlockfile, int tnMenuUniqueID, string tcCashsettlementfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string tcBlockOmgeo = default(string);
                Model.clsZipFile vFileDetail = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // tcBlockOmgeo and vFileDetail come back through out parameters and become
                    // indexes 1 and 2 of the result array.
                    mResult = ServiceFactory.CreateDayToDayClient().GetBlockOmgeo(out tcBlockOmgeo, out vFileDetail, tcExchangecode, tcBooktypecode, tnSettlement, tdtrandate, tcExchangeOperation, tnBlockfile, tnMenuUniqueID, tcCashsettlementfilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetBlockOmgeoCompleted != null) {
                        // The order is mResult, then tcBlockOmgeo, then vFileDetail.
                        this.GetBlockOmgeoCompleted(this, new GetBlockOmgeoCompletedEventArgs(new object[] {
                                mResult, tcBlockOmgeo, vFileDetail}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void GetOmgeoBreakupAsync(string tcExchangecode, string tcBookType, string tcBooktypecode, int tnSettlement, System.DateTime TdTrandate, string tcFilename, object userState = null) {
            // Forwards both tcBookType and tcBooktypecode as separate arguments; the channel
            // receives them in this order.
            Task.Factory.StartNew(delegate { base.Channel.GetOmgeoBreakup(tcExchangecode, tcBookType, tcBooktypecode, tnSettlement, TdTrandate, tcFilename); });
        }
        
        public void GetOmgeoLevelrecdetAsync(string tcMainstring, object userState = null) {
            // tcMainstring is passed through as is.
            Task.Factory.StartNew(delegate { base.Channel.GetOmgeoLevelrecdet(tcMainstring); });
        }
        
        public void getdefaultdownloadAsync(object userState = null) {
            // Takes no service arguments; userState is the method's only parameter.
            Task.Factory.StartNew(delegate { base.Channel.getdefaultdownload(); });
        }
        
        public void RoleCheckAsync(string tcInstrole, string tcContractrole, object userState = null) {
            // Sends both role strings in one channel call on a background task.
            Task.Factory.StartNew(delegate { base.Channel.RoleCheck(tcInstrole, tcContractrole); });
        }
        
        public void getGstvaluesAsync(string tcClientcode, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getGstvalues(tcClientcode); });
        }
        
        public void FillSubscriptionChargesAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.FillSubscriptionCharges(); });
        }
        
        public void getlookupAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getlookup(); });
        }
        
        /// <summary>
        /// Sixteen service arguments plus userState. Both dates travel as DateTime values, and each
        /// is passed exactly as given.
        /// </summary>
        public void GetSubScrpChargeAsync(System.DateTime tdTransactiondate, int tnDatasessionid, string tcFilepath, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcSpecialjv, string tcOffsetaccount, System.DateTime tdJournaldate, string tcSpecialbooktypecode, int tnSpecialvallan, string tcChargesfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string tcOutputfile = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // tcOutputfile is the only out value and ends up at index 1 of the result
                    // array.
                    mResult = ServiceFactory.CreateDayToDayClient().GetSubScrpCharge(out tcOutputfile, tdTransactiondate, tnDatasessionid, tcFilepath, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcSpecialjv, tcOffsetaccount, tdJournaldate, tcSpecialbooktypecode, tnSpecialvallan, tcChargesfilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // The callback is queued on the UI dispatcher, so GetSubScrpChargeCompleted
                // handlers run on that thread, never on the worker task.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetSubScrpChargeCompleted != null) {
                        this.GetSubScrpChargeCompleted(this, new GetSubScrpChargeCompletedEventArgs(new object[] {
                                mResult, tcOutputfile}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void GetLiqLayoutDetailAsync(object userState = null) {
            // Same channel-based, background-task pattern as the other parameterless calls above.
            Task.Factory.StartNew(delegate { base.Channel.GetLiqLayoutDetail(); });
        }
        
        public void PaymentDeterminationDetailsAsync(object userState = null) {
            // Like getdefaultdownloadAsync, only userState is accepted and the channel call takes
            // no arguments.
            Task.Factory.StartNew(delegate { base.Channel.PaymentDeterminationDetails(); });
        }
        
        /// <summary>
        /// lotrfBank is serialized when the task runs. Reusing the same list for a second call
        /// before the first has been sent can make both calls carry the same contents.
        /// </summary>
        public void getLastChqNoAsync(System.Collections.Generic.List<Model.DefaultBankDetails> lotrfBank, object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getLastChqNo(lotrfBank); });
        }
        
        /// <summary>
        /// Like every method here, this one starts the call and discards the outcome, so it gives
        /// the caller no cheque number back.
        /// </summary>
        public void getRTGSLastCheqNoAsync(object userState = null) {
            Task.Factory.StartNew(delegate { base.Channel.getRTGSLastCheqNo(); });
        }
    }
}
