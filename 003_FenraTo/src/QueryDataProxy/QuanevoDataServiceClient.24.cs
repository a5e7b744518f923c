using System;
using System.Collections.Generic;

namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        /// <summary>
        /// Every async wrapper in this class follows one shape: run the call on a thread-pool
        /// thread, capture any exception instead of letting it escape, then raise the Completed
        /// event through the application Dispatcher so handlers run on the UI thread. Errors reach
        /// the caller only through the event args, never as a thrown exception.
        /// </summary>
        public void getExchBookDetailsAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				// These locals are declared outside the try so that both the result and any caught
				// exception are still in scope when the completion is posted.
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
                    {
                        // RoleButtonArrey is passed by ref and RoleButton is assigned from the
                        // worker thread, so both are shared instance state written off the UI
                        // thread. Two overlapping calls on the same client can overwrite each
                        // other's role list before either completion runs.
                        mResult = new BLL.bllSubBrokPosting(CurrentUserObj).getExchBookDetails(tdStartDate, tdEndDate, ref RoleButtonArrey);
                        // Copying the array into a new list means RoleButton does not alias the
                        // array the business layer filled. If the call throws, this line is
                        // skipped and RoleButton keeps whatever value the previous call left.
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
                        // In the remote branch the role list comes back through the out parameter,
                        // so RoleButton is replaced here. No array copy is made, unlike the
                        // two-tier branch.
                        mResult = client.getExchBookDetails(out RoleButton, tdStartDate, tdEndDate);
					}
                } catch (Exception e){
                    // The exception is stored rather than rethrown, because an unhandled exception
                    // on a thread-pool thread would end the process. On failure mResult stays
                    // null, and the args get both the null result and the error.
                    _Exception = e;
                }
				// BeginInvoke queues the callback and returns, so the worker thread ends without
				// waiting for the handlers. Application.Current must be non-null here; it is read
				// on the worker thread, and a null there would throw outside the try block.
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
				{
					// The handler check happens on the UI thread at dispatch time, not when the
					// call was queued. A handler removed in between is not called, and with no
					// handler the result is dropped silently.
					if ((this.getExchBookDetailsCompleted != null))
					{
						// The args carry the result and the role list in that order. The
						// event-args class reads them by position, so the array order must match
						// it.
						this.getExchBookDetailsCompleted(this, new getExchBookDetailsCompletedEventArgs(new object[] {mResult, RoleButton}, _Exception, false, (object)userState));
					}
				}));
			});
        }
        
        public void getSubBrokerageAsync(string FileName, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, int Position, string mParamResult, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        // mResult and mParamResult here are the lambda's captured copies. The ref
                        // argument writes the updated parameter string back into the captured
                        // variable, so the caller's original string is never changed. The new
                        // value is returned only through the event args.
                        mResult = new BLL.bllSubBrokPosting(CurrentUserObj).getSubBrokerage(
                                                                                                                                                                                                FileName, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, Position, ref mParamResult);
					}
					else
					{
                        // A new service client is created on every call and is not closed or
                        // disposed in this method.
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						// The remote service also returns the parameter string by ref, so both
						// branches hand back a result plus an updated parameter string.
						mResult = client.getSubBrokerage(FileName, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, Position, ref mParamResult);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getSubBrokerageCompleted != null)) {
						// The result and the updated parameter string go into the args in that
						// order, and the args class reads them by position.
						this.getSubBrokerageCompleted(this, new getSubBrokerageCompletedEventArgs(new object[] {mResult, mParamResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        /// <summary>
        /// This call posts sub-brokerage data with a TDS percentage and account. Both tiers receive
        /// the same eleven arguments in the same order, so a signature change has to be mirrored in
        /// both branches.
        /// </summary>
        public void UpdateSubBrokPostingAsync(string tcSubBrokFile, string tcBrokPostingFile, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, int Position, int tnUseselectedSeries, double tnTdspercentage, string tcTdsperaccount, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllSubBrokPosting(CurrentUserObj).UpdateSubBrokPosting(tcSubBrokFile, tcBrokPostingFile, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, Position
                                                                                                                 , tnUseselectedSeries, tnTdspercentage, tcTdsperaccount, tdStartdate, tdEnddate);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.UpdateSubBrokPosting(tcSubBrokFile, tcBrokPostingFile, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, Position, tnUseselectedSeries, tnTdspercentage, tcTdsperaccount, tdStartdate, tdEnddate);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.UpdateSubBrokPostingCompleted != null)) {
						// The completion always reports cancelled as false, because these wrappers
						// have no cancellation path.
						this.UpdateSubBrokPostingCompleted(this, new UpdateSubBrokPostingCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        public void getClientValidateAsync(string tcSubstring, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllSubBrokPosting(CurrentUserObj).getClientValidate(tcSubstring);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getClientValidate(tcSubstring);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getClientValidateCompleted != null)) {
						this.getClientValidateCompleted(this, new getClientValidateCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        public void getClientListDetailsAsync(string tcMainString, string tcOrderCriteria, int tnAngleselection, int tnMarkettype, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllRunningBalance(CurrentUserObj).getClientListDetails(tcMainString, tcOrderCriteria, tnAngleselection, tnMarkettype);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getClientListDetails(tcMainString, tcOrderCriteria, tnAngleselection, tnMarkettype);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getClientListDetailsCompleted != null)) {
						this.getClientListDetailsCompleted(this, new getClientListDetailsCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        public void getInterestCalculationAsync(Model.RunningBalanceCriteria objRunningBalanceCriteria, string tcClientFilter, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllRunningBalance(CurrentUserObj).getInterestCalculation(objRunningBalanceCriteria, tcClientFilter);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getInterestCalculation(objRunningBalanceCriteria, tcClientFilter);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getInterestCalculationCompleted != null)) {
						this.getInterestCalculationCompleted(this, new getInterestCalculationCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        public void getRunningBalanceDosFileAsync(Model.RunningBalanceCriteria objRunningBalanceCriteria, string tcClientFilter, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllRunningBalance(CurrentUserObj).getRunningBalanceDosFile(objRunningBalanceCriteria, tcClientFilter);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getRunningBalanceDosFile(objRunningBalanceCriteria, tcClientFilter);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getRunningBalanceDosFileCompleted != null)) {
						this.getRunningBalanceDosFileCompleted(this, new getRunningBalanceDosFileCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        public void getBenholdingsumAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, string tcopt, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        // The async name says "sum", but the two-tier branch calls getBenHolding.
                        // The remote branch calls getBenholdingsum with the same twelve arguments
                        // in the same order.
                        mResult = new BLL.bllBeneficiaryHolding(CurrentUserObj).getBenHolding(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate, tcopt);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getBenholdingsum(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate, tcopt);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getBenholdingsumCompleted != null)) {
						this.getBenholdingsumCompleted(this, new getBenholdingsumCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});

        }
        
        /// <summary>
        /// This call produces the beneficiary-holding file output. The file name, copies and output
        /// type are passed through unchanged to whichever tier runs.
        /// </summary>
        public void getBenholdingdosfileAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcode, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try {
					if (this.TwoTier)
					{
                        mResult = new BLL.bllBeneficiaryHolding(CurrentUserObj).getBenholdingDosfile(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcode, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getBenholdingdosfile(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcode, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
					}
                } catch (Exception e){
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.getBenholdingdosfileCompleted != null))
                    {
                        this.getBenholdingdosfileCompleted(this, new getBenholdingdosfileCompletedEventArgs(new object[] { mResult}, _Exception, false, (object)userState));
                    }
                });
            });
        }
        
        public void GetMasterDetailsAsync(string tcSelection, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        // The one-argument overload passes an empty option name to the business
                        // layer, but calls getMasterDet remotely rather than
                        // getCommonMasterDetails. The two tiers reach different remote operations
                        // for this lookup.
                        mResult = new BLL.bllBeneficiaryHolding(CurrentUserObj).GetMasterDetails(tcSelection, "");
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getMasterDet(tcSelection);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getMasterDetCompleted != null)) {
						// This overload raises getMasterDetCompleted, while the two-argument
						// overload raises getCommonMasterDetailsCompleted. A caller must subscribe
						// to the event that matches the overload it uses.
						this.getMasterDetCompleted(this, new getMasterDetCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        /// <summary>
        /// This overload has the same method name as the one above, but it is routed to the
        /// common-master operation and raises a different completion event.
        /// </summary>
        public void GetMasterDetailsAsync(string tcSelection, string vOptionName, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllBeneficiaryHolding(CurrentUserObj).GetMasterDetails(tcSelection, vOptionName);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getCommonMasterDetails(tcSelection, vOptionName);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getCommonMasterDetailsCompleted != null)) {
						this.getCommonMasterDetailsCompleted(this, new getCommonMasterDetailsCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        public void GetStockAgeingRangeUDSAsync(int tnAngleselection, string tcMainstring, string tcSubstring, string tcOrdercriteria, bool IsClientOrCompany, string tcOptionName, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllBeneficiaryHolding(CurrentUserObj).GetStockAgeingRangeUDS(tnAngleselection, tcMainstring, tcSubstring, tcOrdercriteria, IsClientOrCompany, tcOptionName);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.GetStockAgeingRangeUDS(tnAngleselection, tcMainstring, tcSubstring, tcOrdercriteria, IsClientOrCompany, tcOptionName);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.GetStockAgeingRangeUDSCompleted != null)) {
						this.GetStockAgeingRangeUDSCompleted(this, new GetStockAgeingRangeUDSCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        public void getExchAsync(object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        // In two-tier mode the exchange list comes from GetExchange, and remotely
                        // from getExch. Neither call takes arguments.
                        mResult = new BLL.bllBeneficiaryHolding(CurrentUserObj).GetExchange();
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getExch();
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getExchCompleted != null)) {
						this.getExchCompleted(this, new getExchCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        public void GetBenidAsync(string tcOption, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllBeneficiaryHolding(CurrentUserObj).getBenid(tcOption);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.GetBenid(tcOption);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.GetBenidCompleted != null)) {
						this.GetBenidCompleted(this, new GetBenidCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        public void getScripAsync(string tcoption, string tcBranchfilter, System.DateTime tdPoadate, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        // Scrip lookups use the beneficiary-details business class, not the
                        // beneficiary-holding one used by the lookups above.
                        mResult = new BLL.bllBeneficiarydetails(CurrentUserObj).GetScriplist(tcoption, tcBranchfilter, tdPoadate);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getScrip(tcoption, tcBranchfilter, tdPoadate);
					}
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.getScripCompleted != null))
                    {
                        this.getScripCompleted(this, new getScripCompletedEventArgs(new object[] { mResult }, _Exception, false, (object)userState));
                    }
                });
            });
        }
        
        /// <summary>
        /// The eighteen report arguments are passed positionally to both tiers. Changing their
        /// order in only one branch would not be caught by the compiler wherever adjacent
        /// parameters share a type.
        /// </summary>
        public void getBeneficiarydetailsAsync(int tnEntireexchange, string tcExchange, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, System.DateTime tdMarketdate, int tnIncludenotionalentries, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllBeneficiarydetails(CurrentUserObj).GetBeneficiarydet(tnEntireexchange, tcExchange, tdStartdate, tdEnddate, tcBeneficiaryfilter, tnInclDirectpayout, tcUploadTrantype, tcScripfilter, tcClientfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcOptionType, tdMarketdate, tnIncludenotionalentries);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getBeneficiarydetails(tnEntireexchange, tcExchange, tdStartdate, tdEnddate, tcBeneficiaryfilter, tnInclDirectpayout, tcUploadTrantype, tcScripfilter, tcClientfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcOptionType, tdMarketdate, tnIncludenotionalentries);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getBeneficiarydetailsCompleted != null)) {
						this.getBeneficiarydetailsCompleted(this, new getBeneficiarydetailsCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
        
        /// <summary>
        /// The print variant takes the same filters as getBeneficiarydetailsAsync, plus the file
        /// name, copies, output type and DP code inserted after the beneficiary filter.
        /// </summary>
        public void getBeneficiaryDetDosprintAsync(int tnEntireexchange, string tcExchange, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcode, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, System.DateTime tdMarketdate, int tnIncludenotionalentries, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier) {
                        mResult = new BLL.bllBeneficiarydetails(CurrentUserObj).getBenDetailsDosfile(tnEntireexchange, tcExchange, tdStartdate, tdEnddate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcode, tnInclDirectpayout, tcUploadTrantype, tcScripfilter, tcClientfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcOptionType, tdMarketdate, tnIncludenotionalentries);
                    } else {
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getBeneficiaryDetDosprint(tnEntireexchange, tcExchange, tdStartdate, tdEnddate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcode, tnInclDirectpayout, tcUploadTrantype, tcScripfilter, tcClientfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcOptionType, tdMarketdate, tnIncludenotionalentries);
                    }
                } catch (Exception e){
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if ((this.getBeneficiaryDetDosprintCompleted != null))
                    {
                        this.getBeneficiaryDetDosprintCompleted(this, new getBeneficiaryDetDosprintCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
                    }
                });
            });
        }
        
        /// <summary>
        /// The whole criteria object is handed to either tier. In remote mode it has to be
        /// serializable by the service contract.
        /// </summary>
        public void getDelSharesDematAsync(Model.DelSharesDematCriteria objDelSharesDematCriteria, object userState) {
			System.Threading.ThreadPool.QueueUserWorkItem(delegate(object state) {
				Exception _Exception = null;
				Model.clsZipFile mResult = null;
				try
				{
					if (this.TwoTier)
					{
                        mResult = new BLL.bllDelSharesDemat(CurrentUserObj).getDelSharesDemat(objDelSharesDematCriteria);
					}
					else
					{
                        QuanevoDataService client = ServiceFactory.CreateQuanevoDataClient();
						mResult = client.getDelSharesDemat(objDelSharesDematCriteria);
					}
                } catch (Exception e){
                    _Exception = e;
                }
				System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
					if ((this.getDelSharesDematCompleted != null)) {
						this.getDelSharesDematCompleted(this, new getDelSharesDematCompletedEventArgs(new object[] {mResult}, _Exception, false, (object)userState));
					}
				});
			});
        }
    }
}
