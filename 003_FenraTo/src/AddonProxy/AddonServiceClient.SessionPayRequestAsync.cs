/*
 * Runs each add-on service operation on a background thread and reports its outcome through a
 * matching Completed event. The work happens either in-process, through a business-logic class
 * built with CurrentUserObj when TwoTier is true, or through a fresh service client from
 * ServiceFactory otherwise. Every method follows the same shape: results and any caught exception
 * are held in locals, then a delegate is queued on the WPF application dispatcher. That delegate
 * packs them into the event args, so handlers always run on the UI thread. The Cancelled flag is
 * always false, and userState is passed through unchanged so callers can match a completion to its
 * request.
 */
namespace FenraTo.AddonProxy
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.ServiceModel;
    using System.Threading.Tasks;
    using Model;

    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService
    {
        /// <summary>
        /// Passes the first three arguments on; the userState given here is not forwarded.
        /// </summary>
        public void getSampleFilesAsync(string cFileType, string cInternalFileFormat, AppControls.BaseControl _BaseControl, object userState = null) 
        {
            getSampleFilesAsync(cFileType, cInternalFileFormat, _BaseControl);
        }

        #region "GetNewVersionNo"
        /// <summary>
        /// Asks for the version to move to from vCurrentVersionNo and raises
        /// GetNewVersionNoCompleted with three values: the returned string, the zip name and the
        /// number of files in that zip.
        /// </summary>
        public void GetNewVersionNoAsync(string vApplicationName, string vVersionFolderName, string vCurrentVersionNo, string DevDllVer, object userState = null)
        {
            // DoWork runs on a thread-pool thread, so it must not touch UI objects; results reach
            // the UI only through the dispatcher call at the end.
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;
                string mResult = null;
                // These starting values are what the completion args carry if the call throws
                // before assigning the out parameters. They are also needed because the closure
                // below reads the variables after a try block that may not have completed.
                string vVersionZipName = string.Empty;
                int vNoOfFilesInZip = 0;

                try
                {
                    // TwoTier selects an in-process call into the business layer; otherwise the
                    // same operation goes over the service contract.
                    if (TwoTier == true)
                    {
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).GetNewVersionNo(vApplicationName, vVersionFolderName, vCurrentVersionNo, DevDllVer, out vVersionZipName, out vNoOfFilesInZip);
                    }
                    else
                    {
                        // A new client is created for each call. The service proxy's signature
                        // puts the out parameters first, unlike the business-layer method above.
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient(); mResult = client1.GetNewVersionNo(out vVersionZipName, out vNoOfFilesInZip, vApplicationName, vVersionFolderName, vCurrentVersionNo, DevDllVer);
                    }
                }
                catch (Exception ex)
                {
                    // The exception is not rethrown; it travels to handlers through the Error
                    // property of the completion args, so callers must check Error before reading
                    // results.
                    _Exception = ex;
                }

                // BeginInvoke only queues the delegate and returns, so the worker finishes without
                // waiting for the handlers. The captured locals are read on the UI thread after
                // the worker has finished writing them.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // The array order (result, zip name, file count) is the index order the
                    // completion args type reads, so it must be kept in step with that type.
                    if (this.GetNewVersionNoCompleted != null)
                        this.GetNewVersionNoCompleted(this, new GetNewVersionNoCompletedEventArgs(new object[] { mResult, vVersionZipName, vNoOfFilesInZip }, _Exception, false, userState));
                });
            };
            // Returns at once; the caller learns the outcome only from GetNewVersionNoCompleted.
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "Logout"
        /// <summary>
        /// Logs out cOperator. Neither path returns a value, so LogoutCompleted gets plain
        /// AsyncCompletedEventArgs carrying only the exception, if any, and userState.
        /// </summary>
        public void LogoutAsync(string cOperator, object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;

                try
                {
                    if (TwoTier == true)
                    {
                        new BLL.bllLDClassLibrary(CurrentUserObj).Logout(cOperator);
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient();
                        client1.Logout(cOperator);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.LogoutCompleted != null)
                        this.LogoutCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "CheckConn"
        /// <summary>
        /// Checks the connection and raises CheckConnCompleted with the returned string as its
        /// single result.
        /// </summary>
        public void CheckConnAsync(object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;
                string mResult = null;

                try
                {
                    if (TwoTier == true)
                    {
                        // In two-tier mode nothing is contacted. A fixed string is reported, so
                        // handlers see the same result shape as from the service.
                        mResult = "99~";
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient();
                        mResult = client1.CheckConn();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.CheckConnCompleted != null)
                        this.CheckConnCompleted(this, new CheckConnCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "DownloadPdfZip"
        /// <summary>
        /// Builds a zip of documents listed in a compressed, serialized file and reports the new
        /// zip's name, or null when there is nothing to zip.
        /// </summary>
        public void DownloadPdfZipAsync(string FileName, object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;
                string mResult = null;

                try
                {
                    if (TwoTier == true)
                    {
                        // The path is formed by plain concatenation, so FileName is appended
                        // directly to whatever getDownloadPath returns.
                        byte[] convertFileToByteArr = BLL.Compressor.ConvertFileToByteArr(bllBase.getDownloadPath() + FileName);
                        byte[] uncompressByteArray = BLL.Compressor.getUncompressByteArray(convertFileToByteArr, string.Empty);
                        // The as cast yields null instead of throwing when the deserialized object
                        // is not a List<string>, which sends the flow to the empty-result case
                        // below.
                        List<string> vDocFileList = Serialization.Server.Deserialize(uncompressByteArray) as List<string>;
                        // A new GUID makes each zip name distinct, so repeated calls with the same
                        // FileName do not collide.
                        string vPdfZipName = "PdfZip_" + Guid.NewGuid().ToString();

                        // For a null or empty list no zip is created and mResult stays null with
                        // no exception, so handlers must treat a null result as "nothing to
                        // download".
                        if (vDocFileList != null && vDocFileList.Count > 0)
                        {
                            BLL.Compressor.createZip(vPdfZipName, vDocFileList.ToArray());
                            mResult = vPdfZipName;
                        }
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient();
                        mResult = client1.DownloadPdfZip(FileName);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.DownloadPdfZipCompleted != null)
                        this.DownloadPdfZipCompleted(this, new DownloadPdfZipCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "WELTEZASingleSign"
        /// <summary>
        /// Signs in with Token for the given firm number and year. Handlers receive the resulting
        /// modUser, which the local path gets from bllUserConfig rather than bllLDClassLibrary.
        /// </summary>
        public void WELTEZASingleSignAsync(string Token, string WELTEZAFirmNo, string WELTEZAFayear, object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;
                modUser mResult = null;

                try
                {
                    if (TwoTier == true)
                    {
                        mResult = new BLL.bllUserConfig(CurrentUserObj).WELTEZASingleSign(Token, WELTEZAFirmNo, WELTEZAFayear);
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient(); mResult = client1.WELTEZASingleSign(Token, WELTEZAFirmNo, WELTEZAFayear);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.WELTEZASingleSignCompleted != null)
                        this.WELTEZASingleSignCompleted(this, new WELTEZASingleSignCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "OptionHistory"
        /// <summary>
        /// Records menu usage and raises OptionHistoryCompleted with only the error state.
        /// </summary>
        public void OptionHistoryAsync(string MainMenu, string MenuName, int nAspUniqueid, object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;

                try
                {
                    if (TwoTier == true)
                    {
                        // The in-process call supplies six further fixed arguments that the
                        // service contract call does not take, so the two paths are not
                        // argument-for-argument identical.
                        new BLL.bllLDClassLibrary(CurrentUserObj).OptionHistory(MainMenu, MenuName, nAspUniqueid, "V", "", "", 0, true, 1);
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient();
                        client1.OptionHistory(MainMenu, MenuName, nAspUniqueid);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.OptionHistoryCompleted != null)
                        this.OptionHistoryCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "OptionHistoryBase"
        /// <summary>
        /// Same no-result pattern as OptionHistoryAsync, taking a menu name and a state string.
        /// </summary>
        public void OptionHistoryBaseAsync(string vMenuName, string vState, object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;

                try
                {
                    if (TwoTier == true)
                    {
                        new BLL.bllLDClassLibrary(CurrentUserObj).OptionHistoryBase(vMenuName, vState);
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient();
                        client1.OptionHistoryBase(vMenuName, vState);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.OptionHistoryBaseCompleted != null)
                        this.OptionHistoryBaseCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "FiletoClszip"
        /// <summary>
        /// Turns the file at mZipFileLocation into a clsZipFile and raises FiletoClszipCompleted
        /// with it as the only result.
        /// </summary>
        public void FiletoClszipAsync(string mZipFileLocation, object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier == true)
                    {
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).FiletoClszip(mZipFileLocation);
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient(); mResult = client1.FiletoClszip(mZipFileLocation);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.FiletoClszipCompleted != null)
                        this.FiletoClszipCompleted(this, new FiletoClszipCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "LD_Payrequest"
        /// <summary>
        /// Runs the payment-request query with the selection filters and raises
        /// LD_PayrequestCompleted with the clsZipFile result plus the error and date strings as the
        /// call left them.
        /// </summary>
        public void LD_PayrequestAsync(string tcFirmselection, string tcFinancialyear, string tcCodeSelection, string tcPaycategory, string tcProducts, string tcBranch, int tnBranch, string tcNBFC, int tnIntraday, int tnIncludeMargin, int tnIgnoreSubBroker, string p_Error, string p_Date, object userState = null) {
            // Uses a Task instead of a BackgroundWorker. The task is not kept, so the try/catch
            // inside is the only place its failures are observed.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The ref arguments go through these copies, so the values reported later are
                // whatever the call wrote back. If the call throws first, the caller's original
                // inputs are reported.
                string p_Error_ = p_Error;
                string p_Date_ = p_Date;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllPaymentRequest(CurrentUserObj).LD_Payrequest(tcFirmselection, tcFinancialyear, tcCodeSelection, tcPaycategory, tcProducts, tcBranch, tnBranch, tcNBFC, tnIntraday, tnIncludeMargin, tnIgnoreSubBroker, ref p_Error_, ref p_Date_);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().LD_Payrequest(tcFirmselection, tcFinancialyear, tcCodeSelection, tcPaycategory, tcProducts, tcBranch, tnBranch, tcNBFC, tnIntraday, tnIncludeMargin, tnIgnoreSubBroker, ref p_Error_, ref p_Date_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // As in the worker-based methods, the completion is marshalled to the UI thread
                // before the event is raised.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LD_PayrequestCompleted != null) {
                        // The order result, error, date must match the indexes
                        // LD_PayrequestCompletedEventArgs reads.
                        this.LD_PayrequestCompleted(this, new LD_PayrequestCompletedEventArgs(new object[] {
                                mResult, p_Error_, p_Date_}, _Exception, false, userState));
                    }
                }));
            });
        }
        #endregion

        #region "LD_Payrequest_Loaded"
        /// <summary>
        /// Loads initial payment-request data. Locally this calls PayReqLoad, while the service
        /// path calls LD_Payrequest_Loaded, and the clsZipFile is reported as the single result.
        /// </summary>
        public void LD_Payrequest_LoadedAsync(object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier == true)
                    {
                        mResult = new BLL.bllPaymentRequest(CurrentUserObj).PayReqLoad();
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient(); mResult = client1.LD_Payrequest_Loaded();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.LD_Payrequest_LoadedCompleted != null)
                        this.LD_Payrequest_LoadedCompleted(this, new LD_Payrequest_LoadedCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "LD_MELVATOR_Payrequest_Loaded"
        /// <summary>
        /// The same loading pattern for the MELVATOR payment request, with a local business method of a
        /// different name.
        /// </summary>
        public void LD_MELVATOR_Payrequest_LoadedAsync(object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier == true)
                    {
                        // Only the business-layer method name differs from the service operation.
                        // Both results travel as a clsZipFile.
                        mResult = new BLL.bllPaymentRequest(CurrentUserObj).LD_MELVATORPayProcessDetails();
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient(); mResult = client1.LD_MELVATOR_Payrequest_Loaded();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // A null result with a null Error is passed on as is; handlers cannot tell it
                    // apart from a failed call unless they check both.
                    if (this.LD_MELVATOR_Payrequest_LoadedCompleted != null)
                        this.LD_MELVATOR_Payrequest_LoadedCompleted(this, new LD_MELVATOR_Payrequest_LoadedCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "DuplicateChequeNo"
        /// <summary>
        /// Runs the cheque-number check for CashBank, ChequeNo and VoucherNo. Neither call returns
        /// a value, so handlers learn only whether an exception was raised, through Error.
        /// </summary>
        public void DuplicateChequeNoAsync(string CashBank, string ChequeNo, string VoucherNo, object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;

                try
                {
                    if (TwoTier == true)
                    {
                        new BLL.bllLDClassLibrary(CurrentUserObj).DuplicateChequeNo(CashBank, ChequeNo, VoucherNo);
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient();
                        client1.DuplicateChequeNo(CashBank, ChequeNo, VoucherNo);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.DuplicateChequeNoCompleted != null)
                        this.DuplicateChequeNoCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "DuplClientChqNo"
        /// <summary>
        /// Same pattern as DuplicateChequeNoAsync, calling DuplClientChqNo on both paths with
        /// identical arguments.
        /// </summary>
        public void DuplClientChqNoAsync(string CashBank, string ChequeNo, string VoucherNo, object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;

                try
                {
                    if (TwoTier == true)
                    {
                        new BLL.bllLDClassLibrary(CurrentUserObj).DuplClientChqNo(CashBank, ChequeNo, VoucherNo);
                    }
                    else
                    {
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient();
                        client1.DuplClientChqNo(CashBank, ChequeNo, VoucherNo);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.DuplClientChqNoCompleted != null)
                        this.DuplClientChqNoCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                });
            };
            vWorker.RunWorkerAsync();
        }
        #endregion

        #region "GetFirmDetails"
        /// <summary>
        /// Fetches firm details and hands the completion args every returned value, in the order
        /// GetFirmDetailsCompletedEventArgs reads them.
        /// </summary>
        public void GetFirmDetailsAsync(object userState = null)
        {
            var vWorker = new System.ComponentModel.BackgroundWorker();
            vWorker.DoWork += delegate (object s1, DoWorkEventArgs e1)
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Every out variable starts with a value so the completion delegate can read it
                // even when the call throws. On a normal return the callee must assign them all,
                // so these defaults then disappear.
                string p_Error = string.Empty;
                string p_DllVersion = string.Empty;
                string ReportURI = string.Empty;
                string ChatURI = string.Empty;
                string tcBrokerName = string.Empty;
                string RegAdd1 = string.Empty;
                string RegAdd2 = string.Empty;
                string RegAdd3 = string.Empty;
                string CorrAdd1 = string.Empty;
                string CorrAdd2 = string.Empty;
                string CorrAdd3 = string.Empty;
                bool DuplexEnable = false;
                bool MultiLogin = false;
                // 808 is the value reported for NetTCPPort only when the call fails before setting
                // it.
                int NetTCPPort = 808;

                try
                {
                    if (TwoTier == true)
                    {
                        // The local method carries a Bll suffix but takes the same fourteen out
                        // parameters, in the same order, as the service operation.
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).GetFirmDetailsBll(out p_Error, out p_DllVersion, out ReportURI, out ChatURI, out tcBrokerName, out RegAdd1, out RegAdd2, out RegAdd3, out CorrAdd1, out CorrAdd2, out CorrAdd3, out DuplexEnable, out MultiLogin, out NetTCPPort);
                    }
                    else
                    {
                        // The service path fills the same variables, so the completion array below
                        // is built the same way whichever branch ran.
                        AddonServiceClient client1 = ServiceFactory.CreateAddonServiceClient(); mResult = client1.GetFirmDetails(out p_Error, out p_DllVersion, out ReportURI, out ChatURI, out tcBrokerName, out RegAdd1, out RegAdd2, out RegAdd3, out CorrAdd1, out CorrAdd2, out CorrAdd3, out DuplexEnable, out MultiLogin, out NetTCPPort);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // The event is read without this, unlike the other methods, but it refers to
                    // the same instance event. A handler added after the check is not called for
                    // this completion.
                    if (GetFirmDetailsCompleted != null)
                        GetFirmDetailsCompleted(this, new GetFirmDetailsCompletedEventArgs(new object[] { mResult, p_Error, p_DllVersion, ReportURI, ChatURI, tcBrokerName, RegAdd1, RegAdd2, RegAdd3, CorrAdd1, CorrAdd2, CorrAdd3, DuplexEnable, MultiLogin, NetTCPPort }, _Exception, false, userState));
                });
            };
            // Starts the worker; GetFirmDetailsCompleted fires later on the UI thread with all
            // fifteen values or with an exception in Error.
            vWorker.RunWorkerAsync();
        }
        #endregion
    }
}
