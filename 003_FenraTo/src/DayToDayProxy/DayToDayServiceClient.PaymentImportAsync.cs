/*
 * Runs day-to-day back-office operations without blocking the caller and reports each result
 * through an event. Each method starts a new thread that runs one operation: in process through a
 * BLL class built with CurrentUserObj when TwoTier is set, or otherwise through a fresh
 * DayToDayServiceClient from ServiceFactory. The result and any caught exception are then queued
 * to the WPF application dispatcher, which raises the matching Completed event with event args
 * built from an object array, the exception and a false cancelled flag. The methods return as soon
 * as the thread starts, so callers subscribe to the Completed event to get results, and errors
 * arrive in the event args rather than as thrown exceptions.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {

        /// <summary>
        /// Fetches one clsZipFile. The event args get a one-element array holding it, whether it
        /// came from the local or the remote path.
        /// </summary>
        public void GetYesBankImageAsync(string ImageName, object userState = null) {
            // A thread is created for every call; the lambda captures ImageName and userState, so
            // the worker and the raised event use the values passed to this call.
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                // Stays null on success. If either path throws, it holds that exception and
                // mResult keeps whatever it had, which is null when the throw happens before
                // assignment.
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    // TwoTier is read when the thread runs, not when the method is called. A
                    // change in between decides which path this call takes.
                    if (TwoTier)
                    {
                        // In-process path: the business class is built with the current user
                        // object and runs synchronously on this worker thread.
                        mResult = new BLL.bllYesBankReceipt(CurrentUserObj).GetYesBankImage(ImageName);
                    }
                    else
                    {
                        // Remote path: a new client is created for this call, so the worker thread
                        // never uses this instance's own channel.
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        // This synchronous call blocks only the worker thread, which keeps the UI
                        // responsive while the service works.
                        mResult = cls1.GetYesBankImage(ImageName);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                // BeginInvoke queues the raise onto the UI dispatcher, so handlers run on the UI
                // thread and can update controls; the worker thread ends without waiting. The null
                // check runs at dispatch time, so a handler added after the call but before
                // dispatch still gets the result. The false argument marks the operation as not
                // cancelled.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (GetYesBankImageCompleted != null) GetYesBankImageCompleted(this, new GetYesBankImageCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            // Start returns immediately, so the method returns before the operation has begun or
            // finished.
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Same thread-and-dispatch pattern; the XML file name, branch code and both third-party
        /// values go unchanged to both paths, which must take them in the same order.
        /// </summary>
        public void AtomBankAddAsync(string tcAtombankXmlfile, string BranchCode, int tnThirdpartycollection, string tcThirdPartyaccount, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The local path uses the same business class as the image fetch above,
                        // here for the add operation.
                        mResult = new BLL.bllYesBankReceipt(CurrentUserObj).AtomBankAdd(tcAtombankXmlfile, BranchCode, tnThirdpartycollection, tcThirdPartyaccount);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.AtomBankAdd(tcAtombankXmlfile, BranchCode, tnThirdpartycollection, tcThirdPartyaccount);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (AtomBankAddCompleted != null) AtomBankAddCompleted(this, new AtomBankAddCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Imports payment data from the named XML file and raises PaymentImportDataCompleted with
        /// one clsZipFile result.
        /// </summary>
        public void PaymentImportDataAsync(string tcAtombankXmlfile, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // In process, this runs through the same business class as the two methods
                        // above.
                        mResult = new BLL.bllYesBankReceipt(CurrentUserObj).PaymentImportData(tcAtombankXmlfile);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.PaymentImportData(tcAtombankXmlfile);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (PaymentImportDataCompleted != null) PaymentImportDataCompleted(this, new PaymentImportDataCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Loads maker-checker payment data for a date range, with the include and option arguments
        /// forwarded unchanged; the result is a clsZipFile.
        /// </summary>
        public void PaymentCheckerMakerAsync(System.DateTime tdEffectiveDate, System.DateTime tdLastDate, int IncludeFO, int ThisrPartyCheque, string OptioName, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The local path switches to bllMakerChecker, while the remote path calls
                        // the same operation name on the service.
                        mResult = new BLL.bllMakerChecker(CurrentUserObj).PaymentCheckerMaker(tdEffectiveDate, tdLastDate, IncludeFO, ThisrPartyCheque, OptioName);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.PaymentCheckerMaker(tdEffectiveDate, tdLastDate, IncludeFO, ThisrPartyCheque, OptioName);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (PaymentCheckerMakerCompleted != null) PaymentCheckerMakerCompleted(this, new PaymentCheckerMakerCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Unlike the methods above, the result here is a string, so the event args carry a string
        /// or null.
        /// </summary>
        public void PaymentCheckerMakerSaveAsync(string FileName, string OptionName, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The local method is PaymentMakerCheckerSave while the remote one is
                        // PaymentCheckerMakerSave; both get the file name and option name in the
                        // same order.
                        mResult = new BLL.bllMakerChecker(CurrentUserObj).PaymentMakerCheckerSave(FileName, OptionName);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.PaymentCheckerMakerSave(FileName, OptionName);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (PaymentCheckerMakerSaveCompleted != null) PaymentCheckerMakerSaveCompleted(this, new PaymentCheckerMakerSaveCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Deletes by voucher numbers. The list is read only when the thread runs, so changes the
        /// caller makes to it before then reach the operation.
        /// </summary>
        public void PaymentCheckerMakerDeleteAsync(System.Collections.Generic.List<string> VouchrNumber, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The local path needs an array, so ToArray copies the list here; a null
                        // list throws at this point and the exception reaches the handler through
                        // the event args.
                        mResult = new BLL.bllMakerChecker(CurrentUserObj).PaymentCheckerMakerDelete(VouchrNumber.ToArray());
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        // The remote path passes the List itself instead of a copied array.
                        mResult = cls1.PaymentCheckerMakerDelete(VouchrNumber);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (PaymentCheckerMakerDeleteCompleted != null) PaymentCheckerMakerDeleteCompleted(this, new PaymentCheckerMakerDeleteCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Takes date, exchange, book type and range filters and returns accrued data as a
        /// clsZipFile.
        /// </summary>
        public void getAccruedrealizedAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcDatacriteria, string tcExchangeoperation, int tnDifference, string p_Error, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // p_Error is passed by ref to both paths. Only mResult goes into the event
                        // args, so any value written to p_Error stays inside this thread.
                        mResult = new BLL.bllAccuredBrok(CurrentUserObj).getAccruedrealized(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcDatacriteria, tcExchangeoperation, tnDifference, ref p_Error);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.getAccruedrealized(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcDatacriteria, tcExchangeoperation, tnDifference, ref p_Error);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (getAccruedrealizedCompleted != null) getAccruedrealizedCompleted(this, new getAccruedrealizedCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Sends a list of Institutionalsumm rows with a transaction date and menu id. The string
        /// result reaches the handler through UpdateOmgeoBlCompleted.
        /// </summary>
        public void UpdateOmgeoBlAsync(System.Collections.Generic.List<Model.Institutionalsumm> mList, System.DateTime tdTransactionDate, int tnMenuUniqueID, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The local method is named UpdateOmgeoblock; the remote operation is
                        // UpdateOmgeoBl. Both take the same three arguments.
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).UpdateOmgeoblock(mList, tdTransactionDate, tnMenuUniqueID);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.UpdateOmgeoBl(mList, tdTransactionDate, tnMenuUniqueID);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (UpdateOmgeoBlCompleted != null) UpdateOmgeoBlCompleted(this, new UpdateOmgeoBlCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Searches clients using the firm number, filter condition, branch filter and substring,
        /// which are passed in the same order to both paths.
        /// </summary>
        public void GetsearchClientAsync(string tcFirmnumber, string tcFiltercond, string tcBranchFilter, string tcSubstring, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // In process, this is handled by getSearchClientlist on
                        // bllBeneficiaryDivAllocation, which also serves the dividend allocation
                        // methods below.
                        mResult = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).getSearchClientlist(tcFirmnumber, tcFiltercond, tcBranchFilter, tcSubstring);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.GetsearchClient(tcFirmnumber, tcFiltercond, tcBranchFilter, tcSubstring);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (GetsearchClientCompleted != null) GetsearchClientCompleted(this, new GetsearchClientCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Fetches master details for the two strings given; the remote operation Getmaster
        /// corresponds to GetMasterDetails locally.
        /// </summary>
        public void GetmasterAsync(string tcMainstring, string tcstring, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).GetMasterDetails(tcMainstring, tcstring);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.Getmaster(tcMainstring, tcstring);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (GetmasterCompleted != null) GetmasterCompleted(this, new GetmasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Computes dividend allocation from the beneficiary rows, scrip, date, rate per share,
        /// debit quantity and the allocate-by-quantity flag.
        /// </summary>
        public void GetDivallocationDetAsync(System.Collections.Generic.List<Model.BeneficiaryDivAllocationSC> mList, string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, int tnDebitqtyforDiv, bool tlAllocatebyqty, string tcScripxmlfile, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The list goes straight to the local method; only the remote path goes
                        // through the service client.
                        mResult = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).GetDivAllocation(mList, tcScripcode, tdTransactiondt, tnRatepershare, tnDebitqtyforDiv, tlAllocatebyqty, tcScripxmlfile);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.GetDivallocationDet(mList, tcScripcode, tdTransactiondt, tnRatepershare, tnDebitqtyforDiv, tlAllocatebyqty, tcScripxmlfile);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (GetDivallocationDetCompleted != null) GetDivallocationDetCompleted(this, new GetDivallocationDetCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Exports a JV for dividend allocation. All twenty-one arguments are forwarded by
        /// position, so the two calls below must keep the same order.
        /// </summary>
        public void ExportJVfordivallocationAsync(string tcXmlfilename, string tcScripcode, string tcScripname, string tcJvnumber, int tnUseseries, string tcDebitaccode, string tcExchCode, string tcNarraion1, string tcNarraion2, string tcNarraion3, string tcNarraion4, string tcSeriscode, string tcSeriestag, System.DateTime tdUpdatedt, System.DateTime tdJvDate, int tnMarkDebitqty, double tnRatepershare, bool tbBeneficiarydiv, bool lbScripimport, string tcTdsaccount, double tnTdsrate, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // Arguments such as the TDS account and rate, the narration lines and the
                        // series code and tag go unchanged to JvExportforBenDiv.
                        mResult = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).JvExportforBenDiv(tcXmlfilename, tcScripcode, tcScripname, tcJvnumber, tnUseseries, tcDebitaccode, tcExchCode, tcNarraion1, tcNarraion2, tcNarraion3, tcNarraion4, tcSeriscode, tcSeriestag, tdUpdatedt, tdJvDate, tnMarkDebitqty, tnRatepershare, tbBeneficiarydiv, lbScripimport, tcTdsaccount, tnTdsrate);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.ExportJVfordivallocation(tcXmlfilename, tcScripcode, tcScripname, tcJvnumber, tnUseseries, tcDebitaccode, tcExchCode, tcNarraion1, tcNarraion2, tcNarraion3, tcNarraion4, tcSeriscode, tcSeriestag, tdUpdatedt, tdJvDate, tnMarkDebitqty, tnRatepershare, tbBeneficiarydiv, lbScripimport, tcTdsaccount, tnTdsrate);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (ExportJVfordivallocationCompleted != null) ExportJVfordivallocationCompleted(this, new ExportJVfordivallocationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Looks up the last series number for a series code and returns it inside a clsZipFile.
        /// </summary>
        public void GetLastseriesnoAsync(string tcSeriescode, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).GetLastseriesnumber(tcSeriescode);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.GetLastseriesno(tcSeriescode);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (GetLastseriesnoCompleted != null) GetLastseriesnoCompleted(this, new GetLastseriesnoCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Here userState has no default, so callers must pass it.
        /// </summary>
        public void GetDivPoolAllocationAsync(string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, System.DateTime tdEnddate, string tcScripxmlfile, object userState) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).GetDivPoolAllocation(tcScripcode, tdTransactiondt, tnRatepershare, tdEnddate, tcScripxmlfile);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        // The remote operation is getDivPoolAlloc, and the local one is
                        // GetDivPoolAllocation on the same business class.
                        mResult = cls1.getDivPoolAlloc(tcScripcode, tdTransactiondt, tnRatepershare, tdEnddate, tcScripxmlfile);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                // The event raised is getDivPoolAllocCompleted, not one named after this method,
                // so handlers must subscribe to that event.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (getDivPoolAllocCompleted != null) getDivPoolAllocCompleted(this, new getDivPoolAllocCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Checks the lock status for a JV date. userState must be passed here too, and completion
        /// raises getLockstateCompleted.
        /// </summary>
        public void GetLockstatusAsync(System.DateTime tdJvdate, object userState) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                // The result is a value type, so it starts at 0. On failure the handler gets 0
                // together with the exception, and should check the error before reading the
                // number.
                int mResult = default(int);
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).GetLockstatus(tdJvdate);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        // The remote operation is getLockstate, and the local one is
                        // GetLockstatus.
                        mResult = cls1.getLockstate(tdJvdate);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (getLockstateCompleted != null) getLockstateCompleted(this, new getLockstateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Uses bllPOAPayin in process; the selection number, transaction date and two strings are
        /// forwarded unchanged.
        /// </summary>
        public void getcompaylistAsync(int tnAngleselection, System.DateTime tdTransaction, string tcMainstring, string tcSubstring, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllPOAPayin(CurrentUserObj).getcompaylist(tnAngleselection, tdTransaction, tcMainstring, tcSubstring);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.getcompaylist(tnAngleselection, tdTransaction, tcMainstring, tcSubstring);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (getcompaylistCompleted != null) getcompaylistCompleted(this, new getcompaylistCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
        
        /// <summary>
        /// Reverses JVs in a number range and returns two values: the main clsZipFile and a second
        /// file detail.
        /// </summary>
        public void GetJvForReversalFinanceAsync(string tcStartJvnumber, string tcEndJvnumber, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Holds the second output. It starts at its default value so it can go into the
                // event args even when the call throws.
                Model.clsZipFile vFileDetail = default(Model.clsZipFile);
                try
                {
                    if (TwoTier)
                    {
                        // The local method fills the second output through ref.
                        mResult = new BLL.DayToDay.Demat_Stock_Transfer.bllJvForReversalFinance(CurrentUserObj).GetJvForReversalFinance(tcStartJvnumber, tcEndJvnumber, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, ref vFileDetail);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        // The remote method fills the second output through out.
                        mResult = cls1.GetJvForReversalFinance(tcStartJvnumber, tcEndJvnumber, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, out vFileDetail);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                // The event args array holds mResult first and vFileDetail second, and the
                // completed event args read results by that position.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (GetJvForReversalFinanceCompleted != null) GetJvForReversalFinanceCompleted(this, new GetJvForReversalFinanceCompletedEventArgs(new object[] { mResult, vFileDetail }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }

        /// <summary>
        /// Loads POA pay-in details for a transaction date and option through bllPOAPayin or the
        /// service, and raises POAPayinDetailsCompleted with one clsZipFile.
        /// </summary>
        public void POAPayinDetailsAsync(System.DateTime TranDate, string tcOption, object userState = null) {
            System.Threading.Thread pth = new System.Threading.Thread(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllPOAPayin(CurrentUserObj).POAPayinDetails(TranDate, tcOption);
                    }
                    else
                    {
                        DayToDayServiceClient cls1 = ServiceFactory.CreateDayToDayClient();
                        mResult = cls1.POAPayinDetails(TranDate, tcOption);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (POAPayinDetailsCompleted != null) POAPayinDetailsCompleted(this, new POAPayinDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
            pth.Start();
            return;
        }
    }
}
