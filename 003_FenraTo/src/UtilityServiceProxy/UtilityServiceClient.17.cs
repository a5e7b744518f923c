using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;

namespace FenraTo.UtilityServiceProxy
{
    public partial class UtilityServiceClient
    {
        /// <summary>
        /// Runs the unregistered sub-broker save on a new thread and raises
        /// SaveUnRegiSubBrokCompleted on the UI dispatcher. The result array is ordered { result,
        /// output file name, zip }, so the completed event args read the values in that order.
        /// </summary>
        public void SaveUnRegiSubBrokAsync(DateTime tdStartdate, DateTime tdEndDate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcOffsetaccount, int tnProductcode, string tcProducttype, string tcBackend, string tcXmlFilename, object userState = null)
        {
            // These locals are captured by the thread delegate and then by the dispatcher
            // delegate. The worker thread writes them and the UI thread reads them only after the
            // work has finished. If the call fails before a value is assigned, the handler gets
            // these initial values.
            Model.clsZipFile mResult = null;
            // Starts as an empty string, so a handler sees "" rather than null when the call
            // throws before the file name is set.
            string tcOutputfile = string.Empty;
            Model.clsZipFile SaveFile = null;
            Exception _Exception = null;
            // The thread is created with default settings, so it is a foreground thread. The
            // process will not exit until the call returns.
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    // TwoTier calls the business layer in process. Otherwise the call goes through
                    // the remote service. Both paths must fill the same locals so the completed
                    // event looks the same either way.
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        // A new service client is created for every call and is not shared between
                        // threads.
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        // The service proxy puts its out parameters first, while the business
                        // layer takes them as ref parameters in the middle. Keep this argument
                        // order when the contract changes.
                        mResult = rVal.SaveUnRegiSubBrok(out tcOutputfile, out SaveFile, tdStartdate, tdEndDate, tnDatasessionid, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcOffsetaccount, tnProductcode, tcProducttype, tcBackend, tcXmlFilename);
                    }
                }catch (Exception ex) { _Exception = ex; }
                // BeginInvoke queues the handler on the UI thread without waiting for it. This
                // needs Application.Current to be set. The worker thread ends as soon as the call
                // is queued.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    // The subscriber check runs on the UI thread when the dispatch executes. A
                    // handler added after the call started still gets the result. If no handler is
                    // attached, the result is discarded.
                    if (this.SaveUnRegiSubBrokCompleted != null)
                        this.SaveUnRegiSubBrokCompleted(this, new SaveUnRegiSubBrokCompletedEventArgs(new object[] { mResult, tcOutputfile, SaveFile }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Loads the details for the bank receipt file screen. The result is a single zip delivered
        /// through GetDetailsforBankRecFileCompleted.
        /// </summary>
        public void GetDetailsforBankRecFileAsync(object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.GetDetailsforBankRecFile();
                    }
                }
                catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.GetDetailsforBankRecFileCompleted != null)
                        this.GetDetailsforBankRecFileCompleted(this, new GetDetailsforBankRecFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Imports a bank receipt file. The completed args carry { result, reversal zip }, in that
        /// order.
        /// </summary>
        public void GetBankReceiptDataAsync(string tcImportfile, int tnAngleselection, Model.BankRecFileSC obj, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Model.clsZipFile loReversalfile = null;
            // The error file name is filled by both paths but is not placed in the result array.
            string lcErrorfile = string.Empty;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        // The remote contract returns the error file and reversal zip as leading
                        // out parameters. The business layer takes them as trailing ref
                        // parameters.
                        mResult = rVal.GetBankReceiptData(out lcErrorfile, out loReversalfile, tcImportfile, tnAngleselection, obj);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.GetBankReceiptDataCompleted != null)
                        this.GetBankReceiptDataCompleted(this, new GetBankReceiptDataCompletedEventArgs(new object[] { mResult, loReversalfile }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// The result is a string, not a zip, so it starts as null.
        /// </summary>
        public void AddLicenseActAsync(string lcFileName, string tcOption, object userState = null)
        {
            string mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    // This runs through the book type transfer business class, even though the
                    // client method is named for the license act.
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.AddLicenseAct(lcFileName, tcOption);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.AddLicenseActCompleted != null)
                        this.AddLicenseActCompleted(this, new AddLicenseActCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Builds a manual span journal entry. The exchange list is passed to either path as is.
        /// </summary>
        public void GetManualSpanJVDetAsync(List<Model.getExchangemaster> tcExchange, DateTime ldStartDate, DateTime ldEndDate, string OptionName, string tcSeriescode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcSpecialjv, string tcOffsetaccount, int tnOnlyothershort, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.GetManualSpanJVDet(tcExchange, ldStartDate, ldEndDate, OptionName, tcSeriescode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcSpecialjv, tcOffsetaccount, tnOnlyothershort);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.GetManualSpanJVDetCompleted != null)
                        this.GetManualSpanJVDetCompleted(this, new GetManualSpanJVDetCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Client pledge details. The args carry { result, XML file name }.
        /// </summary>
        public void GetClientPldgeDetailsAsync(DateTime tdTransdate, DateTime tdMarketdate, int tnExchangepledge, object userState = null)
        {
            Model.clsZipFile mResult = null;
            string lcXmlFileName = string.Empty;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    // The XML file name is a ref parameter here and an out parameter in the remote
                    // call. Both paths leave it in lcXmlFileName.
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.GetClientPldgeDetails(out lcXmlFileName, tdTransdate, tdMarketdate, tnExchangepledge);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.GetClientPldgeDetailsCompleted != null)
                        this.GetClientPldgeDetailsCompleted(this, new GetClientPldgeDetailsCompletedEventArgs(new object[] { mResult, lcXmlFileName }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Exports exchange pledge scrip. Only the main result goes into the completed args.
        /// </summary>
        public void ExportExcPledgeScripAsync(DateTime tdTransactiondate, string tcXmlFile, string tcExchangecode, string tcOperation, object userState = null)
        {
            Model.clsZipFile mResult = null;
            // The remote contract places this out parameter last, unlike the other calls in this
            // class.
            Model.clsZipFile path = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.ExportExcPledgeScrip(tdTransactiondate, tcXmlFile, tcExchangecode, tcOperation, out path);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.ExportExcPledgeScripCompleted != null)
                        this.ExportExcPledgeScripCompleted(this, new ExportExcPledgeScripCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Reads the series master through the SEBI payout business class.
        /// </summary>
        public void getSeriesMasterAsync(object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.getSeriesMaster();
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getSeriesMasterCompleted != null)
                        this.getSeriesMasterCompleted(this, new getSeriesMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Funds transfer details. The payment, receipt and journal series code and tag pairs are
        /// passed in the same order on both paths.
        /// </summary>
        public void GetFundsTransferDetAsync(string tcFiletouse, int tnchkClientbocode, string tcFilepath, string tcPySeriescode, string tcPySeriestag, string tcReSeriescode, string tcReSeriestag, string tcJvSeriescode, string tcJvSeriestag, DateTime dtTransactiondate, string tcExchange, int tnPurpose, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.GetFundsTransferDet(tcFiletouse, tnchkClientbocode, tcFilepath, tcPySeriescode, tcPySeriestag, tcReSeriescode, tcReSeriestag, tcJvSeriescode, tcJvSeriestag, dtTransactiondate, tcExchange, tnPurpose);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.GetFundsTransferDetCompleted != null)
                        this.GetFundsTransferDetCompleted(this, new GetFundsTransferDetCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// GST details for an exchange. Both the transaction date and the start and end range are
        /// passed on to the callee.
        /// </summary>
        public void GetGstDetailsAsync(string tcExchange, DateTime tdTransDate, DateTime tdStartDate, DateTime tdEndDate, string tcoptionType, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.GetGstDetails(tcExchange, tdTransDate, tdStartDate, tdEndDate, tcoptionType);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.GetGstDetailsCompleted != null)
                        this.GetGstDetailsCompleted(this, new GetGstDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// The business layer method here is getscsigstexp, while the remote operation is
        /// Expscsigstdet. Both receive the same date range.
        /// </summary>
        public void ExpscsigstdetAsync(DateTime tdStarddate, DateTime tdEnddate, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.Expscsigstdet(tdStarddate, tdEnddate);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.ExpscsigstdetCompleted != null)
                        this.ExpscsigstdetCompleted(this, new ExpscsigstdetCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Client ad hoc details for a date range, delivered as a single zip.
        /// </summary>
        public void getClientAdhocDtlsAsync(DateTime tdStarddate, DateTime tdEnddate, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.getClientAdhocDtls(tdStarddate, tdEnddate);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getClientAdhocDtlsCompleted != null)
                        this.getClientAdhocDtlsCompleted(this, new getClientAdhocDtlsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Receipt entry movement for one client. The args carry { result, file name }.
        /// </summary>
        public void getReceiptEntryMovementAsync(string vClientCode, object userState = null)
        {
            Model.clsZipFile mResult = null;
            // Starts as an empty string so the handler never sees null when the call fails early.
            string vFileName = string.Empty;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.getReceiptEntryMovement(vClientCode, out vFileName);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getReceiptEntryMovementCompleted != null)
                        this.getReceiptEntryMovementCompleted(this, new getReceiptEntryMovementCompletedEventArgs(new object[] { mResult, vFileName }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Saves a receipt entry movement. The result is a bool and stays false if the call throws.
        /// </summary>
        public void setReceiptEntryMovementAsync(string vReceiptSpanXmlFile, string vClientCode, object userState = null)
        {
            // Defaults to false, so a handler must check the error before treating false as a
            // rejection.
            bool mResult = false;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.setReceiptEntryMovement(vReceiptSpanXmlFile, vClientCode);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.setReceiptEntryMovementCompleted != null)
                        this.setReceiptEntryMovementCompleted(this, new setReceiptEntryMovementCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Mobile trading export. The args carry { result, zip }.
        /// </summary>
        public void FTMobileTradingAsync(Model.FTMobileTrading _Ftmobiletrading, string tcFirmfilter, int tnEntiredate, DateTime tdStartdate, DateTime tdEnddate, string tcVersioncontrol, int tnConverttoonline, int tnOnlymodified, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Model.clsZipFile lozip = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.FTMobileTrading(out lozip, _Ftmobiletrading, tcFirmfilter, tnEntiredate, tdStartdate, tdEnddate, tcVersioncontrol, tnConverttoonline, tnOnlymodified);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.FTMobileTradingCompleted != null)
                        this.FTMobileTradingCompleted(this, new FTMobileTradingCompletedEventArgs(new object[] { mResult, lozip }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// IPO file export through the mutual fund business class.
        /// </summary>
        public void ipofileexpAsync(DateTime tdStartdate, DateTime tdEnddate, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.ipofileexp(tdStartdate, tdEnddate);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.ipofileexpCompleted != null)
                        this.ipofileexpCompleted(this, new ipofileexpCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Payment receipt for a client up to an end date. The args carry { result, file name }.
        /// </summary>
        public void getpaymentrecptAsync(string tcClientcode, DateTime tdEnddate, object userState = null)
        {
            Model.clsZipFile mResult = null;
            string vFileName = string.Empty;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.getpaymentrecpt(tcClientcode, tdEnddate, out vFileName);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getpaymentrecptCompleted != null)
                        this.getpaymentrecptCompleted(this, new getpaymentrecptCompletedEventArgs(new object[] { mResult, vFileName }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }
        
        /// <summary>
        /// Dividend reconciliation. The business layer method is getDivReconcilation and the remote
        /// operation is getDividendReco.
        /// </summary>
        public void getDividendRecoAsync(string tcClientcode, DateTime tdUptoDate, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.getDividendReco(tcClientcode, tdUptoDate);
                    }
                }catch (Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                    if (this.getDividendRecoCompleted != null)
                        this.getDividendRecoCompleted(this, new getDividendRecoCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
            t1.Start();
        }

        /// <summary>
        /// Physical flag processing for a file and a main file name.
        /// </summary>
        public void physicalflagAsync(string tcFilename, string tcMainFilename, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            System.Threading.Thread t1 = new System.Threading.Thread(delegate ()
            {
                try
                {
                    if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var rVal = ServiceFactory.CreateUtilityServiceClient();
                        mResult = rVal.physicalflag(tcFilename, tcMainFilename);
                    }
                }catch (Exception ex) { _Exception = ex; }
                // This dispatch queues an empty action, so no completed event is raised for this
                // call.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate {
                }));
            });
            t1.Start();
        }
    }
}
