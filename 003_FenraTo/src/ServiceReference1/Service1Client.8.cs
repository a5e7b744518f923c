namespace FenraTo.ServiceReference1 {
    public partial class Service1Client : System.ServiceModel.ClientBase<Service1>, Service1 {
        private sealed partial class getDebtCredtAnalysisOperationCompletedArgs {
            /// <summary>
            /// Runs the debtor/creditor ageing call off the UI thread. It stores the results in a
            /// helper and then marshals completion back to the dispatcher. Any exception from
            /// either call path is captured in the helper rather than thrown, so the event is still
            /// raised.
            /// </summary>
            public void getDebtCredtAnalysisOperationCompleted() {
                Service1Client client;
                // The helper carries results across the thread hop. It is filled before the call
                // so that, if the call throws part way through, the event still receives defined
                // values: null for the zip results and empty strings for the date and file fields.
                getDebtCredtAnalysisCompletedEventArgsHelper helper = new getDebtCredtAnalysisCompletedEventArgsHelper();
                helper.inst = this;
                helper._Exception = null;
                helper.mResult = null;
                helper.ExportFile = null;
                helper.GridData = null;
                helper.tcCashpayindate = string.Empty;
                helper.tcFopayindate = string.Empty;
                helper.tcSebiageingdate = string.Empty;
                helper.tcSebiageingdateMalphodo = string.Empty;
                helper.tcCashpayindateMalphodo = string.Empty;
                helper.tcFopayindateMalphodo = string.Empty;
                helper.tcMalphodoExpFile = string.Empty;

                // Both branches must fill the same helper fields. The callback builds the event
                // arguments from the helper alone, whichever path produced them.
                try
                {
                    // When TwoTier is true, the business layer runs in this process. Otherwise the
                    // same operation goes through a remote service client.
                    if (awlc.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        // The remote proxy returns these values as out parameters, in a different
                        // position from the local call. p_Error is passed by ref on this object's
                        // own field, and the callback reads that same field afterwards.
                        helper.mResult = client.getDebtCredtAnalysis(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, ref p_Error, out helper.ExportFile, out helper.GridData, tnIncludepreviousyear, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, out helper.tcCashpayindate, out helper.tcFopayindate, tnIncludesetupaccount, tnAgeingonTransactiondate, out helper.tcSebiageingdate, tcBeneficiarydpid, tcBeneficiarydpcode, out helper.tcSebiageingdateMalphodo, out helper.tcCashpayindateMalphodo, out helper.tcFopayindateMalphodo, out helper.tcMalphodoExpFile, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnTransfermodeclearance, tnAgeinginallbucket);
                    }
                }
                catch (System.Exception e) 
                {
                    // The exception is stored rather than rethrown, because nothing on this worker
                    // thread would observe it. The callback passes it as the event's error,
                    // alongside whatever results were set before the failure.
                    helper._Exception = e; 
                }
                // BeginInvoke queues the callback on the WPF dispatcher, so subscribers run on the
                // UI thread and this worker thread does not wait for them. It needs
                // Application.Current to be set. The callback is queued on both the success and
                // the failure path, so every started operation raises exactly one completion
                // event.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(helper.CallBackMethod));
            }

            /// <summary>
            /// Holds one run's results until the dispatcher executes CallBackMethod. It keeps a
            /// back-reference to the operation arguments so it can read p_Error and userState at
            /// callback time.
            /// </summary>
            internal sealed class getDebtCredtAnalysisCompletedEventArgsHelper {
                public getDebtCredtAnalysisOperationCompletedArgs inst;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public Model.clsZipFile ExportFile;

                public Model.clsZipFile GridData;

                public string tcCashpayindate;

                public string tcFopayindate;

                public string tcSebiageingdate;

                public string tcSebiageingdateMalphodo;

                public string tcCashpayindateMalphodo;

                public string tcFopayindateMalphodo;

                public string tcMalphodoExpFile;

                public void CallBackMethod() {
                    // If no handler is attached when the callback runs, the results and any
                    // captured exception are discarded without notice.
                    if (inst.awlc.getDebtCredtAnalysisCompleted != null)
                    {
                        // The position of each element in this object array is the contract with
                        // the event-args type, which reads results by index. Index 0 is mResult, 1
                        // is ExportFile, 2 is GridData, 3 is p_Error, and the date and file
                        // strings follow. Reordering here without changing the event-args type
                        // would hand handlers the wrong values. Cancelled is always false.
                        inst.awlc.getDebtCredtAnalysisCompleted(inst.awlc, new getDebtCredtAnalysisCompletedEventArgs(new object[] { mResult, ExportFile, GridData, inst.p_Error, tcCashpayindate, tcFopayindate, tcSebiageingdate, tcSebiageingdateMalphodo, tcCashpayindateMalphodo, tcFopayindateMalphodo, tcMalphodoExpFile }, _Exception, false, inst.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Captures every input of the Malphodo report so the work can run later on a worker
        /// thread. Its parameter list mirrors the debtor/creditor ageing operation, except that the
        /// last flag is tnDefSqOff.
        /// </summary>
        private sealed class MalphodoOperationCompletedArgs {
            public Service1Client inst;

            public int tnDatasessionid;

            public System.DateTime tdTransactiondate;

            public string tcDatacriteria;

            public int tnTotaldays1;

            public int tnTotaldays2;

            public int tnTotaldays3;

            public string tcDbfalias;

            public int tnAngleselection;

            public double tnAmount;

            public string tcBackend;

            public int tnIgnorefirmnumber;

            public string tcMainstring;

            public string tcSubstring;

            public int tnTotaldays4;

            public int tnTotaldays5;

            public int tnTotaldays6;

            public int tnTotaldays7;

            public int tnTotaldays8;

            public int tnTotaldays9;

            public int tnTotaldays10;

            public int tnTotaldays11;

            public int tnTotaldays12;

            public System.DateTime tdMarketDate;

            public System.DateTime tdPoadate;

            public string tcDatastring;

            public string p_UserName;

            public string p_Password;

            public string tcFirmnumber;

            public string tcFinancialyear;

            public int tnAgeingasperLD;

            public string tcOption;

            public string tcBranchcode;

            public string tcProductcode;

            public string tcSegment;

            public string lcXmlFileName;

            public string tcFirmfilter;

            /// <summary>
            /// Sent by ref to the call and read back by the callback. After the call this field
            /// holds whatever error text the call left in it.
            /// </summary>
            public string p_Error;

            public int tnIncludepreviousyear;

            public int tnIgnorebounced;

            public int tnSebiAgeing;

            public int tnExcludeInstitution;

            public int tnonlyReconciledentries;

            public int tnTerminalcodejoin;

            public int tnIncludesetupaccount;

            public int tnAgeingonTransactiondate;

            public string tcBeneficiarydpid;

            public string tcBeneficiarydpcode;

            public string tcColumnHeader;

            public string tcClientcode;

            public int tnTplus2days;

            public int tnCreatedate;

            public int tnDefSqOff;

            /// <summary>
            /// An opaque caller token, returned unchanged in the completed event so the caller can
            /// match a result to its request.
            /// </summary>
            public object userState;

            /// <summary>
            /// Same pattern as the ageing operation. Outputs are reset to null or empty first, the
            /// call runs through the local or remote path, and then exactly one callback is queued
            /// on the dispatcher.
            /// </summary>
            public void MalphodoOperationCompleted() {
                Service1Client client;
                MalphodoCompletedEventArgsHelper helper = new MalphodoCompletedEventArgsHelper();
                helper.inst = this;
                helper._Exception = null;
                helper.mResult = null;
                helper.ExportFile = null;
                helper.GridData = null;
                helper.tcCashpayindate = string.Empty;
                helper.tcFopayindate = string.Empty;
                helper.tcSebiageingdate = string.Empty;
                helper.tcSebiageingdateMalphodo = string.Empty;
                helper.tcCashpayindateMalphodo = string.Empty;
                helper.tcFopayindateMalphodo = string.Empty;
                helper.tcMalphodoExpFile = string.Empty;

                try
                {
                    // TwoTier is read from the owning client at run time, not captured when the
                    // arguments were built.
                    if (inst.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        helper.mResult = client.Malphodo(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, ref p_Error, out helper.ExportFile, out helper.GridData, tnIncludepreviousyear, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, out helper.tcCashpayindate, out helper.tcFopayindate, tnIncludesetupaccount, tnAgeingonTransactiondate, out helper.tcSebiageingdate, tcBeneficiarydpid, tcBeneficiarydpcode, out helper.tcSebiageingdateMalphodo, out helper.tcCashpayindateMalphodo, out helper.tcFopayindateMalphodo, out helper.tcMalphodoExpFile, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnDefSqOff);
                    }
                }
                catch (System.Exception e) 
                {
                    helper._Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(helper.CallBackMethod));
            }

            internal sealed class MalphodoCompletedEventArgsHelper {
                public MalphodoOperationCompletedArgs inst;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public Model.clsZipFile ExportFile;

                public Model.clsZipFile GridData;

                public string tcCashpayindate;

                public string tcFopayindate;

                public string tcSebiageingdate;

                public string tcSebiageingdateMalphodo;

                public string tcCashpayindateMalphodo;

                public string tcFopayindateMalphodo;

                public string tcMalphodoExpFile;

                public void CallBackMethod() {
                    // inst.inst is the owning Service1Client, the object that publishes the event.
                    if (inst.inst.MalphodoCompleted != null)
                    {
                        // The result array layout is the same as the ageing operation: index 0 is
                        // mResult, 1 ExportFile, 2 GridData, 3 p_Error, and then the seven
                        // strings.
                        inst.inst.MalphodoCompleted(inst.inst, new MalphodoCompletedEventArgs(new object[] { mResult, ExportFile, GridData, inst.p_Error, tcCashpayindate, tcFopayindate, tcSebiageingdate, tcSebiageingdateMalphodo, tcCashpayindateMalphodo, tcFopayindateMalphodo, tcMalphodoExpFile }, _Exception, false, inst.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Arguments for the purchase-block report. It has only one output, so the event array
        /// holds just mResult.
        /// </summary>
        private sealed class SebiblocknewpurchaseOperationCompletedArgs {
            public Service1Client inst;

            public string tcFirmfilter;

            public string lcXmlFileName;

            public string OptionName;

            public int tnIgnoreprovider;

            public System.DateTime tdFinancedate;

            public object userState;

            public void SebiblocknewpurchaseOperationCompleted() {
                Service1Client client;
                SebiblocknewpurchaseCompletedEventArgsHelper helper = new SebiblocknewpurchaseCompletedEventArgsHelper();
                helper.inst = this;
                helper._Exception = null;
                helper.mResult = null;

                try
                {
                    if (inst.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        helper.mResult = client.Sebiblocknewpurchase(tcFirmfilter, lcXmlFileName, OptionName, tnIgnoreprovider, tdFinancedate);
                    }
                }
                catch (System.Exception e) 
                {
                    helper._Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(helper.CallBackMethod));
            }

            internal sealed class SebiblocknewpurchaseCompletedEventArgsHelper {
                public SebiblocknewpurchaseOperationCompletedArgs inst;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public void CallBackMethod() {
                    if (inst.inst.SebiblocknewpurchaseCompleted != null)
                    {
                        // The event array has a single element, so handlers read the result at
                        // index 0.
                        inst.inst.SebiblocknewpurchaseCompleted(inst.inst, new SebiblocknewpurchaseCompletedEventArgs(new object[] { mResult }, _Exception, false, inst.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Arguments for saving margin-funding data. The result is a string, not a zip file.
        /// </summary>
        private sealed class LD_MarginFundingSaveOperationCompletedArgs {
            public Service1Client inst;

            public System.DateTime tdStartdate;

            public string tcDatastring;

            public string tcUserid;

            public string tcUserpass;

            public string tcFirmnumber;

            public string tcFinancialyear;

            public string lcXmlFileName;

            public int tnProductgroup;

            public string tcOptionType;

            public string p_Error;

            public object userState;

            public void LD_MarginFundingSaveOperationCompleted() {
                Service1Client client;
                LD_MarginFundingSaveCompletedEventArgsHelper helper = new LD_MarginFundingSaveCompletedEventArgsHelper();
                helper.inst = this;
                helper._Exception = null;
                helper.mResult = null;

                try
                {
                    if (inst.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        helper.mResult = client.LD_MarginFundingSave(tdStartdate, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, lcXmlFileName, tnProductgroup, tcOptionType, ref p_Error);
                    }
                }
                catch (System.Exception e) 
                {
                    helper._Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(helper.CallBackMethod));
            }

            internal sealed class LD_MarginFundingSaveCompletedEventArgsHelper {
                public LD_MarginFundingSaveOperationCompletedArgs inst;

                public System.Exception _Exception;

                public string mResult;

                public void CallBackMethod() {
                    if (inst.inst.LD_MarginFundingSaveCompleted != null)
                    {
                        // Index 0 is the save result and index 1 is the error text.
                        inst.inst.LD_MarginFundingSaveCompleted(inst.inst, new LD_MarginFundingSaveCompletedEventArgs(new object[] { mResult, inst.p_Error }, _Exception, false, inst.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Arguments for the margin-funding risk-factor run. The helper also returns an export file
        /// in ExpFileDet.
        /// </summary>
        private sealed class LD_MarginFundingriskfactorOperationCompletedArgs {
            public Service1Client inst;

            public string tcBackend;

            public int tnDatasessionid;

            public string tcDbfalias;

            public double tnHaircut;

            public System.DateTime tdStartdate;

            public double tnlosspercentage;

            public double tnProfitpercentage;

            public int tnExcludevb;

            public int tnAngleselection;

            public System.DateTime tdCashpayindate;

            public System.DateTime tdFopayindate;

            public string tcMainstring;

            public string tcSubstring;

            public bool tlCategoryclient;

            public int tnIgnorespan;

            public int tnClearbalance;

            public double tnOssalesper;

            public int tnClearStocks;

            public string tcFirmFilter;

            public string tcExchangeFilter;

            public string tcDatastring;

            public string tcUserid;

            public string tcUserpass;

            public string tcDatacriteria;

            public string tcFirmnumber;

            public int tnBalancemargin;

            public int tnProductgroup;

            public int tnLoginFirmSetting;

            public string lcXmlFileName;

            public string tcFinancialyear;

            public string OptionType;

            public int tnFuturereceipt;

            public string p_Error;

            public string tcFormulatype;

            public int tnExcludeSuspendedscrip;

            public System.DateTime tdSpandate;

            public int tnIgnorePoabenefitflag;

            public int tnChargeInterest;

            public int tnCreditInterest;

            public System.DateTime tdIntstartdate;

            public System.DateTime tdIntenddate;

            public int tnExcludefo;

            public int tnSetoff;

            public string tcExchangecode;

            public double tnChargeabove;

            public int tnIncludemargin;

            public int tnTransfermodeclearance;

            public System.DateTime tdTransactiondate;

            public int tnIgnoreAdhoc;

            public int tnIgnorecusaaccount;

            public int tnage;

            public int tnIgnorePOAValuation;

            public int tnDeducttodayqty;

            public System.DateTime tdPoadate;

            public double tnOssalespercent;

            public string tcOption;

            public int tnIgnoreCashVarmargin;

            public object userState;

            public void LD_MarginFundingriskfactorOperationCompleted() {
                Service1Client client;
                // ExpFileDet starts as null so that, if the call fails before setting it, the
                // event still gets a defined value.
                LD_MarginFundingriskfactorCompletedEventArgsHelper helper = new LD_MarginFundingriskfactorCompletedEventArgsHelper();
                helper.inst = this;
                helper._Exception = null;
                helper.mResult = null;
                helper.ExpFileDet = null;

                try
                {
                    if (inst.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        helper.mResult = client.LD_MarginFundingriskfactor(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, tcFinancialyear, OptionType, tnFuturereceipt, ref p_Error, out helper.ExpFileDet, tcFormulatype, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tnTransfermodeclearance, tdTransactiondate, tnIgnoreAdhoc, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnOssalespercent, tcOption, tnIgnoreCashVarmargin);
                    }
                }
                catch (System.Exception e) 
                {
                    helper._Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(helper.CallBackMethod));
            }

            internal sealed class LD_MarginFundingriskfactorCompletedEventArgsHelper {
                public LD_MarginFundingriskfactorOperationCompletedArgs inst;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public Model.clsZipFile ExpFileDet;

                public void CallBackMethod() {
                    if (inst.inst.LD_MarginFundingriskfactorCompleted != null)
                    {
                        // This array order is not the same as the other operations: index 0 is
                        // mResult, 1 is p_Error and 2 is ExpFileDet. Handlers must read it by that
                        // layout.
                        inst.inst.LD_MarginFundingriskfactorCompleted(inst.inst, new LD_MarginFundingriskfactorCompletedEventArgs(new object[] { mResult, inst.p_Error, ExpFileDet }, _Exception, false, inst.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Arguments for exporting the risk-factor result named by FileName. There is no error
        /// text; failures reach the handler only as the event's exception.
        /// </summary>
        private sealed class LD_MarginFundingriskfactorExportOperationCompletedArgs {
            public Service1Client inst;

            public string FileName;

            public string tcFirmFilter;

            public string tcFormulatype;

            public System.DateTime tdTransactiondate;

            public double tnOssalespercent;

            public string tcOption;

            public object userState;

            public void LD_MarginFundingriskfactorExportOperationCompleted() {
                Service1Client client;
                LD_MarginFundingriskfactorExportCompletedEventArgsHelper helper = new LD_MarginFundingriskfactorExportCompletedEventArgsHelper();
                helper.inst = this;
                helper._Exception = null;
                helper.mResult = null;

                try
                {
                    if (inst.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        helper.mResult = client.LD_MarginFundingriskfactorExport(FileName, tcFirmFilter, tcFormulatype, tdTransactiondate, tnOssalespercent, tcOption);
                    }
                }
                catch (System.Exception e) 
                {
                    helper._Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(helper.CallBackMethod));
            }

            internal sealed class LD_MarginFundingriskfactorExportCompletedEventArgsHelper {
                public LD_MarginFundingriskfactorExportOperationCompletedArgs inst;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public void CallBackMethod() {
                    if (inst.inst.LD_MarginFundingriskfactorExportCompleted != null)
                    {
                        inst.inst.LD_MarginFundingriskfactorExportCompleted(inst.inst, new LD_MarginFundingriskfactorExportCompletedEventArgs(new object[] { mResult }, _Exception, false, inst.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Arguments for the margin-funding breakup report. The result goes to index 0 of the event
        /// array and p_Error to index 1.
        /// </summary>
        private sealed class LD_MarginFundingBreakupOperationCompletedArgs {
            public Service1Client inst;

            public string tcBackend;

            public int tnDatasessionid;

            public string tcDbfalias;

            public double tnHaircut;

            public System.DateTime tdStartdate;

            public double tnlosspercentage;

            public double tnProfitpercentage;

            public int tnExcludevb;

            public int tnAngleselection;

            public System.DateTime tdCashpayindate;

            public System.DateTime tdFopayindate;

            public string tcMainstring;

            public string tcSubstring;

            public bool tlCategoryclient;

            public int tnIgnorespan;

            public int tnClearbalance;

            public int tnOssalesper;

            public int tnClearStocks;

            public string tcFirmFilter;

            public string tcExchangeFilter;

            public string tcDatastring;

            public string tcUserid;

            public string tcUserpass;

            public string tcFinancialyear;

            public string tcDatacriteria;

            public string tcFirmnumber;

            public int tnBalancemargin;

            public int tnProductgroup;

            public int tnLoginFirmSetting;

            public string tcClientcode;

            public string tcBranchcode;

            public string lcXmlFileName;

            public System.DateTime tdSpandate;

            public int tnTransfermodeclearance;

            public int tnIgnorecusaaccount;

            public int tnAboveage;

            public int tnIgnorePoabenefitflag;

            public System.DateTime tdPoadate;

            public string p_Error;

            public object userState;

            /// <summary>
            /// Same dispatch pattern as the other operations. The result starts as null, the local
            /// or remote path fills it, and the completion is then queued on the UI thread.
            /// </summary>
            public void LD_MarginFundingBreakupOperationCompleted() {
                Service1Client client;
                LD_MarginFundingBreakupCompletedEventArgsHelper helper = new LD_MarginFundingBreakupCompletedEventArgsHelper();
                helper.inst = this;
                helper._Exception = null;
                helper.mResult = null;

                try
                {
                    if (inst.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateService1Client();
                        helper.mResult = client.LD_MarginFundingBreakup(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, tcClientcode, tcBranchcode, lcXmlFileName, tdSpandate, tnTransfermodeclearance, tnIgnorecusaaccount, tnAboveage, tnIgnorePoabenefitflag, tdPoadate, ref p_Error);
                    }
                }
                catch (System.Exception e) 
                {
                    helper._Exception = e; 
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(helper.CallBackMethod));
            }

            internal sealed class LD_MarginFundingBreakupCompletedEventArgsHelper {
                public LD_MarginFundingBreakupOperationCompletedArgs inst;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public void CallBackMethod() {
                    // Nothing is raised if no handler is attached. A failure is then lost, along
                    // with the result.
                    if (inst.inst.LD_MarginFundingBreakupCompleted != null)
                    {
                        inst.inst.LD_MarginFundingBreakupCompleted(inst.inst, new LD_MarginFundingBreakupCompletedEventArgs(new object[] { mResult, inst.p_Error }, _Exception, false, inst.userState));
                    }
                }
            }
        }

        private sealed partial class service1OperationCompletedArgs {
            /// <summary>
            /// The owning client. Operations read TwoTier, CurrentUserObj and the completion events
            /// through this reference.
            /// </summary>
            public Service1Client inst;

            public int tnEntireexchange;

            public string tcExchangecode;

            public int tnEntirebooktype;

            public string tcBooktypecode;

            public int tnStartvallan;

            public int tnEndvallan;

            public System.DateTime tdStartdate;

            public System.DateTime tdEnddate;

            public string tcFirmnumber;

            public int tnIgnorefirmnumber;

            public int tnAngleselection;

            public int tnDatasessionid;

            public string tcBackend;

            public string tcMainstring;

            public string tcSubstring;

            public int tnIgnoreexchange;

            public string tchavingfilter;

            public string tcTransactiontype;

            public bool tlIgnorebroughtforward;

            public string tcClientmasterfilter;

            public int tnIgnoreExtra;

            public string tcDatastring;

            public System.DateTime tdTransactiondate;

            public string tcDatacriteria;

            public int tnTotaldays1;

            public int tnTotaldays2;

            public int tnTotaldays3;

            public int tnTotaldays4;

            public int tnTotaldays5;

            public int tnTotaldays6;

            public int tnAmount;

            public string tcDbfalias;

            public int tnEntiredate;

            public int tnEntirebranch;

            public string tcBranchcode;

            public string tcSegment;

            public System.DateTime tdTodaydate;

            public int tnSebiturnover;

            public int tnAdjustrefund;

            public string cLDParam1;

            public string cLDParam2;

            public string tcRkDataString;

            public System.DateTime tdAsOnDate;

            public string tcExchange;

            public bool tbTradeOnsameTerm;

            public string tcLocalOutPutDirectory;

            public string tcCalledFrom;

            public string tcRkBranchCode;

            public string tcComputerName;

            public string tcQuerySelection;

            public bool tbTurnOnStrkPrice;

            public bool tbEntireExchange;

            public string tcScripCode;

            public string tcSegmentType;

            public string tcExpiryDate;

            public string tcStrikePrice;

            public string tcOptionType;

            public string tcUserid;

            public string tcUserpass;

            public string tcFinancialyear;

            public string tcOptionName;

            public string tcOperationType;

            public string tcFilePath;

            public int tnCommodity;

            public string tcStockOutputFilename;

            public string tcPositionfile;

            public int tnProductcontrol;

            public int tnEntirecompanies;

            public System.DateTime tdPoadate;

            public bool tlMarginacrosscompanies;

            public bool tlPoastockacrosscompanies;

            public int tnListboxitem;

            public string tcSelectedFirmnumber;

            public bool tlIgnoreprodr;

            public string tcExportdatafor;

            public int tnIgnoresales;

            public int tnVarmargin;

            public int tnDealermaster;

            public int tnDealerFrontendcode;

            public string tcVersioncontrol;

            public int tnRegionsorting;

            public int tnEntirestock;

            public int tnTodelbenefit;

            public int tnHaircut;

            public int tnProductwise;

            public int tnchkPoa;

            public string tcExchOperation;

            public string tcBooktype;

            public string tcGroupcode;

            public double tnlosspercentage;

            public double tnProfitpercentage;

            public int tnExcludevb;

            public System.DateTime tdCashpayindate;

            public System.DateTime tdFopayindate;

            public bool tlCategoryclient;

            public int tnIgnorespan;

            public int tnClearbalance;

            public double tnOssalesper;

            public int tnClearStocks;

            public string tcFirmFilter;

            public string tcExchangeFilter;

            public int tnBalancemargin;

            public int tnProductgroup;

            public System.DateTime tdSpandate;

            public int tnIgnorePoabenefitflag;

            /// <summary>
            /// Error text exchanged with the call. Its name is capitalised differently from p_Error
            /// in the other argument types.
            /// </summary>
            public string P_Error;

            public object userState;
        }
    }
}
