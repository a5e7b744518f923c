namespace FenraTo.DayToDayProxy {
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// tcScripxmlfile defaults to an empty string rather than null. Callers that omit it send
        /// "" to the service. tdTransactiondt and tdEnddate are passed through as given, with no
        /// check that one comes before the other.
        /// </summary>
        public void getDivPoolAllocAsync(string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, System.DateTime tdEnddate, string tcScripxmlfile = "", object userState = null) {
            // Arguments are read when the pool thread runs, not when this method is called.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetDivPoolAlloc(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, as in every wrapper in this class.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetDivPoolAlloc(tcScripcode, tdTransactiondt, tnRatepershare, tdEnddate, tcScripxmlfile, callback, userState);
            }));
        }
        
        /// <summary>
        /// Requests the lock state for tdJvdate. The answer is discarded in the callback, so this
        /// call cannot tell the caller whether that date is locked.
        /// </summary>
        public void getLockstateAsync(System.DateTime tdJvdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetLockstate(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // A failed lock-state call is indistinguishable from a successful one to
                        // the caller.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetLockstate(tdJvdate, callback, userState);
            }));
        }
        
        /// <summary>
        /// Parameter layout matches the first seven arguments of getExportBonusallocAsync, but this
        /// goes to a separate service operation.
        /// </summary>
        public void saveliquidbeesallocAsync(string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndsaveliquidbeesallocAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginsaveliquidbeesallocAsync(tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, tcScripcode, tcTranBooktypecode, callback, userState);
            }));
        }
        
        /// <summary>
        /// Takes no request data. The master data for bonus allocation is fetched and dropped.
        /// </summary>
        public void getMasterdetforBonusallocAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndgetMasterdetforBonusallocAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BegingetMasterdetforBonusallocAsync(callback, userState);
            }));
        }
        
        /// <summary>
        /// NoofRec is a string, not a number, and is sent as text. fromdate and todate are not
        /// compared here.
        /// </summary>
        public void GetReceiptRequestAsync(System.DateTime fromdate, System.DateTime todate, string tcReceiptstatus, string OptionType, string NoofRec, string tcMainString, string ExcelFileName, int tnEntirerefno, string tcReferencenumber, int nUniqAspID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndGetReceiptRequestAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginGetReceiptRequestAsync(fromdate, todate, tcReceiptstatus, OptionType, NoofRec, tcMainString, ExcelFileName, tnEntirerefno, tcReferencenumber, nUniqAspID, callback, userState);
            }));
        }
        
        /// <summary>
        /// token is passed through as an int and has no meaning on this side.
        /// </summary>
        public void GetClientReceiptRequestDetailsAsync(string ClientCode, int token, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndGetClientReceiptRequestDetailsAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginGetClientReceiptRequestDetailsAsync(ClientCode, token, callback, userState);
            }));
        }
        
        /// <summary>
        /// From, To and a status string form the whole request.
        /// </summary>
        public void GetReceiptRequestInitialDataAsync(System.DateTime From, System.DateTime To, string tcReceiptstatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndGetReceiptRequestInitialDataAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginGetReceiptRequestInitialDataAsync(From, To, tcReceiptstatus, callback, userState);
            }));
        }
        
        /// <summary>
        /// Only a file name is sent. The file contents are not read by this client.
        /// </summary>
        public void SetReceiptRequestAsync(string FileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndSetReceiptRequestAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginSetReceiptRequestAsync(FileName, callback, userState);
            }));
        }
        
        /// <summary>
        /// _RecReq is captured by reference, so changes the caller makes to that list before Begin
        /// runs on the pool thread are included in the update. StatusCond and StatusUpdate are
        /// forwarded as plain strings.
        /// </summary>
        public void BulkUpdateAsync(string StatusCond, string StatusUpdate, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID, System.Collections.Generic.List<Model.ReceiptRequestEntity> _RecReq, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(delegate () {
                System.AsyncCallback callback = delegate (System.IAsyncResult e) {
                    try {
                        ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.EndBulkUpdateAsync(e);
                    }
                    catch (System.AggregateException aggregateException) {
                        // Swallowed, same rule as above. The caller learns nothing about whether
                        // the bulk update succeeded.
                        aggregateException.Handle((System.Func<System.Exception, bool>)((innerEx) => true));
                    }
                };
                ((System.ServiceModel.ClientBase<DayToDayService>)(this)).Channel.BeginBulkUpdateAsync(StatusCond, StatusUpdate, FrmDate, ToDate, nUniqAspID, _RecReq, callback, userState);
            }));
        }
    }
}
