/*
 * Gives each master-data operation an event-based async entry point. A short overload forwards
 * with a null userState. The full overload fetches or saves data in one of two ways: through an
 * in-process BLL class built with CurrentUserObj when TwoTier is set, or through a
 * MasterServiceClient from ServiceFactory otherwise. Any exception is caught and kept, and the
 * result, the exception and userState are then handed to the matching Completed event by a
 * BeginInvoke on the application's dispatcher, so handlers run on the UI thread. Only
 * getcommodityDetAsync moves its work onto a Task; the other methods finish the call on the
 * caller's thread and defer only the event. Three lookups also report through the shared
 * RoleButton field.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using Model;

namespace FenraTo.MasterProxy
{
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService
    {

        /// <summary>
        /// Forwards to the overload below with no user state, so the Completed handler sees null as
        /// its userState.
        /// </summary>
        public void getcommodityDetAsync()
        {
            this.getcommodityDetAsync(null);
        }

        /// <summary>
        /// The work is queued with Task.Factory.StartNew, so this method can return before the
        /// service call is made, unlike every other method in this file.
        /// </summary>
        public void getcommodityDetAsync(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // tcExch, tcState and tcSearchCode are never assigned, so getcommodityDet always
                // receives null for all three.
                string tcExch = default(string);
                string tcState = default(string);
                string tcSearchCode = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // This method has no TwoTier branch: the call always goes through a client
                    // from ServiceFactory.
                    mResult = ServiceFactory.CreateMasterClient().getcommodityDet(tcExch, tcState, tcSearchCode);
                }
                catch (System.Exception e) {
                    // The exception is kept rather than rethrown so that it reaches handlers
                    // through the event args; mResult stays null in that case.
                    _Exception = e;
                }
                // The lambda captures mResult, _Exception and userState from the task, so handlers
                // see the values as they were when the task finished, on the dispatcher's thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // With no subscriber the result is dropped; nothing else reports it or the
                    // caught exception.
                    if (this.getcommodityDetCompleted != null) {
                        this.getcommodityDetCompleted(this, new getcommodityDetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Binds here rather than to the overload below, because C# prefers the candidate that
        /// needs no default argument filled in; it passes null explicitly.
        /// </summary>
        public void getDisplayJvInvoicenumberAsync(string tcState, string tcFromDate, string tcToDate)
        {
            this.getDisplayJvInvoicenumberAsync(tcState, tcFromDate, tcToDate, null);
        }

        /// <summary>
        /// Runs the lookup on the caller's thread before returning; only the Completed event is
        /// deferred. With TwoTier the BLLStateWiseStamp is used in-process, otherwise the
        /// same-named method on a service client.
        /// </summary>
        public void getDisplayJvInvoicenumberAsync(string tcState, string tcFromDate, string tcToDate, object userState = null)
        {
            // Stays null if either path throws, so handlers should check the error before reading
            // the result.
            Model.clsZipFile _Result = default(Model.clsZipFile);
            Exception _Exception = null;

            try
            {
                // TwoTier decides the path for this call only; every method here checks it again,
                // so changing it affects the next call.
                if (TwoTier)
                {
                    BLL.BLLStateWiseStamp objTaxMaster = new BLL.BLLStateWiseStamp(CurrentUserObj);
                    _Result = objTaxMaster.getDisplayJvInvoicenumber(tcState, tcFromDate, tcToDate);
                }
                else
                {
                    MasterServiceClient objTaxMaster = ServiceFactory.CreateMasterClient();
                    _Result = objTaxMaster.getDisplayJvInvoicenumber(tcState, tcFromDate, tcToDate);
                }
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            // When called on the UI thread, the event cannot fire until this method has returned
            // and the dispatcher runs the queued action.
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The lone result goes in slot 0 of the results array, which the event args read
                // back by position.
                if (this.getDisplayJvInvoicenumberCompleted != null)
                    this.getDisplayJvInvoicenumberCompleted(this, new getDisplayJvInvoicenumberCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));
        }

        /// <summary>
        /// Short form that passes a null userState to the full overload.
        /// </summary>
        public void getGenerateJvInvoicenumberAsync(string tcState, string tcFromDate, string tcToDate)
        {
            this.getGenerateJvInvoicenumberAsync(tcState, tcFromDate, tcToDate, null);
        }

        /// <summary>
        /// Same flow as the display lookup above, but the result is a string rather than a
        /// clsZipFile; the three strings go through unchanged on both paths.
        /// </summary>
        public void getGenerateJvInvoicenumberAsync(string tcState, string tcFromDate, string tcToDate, object userState = null)
        {
            // Null if the call throws; a successful call may still return null or empty, which is
            // passed on as is.
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.BLLStateWiseStamp objTaxMaster = new BLL.BLLStateWiseStamp(CurrentUserObj);
                    _Result = objTaxMaster.getGenerateJvInvoicenumber(tcState, tcFromDate, tcToDate);
                }
                else
                {
                    // Both paths call a method named getGenerateJvInvoicenumber with the same
                    // argument order.
                    MasterServiceClient objBLLStateWiseStamp = ServiceFactory.CreateMasterClient();

                    _Result = objBLLStateWiseStamp.getGenerateJvInvoicenumber(tcState, tcFromDate, tcToDate);

                }
            }

            catch (Exception ex)
            {
                // Swallowed here and reported only through the Completed event.
                _Exception = ex;
            }
            // The event is raised later on the dispatcher thread, after _Result and _Exception are
            // final.
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getGenerateJvInvoicenumberCompleted != null)
                    this.getGenerateJvInvoicenumberCompleted(this, new getGenerateJvInvoicenumberCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));

        }

        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void InsertUpdateComDetAsync(System.Collections.Generic.List<Model.StateWiseStampSC> lstDetails)
        {
            this.InsertUpdateComDetAsync(lstDetails, null);
        }

        /// <summary>
        /// The list is passed on as given; this method does not check it for null or emptiness on
        /// either path, so any such handling rests with the callee.
        /// </summary>
        public void InsertUpdateComDetAsync(System.Collections.Generic.List<Model.StateWiseStampSC> lstDetails, object userState = null)
        {
            // Holds the string returned by InsertUpdateComDet, or null when the call throws.
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.BLLStateWiseStamp objStateWiseStamp = new BLL.BLLStateWiseStamp(CurrentUserObj);
                    _Result = objStateWiseStamp.InsertUpdateComDet(lstDetails);
                }
                else
                {
                    MasterServiceClient objStateWiseStamp = ServiceFactory.CreateMasterClient();
                    _Result = objStateWiseStamp.InsertUpdateComDet(lstDetails);
                }
            }

            catch (Exception ex)
            {
                // A failed save shows up only as the Error in the event args, with a null result.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // No subscriber means the outcome of the save is never seen.
                if (this.InsertUpdateComDetCompleted != null)
                    this.InsertUpdateComDetCompleted(this, new InsertUpdateComDetCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));


        }
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void getStateWiseStampAsync(string ExchCode, string Clientcode)
        {
            this.getStateWiseStampAsync(ExchCode, Clientcode, null);
        }

        /// <summary>
        /// Looks up data for ExchCode and Clientcode through BLLStateWiseStamp or the service
        /// client; the result is a clsZipFile or null on failure.
        /// </summary>
        public void getStateWiseStampAsync(string ExchCode, string Clientcode, object userState = null)
        {
            Model.clsZipFile _Result = default(Model.clsZipFile);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.BLLStateWiseStamp objStateWiseStamp = new BLL.BLLStateWiseStamp(CurrentUserObj);
                    _Result = objStateWiseStamp.getStateWiseStamp(ExchCode, Clientcode);
                }
                else
                {
                    MasterServiceClient objStateWiseStamp = ServiceFactory.CreateMasterClient();
                    _Result = objStateWiseStamp.getStateWiseStamp(ExchCode, Clientcode);
                }
            }

            catch (Exception ex)
            {
                // Kept for the event; the method itself never throws for a failed lookup.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getStateWiseStampCompleted != null)
                    this.getStateWiseStampCompleted(this, new getStateWiseStampCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));

        }

        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void SetStateWiseStampAsync(System.Collections.Generic.List<Model.StateWiseStampSC> lstState, string ExchCode, string lClientDet)
        {
            this.SetStateWiseStampAsync(lstState, ExchCode, lClientDet, null);
        }

        /// <summary>
        /// Saves lstState with ExchCode and lClientDet; the list reference is handed on unchanged
        /// to whichever path TwoTier selects.
        /// </summary>
        public void SetStateWiseStampAsync(System.Collections.Generic.List<Model.StateWiseStampSC> lstState, string ExchCode, string lClientDet, object userState = null)
        {
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.BLLStateWiseStamp objStateWiseStamp = new BLL.BLLStateWiseStamp(CurrentUserObj);
                    _Result = objStateWiseStamp.SetStateWiseStamp(lstState, ExchCode, lClientDet);
                }
                else
                {
                    MasterServiceClient objStateWiseStamp = ServiceFactory.CreateMasterClient();
                    _Result = objStateWiseStamp.SetStateWiseStamp(lstState, ExchCode, lClientDet);
                }
            }

            catch (Exception ex)
            {
                // A failure leaves _Result null and sets the error in the event args.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.SetStateWiseStampCompleted != null)
                    this.SetStateWiseStampCompleted(this, new SetStateWiseStampCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));

        }
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void getBranchGrpMasterAsync(string OptionName)
        {
            this.getBranchGrpMasterAsync(OptionName, null);
        }

        /// <summary>
        /// Returns three values through the event: the clsZipFile, the RoleButton list and the
        /// lcResult string. The two paths fill RoleButton differently.
        /// </summary>
        public void getBranchGrpMasterAsync(string OptionName, object userState = null)
        {

            // res and lcResult start as null and the empty string; they keep those values if the
            // call throws or the remote client is unusable.
            Model.clsZipFile res = default(Model.clsZipFile);
            string lcResult = string.Empty;

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.BLLBranchGrpMaster objBranchGrp = new BLL.BLLBranchGrpMaster(CurrentUserObj);
                    // RoleButtonArrey is a shared field passed by reference, so the BLL fills it
                    // in place before it is copied below.
                    res = objBranchGrp.getBranchGrpMaster(OptionName, ref RoleButtonArrey, ref lcResult);

                    // Replaces RoleButton with a new list copied from the array. If the array is
                    // null here, the List constructor throws and the exception is reported through
                    // the event.
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else
                {
                    MasterServiceClient objBranchGrp = ServiceFactory.CreateMasterClient();
                    // A WCF client in the Faulted or Closed state cannot carry a call, so the call
                    // is skipped. res stays null, lcResult stays empty, RoleButton keeps its
                    // earlier value, and no error is reported.
                    if (objBranchGrp.State != System.ServiceModel.CommunicationState.Faulted && objBranchGrp.State != System.ServiceModel.CommunicationState.Closed)
                    {
                        // The remote signature puts the out parameters first, and RoleButton is
                        // written directly as the out target.
                        res = objBranchGrp.getBranchGrpMaster(out RoleButton, out lcResult, OptionName);
                    }
                }
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            // RoleButton is read from the field when the queued action runs, so a call that
            // changes it before then also changes what this handler receives.
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // Results are ordered res, RoleButton, lcResult; handlers must read them back in
                // that order.
                if (this.getBranchGrpMasterCompleted != null)
                    this.getBranchGrpMasterCompleted(this, new getBranchGrpMasterCompletedEventArgs(new object[] { res, RoleButton, lcResult }, _Exception, false, userState));
            }));
        }

        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void InsertBrGroupAsync(string tcCtclBrCode, string tcAdminGrpCode, string OptionName, string tcAction)
        {
            this.InsertBrGroupAsync(tcCtclBrCode, tcAdminGrpCode, OptionName, tcAction, null);
        }

        /// <summary>
        /// Passes the branch code, admin group code, OptionName and tcAction through unchanged. The
        /// action string is interpreted by the callee, not here.
        /// </summary>
        public void InsertBrGroupAsync(string tcCtclBrCode, string tcAdminGrpCode, string OptionName, string tcAction, object userState = null)
        {
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                // TwoTier selects BLLBranchGrpMaster in-process, otherwise the service client.
                if (TwoTier)
                {
                    BLL.BLLBranchGrpMaster objBranchGrp = new BLL.BLLBranchGrpMaster(CurrentUserObj);
                    _Result = objBranchGrp.InsertBrGroup(tcCtclBrCode, tcAdminGrpCode, OptionName, tcAction);

                }
                else
                {
                    MasterServiceClient objBranchGrp = ServiceFactory.CreateMasterClient();
                    _Result = objBranchGrp.InsertBrGroup(tcCtclBrCode, tcAdminGrpCode, OptionName, tcAction);
                }
            }
            catch (Exception ex)
            {
                // Kept for the event args; _Result stays null.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.InsertBrGroupCompleted != null)
                    this.InsertBrGroupCompleted(this, new InsertBrGroupCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));

        }
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void DelBranchGrpAsync(string tcCtclBrCode, string OptionName)
        {
            this.DelBranchGrpAsync(tcCtclBrCode, OptionName, null);
        }

        /// <summary>
        /// Deletes through DelBranchGrp on whichever path TwoTier selects and reports the returned
        /// string.
        /// </summary>
        public void DelBranchGrpAsync(string tcCtclBrCode, string OptionName, object userState = null)
        {
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.BLLBranchGrpMaster objBranchGrp = new BLL.BLLBranchGrpMaster(CurrentUserObj);
                    _Result = objBranchGrp.DelBranchGrp(tcCtclBrCode, OptionName);

                }
                else
                {
                    MasterServiceClient objBranchGrp = ServiceFactory.CreateMasterClient();
                    _Result = objBranchGrp.DelBranchGrp(tcCtclBrCode, OptionName);
                }
            }
            catch (Exception ex)
            {
                // A failed delete shows up only as the error in the Completed event.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.DelBranchGrpCompleted != null)
                    this.DelBranchGrpCompleted(this, new DelBranchGrpCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));
        }
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void getCTCLIPMasterAsync(string tcOptionName)
        {
            this.getCTCLIPMasterAsync(tcOptionName, null);
        }

        /// <summary>
        /// Fetches data for tcOptionName through BLLCTCLIPMaster or the service client; the
        /// clsZipFile is null on failure.
        /// </summary>
        public void getCTCLIPMasterAsync(string tcOptionName, object userState = null)
        {
            Model.clsZipFile _Result = default(Model.clsZipFile);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.BLLCTCLIPMaster objBranchGrp = new BLL.BLLCTCLIPMaster(CurrentUserObj);
                    _Result = objBranchGrp.getCTCLIPMaster(tcOptionName);

                }
                else
                {
                    MasterServiceClient objBranchGrp = ServiceFactory.CreateMasterClient();
                    _Result = objBranchGrp.getCTCLIPMaster(tcOptionName);
                }
            }
            catch (Exception ex)
            {
                // Kept rather than thrown, so the caller learns of failure only through the event.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getCTCLIPMasterCompleted != null)
                    this.getCTCLIPMasterCompleted(this, new getCTCLIPMasterCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));
        }


        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void SaveCTCLIPMastAsync(string tcOptionName, string tcAction, string tcIpAddr, string tcBranchCode)
        {
            this.SaveCTCLIPMastAsync(tcOptionName, tcAction, tcIpAddr, tcBranchCode, null);
        }

        /// <summary>
        /// Hands all four strings to SaveCTCLIPMast unchanged; tcAction is passed through as given.
        /// </summary>
        public void SaveCTCLIPMastAsync(string tcOptionName, string tcAction, string tcIpAddr, string tcBranchCode, object userState = null)
        {
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.BLLCTCLIPMaster objBranchGrp = new BLL.BLLCTCLIPMaster(CurrentUserObj);
                    // The in-process and remote methods share the name and argument order, so the
                    // two paths receive identical input.
                    _Result = objBranchGrp.SaveCTCLIPMast(tcOptionName, tcAction, tcIpAddr, tcBranchCode);

                }
                else
                {
                    MasterServiceClient objBranchGrp = ServiceFactory.CreateMasterClient();
                    _Result = objBranchGrp.SaveCTCLIPMast(tcOptionName, tcAction, tcIpAddr, tcBranchCode);
                }
            }
            catch (Exception ex)
            {
                // On failure the result is null and the error is set.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.SaveCTCLIPMastCompleted != null)
                    this.SaveCTCLIPMastCompleted(this, new SaveCTCLIPMastCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));
        }
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void InsertUpdateAppPersonAsync(int Noptionprovider, string Cregionhead, string Crmchead, string Cceohead, string Cstockhead, string UserAction)
        {
            this.InsertUpdateAppPersonAsync(Noptionprovider, Cregionhead, Crmchead, Cceohead, Cstockhead, UserAction, null);
        }

        /// <summary>
        /// Noptionprovider is the only non-string input; it and the four head values go to
        /// InsertUpdateAppPerson on bllCategoryMaster or the service client.
        /// </summary>
        public void InsertUpdateAppPersonAsync(int Noptionprovider, string Cregionhead, string Crmchead, string Cceohead, string Cstockhead, string UserAction, object userState = null)
        {
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllCategoryMaster objTaxMaster = new BLL.bllCategoryMaster(CurrentUserObj);
                    _Result = objTaxMaster.InsertUpdateAppPerson(Noptionprovider, Cregionhead, Crmchead, Cceohead, Cstockhead, UserAction);
                }
                else
                {
                    MasterServiceClient objTaxMaster = ServiceFactory.CreateMasterClient();
                    _Result = objTaxMaster.InsertUpdateAppPerson(Noptionprovider, Cregionhead, Crmchead, Cceohead, Cstockhead, UserAction);
                }
            }

            catch (Exception ex)
            {
                // Reported only through the Completed event.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.InsertUpdateAppPersonCompleted != null)
                    this.InsertUpdateAppPersonCompleted(this, new InsertUpdateAppPersonCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));


        }
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void InsertUpdateChqRetMasterAsync(string returncode, string statusI, string statusII, string statusIII, string Finalstatus, int DefaultStatus, string UserAction)
        {
            this.InsertUpdateChqRetMasterAsync(returncode, statusI, statusII, statusIII, Finalstatus, DefaultStatus, UserAction, null);
        }

        /// <summary>
        /// Sends the return code, the three status strings, Finalstatus, the integer DefaultStatus
        /// and UserAction, in that order, to bllCategoryMaster or the service client.
        /// </summary>
        public void InsertUpdateChqRetMasterAsync(string returncode, string statusI, string statusII, string statusIII, string Finalstatus, int DefaultStatus, string UserAction, object userState = null)
        {
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllCategoryMaster objRet = new BLL.bllCategoryMaster(CurrentUserObj);
                    _Result = objRet.InsertUpdateChqRetMaster(returncode, statusI, statusII, statusIII, Finalstatus, DefaultStatus, UserAction);
                }
                else
                {
                    MasterServiceClient objRet = ServiceFactory.CreateMasterClient();
                    _Result = objRet.InsertUpdateChqRetMaster(returncode, statusI, statusII, statusIII, Finalstatus, DefaultStatus, UserAction);
                }
            }
            catch (Exception ex)
            {
                // On failure _Result stays null.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.InsertUpdateChqRetMasterCompleted != null)
                    this.InsertUpdateChqRetMasterCompleted(this, new InsertUpdateChqRetMasterCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));
        }
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void getChequeBounceBoxMasterAsync()
        {
            this.getChequeBounceBoxMasterAsync(null);
        }

        /// <summary>
        /// Takes no input and returns a clsZipFile plus the RoleButton list, as
        /// getBranchGrpMasterAsync does.
        /// </summary>
        public void getChequeBounceBoxMasterAsync(object userState = null)
        {
            Model.clsZipFile _Result = default(Model.clsZipFile);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllInstrumentMaster objChqBox = new BLL.bllInstrumentMaster(CurrentUserObj);
                    // RoleButtonArrey is filled in place by reference before the copy on the next
                    // line.
                    _Result = objChqBox.getChequeBounceBoxMaster(ref RoleButtonArrey);
                    // Copies the array into a new list; a null array throws here and is reported
                    // through the event.
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else
                {
                    MasterServiceClient objChqBox = ServiceFactory.CreateMasterClient();
                    // The remote path writes RoleButton directly as the out target.
                    _Result = objChqBox.getChequeBounceBoxMaster(out RoleButton);
                }
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            // RoleButton is read from the shared field when the queued action runs, not when it is
            // queued.
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // Results are ordered _Result, RoleButton.
                if (this.getChequeBounceBoxMasterCompleted != null)
                    this.getChequeBounceBoxMasterCompleted(this, new getChequeBounceBoxMasterCompletedEventArgs(new object[] { _Result, RoleButton }, _Exception, false, userState));
            }));

        }


        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void InsertUpdateChqBoxAsync(string cboxseries, int nboxfull, int ntotalentriesallowed, string UserAction)
        {
            this.InsertUpdateChqBoxAsync(cboxseries, nboxfull, ntotalentriesallowed, UserAction, null);
        }

        /// <summary>
        /// Sends the series string, the two integer limits and UserAction on to InsertUpdateChqBox
        /// on bllInstrumentMaster or the service client.
        /// </summary>
        public void InsertUpdateChqBoxAsync(string cboxseries, int nboxfull, int ntotalentriesallowed, string UserAction, object userState = null)
        {
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllInstrumentMaster objChqBox = new BLL.bllInstrumentMaster(CurrentUserObj);
                    _Result = objChqBox.InsertUpdateChqBox(cboxseries, nboxfull, ntotalentriesallowed, UserAction);
                }
                else
                {
                    MasterServiceClient objChqBox = ServiceFactory.CreateMasterClient();
                    _Result = objChqBox.InsertUpdateChqBox(cboxseries, nboxfull, ntotalentriesallowed, UserAction);
                }
            }
            catch (Exception ex)
            {
                // A failed save leaves _Result null.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.InsertUpdateChqBoxCompleted != null)
                    this.InsertUpdateChqBoxCompleted(this, new InsertUpdateChqBoxCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));

        }


        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void getSubProductMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType)
        {
            this.getSubProductMasterAsync(RecordNum, AllRecords, tcOptionType, null);
        }

        /// <summary>
        /// RecordNum may be null and is passed on as is, together with AllRecords and tcOptionType.
        /// The event reports the clsZipFile, the vCount count and the RoleButton list.
        /// </summary>
        public void getSubProductMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null)
        {
            Model.clsZipFile _Result = default(Model.clsZipFile);

            Exception _Exception = null;
            // Starts at 0 and keeps that value if the call throws before writing it.
            int vCount = 0;

            try
            {
                if (TwoTier)
                {
                    BLL.bllPOAIDMaster objSubProduct = new BLL.bllPOAIDMaster(CurrentUserObj);
                    // The in-process method is GetSubProductMaster, with ref arguments after the
                    // inputs; the remote one is getSubProductMaster, with out arguments first.
                    _Result = objSubProduct.GetSubProductMaster(RecordNum, AllRecords, tcOptionType, ref vCount, ref RoleButtonArrey);
                    // Replaces RoleButton with a copy of the array the BLL just filled.
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else
                {
                    MasterServiceClient objSubProduct = ServiceFactory.CreateMasterClient();
                    // Both vCount and RoleButton are out targets on this path.
                    _Result = objSubProduct.getSubProductMaster(out vCount, out RoleButton, RecordNum, AllRecords, tcOptionType);
                }
            }
            catch (Exception ex)
            {
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // Results are ordered _Result, vCount, RoleButton; vCount is boxed into the array
                // as an int.
                if (this.getSubProductMasterCompleted != null)
                    this.getSubProductMasterCompleted(this, new getSubProductMasterCompletedEventArgs(new object[] { _Result, vCount, RoleButton }, _Exception, false, userState));
            }));



        }


        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void GetSubProductDetailsAsync(SubProductMasterSC vSubProductParam, string UserAction)
        {
            this.GetSubProductDetailsAsync(vSubProductParam, UserAction, null);
        }

        /// <summary>
        /// Despite the lookup-style name, this sends vSubProductParam with UserAction and returns a
        /// string, in the same way as the other save methods.
        /// </summary>
        public void GetSubProductDetailsAsync(SubProductMasterSC vSubProductParam, string UserAction, object userState = null)
        {
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllPOAIDMaster objSubProduct = new BLL.bllPOAIDMaster(CurrentUserObj);
                    _Result = objSubProduct.GetSubProductDetails(vSubProductParam, UserAction);

                }
                else
                {
                    MasterServiceClient objSubProduct = ServiceFactory.CreateMasterClient();
                    _Result = objSubProduct.GetSubProductDetails(vSubProductParam, UserAction);
                }
            }
            catch (Exception ex)
            {
                // On failure _Result stays null and the error is set.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.GetSubProductDetailsCompleted != null)
                    this.GetSubProductDetailsCompleted(this, new GetSubProductDetailsCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));



        }
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void getCouriermasterdaytodayAsync(string tcOrdercriteria, string tcMainstring)
        {
            this.getCouriermasterdaytodayAsync(tcOrdercriteria, tcMainstring, null);
        }

        /// <summary>
        /// The two paths call differently named methods: getCouriermaster in-process and
        /// getCouriermasterdaytoday on the service client, both with the same two strings.
        /// </summary>
        public void getCouriermasterdaytodayAsync(string tcOrdercriteria, string tcMainstring, object userState = null)
        {

            Model.clsZipFile _Result = default(Model.clsZipFile);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllCompBookTyp objComGroup = new BLL.bllCompBookTyp(CurrentUserObj);
                    _Result = objComGroup.getCouriermaster(tcOrdercriteria, tcMainstring);
                }
                else
                {
                    MasterServiceClient objComGroup = ServiceFactory.CreateMasterClient();
                    _Result = objComGroup.getCouriermasterdaytoday(tcOrdercriteria, tcMainstring);
                }
            }
            catch (Exception ex)
            {
                // Kept for the event; the lookup never throws to the caller.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getCouriermasterdaytodayCompleted != null)
                    this.getCouriermasterdaytodayCompleted(this, new getCouriermasterdaytodayCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));
        }
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void getCourierGridDetailsAsync(string tcCourierCode, System.DateTime tdCourierdate)
        {
            this.getCourierGridDetailsAsync(tcCourierCode, tdCourierdate, null);
        }

        /// <summary>
        /// tdCourierdate goes through unchanged as a DateTime, together with tcCourierCode, to
        /// bllCompBookTyp or the service client.
        /// </summary>
        public void getCourierGridDetailsAsync(string tcCourierCode, System.DateTime tdCourierdate, object userState = null)
        {

            Model.clsZipFile _Result = default(Model.clsZipFile);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllCompBookTyp objComGroup = new BLL.bllCompBookTyp(CurrentUserObj);
                    _Result = objComGroup.getCourierGridDetails(tcCourierCode, tdCourierdate); ;
                }
                else
                {
                    MasterServiceClient objComGroup = ServiceFactory.CreateMasterClient();
                    _Result = objComGroup.getCourierGridDetails(tcCourierCode, tdCourierdate);
                }
            }
            catch (Exception ex)
            {
                // On failure the clsZipFile is null.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getCourierGridDetailsCompleted != null)
                    this.getCourierGridDetailsCompleted(this, new getCourierGridDetailsCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));

        }
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void InsertUpCorierDispatchAsync(string CourierFile)
        {
            this.InsertUpCorierDispatchAsync(CourierFile, null);
        }

        /// <summary>
        /// CourierFile is a single string handed unchanged to InsertUpCorierDispatch on either
        /// path, and the returned string is reported.
        /// </summary>
        public void InsertUpCorierDispatchAsync(string CourierFile, object userState = null)
        {
            string _Result = default(string);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllCompBookTyp objComGroup = new BLL.bllCompBookTyp(CurrentUserObj);
                    _Result = objComGroup.InsertUpCorierDispatch(CourierFile);
                }
                else
                {
                    MasterServiceClient objComGroup = ServiceFactory.CreateMasterClient();
                    _Result = objComGroup.InsertUpCorierDispatch(CourierFile);
                }
            }
            catch (Exception ex)
            {
                // A failed dispatch save shows up only in the event args.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.InsertUpCorierDispatchCompleted != null)
                    this.InsertUpCorierDispatchCompleted(this, new InsertUpCorierDispatchCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));

        }


        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void getSpanPickUpDetailsAsync()
        {
            this.getSpanPickUpDetailsAsync(null);
        }

        /// <summary>
        /// Takes no input; fetches data through bllSpanPickupMaster or the service client.
        /// </summary>
        public void getSpanPickUpDetailsAsync(object userState = null)
        {
            Model.clsZipFile _Result = default(Model.clsZipFile);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllSpanPickupMaster objBranchGrp = new BLL.bllSpanPickupMaster(CurrentUserObj);
                    _Result = objBranchGrp.getSpanPickUpDetails();
                }
                else
                {
                    MasterServiceClient objBranchGrp = ServiceFactory.CreateMasterClient();
                    _Result = objBranchGrp.getSpanPickUpDetails();
                }
            }
            catch (Exception ex)
            {
                // On failure the clsZipFile is null.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if (this.getSpanPickUpDetailsCompleted != null)
                    this.getSpanPickUpDetailsCompleted(this, new getSpanPickUpDetailsCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));
        }


        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void ChargeCodeSearchAsync(string tcmainstring)
        {
            this.ChargeCodeSearchAsync(tcmainstring, null);
        }

        /// <summary>
        /// Sends tcmainstring unchanged to ChargeCodeSearch on bllSpanPickupMaster or the service
        /// client.
        /// </summary>
        public void ChargeCodeSearchAsync(string tcmainstring, object userState = null)
        {
            Model.clsZipFile _Result = default(Model.clsZipFile);

            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllSpanPickupMaster objSpanPickup = new BLL.bllSpanPickupMaster(CurrentUserObj);
                    _Result = objSpanPickup.ChargeCodeSearch(tcmainstring);
                }
                else
                {
                    MasterServiceClient objSpanPickup = ServiceFactory.CreateMasterClient();
                    _Result = objSpanPickup.ChargeCodeSearch(tcmainstring);
                }
            }
            catch (Exception ex)
            {
                // Kept for the event args; a failed search gives a null result and a set error.
                _Exception = ex;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // As everywhere here, the handler runs later on the dispatcher thread, and nothing
                // happens if no handler is attached.
                if (this.ChargeCodeSearchCompleted != null)
                    this.ChargeCodeSearchCompleted(this, new ChargeCodeSearchCompletedEventArgs(new object[] { _Result }, _Exception, false, userState));
            }));




        }
    }
}
