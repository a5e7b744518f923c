/*
 * Runs a set of business operations in the background and reports each outcome through a matching
 * Completed event on the UI thread. Every method queues a thread-pool work item that calls either
 * a BLL class in this process, built with CurrentUserObj, when TwoTier is true, or the same
 * operation on a new MasterServiceClient from ServiceFactory. An exception from either path is
 * caught and stored, not rethrown, and is handed to the event args along with the results. Results
 * travel as an object array, and the order of values in that array is the order the event args
 * receive them. Each method returns before any work is done, so callers see results only by
 * handling the Completed event, and userState is what lets them match an event to its call.
 */
namespace FenraTo.MasterProxy {
    using System;
    using System.Collections.Generic;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {

        /// <summary>
        /// Fetches category details for Option in the background and raises
        /// getCategoryDetailsCompleted with the zip-file result and the role-button list.
        /// </summary>
        private void vgetCategoryDetailsAsync(string Option, object userState)
        {

            // The work item runs on a pool thread, so the caller's thread never waits on the BLL
            // or service call. Separate calls are independent work items, so two quick calls may
            // complete in either order.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate 
            {

                // Stays null on success. The catch below stores any exception here so the
                // dispatcher callback can report it as the event's error, instead of it escaping
                // on a pool thread, where an unhandled exception would end the process.
                System.Exception _Exception = null;
                // The in-process BLL hands back role buttons as an array, so it needs this
                // separate variable before they become a list.
                string[] RoleButtonArrey = null;
                // Both paths end with the role buttons in this list. The two-tier path copies it
                // from RoleButtonArrey, and the service proxy fills it directly as an out value.
                List<string> RoleButton = null;
                Model.clsZipFile mResult = null;
                try
                {
                    // TwoTier picks the path. True runs the business layer in this process for
                    // CurrentUserObj, and false goes through a remote service proxy.
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllCategoryMaster(CurrentUserObj).getCategoryDetails(Option, out RoleButtonArrey);
                        // new List<string>(null) throws ArgumentNullException. If the BLL leaves
                        // the array null, the catch records that error while mResult already holds
                        // the returned data, so the event can carry a non-null result together
                        // with an error.
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        // A new proxy is made for each call rather than reusing this instance. The
                        // call on it is the blocking form that returns the result directly, which
                        // blocks only this pool thread.
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        // The proxy signature puts the out parameter before Option, the reverse of
                        // the BLL call above.
                        mResult = svrClient.getCategoryDetails(out RoleButton, Option);
                    }
                }
                catch (Exception ex)
                {
                    // Catching every exception keeps the failure inside the work item. The result
                    // variables keep whatever they held when it was thrown, which is null unless a
                    // step before the failure had already assigned them.
                    _Exception = ex;

                }
                // BeginInvoke queues the callback on the WPF dispatcher and returns without
                // waiting, so handlers run on the UI thread where they may touch controls. It runs
                // whether or not an exception was caught, so a subscribed handler gets one event
                // per call.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                       new Action(delegate
                       {
                           // The handler is checked when the dispatcher runs the callback, not
                           // when the call started. A handler attached in between still receives
                           // the event, and with no handler the result is dropped.
                           if ((this.getCategoryDetailsCompleted != null))
                           {
                               // The array holds mResult first and RoleButton second. Cancelled is
                               // always false because nothing here supports cancelling a call.
                               this.getCategoryDetailsCompleted(this, new getCategoryDetailsCompletedEventArgs(new object[] {
                                   mResult,RoleButton }, _Exception, false, userState));
                           }
                       }));
            });

        }

        /// <summary>
        /// Sends a category parameter object and UserAction to the category business logic or
        /// service, then raises ExProcCategoryMastCompleted with the single string it returns. It
        /// follows the same pool-thread, TwoTier and dispatcher steps as the fetch above, without
        /// out values.
        /// </summary>
        public void ExProcCategoryMastAsync(Model.CategoryParam vGetProcCategoryParam, string UserAction, object userState = null) {
          
            System.Threading.ThreadPool.QueueUserWorkItem(delegate 
            {

                 
                System.Exception _Exception = null;
                // The only result. It stays null if the call throws.
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The BLL and the proxy receive the same two arguments in the same order,
                        // so both tiers get identical input.
                        mResult = new BLL.bllCategoryMaster(CurrentUserObj).ExProcCategoryMast(vGetProcCategoryParam, UserAction);
                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        mResult = svrClient.ExProcCategoryMast(vGetProcCategoryParam, UserAction);

                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                // The parameter object and the result are read again here on the UI thread. This
                // works because the closure captured the variables themselves, which the pool
                // thread assigned before queueing this callback.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                     new Action(delegate
                     {
                         if ((this.ExProcCategoryMastCompleted != null))
                         {
                             this.ExProcCategoryMastCompleted(this, new ExProcCategoryMastCompletedEventArgs(new object[] {
                                    mResult }, _Exception, false, userState));
                         }
                     }));

            });
        }
        
        /// <summary>
        /// Fetches instrument details with no filter in the background and raises
        /// getInstrumentDetailsCompleted with the zip-file result and the role buttons.
        /// </summary>
        public void getInstrumentDetailsAsync(object userState = null) {

            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {

                System.Exception _Exception = null;
                string[] RoleButtonArrey = null;
                List<string> RoleButton = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllInstrumentMaster(CurrentUserObj).getInstrumentDetails(out RoleButtonArrey);
                        // As with the category fetch, a null array from the BLL makes this copy
                        // throw. The event then carries both the data already in mResult and the
                        // error.
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        // The proxy fills RoleButton directly, so no array-to-list copy is needed
                        // on this path.
                        mResult = svrClient.getInstrumentDetails(out RoleButton);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                       new Action(delegate
                       {

                           if ((this.getInstrumentDetailsCompleted != null))
                           {
                               this.getInstrumentDetailsCompleted(this, new getInstrumentDetailsCompletedEventArgs(new object[] {
                                    mResult,RoleButton }, _Exception, false, userState));
                           }
                       }));

            });

        }
        
        /// <summary>
        /// Passes a file name, copy count, file type and firm name to the instrument logic or
        /// service. It raises getDosInstMastCompleted with the zip-file result and the output-type
        /// string the callee writes to p_OutputType.
        /// </summary>
        public void getDosInstMastAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
               // p_OutputType starts as an empty string rather than null. If the callee throws
               // before writing it, the event still carries an empty string.
               string p_OutputType= string.Empty; Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The out value comes last in the BLL signature.
                        mResult=   new BLL.bllInstrumentMaster(CurrentUserObj).getDosInstMast(tcfilename, tncopies, tnFileType, tcFirmname, out p_OutputType);
                              
                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        // The same out value comes first in the proxy signature. Either way it
                        // lands in p_OutputType.
                        mResult = svrClient.getDosInstMast(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new Action(delegate
                        {

                            if ((this.getDosInstMastCompleted != null))
                            {
                                // The event array holds the zip result first and the output type
                                // second.
                                this.getDosInstMastCompleted(this, new getDosInstMastCompletedEventArgs(new object[] {
                                    mResult,p_OutputType }, _Exception, false, userState));
                            }
                        }));

            });


        }
        
        /// <summary>
        /// Sends an instrument parameter object and UserAction for processing and raises
        /// ExProcInstrumentMastCompleted with the returned string.
        /// </summary>
        public void ExProcInstrumentMastAsync(Model.InstrumentMaterParam vGetProcsInstruMastParam, string UserAction, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The BLL object is created fresh for this one call, so no instance state
                        // carries over between calls.
                        mResult = new BLL.bllInstrumentMaster(CurrentUserObj).ExProcInstrumentMast(vGetProcsInstruMastParam, UserAction);

                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        mResult = svrClient.ExProcInstrumentMast(vGetProcsInstruMastParam, UserAction);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new Action(delegate
                        {

                            if ((this.ExProcInstrumentMastCompleted != null))
                            {
                                this.ExProcInstrumentMastCompleted(this, new ExProcInstrumentMastCompletedEventArgs(new object[] {
                                        mResult }, _Exception, false, userState));
                            }
                        }));

            });
        }
        
        /// <summary>
        /// Fetches narration master details in the background and raises
        /// getNarrtionMasterDetailsCompleted with the zip-file result and role buttons.
        /// </summary>
        public void getNarrtionMasterDetailsAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                string[] RoleButtonArrey = null;
                List<string> RoleButton = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllNarrationMaster(CurrentUserObj).getNarrtionMasterDetails(out RoleButtonArrey);
                        // If the BLL leaves RoleButtonArrey null, this copy throws, and the catch
                        // records the error alongside the data.
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        // On the service path the role buttons arrive as a list through the
                        // proxy's out parameter.
                        mResult = svrClient.getNarrtionMasterDetails(out RoleButton);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                       new Action(delegate
                       {

                           if ((this.getNarrtionMasterDetailsCompleted != null))
                           {
                               this.getNarrtionMasterDetailsCompleted(this, new getNarrtionMasterDetailsCompletedEventArgs(new object[] {
                                       mResult ,RoleButton}, _Exception, false, userState));
                           }
                       }));

            });

        }
        
        /// <summary>
        /// Sends a narration parameter object with UserAction and OptionName and raises
        /// ExProcNarrtionMastCompleted with the returned string. Both tiers receive the three
        /// arguments in the same order.
        /// </summary>
        public void ExProcNarrtionMastAsync(Model.NarrationParam vGetProcsNarrationMastParam, string UserAction, string OptionName, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllNarrationMaster(CurrentUserObj).ExProcNarrtionMast(vGetProcsNarrationMastParam, UserAction, OptionName);
                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        // A proxy failure, whether in the transport or on the server side,
                        // surfaces here as an exception and goes to the catch like a BLL failure.
                        mResult = svrClient.ExProcNarrtionMast(vGetProcsNarrationMastParam, UserAction, OptionName);

                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                       new Action(delegate
                       {

                           if ((this.ExProcNarrtionMastCompleted != null))
                           {
                               this.ExProcNarrtionMastCompleted(this, new ExProcNarrtionMastCompletedEventArgs(new object[] {
                                    mResult }, _Exception, false, userState));
                           }
                       }));

            });

        }
        
        /// <summary>
        /// Passes file name, copies, file type and firm name to the narration logic or service. It
        /// raises getDosNarrMastCompleted with the zip-file result and the output-type string.
        /// </summary>
        public void getDosNarrMastAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                // The output type defaults to empty so the event array always has a string in its
                // second slot unless the callee set it before throwing.
                string p_OutputType = string.Empty; Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllNarrationMaster(CurrentUserObj).getDosNarrMast(tcfilename, tncopies, tnFileType, tcFirmname, out p_OutputType);
                        
                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        // The proxy takes the out value first, unlike the BLL call above.
                        mResult = svrClient.getDosNarrMast(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);


                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                       new Action(delegate
                       {

                           if ((this.getDosNarrMastCompleted != null))
                           {
                               this.getDosNarrMastCompleted(this, new getDosNarrMastCompletedEventArgs(new object[] {
                                        mResult ,p_OutputType}, _Exception, false, userState));
                           }
                       }));

            });
        }
        
        /// <summary>
        /// Fetches a string array and role buttons from the e-mail/fax logic or service and raises
        /// getEmailButtonEnDeCompleted with both. Here the two tiers return different collection
        /// types, and the method converts each one to a common shape.
        /// </summary>
        public void getEmailButtonEnDeAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {

                // Used only on the service path, to hold the proxy's list before it becomes an
                // array.
                System.Collections.Generic.List<string>
          _result;
                System.Exception _Exception = null;
                string[] RoleButtonArrey = null;
                List<string> RoleButton = null;
                // The main result here is a string array rather than a zip file. The BLL returns
                // an array, and the service list is converted to match.
                string[] mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllEmailFaxAutomate(CurrentUserObj).getEmailButtonEnDe(out RoleButtonArrey);
                        // The role buttons go the other way, from array to list, so the event gets
                        // the same types from both tiers.
                        RoleButton = new List<string>(RoleButtonArrey);


                    }
                    else
                    {
                        _result = new System.Collections.Generic.List<string>();
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                           // This overwrites the empty list created just above with the proxy's
                           // returned list.
                           _result = svrClient.getEmailButtonEnDe(out RoleButton);
                          // ToArray copies the list. If the proxy returned null, this throws
                          // NullReferenceException, and the catch records it with mResult left
                          // null.
                          mResult = _result.ToArray();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                       new Action(delegate
                       {

                           if ((this.getEmailButtonEnDeCompleted != null))
                           {
                               this.getEmailButtonEnDeCompleted(this, new getEmailButtonEnDeCompletedEventArgs(new object[] {
                                       mResult,RoleButton}, _Exception, false, userState));
                           }
                       }));

            });

        }
        
        /// <summary>
        /// Passes tcMainstringClient to the e-mail/fax logic or service and raises
        /// getEmailFaxAutomateCompleted with the zip-file result alone.
        /// </summary>
        public void getEmailFaxAutomateAsync(string tcMainstringClient, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // No out values are involved, so each tier returns only the zip-file
                        // result.
                        mResult = new BLL.bllEmailFaxAutomate(CurrentUserObj).getEmailFaxAutomate(tcMainstringClient);

                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        mResult = svrClient.getEmailFaxAutomate(tcMainstringClient);

                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                       new Action(delegate
                       {

                           if ((this.getEmailFaxAutomateCompleted != null))
                           {
                               this.getEmailFaxAutomateCompleted(this, new getEmailFaxAutomateCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                           }
                       }));

            });
        }
        
        /// <summary>
        /// Sends an update list, an insert list, a save flag, a client code and UserAction, and
        /// raises ClientEmailFaxSaveCompleted with the returned string. The lists are captured by
        /// reference and read on the pool thread, so changes the caller makes before the work item
        /// runs are seen by it.
        /// </summary>
        public void ClientEmailFaxSaveAsync(System.Collections.Generic.List<Model.EmailFaxAutomateSC> loemailfaxupdate, System.Collections.Generic.List<Model.EmailreportlookupSC> loemailfaxinsert, bool saveupdate, string clientcode, string UserAction, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Both lists go to the BLL as they are, and the same order applies in the
                        // proxy call below.
                        mResult = new BLL.bllEmailFaxAutomate(CurrentUserObj).ClientEmailFaxSave(loemailfaxupdate, loemailfaxinsert, saveupdate, clientcode, UserAction);

                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        mResult = svrClient.ClientEmailFaxSave(loemailfaxupdate, loemailfaxinsert, saveupdate, clientcode, UserAction);


                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new Action(delegate
                        {

                            if ((this.ClientEmailFaxSaveCompleted != null))
                            {
                                this.ClientEmailFaxSaveCompleted(this, new ClientEmailFaxSaveCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                            }
                        }));

            });


        }
        
        /// <summary>
        /// Passes a long set of selection arguments to the e-mail/fax grid logic or service. It
        /// raises getEmailFaxAutomateGridCompleted with the zip-file result and the output-type
        /// string.
        /// </summary>
        public void getEmailFaxAutomateGridAsync(string tcMainstring, bool DosReport, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                string p_OutputType = string.Empty; Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The arguments are positional, and many neighbours share a type (string
                        // ranges, int flags), so swapping two of them in either call would still
                        // compile. The BLL and proxy lists must stay in the same order apart from
                        // where the out value goes.
                        mResult = new BLL.bllEmailFaxAutomate(CurrentUserObj).getEmailFaxAutomateGrid(tcMainstring, DosReport, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname, out p_OutputType);

                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        // The proxy takes p_OutputType first, then every other argument in the
                        // same order as the BLL call.
                        mResult = svrClient.getEmailFaxAutomateGrid(out p_OutputType, tcMainstring, DosReport, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);

                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                       new Action(delegate
                       {

                           if ((this.getEmailFaxAutomateGridCompleted != null))
                           {
                               this.getEmailFaxAutomateGridCompleted(this, new getEmailFaxAutomateGridCompletedEventArgs(new object[] {
                                       mResult,p_OutputType }, _Exception, false, userState));
                           }
                       }));

            });


        }
        
        /// <summary>
        /// Fetches opening-balance details with no arguments and raises
        /// getOpeningBalDetailsCompleted with the zip-file result only. No role buttons are
        /// returned on this path.
        /// </summary>
        public void getOpeningBalDetailsAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllOpeningBalances(CurrentUserObj).getOpeningBalDetails();
                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        mResult = svrClient.getOpeningBalDetails();


                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                      new Action(delegate
                      {

                          if ((this.getOpeningBalDetailsCompleted != null))
                          {
                              this.getOpeningBalDetailsCompleted(this, new getOpeningBalDetailsCompletedEventArgs(new object[] {
                                       mResult}, _Exception, false, userState));
                          }
                      }));

            });

        }
        
        /// <summary>
        /// Fetches opening balances for a branch, exchange and product code and raises
        /// getOpeningBalancesCompleted with the zip-file result. The three codes go through
        /// unchanged, branch first.
        /// </summary>
        public void getOpeningBalancesAsync(string tcBranchcode, string tcExchangecode, string tcProductCode, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllOpeningBalances(CurrentUserObj).getOpeningBalances(tcBranchcode, tcExchangecode, tcProductCode);

                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        mResult = svrClient.getOpeningBalances(tcBranchcode, tcExchangecode, tcProductCode);

                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                      new Action(delegate
                      {

                          if ((this.getOpeningBalancesCompleted != null))
                          {
                              this.getOpeningBalancesCompleted(this, new getOpeningBalancesCompletedEventArgs(new object[] {
                                      mResult}, _Exception, false, userState));
                          }
                      }));

            });

        }
        
        /// <summary>
        /// Saves opening balances from the serialized loOpBal string and the other fields and
        /// raises OpningBalSaveCompleted with the returned string. Here branch comes before
        /// exchange.
        /// </summary>
        public void OpningBalSaveAsync(string loOpBal, bool DrCREqual, string ccboBranch, string ccboExch, string CSEGMENTPERMITTED, string FinStartdate, int tnProductcode, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // FinStartdate is passed as a string, so any date parsing happens in the
                        // callee.
                        mResult = new BLL.bllOpeningBalances(CurrentUserObj).OpningBalSave(loOpBal, DrCREqual, ccboBranch, ccboExch, CSEGMENTPERMITTED, FinStartdate, tnProductcode);
                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        mResult = svrClient.OpningBalSave(loOpBal, DrCREqual, ccboBranch, ccboExch, CSEGMENTPERMITTED, FinStartdate, tnProductcode);

                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                     new Action(delegate
                     {

                         if ((this.OpningBalSaveCompleted != null))
                         {
                             this.OpningBalSaveCompleted(this, new OpningBalSaveCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                         }
                     }));

            });


        }
        
        /// <summary>
        /// Requests an opening-balance output file and raises GetDosOpbalMasterCompleted with the
        /// zip-file result and the output type. Unlike OpningBalSaveAsync, exchange comes before
        /// branch, so callers must not copy argument order between the two.
        /// </summary>
        public void GetDosOpbalMasterAsync(string ccboExch, string ccboBranch, string tcfilename, int tncopies, int tnFileType, int nchkentExch, int nchkentBranch, string tcFirmname, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                string p_OutputType = string.Empty; Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllOpeningBalances(CurrentUserObj).GetDosOpbalMaster(ccboExch, ccboBranch, tcfilename, tncopies, tnFileType, nchkentExch, nchkentBranch, tcFirmname, out p_OutputType);

                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        // The out value is first for the proxy, and the other eight arguments
                        // follow in the BLL order.
                        mResult = svrClient.GetDosOpbalMaster(out p_OutputType, ccboExch, ccboBranch, tcfilename, tncopies, tnFileType, nchkentExch, nchkentBranch, tcFirmname);

                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                      new Action(delegate
                      {

                          if ((this.GetDosOpbalMasterCompleted != null))
                          {
                              this.GetDosOpbalMasterCompleted(this, new GetDosOpbalMasterCompletedEventArgs(new object[] {
                                        mResult,p_OutputType }, _Exception, false, userState));
                          }
                      }));

            });


        }
        
        /// <summary>
        /// Fetches square-off terminal details for Optiontyp and raises
        /// getSqOffCtclTerminalDetailsCompleted with the zip-file result and role buttons.
        /// </summary>
        public void getSqOffCtclTerminalDetailsAsync(string Optiontyp, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {


                System.Exception _Exception = null;
                string[] RoleButtonArrey = null;
                List<string> RoleButton = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllSqOffCtclTerminal(CurrentUserObj).getSqOffCtclTerminalDetails(Optiontyp, out RoleButtonArrey);
                        // A null array from the BLL makes this copy throw, and the event then
                        // reports the error with the data it already got.
                        RoleButton = new List<string>(RoleButtonArrey);


                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        // The out list comes before Optiontyp in the proxy signature.
                        mResult = svrClient.getSqOffCtclTerminalDetails(out RoleButton, Optiontyp);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                     new Action(delegate
                     {

                         if ((this.getSqOffCtclTerminalDetailsCompleted != null))
                         {
                             this.getSqOffCtclTerminalDetailsCompleted(this, new getSqOffCtclTerminalDetailsCompletedEventArgs(new object[] {
                                 mResult,RoleButton }, _Exception, false, userState));
                         }
                     }));


            });

        }
        
        /// <summary>
        /// Sends a terminal parameter object and OptionTyp and raises ExProcSqOffTermMastCompleted
        /// with the returned string.
        /// </summary>
        public void ExProcSqOffTermMastAsync(Model.SqOffCtclTerminalParam vGetProcSqOffTermParam, string OptionTyp, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {

                System.Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllSqOffCtclTerminal(CurrentUserObj).ExProcSqOffTermMast(vGetProcSqOffTermParam, OptionTyp);

                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        mResult = svrClient.ExProcSqOffTermMast(vGetProcSqOffTermParam, OptionTyp);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                    new Action(delegate
                    {

                        if ((this.ExProcSqOffTermMastCompleted != null))
                        {
                            this.ExProcSqOffTermMastCompleted(this, new ExProcSqOffTermMastCompletedEventArgs(new object[] {
                                    mResult }, _Exception, false, userState));
                        }
                    }));


            });


        }
        
        /// <summary>
        /// Fetches setup parameters, either a single RecordNum or, through AllRecords, the full
        /// set. It raises GetSetupParametersCompleted with the zip-file result, a count and the
        /// role buttons.
        /// </summary>
        public void GetSetupParametersAsync(System.Nullable<int> RecordNum, bool AllRecords, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate
            {

               // count starts at 0 and stays 0 if the call throws before writing it. It is boxed
               // into the event array as an int.
               int count =0;
                System.Exception _Exception = null;
                string[] RoleButtonArrey = null;
                List<string> RoleButton = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The BLL writes count before the role-button array in its out order.
                        mResult = new BLL.bllSetupParameters(CurrentUserObj).GetSetupParameters(RecordNum, AllRecords, out count, out RoleButtonArrey);
                        RoleButton = new List<string>(RoleButtonArrey);

                    }
                    else
                    {
                        MasterServiceClient svrClient = ServiceFactory.CreateMasterClient();
                        // Both out values lead the proxy signature, count first and RoleButton
                        // second, followed by RecordNum and AllRecords.
                        mResult = svrClient.GetSetupParameters(out count, out RoleButton, RecordNum, AllRecords);

                    }

                }
                catch (Exception ex)
                {
                    _Exception = ex;

                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                       new Action(delegate
                       {

                           if ((this.GetSetupParametersCompleted != null))
                           {
                               // This is the only event array here with three entries: zip result,
                               // count, then role buttons, in that order.
                               this.GetSetupParametersCompleted(this, new GetSetupParametersCompletedEventArgs(new object[] {
                                       mResult,count,RoleButton }, _Exception, false, userState));
                           }
                       }));

            });

        }
    }
}
