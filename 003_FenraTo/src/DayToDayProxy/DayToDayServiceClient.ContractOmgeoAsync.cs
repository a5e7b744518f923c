/*
 * Runs a set of report, contract, STP, Omgeo, charge, liquidation and payment operations and
 * reports each outcome through a matching Completed event on DayToDayServiceClient. Each private
 * worker class holds one operation's arguments, the owning client and a caller-supplied userState.
 * Its Run method calls a business-logic object in process when the client's TwoTier flag is set,
 * and otherwise calls the same operation on a fresh client from ServiceFactory. Run stores the
 * result, any out or ref values and any exception in a nested Completion object, then queues
 * Completion.Raise on the WPF application dispatcher. Raise packs those values into an object
 * array for the event args, so handlers run on the UI thread.
 */
namespace FenraTo.DayToDayProxy
{

	public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {

		private sealed partial class bjo {
			/// <summary>
			/// The owning client. Its TwoTier flag and CurrentUserObj choose the call path, and its
			/// GetClientCumulativeorddetCompleted event receives the outcome.
			/// </summary>
			public DayToDayServiceClient amch;
			/// <summary>
			/// These thirteen inputs go unchanged, in the same order, to both getCumuClienttraddet
			/// and GetClientCumulativeorddet, so they must all be set before Run is called.
			/// </summary>
			public bool tbCashSegment;
			public string tcBooktypecode;
			public string tcBuySell;
			public string tcClientCode;
			public string tcExchangecode;
			public string tcMenuOptiontype;
			public string tcOptiontype;
			public string tcScripCode;
			public int tnBlockdeal;
			public int tnInstmark;
			public int tnProductcode;
			public int tnSettlement;
			public double tnStrikeprice;
			/// <summary>
			/// Passed back untouched in the event args so a handler can tell which request a
			/// completion belongs to.
			/// </summary>
			public object userState;
			/// <summary>
			/// Makes the call synchronously on whatever thread calls Run. No value is returned; the
			/// result, or the exception, reaches callers only through the event.
			/// </summary>
			public void Run() {
				// The Completion is built before the try block, so a failed call still has an
				// object that carries its exception to the dispatcher.
				bjo.Completion completion = new bjo.Completion();
				completion.Owner = this;
				// Both fields start as null. A handler therefore sees a null result when the call
				// throws, and a null error when it succeeds.
				completion._Exception = null;
				completion.mResult = null;
				try {
					// In two-tier mode the query runs in this process through
					// bllInstitutionalsumm, which is built with the client's current user object,
					// and no service channel is used.
					if (this.amch.TwoTier) {
						completion.mResult = new BLL.bllInstitutionalsumm(this.amch.CurrentUserObj).getCumuClienttraddet(this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tcClientCode, this.tcScripCode, this.tnBlockdeal, this.tnInstmark, this.tcBuySell, this.tnStrikeprice, this.tcOptiontype, this.tbCashSegment, this.tcMenuOptiontype, this.tnProductcode);
					} else {
						// Otherwise a new service client is created for this one call instead of
						// reusing amch, and the same thirteen arguments are sent to the remote
						// operation.
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						completion.mResult = client.GetClientCumulativeorddet(this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tcClientCode, this.tcScripCode, this.tnBlockdeal, this.tnInstmark, this.tcBuySell, this.tnStrikeprice, this.tcOptiontype, this.tbCashSegment, this.tcMenuOptiontype, this.tnProductcode);
					}
				} catch (System.Exception ex) {
					// Exceptions from either path are stored rather than rethrown, and Raise hands
					// them to the event args as the error.
					completion._Exception = ex;
				}
				// BeginInvoke queues Raise on the application dispatcher and returns at once, so
				// handlers run on the UI thread and can update WPF controls. This line is outside
				// the try, so an exception thrown here leaves Run instead of reaching the event.
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			/// <summary>
			/// Carries the outcome from Run to the dispatcher thread. Owner links back to the
			/// worker, which supplies the client and the userState.
			/// </summary>
			internal sealed class Completion {
				public bjo Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;

				/// <summary>
				/// Does nothing when no handler is attached, so an unobserved result is dropped.
				/// The sender is the client, not the worker. Cancelled is always passed as false
				/// because no path here cancels.
				/// </summary>
				public void Raise() {
					if (this.Owner.amch.GetClientCumulativeorddetCompleted != null) {
						// The array holds one element: the clsZipFile result at index 0.
						this.Owner.amch.GetClientCumulativeorddetCompleted(this.Owner.amch, new GetClientCumulativeorddetCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Holds the contract-print arguments. Besides its main clsZipFile result, this call also
		/// yields an XML file string.
		/// </summary>
		private sealed class GetExContractprintWorker {
			public DayToDayServiceClient Client;
			/// <summary>
			/// The list reference is passed to both call paths as it is; Run neither copies nor
			/// checks it.
			/// </summary>
			public System.Collections.Generic.List<Model.Institutionalsumm> _ListContract;
			public System.DateTime tdTrandate;
			public int tnInstrateupdate;
			public string tcOutput;
			public int tnIgnoresubbroker;
			public int tnIgnoreeconfirm;
			public int tnIgnoreFamily;
			public string tcScripfilter;
			public int tnPrintbouncedcontract;
			public string tcClientfilter;
			public int tnOnlyfailures;
			public int tnSortorder;
			public int tnNewFormat;
			public int tnUseStrikeprice;
			public string tcOptionname;
			public bool tblasttradedt;
			public int tnNoofCopies;
			public int tnGSTContract;
			public string tcBuysellindicator;
			public int tnEnableclearcorp;
			public int tnentireproduct;
			public int tnproductcode;
			public object userState;

			public void Run() {
				GetExContractprintWorker.Completion completion = new GetExContractprintWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				// lcXmlFile starts as empty rather than null. The two-tier path passes it by ref,
				// so ExContractPrint receives an empty string as the incoming value. The service
				// path overwrites it through out.
				completion.lcXmlFile = string.Empty;
				try {
					if (this.Client.TwoTier) {
						// Here the ref XML argument comes after tcOptionname. Parameter order
						// differs between the two calls, so any new argument must be placed
						// correctly in each call separately.
						completion.mResult = new BLL.bllInstitutionalsumm(this.Client.CurrentUserObj).ExContractPrint(this._ListContract, this.tdTrandate, this.tnInstrateupdate, this.tcOutput, this.tnIgnoresubbroker, this.tnIgnoreeconfirm, this.tnIgnoreFamily, this.tcScripfilter, this.tnPrintbouncedcontract, this.tcClientfilter, this.tnOnlyfailures, this.tnSortorder, this.tnNewFormat, this.tnUseStrikeprice, this.tcOptionname, ref completion.lcXmlFile, this.tblasttradedt, this.tnNoofCopies, this.tnGSTContract, this.tcBuysellindicator, this.tnEnableclearcorp, this.tnentireproduct, this.tnproductcode);
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						// The service operation returns the XML file string as its leading out
						// parameter, ahead of all twenty-two inputs.
						completion.mResult = client.GetExContractprint(out completion.lcXmlFile, this._ListContract, this.tdTrandate, this.tnInstrateupdate, this.tcOutput, this.tnIgnoresubbroker, this.tnIgnoreeconfirm, this.tnIgnoreFamily, this.tcScripfilter, this.tnPrintbouncedcontract, this.tcClientfilter, this.tnOnlyfailures, this.tnSortorder, this.tnNewFormat, this.tnUseStrikeprice, this.tcOptionname, this.tblasttradedt, this.tnNoofCopies, this.tnGSTContract, this.tcBuysellindicator, this.tnEnableclearcorp, this.tnentireproduct, this.tnproductcode);
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetExContractprintWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;
				/// <summary>
				/// Filled by either call and sent as the second event value; it stays empty if the
				/// in-process call throws before writing it.
				/// </summary>
				public string lcXmlFile;

				public void Raise() {
					if (this.Owner.Client.GetExContractprintCompleted != null) {
						// The result is at index 0 and lcXmlFile at index 1. Swapping them would
						// hand handlers the wrong values.
						this.Owner.Client.GetExContractprintCompleted(this.Owner.Client, new GetExContractprintCompletedEventArgs(new object[] { this.mResult, this.lcXmlFile }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Holds the STP export arguments. Besides the main result, the call returns three counts
		/// and three clsZipFile values, one of each for FT, NSDL and NSEIT.
		/// </summary>
		private sealed class GetSTPClientDetWorker {
			public DayToDayServiceClient Client;
			public string tcCashsettlementfilter;
			public string tcExCashsettlementfilter;
			public string tcClientfilter;
			public System.DateTime tdTransactiondate;
			public string tcFileformat;
			public int tnBatchno;
			public string tcExportforprovider;
			/// <summary>
			/// One target path for each of the three providers, each passed through unchanged to
			/// whichever path runs.
			/// </summary>
			public string tcfilepathforFT;
			public string tcfilepathforNSDL;
			public string tcfilepathforNSEIT;
			public bool tbCashsegment;
			/// <summary>
			/// The list reference is handed over as it is, in the same position relative to the
			/// filters in both calls.
			/// </summary>
			public System.Collections.Generic.List<Model.Institutionalsumm> mlist;
			public int tnSinglestp;
			public int tnNewformat;
			public object userState;

			public void Run() {
				GetSTPClientDetWorker.Completion completion = new GetSTPClientDetWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				// Counts start at zero and the file objects at null. In two-tier mode these are
				// the values GetSTClient receives by ref. If a call throws, the handler gets
				// whatever these fields hold at that moment.
				completion.tnFTcount = 0;
				completion.tnNSDLcount = 0;
				completion.tnNSEITcount = 0;
				completion.tcFTfilename = null;
				completion.tcNSDLfilename = null;
				completion.tcNSEITfilename = null;
				try {
					if (this.Client.TwoTier) {
						// The six ref arguments follow mlist and come before tnSinglestp and
						// tnNewformat, in the order FT, NSDL, NSEIT counts and then FT, NSDL,
						// NSEIT files.
						completion.mResult = new BLL.bllInstitutionalsumm(this.Client.CurrentUserObj).GetSTClient(this.tcCashsettlementfilter, this.tcExCashsettlementfilter, this.tcClientfilter, this.tdTransactiondate, this.tcFileformat, this.tnBatchno, this.tcExportforprovider, this.tcfilepathforFT, this.tcfilepathforNSDL, this.tcfilepathforNSEIT, this.tbCashsegment, this.mlist, ref completion.tnFTcount, ref completion.tnNSDLcount, ref completion.tnNSEITcount, ref completion.tcFTfilename, ref completion.tcNSDLfilename, ref completion.tcNSEITfilename, this.tnSinglestp, this.tnNewformat);
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						// The service signature puts the same six values first as out parameters,
						// then the fourteen inputs.
						completion.mResult = client.GetSTPClientDet(out completion.tnFTcount, out completion.tnNSDLcount, out completion.tnNSEITcount, out completion.tcFTfilename, out completion.tcNSDLfilename, out completion.tcNSEITfilename, this.tcCashsettlementfilter, this.tcExCashsettlementfilter, this.tcClientfilter, this.tdTransactiondate, this.tcFileformat, this.tnBatchno, this.tcExportforprovider, this.tcfilepathforFT, this.tcfilepathforNSDL, this.tcfilepathforNSEIT, this.tbCashsegment, this.mlist, this.tnSinglestp, this.tnNewformat);
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetSTPClientDetWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;
				public int tnFTcount;
				public int tnNSDLcount;
				public int tnNSEITcount;
				/// <summary>
				/// These three hold clsZipFile objects, not strings, so handlers receive the
				/// objects themselves.
				/// </summary>
				public Model.clsZipFile tcFTfilename;
				public Model.clsZipFile tcNSDLfilename;
				public Model.clsZipFile tcNSEITfilename;

				public void Raise() {
					if (this.Owner.Client.GetSTPClientDetCompleted != null) {
						// Seven entries: index 0 is the result, indexes 1 to 3 are the FT, NSDL
						// and NSEIT counts, and indexes 4 to 6 are the matching file objects.
						// Reordering them changes which value a handler reads.
						this.Owner.Client.GetSTPClientDetCompleted(this.Owner.Client, new GetSTPClientDetCompletedEventArgs(new object[] { this.mResult, this.tnFTcount, this.tnNSDLcount, this.tnNSEITcount, this.tcFTfilename, this.tcNSDLfilename, this.tcNSEITfilename }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Holds the arguments for the block Omgeo call on one exchange, book type and settlement.
		/// Besides the result, the call returns a string and a second clsZipFile.
		/// </summary>
		private sealed class GetBlockOmgeoWorker {
			public DayToDayServiceClient Client;
			public string tcExchangecode;
			public string tcBooktypecode;
			public int tnSettlement;
			public System.DateTime tdtrandate;
			public string tcExchangeOperation;
			public int tnBlockfile;
			public int tnMenuUniqueID;
			public string tcCashsettlementfilter;
			public object userState;

			public void Run() {
				GetBlockOmgeoWorker.Completion completion = new GetBlockOmgeoWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				// tcBlockOmgeo starts as empty and vFileDetail as null. The two-tier path passes
				// both by ref to getBlockOmgeoCl, placed after tcExchangeOperation and before
				// tnBlockfile.
				completion.tcBlockOmgeo = string.Empty;
				completion.vFileDetail = null;
				try {
					if (this.Client.TwoTier) {
						completion.mResult = new BLL.bllInstitutionalsumm(this.Client.CurrentUserObj).getBlockOmgeoCl(this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tdtrandate, this.tcExchangeOperation, ref completion.tcBlockOmgeo, ref completion.vFileDetail, this.tnBlockfile, this.tnMenuUniqueID, this.tcCashsettlementfilter);
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						// In the service call the same two values lead as out parameters, followed
						// by the eight inputs.
						completion.mResult = client.GetBlockOmgeo(out completion.tcBlockOmgeo, out completion.vFileDetail, this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tdtrandate, this.tcExchangeOperation, this.tnBlockfile, this.tnMenuUniqueID, this.tcCashsettlementfilter);
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetBlockOmgeoWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;
				public string tcBlockOmgeo;
				public Model.clsZipFile vFileDetail;

				public void Raise() {
					if (this.Owner.Client.GetBlockOmgeoCompleted != null) {
						// The order is result, tcBlockOmgeo, vFileDetail, at indexes 0, 1 and 2.
						this.Owner.Client.GetBlockOmgeoCompleted(this.Owner.Client, new GetBlockOmgeoCompletedEventArgs(new object[] { this.mResult, this.tcBlockOmgeo, this.vFileDetail }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Holds six inputs for the Omgeo breakup call, which returns one clsZipFile. tcBookType
		/// and tcBooktypecode are separate strings, and both are passed in that order.
		/// </summary>
		private sealed class GetOmgeoBreakupWorker {
			public DayToDayServiceClient Client;
			public string tcExchangecode;
			public string tcBookType;
			public string tcBooktypecode;
			public int tnSettlement;
			public System.DateTime TdTrandate;
			public string tcFilename;
			public object userState;

			public void Run() {
				GetOmgeoBreakupWorker.Completion completion = new GetOmgeoBreakupWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						// Both paths take the six arguments in the same order and have no out or
						// ref values, so only the method name differs.
						completion.mResult = new BLL.bllInstitutionalsumm(this.Client.CurrentUserObj).GetOmgeoBreak(this.tcExchangecode, this.tcBookType, this.tcBooktypecode, this.tnSettlement, this.TdTrandate, this.tcFilename);
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						completion.mResult = client.GetOmgeoBreakup(this.tcExchangecode, this.tcBookType, this.tcBooktypecode, this.tnSettlement, this.TdTrandate, this.tcFilename);
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetOmgeoBreakupWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;

				public void Raise() {
					if (this.Owner.Client.GetOmgeoBreakupCompleted != null) {
						this.Owner.Client.GetOmgeoBreakupCompleted(this.Owner.Client, new GetOmgeoBreakupCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Carries a single string input. Both paths return one clsZipFile.
		/// </summary>
		private sealed class GetOmgeoLevelrecdetWorker {
			public DayToDayServiceClient Client;
			public string tcMainstring;
			public object userState;

			public void Run() {
				GetOmgeoLevelrecdetWorker.Completion completion = new GetOmgeoLevelrecdetWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						// The in-process method is GetOmgeolevelrecdetails and the remote one is
						// GetOmgeoLevelrecdet; both receive only tcMainstring.
						completion.mResult = new BLL.bllInstitutionalsumm(this.Client.CurrentUserObj).GetOmgeolevelrecdetails(this.tcMainstring);
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						completion.mResult = client.GetOmgeoLevelrecdet(this.tcMainstring);
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetOmgeoLevelrecdetWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;

				public void Raise() {
					if (this.Owner.Client.GetOmgeoLevelrecdetCompleted != null) {
						this.Owner.Client.GetOmgeoLevelrecdetCompleted(this.Owner.Client, new GetOmgeoLevelrecdetCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Takes no inputs beyond the client and userState. Its service method and event names
		/// begin in lower case.
		/// </summary>
		private sealed class GetdefaultdownloadWorker {
			public DayToDayServiceClient Client;
			public object userState;

			public void Run() {
				GetdefaultdownloadWorker.Completion completion = new GetdefaultdownloadWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						// The result comes from the current user's bllInstitutionalsumm, so it can
						// depend on CurrentUserObj when TwoTier is set.
						completion.mResult = new BLL.bllInstitutionalsumm(this.Client.CurrentUserObj).Getdefaultdownload();
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						completion.mResult = client.getdefaultdownload();
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetdefaultdownloadWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;

				public void Raise() {
					if (this.Owner.Client.getdefaultdownloadCompleted != null) {
						this.Owner.Client.getdefaultdownloadCompleted(this.Owner.Client, new getdefaultdownloadCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Sends two role strings and returns a List&lt;string&gt; rather than a clsZipFile.
		/// </summary>
		private sealed class RoleCheckWorker {
			public DayToDayServiceClient Client;
			public string tcInstrole;
			public string tcContractrole;
			public object userState;

			public void Run() {
				RoleCheckWorker.Completion completion = new RoleCheckWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						// The in-process result is copied into a new List<string>, which gives the
						// same type the service path returns. If getCheckrole returns null, the
						// List constructor throws ArgumentNullException, and the catch below
						// records it.
						completion.mResult = new System.Collections.Generic.List<string>(new BLL.bllInstitutionalsumm(this.Client.CurrentUserObj).getCheckrole(this.tcInstrole, this.tcContractrole));
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						// The service operation already returns a List<string>, which is stored as
						// it is.
						completion.mResult = client.RoleCheck(this.tcInstrole, this.tcContractrole);
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public RoleCheckWorker Owner;
				public System.Exception _Exception;
				public System.Collections.Generic.List<string> mResult;

				public void Raise() {
					if (this.Owner.Client.RoleCheckCompleted != null) {
						this.Owner.Client.RoleCheckCompleted(this.Owner.Client, new RoleCheckCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Looks up values for a single client code. Both paths return a clsZipFile.
		/// </summary>
		private sealed class GetGstvaluesWorker {
			public DayToDayServiceClient Client;
			public string tcClientcode;
			public object userState;

			public void Run() {
				GetGstvaluesWorker.Completion completion = new GetGstvaluesWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						completion.mResult = new BLL.bllInstitutionalsumm(this.Client.CurrentUserObj).getGstvalues(this.tcClientcode);
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						// In the service path tcClientcode is the only argument sent.
						completion.mResult = client.getGstvalues(this.tcClientcode);
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetGstvaluesWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;

				public void Raise() {
					if (this.Owner.Client.getGstvaluesCompleted != null) {
						this.Owner.Client.getGstvaluesCompleted(this.Owner.Client, new getGstvaluesCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Has no inputs. Unlike the workers above, its in-process path goes through bllSubScrpChg.
		/// </summary>
		private sealed class FillSubscriptionChargesWorker {
			public DayToDayServiceClient Client;
			public object userState;

			public void Run() {
				FillSubscriptionChargesWorker.Completion completion = new FillSubscriptionChargesWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						// bllSubScrpChg is built with the same current user object the other
						// business-logic classes receive.
						completion.mResult = new BLL.bllSubScrpChg(this.Client.CurrentUserObj).FillSubscriptionCharges();
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						completion.mResult = client.FillSubscriptionCharges();
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public FillSubscriptionChargesWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;

				public void Raise() {
					if (this.Owner.Client.FillSubscriptionChargesCompleted != null) {
						this.Owner.Client.FillSubscriptionChargesCompleted(this.Owner.Client, new FillSubscriptionChargesCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Has no inputs, uses bllSubScrpChg in two-tier mode, and returns a clsZipFile.
		/// </summary>
		private sealed class GetlookupWorker {
			public DayToDayServiceClient Client;
			public object userState;

			public void Run() {
				GetlookupWorker.Completion completion = new GetlookupWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						completion.mResult = new BLL.bllSubScrpChg(this.Client.CurrentUserObj).getlookup();
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						completion.mResult = client.getlookup();
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetlookupWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;

				public void Raise() {
					if (this.Owner.Client.getlookupCompleted != null) {
						this.Owner.Client.getlookupCompleted(this.Owner.Client, new getlookupCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Passes sixteen inputs, including two dates, four narration lines and a charges filter,
		/// and receives an output file string besides the result.
		/// </summary>
		private sealed class GetSubScrpChargeWorker {
			public DayToDayServiceClient Client;
			public System.DateTime tdTransactiondate;
			public int tnDatasessionid;
			public string tcFilepath;
			public string tcSeriescode;
			public string tcSeriestag;
			public string tcExchcode;
			public string tcNarrationline1;
			public string tcNarrationline2;
			public string tcNarrationline3;
			public string tcNarrationline4;
			public string tcSpecialjv;
			public string tcOffsetaccount;
			public System.DateTime tdJournaldate;
			public string tcSpecialbooktypecode;
			public int tnSpecialvallan;
			public string tcChargesfilter;
			public object userState;

			public void Run() {
				GetSubScrpChargeWorker.Completion completion = new GetSubScrpChargeWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				// tcOutputfile starts as empty. In two-tier mode GetSubScrpCharge receives it by
				// ref, just before tcChargesfilter.
				completion.tcOutputfile = string.Empty;
				try {
					if (this.Client.TwoTier) {
						completion.mResult = new BLL.bllSubScrpChg(this.Client.CurrentUserObj).GetSubScrpCharge(this.tdTransactiondate, this.tnDatasessionid, this.tcFilepath, this.tcSeriescode, this.tcSeriestag, this.tcExchcode, this.tcNarrationline1, this.tcNarrationline2, this.tcNarrationline3, this.tcNarrationline4, this.tcSpecialjv, this.tcOffsetaccount, this.tdJournaldate, this.tcSpecialbooktypecode, this.tnSpecialvallan, ref completion.tcOutputfile, this.tcChargesfilter);
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						// The service call returns the output file as its leading out parameter,
						// followed by the sixteen inputs.
						completion.mResult = client.GetSubScrpCharge(out completion.tcOutputfile, this.tdTransactiondate, this.tnDatasessionid, this.tcFilepath, this.tcSeriescode, this.tcSeriestag, this.tcExchcode, this.tcNarrationline1, this.tcNarrationline2, this.tcNarrationline3, this.tcNarrationline4, this.tcSpecialjv, this.tcOffsetaccount, this.tdJournaldate, this.tcSpecialbooktypecode, this.tnSpecialvallan, this.tcChargesfilter);
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetSubScrpChargeWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;
				/// <summary>
				/// Whatever value the call leaves here is sent to handlers as the second event
				/// value.
				/// </summary>
				public string tcOutputfile;

				public void Raise() {
					if (this.Owner.Client.GetSubScrpChargeCompleted != null) {
						// The result is at index 0 and tcOutputfile at index 1.
						this.Owner.Client.GetSubScrpChargeCompleted(this.Owner.Client, new GetSubScrpChargeCompletedEventArgs(new object[] { this.mResult, this.tcOutputfile }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Has no inputs. It goes through balLiquidation in two-tier mode, and its result is a
		/// string rather than a clsZipFile.
		/// </summary>
		private sealed class GetLiqLayoutDetailWorker {
			public DayToDayServiceClient Client;
			public object userState;

			public void Run() {
				GetLiqLayoutDetailWorker.Completion completion = new GetLiqLayoutDetailWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						completion.mResult = new BLL.balLiquidation(this.Client.CurrentUserObj).GetLiqLayoutDetail();
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						completion.mResult = client.GetLiqLayoutDetail();
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetLiqLayoutDetailWorker Owner;
				public System.Exception _Exception;
				/// <summary>
				/// Typed as string, matching the return of both GetLiqLayoutDetail calls.
				/// </summary>
				public string mResult;

				public void Raise() {
					if (this.Owner.Client.GetLiqLayoutDetailCompleted != null) {
						this.Owner.Client.GetLiqLayoutDetailCompleted(this.Owner.Client, new GetLiqLayoutDetailCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Has no inputs and returns a clsZipFile. Its in-process path uses
		/// bllPaymentDeterminationReport.
		/// </summary>
		private sealed class PaymentDeterminationDetailsWorker {
			public DayToDayServiceClient Client;
			public object userState;

			public void Run() {
				PaymentDeterminationDetailsWorker.Completion completion = new PaymentDeterminationDetailsWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						completion.mResult = new BLL.bllPaymentDeterminationReport(this.Client.CurrentUserObj).PaymentDeterminationDetails();
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						completion.mResult = client.PaymentDeterminationDetails();
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public PaymentDeterminationDetailsWorker Owner;
				public System.Exception _Exception;
				public Model.clsZipFile mResult;

				public void Raise() {
					if (this.Owner.Client.PaymentDeterminationDetailsCompleted != null) {
						this.Owner.Client.PaymentDeterminationDetailsCompleted(this.Owner.Client, new PaymentDeterminationDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Sends a list of DefaultBankDetails and gets back a list of the same element type.
		/// </summary>
		private sealed class GetLastChqNoWorker {
			public DayToDayServiceClient Client;
			public System.Collections.Generic.List<Model.DefaultBankDetails> lotrfBank;
			public object userState;

			public void Run() {
				GetLastChqNoWorker.Completion completion = new GetLastChqNoWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						// The list reference is passed as it is to getLastChqNo, and that call's
						// returned list becomes the result.
						completion.mResult = new BLL.bllPaymentDeterminationReport(this.Client.CurrentUserObj).getLastChqNo(this.lotrfBank);
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						completion.mResult = client.getLastChqNo(this.lotrfBank);
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetLastChqNoWorker Owner;
				public System.Exception _Exception;
				public System.Collections.Generic.List<Model.DefaultBankDetails> mResult;

				public void Raise() {
					if (this.Owner.Client.getLastChqNoCompleted != null) {
						this.Owner.Client.getLastChqNoCompleted(this.Owner.Client, new getLastChqNoCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}

		/// <summary>
		/// Has no inputs and returns a string. Its in-process path also uses
		/// bllPaymentDeterminationReport.
		/// </summary>
		private sealed class GetRTGSLastCheqNoWorker {
			public DayToDayServiceClient Client;
			public object userState;

			public void Run() {
				GetRTGSLastCheqNoWorker.Completion completion = new GetRTGSLastCheqNoWorker.Completion();
				completion.Owner = this;
				completion._Exception = null;
				completion.mResult = null;
				try {
					if (this.Client.TwoTier) {
						completion.mResult = new BLL.bllPaymentDeterminationReport(this.Client.CurrentUserObj).getRTGSLastCheqNo();
					} else {
						DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
						completion.mResult = client.getRTGSLastCheqNo();
					}
				} catch (System.Exception ex) {
					completion._Exception = ex;
				}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
			}

			internal sealed class Completion {
				public GetRTGSLastCheqNoWorker Owner;
				public System.Exception _Exception;
				/// <summary>
				/// Typed as string, so handlers get text rather than a clsZipFile; it stays null if
				/// either call throws.
				/// </summary>
				public string mResult;

				public void Raise() {
					if (this.Owner.Client.getRTGSLastCheqNoCompleted != null) {
						this.Owner.Client.getRTGSLastCheqNoCompleted(this.Owner.Client, new getRTGSLastCheqNoCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
					}
				}
			}
		}
	}
}
