/*
 * Starts each master-service request on a background task and reports how it ended through a
 * matching Completed event on the WPF UI thread. The four DOS file exports first pass a
 * synchronous CoreServiceClient.ValidateOperation check. After that, each task either builds a new
 * business-layer object with CurrentUserObj when TwoTier is set, or takes a fresh remote client
 * from ServiceFactory. The task then keeps the result or the caught exception for the event. The
 * four loads that take RecordNum and AllRecords also return a record count and a role button list,
 * passed through the RoleButton and RoleButtonArrey fields of this client, which both paths write
 * and the completion reads. The Begin methods return nothing, so the Completed events are the only
 * way a caller receives results or errors.
 */
namespace FenraTo.MasterProxy
{
    using System;
    using System.Collections.Generic;
    using System.CodeDom.Compiler;
    using System.ServiceModel;
    using System.Threading.Tasks;
    using Model;
    
    
    /// <summary>
    /// This class implements the derivative, bank, payment and investor group calls of the master service,
    /// either through the local business layer or through the remote service.
    /// </summary>
    public partial class MasterServiceClient
    {
        // Derivatives ____________________________________________________

        #region getDerivativeDosFile
        
        void MasterService.BegingetDerivativeDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string lcMainString, int tnFileType, object userState)
        {

            // A new CoreServiceClient is built for this check alone. IsUserGetterAndSetter and
            // this client's UserincedentId are set on it before ValidateOperation, so the check
            // runs with both values in place.
            CoreServiceClient objCoreServiceClient = new CoreServiceClient();
            objCoreServiceClient.IsUserGetterAndSetter=true;
            objCoreServiceClient.UserincedentId = this.UserincedentId;
            // The operation name identifies which export is being checked. The second argument is
            // null here and in each of the other three exports.
            objCoreServiceClient.ValidateOperation("DerivativeDosFile",null);

            // ValidateOperation runs on the calling thread before any background work starts. If
            // it throws, no task is queued and getDerivativeDosFileCompleted is never raised, so
            // the caller sees the exception directly.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // mResult and _Exception are locals captured by both the task and the dispatcher
                // callback. Both stay null only when the call returns null without throwing.
                clsZipFile mResult = null;
                Exception _Exception = null;

                // TwoTier is read inside the task, when it runs. Its value at that moment picks
                // the path, not its value at the time of the Begin call.
                try
                {
                    // TwoTier chooses between the in-process business layer and the remote master
                    // service. Both branches must return the same clsZipFile shape, because
                    // handlers do not know which path was used.
                    if (this.TwoTier)
                    {
                        // A fresh bllDerivativesMarket instance is built for this call alone,
                        // carrying the CurrentUserObj of this client.
                        mResult = new BLL.bllDerivativesMarket(CurrentUserObj).getbllDerivativeDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, lcMainString, tnFileType);
                    }
                    else
                    {
                        // Each call builds its own remote client from ServiceFactory, so
                        // concurrent requests do not share a channel.
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();

                        // The remote getDerivativeDosFile is a blocking call that returns the
                        // clsZipFile directly. It runs here on the task's thread, so the UI thread
                        // is not held while the file is produced.
                        mResult = objMasterServiceClient1.getDerivativeDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, lcMainString, tnFileType);
                    }
                }
                
                catch (Exception ex)
                {
                    // Every exception is caught and passed to the completion event as its error,
                    // never rethrown. mResult stays null in that case.
                    _Exception = ex;
                }
                
                // Completion is marshalled to the WPF dispatcher, so handlers run on the UI thread
                // and may touch controls. This needs System.Windows.Application.Current to exist
                // when the task finishes.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // With no subscriber, the result and any error are discarded without notice.
                    if (this.getDerivativeDosFileCompleted != null)
						this.getDerivativeDosFileCompleted(this, new getDerivativeDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        
        }
        
        #endregion getDerivativeDosFile
		
		#region getDerivativeSearchCompleted

        /// <summary>
        /// No check of lcFilter is made in this method, and an empty or null filter is passed on to
        /// either path as it is.
        /// </summary>
        void MasterService.BeginGetDerivativeSearch(string lcFilter, object userState)
        {
            // This search runs without the operation check used by the file exports.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // These are declared inside the task, so each call gets its own result and error
                // even when several searches run at once.
                clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        // getbllDerivativeSearch and the remote getDerivativeSearch both return
                        // clsZipFile, which is the type the completion arguments carry.
                        mResult = new BLL.bllDerivativesMarket(CurrentUserObj).getbllDerivativeSearch(lcFilter);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        mResult = objMasterServiceClient1.getDerivativeSearch(lcFilter);

                    }
                }
                catch (Exception ex)
                {
                    // A failed search reports a null result together with the exception.
                    _Exception = ex;
                }

                // BeginInvoke only queues the callback. The task finishes without waiting for the
                // handler to run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					// The subscriber check runs on the UI thread at dispatch time, so a handler
					// added after the Begin call but before completion still receives the result.
					if (this.getDerivativeSearchCompleted != null)
			 this.getDerivativeSearchCompleted(this, new getDerivativeSearchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        }

        #endregion getDerivativeSearchCompleted
		
		#region GetInstrumentCompleted

        /// <summary>
        /// userState is the only input. It is handed back untouched in the completion arguments, so
        /// a caller can match each reply to its request.
        /// </summary>
        void MasterService.BegingetInstrument(object userState)
        {

            // Task.Factory.StartNew uses TaskScheduler.Current, which is the thread pool unless
            // the caller is itself running inside a task on another scheduler.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        // The local method is named GetbllInstrumentName while the remote one is
                        // getInstrument. Both take no arguments and return a clsZipFile for the
                        // same event.
                        mResult = new BLL.bllDerivativesMarket(CurrentUserObj).GetbllInstrumentName();
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        mResult = objMasterServiceClient1.getInstrument();

                    }
                }
                catch (Exception ex)
                {
                    // After an exception mResult keeps its initial null, so handlers have to check
                    // the error before reading the result.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					// The callback is queued on the dispatcher even when no handler is attached,
					// and in that case it does nothing.
					if (this.getInstrumentCompleted != null)
			 this.getInstrumentCompleted(this, new getInstrumentCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        }

        #endregion GetInstrumentCompleted

		#region getBankSearchCompleted

        /// <summary>
        /// The local path uses bllBankMaster.getBankSearch. BeginGetRTGSBankSearch calls a method
        /// of the same name but on bllRTGSBankMaster.
        /// </summary>
        void MasterService.BeginGetBankSearch(string lcSearchFilter, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllBankMaster(CurrentUserObj).getBankSearch(lcSearchFilter);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        mResult = objMasterServiceClient1.getBankSearch(lcSearchFilter);

                    }
                }
                catch (Exception ex)
                {
                    // Exceptions from the remote client, including communication failures, are
                    // caught here the same way as business layer errors.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					if (this.getBankSearchCompleted != null)
			 this.getBankSearchCompleted(this, new getBankSearchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        }

        #endregion getBankSearchCompleted
		
		#region GetBankMasterLoadCompleted

        /// <summary>
        /// No value of RecordNum, AllRecords or tcOptionType is checked here, and a null RecordNum
        /// is passed on unchanged.
        /// </summary>
        void MasterService.BeginGetBankMasterLoad(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                // count starts at 0, so handlers see 0 when the call throws before writing its out
                // argument.
                int count = 0;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {                            
                        // The local layer returns the role buttons as an array in RoleButtonArrey.
                        // The next line copies it into the RoleButton list, because the completion
                        // arguments carry the list, not the array.
                        mResult = new BLL.bllBankMaster(CurrentUserObj).GetNotesPrefix(RecordNum, AllRecords, tcOptionType, out count, out RoleButtonArrey);
                        // If the business layer leaves RoleButtonArrey null, this List constructor
                        // throws ArgumentNullException, which the catch below turns into the
                        // completion error.
                        this.RoleButton = new List<string>(this.RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        // The remote call writes the role buttons straight into this.RoleButton,
                        // so no array copy is needed on this path.
                        mResult = objMasterServiceClient1.GetBankMasterLoad(out count, out this.RoleButton, RecordNum, AllRecords, tcOptionType);
                    }
                }
                catch (Exception ex)
                {
                    // On the two-tier path a throw skips the copy into RoleButton, so the list
                    // handed to handlers is whatever the field held before.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					// The three results go in the order mResult, count, RoleButton, and the event
					// args read them by position. RoleButton is read from the field when this
					// callback runs, so it holds whatever the field contains at that moment.
					if (this.GetBankMasterLoadCompleted != null)
			 this.GetBankMasterLoadCompleted(this, new GetBankMasterLoadCompletedEventArgs(new object[] { mResult, count, this.RoleButton }, _Exception, false, userState));
                }));

            });
        }

        #endregion GetBankMasterLoadCompleted

		#region SetBankMasterCompleted

        /// <summary>
        /// UserAction is passed through unchanged to choose the kind of save. The returned string
        /// is the business layer's or the service's reply, and it stays null on failure.
        /// </summary>
        void MasterService.BeginSetBankMaster(string Oowncode, string Fibsacct, string Address1, string Address2, string Address3, string City, int Pincode, int AccountNoLength, string RTGSBankName, string PaymentMode, string UserAction, string CODINBANKCODE, string CLIENCODE, int NMAPPING, int NDUALMAPPING, int NATOMBANK, string CATOMBANKCODE, object userState)
        {
            // Unlike the loads, this save writes no field of this client. Only the returned string
            // and any exception reach the handler.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Save calls return a string rather than a clsZipFile, so mResult is typed string
                // here and in the other Set methods.
                string mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        // The seventeen arguments must stay in the same order as in the remote
                        // call below, because both signatures take them positionally.
                        mResult = new BLL.bllBankMaster(CurrentUserObj).SetBankMaster(Oowncode, Fibsacct, Address1, Address2, Address3, City, Pincode, AccountNoLength, RTGSBankName, PaymentMode, UserAction, CODINBANKCODE, CLIENCODE, NMAPPING, NDUALMAPPING, NATOMBANK, CATOMBANKCODE);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        // Pincode, AccountNoLength and the three mapping flags are typed int, so
                        // any parsing of user input has to happen before BeginSetBankMaster is
                        // called.
                        mResult = objMasterServiceClient1.SetBankMaster(Oowncode, Fibsacct, Address1, Address2, Address3, City, Pincode, AccountNoLength, RTGSBankName, PaymentMode, UserAction, CODINBANKCODE, CLIENCODE, NMAPPING, NDUALMAPPING, NATOMBANK, CATOMBANKCODE);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					if (this.SetBankMasterCompleted != null)
			 this.SetBankMasterCompleted(this, new SetBankMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        }

        #endregion SetBankMasterCompleted

		#region GetRTGSBankMasterCompleted

        /// <summary>
        /// This follows the same load pattern as BeginGetBankMasterLoad but goes through
        /// bllRTGSBankMaster. It writes the same RoleButton and RoleButtonArrey fields, so an RTGS
        /// load and a bank load running together both write them.
        /// </summary>
        void MasterService.BeginGetRTGSBankMaster(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                int count = 0;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        // The out RoleButtonArrey argument writes this client's field directly,
                        // not a local, so the array is visible to the other methods of this client
                        // as soon as the call returns.
                        mResult = new BLL.bllRTGSBankMaster(CurrentUserObj).GetRTGSBankMaster(RecordNum, AllRecords, tcOptionType, out count, out RoleButtonArrey);
                        // The array is copied into the list so that both paths leave the same
                        // field type for the completion arguments.
                        this.RoleButton = new List<string>(this.RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        // On the remote call the two out arguments come first, before RecordNum,
                        // AllRecords and tcOptionType, whereas the local call takes them last.
                        mResult = objMasterServiceClient1.GetRTGSBankMaster(out count, out this.RoleButton, RecordNum, AllRecords, tcOptionType);
                    }
                }
                catch (Exception ex)
                {
                    // When this fails on the remote path, count is still 0 unless the call had
                    // already written it.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					if (this.GetRTGSBankMasterCompleted != null)
			 this.GetRTGSBankMasterCompleted(this, new GetRTGSBankMasterCompletedEventArgs(new object[] { mResult, count, this.RoleButton }, _Exception, false, userState));
                }));

            });
        }

        #endregion GetRTGSBankMasterCompleted

		#region SetRTGSBankMasterCompleted

        /// <summary>
        /// Saves one RTGS bank entry. The same eight strings go to either path, and only the
        /// returned string comes back.
        /// </summary>
        void MasterService.BeginSetRTGSBankMaster(string RTGSBankName, string IFSCCode, string Branch, string City, string State, string RTGSBankAddress, string MICRcode, string UserAction, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                string mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        // The argument order matches the remote SetRTGSBankMaster call exactly.
                        mResult = new BLL.bllRTGSBankMaster(CurrentUserObj).SetRTGSBankMaster(RTGSBankName, IFSCCode, Branch, City, State, RTGSBankAddress, MICRcode, UserAction);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
						mResult = objMasterServiceClient1.SetRTGSBankMaster(RTGSBankName, IFSCCode, Branch, City, State, RTGSBankAddress, MICRcode, UserAction);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					if (this.SetRTGSBankMasterCompleted != null)
			 this.SetRTGSBankMasterCompleted(this, new SetRTGSBankMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        }

        #endregion SetRTGSBankMasterCompleted
        		
		#region getRTGSBankDosFile
        
        /// <summary>
        /// The Begin signature takes tcAction second, the same order as the local
        /// getRTGSBankDosFile. Only the remote call reorders it.
        /// </summary>
        void MasterService.BegingetRTGSBankDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName, object userState)
        {

            // The CoreServiceClient setup matches the derivative export, differing only in the
            // operation name passed to ValidateOperation.
            CoreServiceClient objCoreServiceClient = new CoreServiceClient();
            objCoreServiceClient.IsUserGetterAndSetter=true;
            objCoreServiceClient.UserincedentId = this.UserincedentId;
            objCoreServiceClient.ValidateOperation("RTGSBankDosFile",null);

            // This task starts only after the "RTGSBankDosFile" operation check has returned.
            // Moving the check inside the task would turn its exception into an ordinary
            // completion error.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllRTGSBankMaster(CurrentUserObj).getRTGSBankDosFile(tcOutputFileName, tcAction, tnNoOfCopies, tcCompnayName);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();

						// The remote overload takes copies and company name before the action,
						// while the local call at the two-tier branch takes the action second. The
						// two argument lists differ on purpose and must follow each side's
						// signature.
						mResult = objMasterServiceClient1.getRTGSBankDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getRTGSBankDosFileCompleted != null)
						this.getRTGSBankDosFileCompleted(this, new getRTGSBankDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        
        }
        
        #endregion getRTGSBankDosFile
		
		#region getRTGSBankSearchCompleted

        /// <summary>
        /// This raises getRTGSBankSearchCompleted with a single clsZipFile result, the same shape
        /// as the bank search above.
        /// </summary>
        void MasterService.BeginGetRTGSBankSearch(string lcSearchFilter, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        // The local path uses the RTGS business class's getBankSearch, while the
                        // remote path calls getRTGSBankSearch. Both return the RTGS search result.
                        mResult = new BLL.bllRTGSBankMaster(CurrentUserObj).getBankSearch(lcSearchFilter);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        mResult = objMasterServiceClient1.getRTGSBankSearch(lcSearchFilter);

                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					if (this.getRTGSBankSearchCompleted != null)
			 this.getRTGSBankSearchCompleted(this, new getRTGSBankSearchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        }

        #endregion getRTGSBankSearchCompleted
		
		#region GetPaymentDeterminationCompleted

        /// <summary>
        /// Loads payment determination records through the same RoleButton and RoleButtonArrey
        /// fields used by the bank, RTGS bank and investor group loads.
        /// </summary>
        void MasterService.BeginGetPaymentDetermination(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                int count = 0;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).GetPaymentDetermination(RecordNum, AllRecords, tcOptionType, out count, out RoleButtonArrey);
                        // The array is copied into the list that the completion arguments read.
                        this.RoleButton = new List<string>(this.RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        // The remote path assigns this.RoleButton through the out argument. This
                        // replaces the list reference rather than filling the existing list.
                        mResult = objMasterServiceClient1.GetPaymentDetermination(out count, out this.RoleButton, RecordNum, AllRecords, tcOptionType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					// count is passed exactly as the called layer wrote it. Nothing here compares
					// it with the rows inside mResult.
					if (this.GetPaymentDeterminationCompleted != null)
			 this.GetPaymentDeterminationCompleted(this, new GetPaymentDeterminationCompletedEventArgs(new object[] { mResult, count, this.RoleButton }, _Exception, false, userState));
                }));

            });
        }

        #endregion GetPaymentDeterminationCompleted

		#region SetPaymentDeterminationCompleted

        /// <summary>
        /// The interface method name is spelled BeginSetPaymentDetermiantion, and the local method
        /// matches that spelling, but the remote method is SetPaymentDetermination. Each name has
        /// to stay as its side declares it.
        /// </summary>
        void MasterService.BeginSetPaymentDetermiantion(string BranchHOCode, string BankCode, string UserAction, object userState)
        {
            // Both paths return a string. A null mResult with no error means the called layer
            // itself returned null.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                string mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        // The local method keeps the interface's spelling of the name.
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).SetPaymentDetermiantion(BranchHOCode, BankCode, UserAction);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        // The remote method uses a different spelling from the local one.
                        mResult = objMasterServiceClient1.SetPaymentDetermination(BranchHOCode, BankCode, UserAction);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					if (this.SetPaymentDeterminationCompleted != null)
			 this.SetPaymentDeterminationCompleted(this, new SetPaymentDeterminationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        }

        #endregion SetPaymentDeterminationCompleted
        		
		#region getPaymentDosFile
        
        /// <summary>
        /// Parameters come in the same order as BegingetRTGSBankDosFile, with tcAction second, so
        /// callers of the two exports can pass them alike.
        /// </summary>
        void MasterService.BegingetPaymentDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName, object userState)
        {

            // This CoreServiceClient is used only for the check and is not referenced after
            // ValidateOperation returns.
            CoreServiceClient objCoreServiceClient = new CoreServiceClient();
            objCoreServiceClient.IsUserGetterAndSetter=true;
            objCoreServiceClient.UserincedentId = this.UserincedentId;
            objCoreServiceClient.ValidateOperation("PaymentDosFile",null);

            // The "PaymentDosFile" check has already run synchronously, so a rejection from it
            // never reaches getPaymentDosFileCompleted.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        // bllPaymentDetermination is the same business class used by the payment
                        // load, save and search in this file.
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).getPaymentDosFile(tcOutputFileName, tcAction, tnNoOfCopies, tcCompnayName);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();

						// Argument order differs from the local getPaymentDosFile call. Here
						// copies and company name come before tcAction, matching the remote
						// signature.
						mResult = objMasterServiceClient1.getPaymentDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getPaymentDosFileCompleted != null)
						this.getPaymentDosFileCompleted(this, new getPaymentDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        
        }
        
        #endregion getPaymentDosFile
		
		#region getPaymentSearchCompleted

        /// <summary>
        /// lcSearchFilter reaches getPaymentSearch on either side unchanged, and the single
        /// clsZipFile result goes to getPaymentSearchCompleted.
        /// </summary>
        void MasterService.BeginGetPaymentSearch(string lcSearchFilter, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).getPaymentSearch(lcSearchFilter);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        mResult = objMasterServiceClient1.getPaymentSearch(lcSearchFilter);

                    }
                }
                catch (Exception ex)
                {
                    // A failure leaves mResult null, and the handler receives only the exception.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					if (this.getPaymentSearchCompleted != null)
			 this.getPaymentSearchCompleted(this, new getPaymentSearchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        }

        #endregion getPaymentSearchCompleted
		
		#region GetInvestorGroupCompleted

        /// <summary>
        /// RecordNum, AllRecords and tcOptionType go first on the local call and after the two out
        /// arguments on the remote call, as in the other loads.
        /// </summary>
        void MasterService.BeginGetInvestorGroup(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                int count = 0;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllInvestorGroupMaster(CurrentUserObj).GetInvestorGroup(RecordNum, AllRecords, tcOptionType, out count, out RoleButtonArrey);
                        // The array is copied into the list that the completion arguments read.
                        this.RoleButton = new List<string>(this.RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        mResult = objMasterServiceClient1.GetInvestorGroup(out count, out this.RoleButton, RecordNum, AllRecords, tcOptionType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					// The arguments hold the list object that this.RoleButton referred to at
					// dispatch time, not a copy of it.
					if (this.GetInvestorGroupCompleted != null)
			 this.GetInvestorGroupCompleted(this, new GetInvestorGroupCompletedEventArgs(new object[] { mResult, count, this.RoleButton }, _Exception, false, userState));
                }));

            });
        }

        #endregion GetInvestorGroupCompleted
		
		#region SetInvestorGroupCompleted

        /// <summary>
        /// Twelve investor fields plus UserAction are passed positionally, and Pincode is the only
        /// int among them.
        /// </summary>
        void MasterService.BeginSetInvestorGroup(string InvestorGroupID, string InvestorGroupName, string Address, string City, int Pincode, string State, string Country, string Telephone, string Fax, string EmailID, string PanGir, string Mobile, string UserAction, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                string mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        // The argument order must match the remote SetInvestorGroup call below.
                        mResult = new BLL.bllInvestorGroupMaster(CurrentUserObj).SetInvestorGroup(InvestorGroupID, InvestorGroupName, Address, City, Pincode, State, Country, Telephone, Fax, EmailID, PanGir, Mobile, UserAction);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
						mResult = objMasterServiceClient1.SetInvestorGroup(InvestorGroupID, InvestorGroupName, Address, City, Pincode, State, Country, Telephone, Fax, EmailID, PanGir, Mobile, UserAction);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					if (this.SetInvestorGroupCompleted != null)
			 this.SetInvestorGroupCompleted(this, new SetInvestorGroupCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        }

        #endregion SetInvestorGroupCompleted
        		
		#region getInvestorDosFile
        
        /// <summary>
        /// This Begin method orders its parameters differently from the RTGS and payment exports,
        /// with tnNoOfCopies second and tcAction fourth, so callers cannot reuse those argument
        /// lists here.
        /// </summary>
        void MasterService.BegingetInvestorDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState)
        {

            // The CoreServiceClient setup matches the other three exports except for the operation
            // name.
            CoreServiceClient objCoreServiceClient = new CoreServiceClient();
            objCoreServiceClient.IsUserGetterAndSetter=true;
            objCoreServiceClient.UserincedentId = this.UserincedentId;
            objCoreServiceClient.ValidateOperation("InvestorDosFile",null);

            // The "InvestorDosFile" check has already run synchronously, so a rejection from it
            // never reaches getInvestorDosFileCompleted.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllInvestorGroupMaster(CurrentUserObj).getInvestorDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();

						// Unlike the RTGS and payment files, both the local and remote investor
						// calls take tcAction last.
						mResult = objMasterServiceClient1.getInvestorDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                
                catch (Exception ex)
                {
                    // Errors from the business layer and from the remote client both end up here
                    // and reach getInvestorDosFileCompleted with a null result.
                    _Exception = ex;
                }
                
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getInvestorDosFileCompleted != null)
						this.getInvestorDosFileCompleted(this, new getInvestorDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        
        }
        
        #endregion getInvestorDosFile

		#region GetExcWiseSetupParamCompleted

        /// <summary>
        /// This call has no operation check; ExchangeCode and Operation are passed through
        /// unchanged to both paths.
        /// </summary>
        void MasterService.BeginGetExcWiseSetupParam(string ExchangeCode, string Operation, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                clsZipFile mResult = null;
                Exception _Exception = null;

                try
                {
                    if (this.TwoTier)
                    {
                        // bllExcWiseSetupParam is used only by this method in this file, and a
                        // fresh instance is built with CurrentUserObj for each call.
                        mResult = new BLL.bllExcWiseSetupParam(CurrentUserObj).GetExcWiseSetupParam(ExchangeCode, Operation);
                    }
                    else
                    {
                        MasterServiceClient objMasterServiceClient1 = ServiceFactory.CreateMasterClient();
                        mResult = objMasterServiceClient1.GetExcWiseSetupParam(ExchangeCode, Operation);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                // Handlers run on the UI thread. A null result with no error is passed on as it
                // came.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
					if (this.GetExcWiseSetupParamCompleted != null)
			 this.GetExcWiseSetupParamCompleted(this, new GetExcWiseSetupParamCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));

            });
        }

        #endregion GetExcWiseSetupParamCompleted
    }
}
