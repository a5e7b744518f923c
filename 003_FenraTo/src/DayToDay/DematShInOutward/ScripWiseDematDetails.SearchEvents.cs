/*
 * Drives the lookups and field checks of a demat share in/out screen. Scrip searches run through
 * mSearchBox via SearchCashCompanyMaster, and client searches run through gcSearch via
 * getSearchClient. Each search is opened with handlers attached, filled by a radio-button filter,
 * and writes the picked row back into param or into the focused row of gridAllocateDetails. The
 * index of cmbaccntselctn (0 or 1) swaps the labels and decides which param fields a scrip result
 * fills. Picking a settlement starts two independent async calls: an exchange-code lookup and a
 * lock check. The validators read lists that are already held on the instance: listclients,
 * listisin and _listDelSharesDtls.
 */
#region References
using AppControls;
using Model;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Input;
using System.Windows.Markup;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Grid;
using System.Windows.Controls;
using System.Windows.Threading;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Editors.ExpressionEditor;
#endregion

namespace FenraTo.DayToDay.DematShInOutward {
	using LDErrorWriter = global::FenraTo.LDErrorWriter.LDErrorWriter;

	/// <summary>
	/// Interaction logic for ScripWiseDematDetails.xaml
	/// </summary>
	public partial class ScripWiseDematDetails : AppControls.BaseControl, AppControls.IBaseControl, IComponentConnector {
		/// <summary>
		/// Hides gcSearch and detaches this handler and the radio handler, so they do not fire
		/// again the next time the shared window is used. The focus move is posted through
		/// Dispatcher.BeginInvoke so that it runs after the close has finished.
		/// </summary>
		private void gcSearch_Closed(object sender, EventArgs e) {
			try {
				gcSearch.Hide();
				gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
				gcSearch.Closed -= new EventHandler(gcSearch_Closed);
				if(cmbaccntselctn.SelectedIndex == 0) {
					Dispatcher.BeginInvoke(() => {
						txtDpCd.Focus();
					});
				}
				else {
					Dispatcher.BeginInvoke(() => {
						txtDpCd.Focus();
					});
				}
			}
			catch(Exception Ex) {
				LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// The six pipe-separated strings line up by position, so the nth entry of each describes
		/// the same column. For example, the second column is captioned "Company Name", bound to
		/// TELNOFEN and 250 wide. Keep all six strings the same length when adding a column.
		/// </summary>
		public void ScripColumnGenerator() {
			try {
				mSearchBox.Columns.Clear();
				mSearchBox.Title = "Range Search Window";
				var Caption = "Company Code|Company Name|Demat";
				var Fw = "COMPANYCODE|TELNOFEN|COMPULSORYDEMAT";
				var Vis = "Y|Y|Y";
				var Wid = "100|250|80";
				var Aln = "C|C|C";
				var Summary = "N|N|N";
				mBrowseBox.Generate(Caption, Fw, Vis, Wid, Aln, Summary, mSearchBox.GridControl, "", false, "", "");
			}
			catch (Exception e) {
				LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Builds the columns first, then clears ItemsSource so no rows from an earlier search show
		/// until a filter is picked. The three handlers are attached before ShowDialog;
		/// UdsSearch_Closed and mSearchBox_SearchDone detach the radio handler.
		/// </summary>
		private void ScripUDS() {
			ScripColumnGenerator();
			this.mSearchBox.ItemsSource = null;
			// Replaces the title that ScripColumnGenerator just set.
			this.mSearchBox.Title = "Account Search";
			this.mSearchBox.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
			this.mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
			this.mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
			this.mSearchBox.ShowDialog();
		}
		/// <summary>
		/// "Refresh" and "Confirm" do nothing, and "All" sends no filter. "0-9" keeps accounts
		/// whose first character is outside ASCII 65–90, that is, not an uppercase A–Z. Any other
		/// label becomes a prefix filter: "B" gives where Fibsacct like 'B%'. Single quotes are
		/// doubled before the text goes into the SQL condition.
		/// </summary>
		void mSearchBox_RadioButtonChecked(object sender, EventArgs e) {
			// A new client on each click means the Completed lambda attached below belongs to this
			// request only.
			this.mClient = ServiceFactory.CreateMasterClient();
			var Condition = string.Empty;
			this.mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
			var PassedData = (sender as RadioButton).Content.ToString();
			if ((PassedData != "Refresh") && (PassedData != "Confirm")) {
				if (PassedData == "All") { Condition = string.Empty; } else if (PassedData == "0-9") { Condition = " where (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90)"; } else { Condition = " where Fibsacct like '" + PassedData.Replace("'", "''") + "%' "; }
#region <Server invoke>
				// The reply unpacks into mListContainer, and its first entry holds the row list.
				// Rows are sorted by TELNOFEN, the column shown as "Company Name". An empty list
				// clears the grid and shows a message.
				mClient.SearchCashCompanyMasterCompleted += (src, eE) => {
					if (DeCompressor.ErrorHandle(eE.Error, "", null, "")) {
						if (DeCompressor.Execute(eE.Result, out mListContainer, true, "", "")) {
							var mList = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem, "");
							mSearchBox.Columns.Clear();
							ScripColumnGenerator();
							if (mList.Count > 0) {
								mSearchBox.ItemsSource = mList.OrderBy(f => f.TELNOFEN);
							}
							else {
								mSearchBox.ItemsSource = null;
								AppControls.MessageHelper.Show("No Data Found for Selection");
							}
						}
					}
					// This runs whether or not the error check passed, so the loading panel never
					// stays up after a reply.
					mSearchBox.GridControl.ShowLoadingPanel = false;
				};
				this.mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
				mClient.SearchCashCompanyMasterAsync("", Condition, "Button");
				// The panel is raised only after the async call starts; the Completed lambda above
				// lowers it.
				this.mSearchBox.GridControl.ShowLoadingPanel = true;
#endregion
			}
		}
		/// <summary>
		/// On a confirmed pick, copies the trimmed code and name of the selected row. At index 0
		/// they go into Code/CName, otherwise into SecondCode/CName2. If no row is selected,
		/// selected is null, and the resulting exception is caught and logged.
		/// </summary>
		void mSearchBox_SearchDone(bool completedWork) {
			try {
				if (completedWork) {
					var selected = this.mSearchBox.GridControl.SelectedItem as GetCashCompanySearch;
					if (cmbaccntselctn.SelectedIndex == 0) {
						param.Code = selected.COMPANYCODE.Trim();
						param.CName = selected.TELNOFEN.Trim();
					}
					else {
						param.SecondCode = selected.COMPANYCODE.Trim();
						param.CName2 = selected.TELNOFEN.Trim();
					}
					mSearchBox.Hide();
					completedWork = false;
					this.mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
				}
			}
			catch (Exception Ex) {
				LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Detaches the radio and close handlers. The focus is posted through the dispatcher:
		/// txtScripCd at index 0, txtReceivedfrm otherwise.
		/// </summary>
		private void UdsSearch_Closed(object sender, EventArgs e) {
			this.mSearchBox.Hide();
			this.mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
			this.mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
			if (cmbaccntselctn.SelectedIndex == 0)
				this.Dispatcher.BeginInvoke(() => {
					txtScripCd.Focus();
				});
			else
				this.Dispatcher.BeginInvoke(() => {
					txtReceivedfrm.Focus();
				});
		}
		/// <summary>
		/// Attaches the radio, search-done and close handlers, builds the client columns and shows
		/// the window modally. gridSearch_Closed detaches the radio and close handlers again.
		/// </summary>
		private void clientGridUDS() {
			
			gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
			gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gridSearch_SearchDone);
			gcSearch.Closed += new EventHandler(gridSearch_Closed);
			ClientColumnGenerator();
			gcSearch.ShowDialog();
		}
		/// <summary>
		/// Maps the button label to the service argument. "All" is sent as "Refresh", "0-9" is sent
		/// unchanged, and any other label gets a wildcard, so "K" becomes "K%". The reply is
		/// handled by _ClientProxy_getSearchClientCompleted on a fresh proxy.
		/// </summary>
		private void gc_RadioButtonChecked(object sender, EventArgs e) {
			try {
				var PassedData = (sender as RadioButton).Content.ToString();
				var Condition = string.Empty;
				this.gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
				ClientColumnGenerator();
				
				if(PassedData == "All") { PassedData = "Refresh"; } else if(PassedData == "0-9") {  PassedData = "0-9";  }else {PassedData += "%";}
				_ClientProxy = ServiceFactory.CreateMasterClient();
				gcSearch.GridControl.ShowLoadingPanel = true;
				_ClientProxy.getSearchClientCompleted+=new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
				_ClientProxy.getSearchClientAsync(PassedData,"",null);
				
				gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
			}
			catch(Exception Ex) {
				LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Writes the selected client's code and name into the focused row of gridAllocateDetails.
		/// It restores CurrentItem to gDCCode when that is set, and reopens the editor so entry
		/// continues in the grid. A null selection throws, and the exception is logged.
		/// </summary>
		private void gridSearch_SearchDone(bool completedWork) {
			try {
				if(completedWork) {
					var selected = this.gcSearch.GridControl.SelectedItem as getSearchData;
					this.gridAllocateDetails.SetCellValue(this.gridAllocateDetails.View.FocusedRowHandle, "CCLIENTCODE", selected.CCLIENTCODE);
					this.gridAllocateDetails.SetCellValue(this.gridAllocateDetails.View.FocusedRowHandle, "CCLIENTNAME", selected.CCLIENTNAME);
					if (gDCCode != null)
						gridAllocateDetails.CurrentItem = gDCCode;
					gridAllocateDetails.View.ShowEditor();
					gcSearch.Hide();
					completedWork = false;
				}
			}
			catch(Exception Ex) {
				LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Detaches the handlers and returns the user to editing by reopening the grid editor.
		/// </summary>
		private void gridSearch_Closed(object sender, EventArgs e) {
			try {
				gcSearch.Hide();
				gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
				gcSearch.Closed -= new EventHandler(gridSearch_Closed);
				gridAllocateDetails.CurrentColumn = gridScripDetails.Columns[0];
				gridAllocateDetails.View.ShowEditor();
			}
			catch(Exception Ex) {
				LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}

		private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e) {
			
		}


		/// <summary>
		/// Clears CheckingClCd, checkingdirectcl and CheckingScripCd so the next validations query
		/// again. param is rebuilt keeping only Trasdt, SelectedBseEXchItem, Sharedt, ExchType,
		/// ChkcmbSelctn and ChkDlvry, so codes, names and DP data are dropped.
		/// </summary>
		private void cmbaccntselctn_SelectedIndexChanged(object sender, RoutedEventArgs e) {
			CheckingClCd = string.Empty;
			checkingdirectcl = string.Empty ;
			CheckingScripCd = string.Empty;
			// The initializer reads the old param before the new one is assigned, so the kept
			// fields carry over.
			param=new ScripWiseDematDetailsparam(){Trasdt=param.Trasdt,SelectedBseEXchItem=param.SelectedBseEXchItem,Sharedt=param.Sharedt,ExchType=param.ExchType,ChkcmbSelctn=param.ChkcmbSelctn,ChkDlvry=param.ChkDlvry,};
			chkaloctqty.IsChecked = chkautoalctn.IsChecked = false;
			// Index 0 shows scrip fields first and sets FileFormatType "ScripFile". Index 1 swaps
			// the labels to put the client first and sets "ClientFile". Any other index only gets
			// the reset above.
			if (cmbaccntselctn.SelectedIndex == 0) {
				lblcode.Label = "Scrip Code";
				lblname.Label = "Scrip Name";
				lblreceivedfrm.Label = "Received From";
				lblaccntname.Label = "Accnt Name";
				lblScripcd.Label = "ISIN Code";
				lbldpcod.Label = "DP Code";
				lblIsincd.Visibility = Visibility.Collapsed;
				lblScripcd.Visibility = Visibility.Visible;
				lblisincod2.Visibility = Visibility.Collapsed;
				lbldpcod.Visibility = Visibility.Visible;
				param.FileFormatType = "ScripFile";
			} else if (cmbaccntselctn.SelectedIndex == 1) {
				lblcode.Label = "Received From";
				lblname.Label = "Accnt Name";
				lblreceivedfrm.Label = "Scrip Code";
				lblaccntname.Label = "Scrip Name";
				lblIsincd.Label = "DP Code";
				lblIsincd.Visibility = Visibility.Visible;
				lblScripcd.Visibility = Visibility.Collapsed;
				lblisincod2.Visibility = Visibility.Visible;
				lbldpcod.Visibility = Visibility.Collapsed;
				lbldpcod.Label = "ISIN Code";
				param.FileFormatType = "ClientFile";
			}
		}
		/// <summary>
		/// lstStlemntMstr is read at the dropdown's SelectedIndex, so its order must match the
		/// dropdown items. dtShareio stays disabled until the lock check returns.
		/// </summary>
		private void leExchBookType_SelectedIndexChanged(object sender, RoutedEventArgs e) {
			if (leExchBookType.SelectedIndex != -1) {
				dtShareio.IsEnabled = false;
				param.SelectedBseEXchItem = lstStlemntMstr[leExchBookType.SelectedIndex];
				// The header joins EXCHCODE, GROUPNAME, VALLAN and the two dates, each date as
				// dd/MM/yyyy, with hyphens.
				lytsettle.Header = string.Format("{0}-{1}-{2}-{3}-{4}", param.SelectedBseEXchItem.EXCHCODE, param.SelectedBseEXchItem.GROUPNAME, param.SelectedBseEXchItem.VALLAN, param.SelectedBseEXchItem.OP_DATE.ToString("dd/MM/yyyy"), param.SelectedBseEXchItem.PAYOUT_DATE_S.ToString("dd/MM/yyyy"));
				leExchBookType.Focus();
				_Addonproxy = ServiceFactory.CreateAddonServiceClient();
				_Addonproxy.getstockexhcangecodeCompleted += (src, eE) => {
					// ExchType changes only on an error-free, uncancelled reply; otherwise the
					// previous value is kept.
					if (eE.Error == null && !eE.Cancelled)
						param.ExchType = eE.Result.ToString().Trim() ;
				};
				_Addonproxy.getstockexhcangecodeAsync(param.SelectedBseEXchItem.OPERATION, null);
				_proxy = ServiceFactory.CreateDayToDayClient();
				// Once the error check passes, the date box is re-enabled and focused even when
				// the result is "Error"; that case only adds a warning.
				_proxy.CheckSettlementCompleted += (src, eEE) => {
					this.IsLoading = false;
					try {
						if (DeCompressor.ErrorHandle(eEE.Error, "", null, "")) {
							dtShareio.IsEnabled = true;
							this.Dispatcher.BeginInvoke(() => {
								dtShareio.Focus();
							});
							if (eEE.Result == "Error") {
								MessageHelper.Show("Selected Settlement is Locked", "Settlement Selection problem", leExchBookType);
							}
						}
						
					}
					catch(Exception Ex) {
						LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
					}
				};
				this.IsLoading = true;
				_proxy.CheckSettlementAsync(param.SelectedBseEXchItem, null);
			} else if (leExchBookType.SelectedIndex == -1) {
				lytsettle.Header = string.Empty;
				dtShareio.IsEnabled = false;
			}

		}

		/// <summary>
		/// Enabling is progressive: focusing the share date enables the account combo, and focusing
		/// the combo enables the scrip code box.
		/// </summary>
		private void dtShareio_GotFocus(object sender, RoutedEventArgs e) {
			cmbaccntselctn.IsEnabled = true;
		}
		private void cmbaccntselctn_GotFocus(object sender, RoutedEventArgs e) {
			txtScripCd.IsEnabled = true;
		}
		#region cs17.1
		
		#region UDS
		/// <summary>
		/// Each button opens the search for its own field. At index 0, btnUDS opens the scrip
		/// search and btnUDS2 the client search; index 1 reverses this, matching the label swap.
		/// </summary>
		private void btnUDS2_Click(object sender, RoutedEventArgs e) {
			if (cmbaccntselctn.SelectedIndex == 0)
				clientUDS();
			else 
				ScripUDS();
		}
		private void btnUDS_Click(object sender, RoutedEventArgs e) {
			if (cmbaccntselctn.SelectedIndex == 0)
				ScripUDS();
			else 
				clientUDS();
		}
		#endregion

		/// <summary>
		/// A transaction date is required. Settlements are reloaded and the selection cleared when
		/// none are loaded, or when none of the loaded ones is dated on dttrasdate with group NM,
		/// NN or RN. For example, moving the date to a day with no such row triggers a reload.
		/// </summary>
		private void DateSearchClick_Click(object sender, MouseButtonEventArgs e) {
			try {
				if(!param.Trasdt.HasValue) {
					MessageHelper.Show("Date can not be left Empty", "Transaction Date problem",dttrasdate);
						return;
				}			
				if (leExchBookType.ItemsSource == null) {
					CallSettlement();
					leExchBookType.EditValue=null;
				}
				else {
					var ls = (List<getSettlementMaster>)leExchBookType.ItemsSource;
					int Count = ls.Where(p => p.OP_DATE.Equals(dttrasdate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE=="RN")).Count();
					if (Count == 0) {
						CallSettlement();
						leExchBookType.EditValue = null;
					}
				}
			}
			catch (Exception Ex) {
				// Lowers the busy indicator so a failure does not leave the screen loading.
				IsLoading = false;
				LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// The DP code box is editable only while DirectCl is empty.
		/// </summary>
		private void txtDirectCl_GotFocus(object sender, RoutedEventArgs e) {
			if (string.IsNullOrWhiteSpace(param.DirectCl))
				txtDpCd.IsEnabled = true;
			else
				txtDpCd.IsEnabled = false;
		}
		/// <summary>
		/// Runs only for typed input and not while closing, and returns early when no item list is
		/// present. At index 0 txtDpCd holds a client DP code; at index 1 it holds an ISIN code.
		/// </summary>
		private void txtDpCd_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e) {
			if (txtDpCd == null || txtDpCd.ItemsSource == null) return;
			txtDpCd.CaretIndex = 0;
				

				if (!isClosing && e.UpdateSource == UpdateEditorSource.TextInput) {

					if (cmbaccntselctn.SelectedIndex == 0) {
						List<CLDetMasterSC> listclientss=new List<CLDetMasterSC>();
						// This only warns; validation continues.
						if (string.IsNullOrWhiteSpace(param.DPCode) && !string.IsNullOrWhiteSpace(param.SecondCode)) {
							MessageHelper.Show("Enter Dp Code", "Dp Code Problem", txtDpCd);
						}

						if (txtDpCd.SelectedItem == null)
						{
							return;
						}

						var sleteditem=txtDpCd.SelectedItem as CLDetMasterSC;
						if (listclients.Count > 0 && !string.IsNullOrWhiteSpace(param.DPCode)) {

							// A DP code is split at a fixed position: the first 8 characters are
							// matched against DPID and the rest against BENFID. A DPCode shorter
							// than 8 characters matches no client.
							listclientss = listclients.Where(p => param.DPCode.Length >= 8 && p.DPID == param.DPCode.Substring(0,8) && p.BENFID == param.DPCode.Substring(8)).ToList();
							// b is true exactly when listclientss is non-empty. On a match, DPID,
							// BrCd and ProdCd come from the first match and the quantity box is
							// enabled. Otherwise the three fields are cleared so that no stale DP
							// data stays in param.
							bool b = listclients.Any(p => param.DPCode.Length >= 8 && p.DPID == param.DPCode.Substring(0,8) && p.BENFID == param.DPCode.Substring(8));
							if (!b) {
								this.param.DPID = null;
								this.param.BrCd = null;
								this.param.ProdCd = null;
								MessageHelper.Show("Dp Id does not belong to Client", "Dp Code Problem", txtDpCd);
							} else {
								this.param.DPID = listclientss[0].DPID;
								this.param.BrCd = listclientss[0].BrCd;
								this.param.ProdCd = listclientss[0].ProdCd;
								txtqty.IsEnabled = true;
							}

						}
					} else if (cmbaccntselctn.SelectedIndex == 1) {
						// The ISIN path matches DPCode exactly against cISINCode and enables the
						// quantity box only on a match.
						List<ISINDetailScripwise> listclientss = new List<ISINDetailScripwise>();
						if (string.IsNullOrWhiteSpace(param.DPCode)) {
							MessageHelper.Show("ISIN Code cannot be left blank", "ISIN Code Problem", txtDpCd);
							txtqty.IsEnabled = false;
						}
						if (listisin.Count > 0 && !string.IsNullOrWhiteSpace(param.DPCode)) {

							listclientss = listisin.Where(p => p.cISINCode == param.DPCode).ToList();
							bool b = listisin.Any(p => p.cISINCode == param.DPCode);
							if (!b) {
								MessageHelper.Show("ISIN Code does not exist in the ISIN Master", "ISIN Code Problem", txtDpCd);
								txtqty.IsEnabled = false;
							} else {
								txtqty.IsEnabled = true;
							}
						}
					}

					
				}
		}

		#region gridvalid
		/// <summary>
		/// Checks the delivery position for a scrip in _listDelSharesDtls and leaves the matching
		/// rows in clcomplistDelSharesDtls. orreturn is "error" on failure and empty otherwise. A
		/// null code matches nothing. A non-numeric code makes int.Parse throw, and the exception
		/// goes to the caller.
		/// </summary>
		private void checkassignScrip(string passngfrom, string code,out string orreturn) {
			orreturn = string.Empty;
			clcomplistDelSharesDtls = _listDelSharesDtls.Where(p => code != null && p.SCRIPCODE == int.Parse(code)).ToList();
			var cl = _listDelSharesDtls.Any(p => code != null && p.SCRIPCODE == int.Parse(code));
			if (!cl) {
				// Clearing CheckingClCd makes the next check run again.
				CheckingClCd = string.Empty;
				if (passngfrom == "Scripfrom")
					MessageHelper.Show("Delivery position does not Exist for the Scrip selected", "Delivery position problem", this.txtReceivedfrm);
				else if (passngfrom == "gridfrom") {
					MessageHelper.Show("Delivery position does not Exist for the Scrip selected", "Delivery position problem", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
				}
				orreturn = "error";
				return;
			}


			if (passngfrom == "Scripfrom") {
				// In the receive path, a row whose DelQty is positive is rejected.
				// Only zero or a negative quantity passes, so the sign of DelQty decides whether a
				// row counts as a receipt.
				if (clcomplistDelSharesDtls[0].DelQty > 0) {
					CheckingClCd = string.Empty;
					MessageHelper.Show("Delivery is to be given to the Scrip", "Wrong Markup problem", this.txtReceivedfrm);
					orreturn = "error";
					return;
				}
			}
			// The grid path rejects a negative DelQty. So DelQty -100 passes "Scripfrom" but fails
			// "gridfrom", and 0 passes both.
			if (passngfrom == "gridfrom") {
				if (clcomplistDelSharesDtls[0].DelQty < 0) {
					CheckingClCd = string.Empty;
					MessageHelper.Show("Delivery is to be received from the Scrip", "Wrong Markup problem", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
					orreturn = "error";
					return;
				}
			}

		}


		/// <summary>
		/// CheckingScripCd holds the last code whose reply was unpacked, so validating the same
		/// code again skips the server call. A blank code clears that cache and warns. Quotes in
		/// the code are doubled before it goes into the Oowncode condition.
		/// </summary>
		private void scripvalidcd(string calledfrom, string scrpcode) {
			this.mClient = ServiceFactory.CreateMasterClient();
			var Condition = string.Empty;
			Condition = " where Oowncode = '" + (scrpcode ?? string.Empty).Replace("'", "''") + "' ";
			if (string.IsNullOrWhiteSpace(scrpcode)) 
			{
				CheckingScripCd = string.Empty;
				if (cmbaccntselctn.SelectedIndex == 0)
					AppControls.MessageHelper.Show("Enter Scrip Code", "No Scrip Code");
				else
					AppControls.MessageHelper.Show("Enter Scrip Code", "No Scrip Code");
			} else if (CheckingScripCd.Trim() != scrpcode.Trim())
			{
				mClient.SearchCashCompanyMasterCompleted += (src, eE) => {
					IsLoading = false;
					if (DeCompressor.ErrorHandle(eE.Error, "", null, ""))
					{
						if (DeCompressor.Execute(eE.Result, out mListContainer, true, "", "")) {
							var dat = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem, "");
							// The cache is set once the reply unpacks, whether or not a row came
							// back.
							CheckingScripCd = scrpcode.Trim();
							if(dat.Count>0) {
								// Only the first returned row is used, and the index picks the
								// target fields as in mSearchBox_SearchDone.
								if (cmbaccntselctn.SelectedIndex == 0) {
									param.Code = dat[0].COMPANYCODE.Trim();
									param.CName = dat[0].TELNOFEN.Trim();
								} else
								{
									param.SecondCode = dat[0].COMPANYCODE.Trim();
									param.CName2 = dat[0].TELNOFEN.Trim();
								} 
								
							} else {
								AppControls.MessageHelper.Show("Scrip Code does not Exist", "No Scrip Code");
							}
						}
					}
				};
				IsLoading = true;
				mClient.SearchCashCompanyMasterAsync("", Condition, "Button");
			}
		}
		#endregion


		#region datasource
		/// <summary>
		/// Stores the unpacked rows in _hiddenlistDelSharesDtls. On an exception it lowers the busy
		/// indicator, posts focus back to the transaction date and logs the error.
		/// </summary>
		private void _proxynotshow_getSharesDematDetailsCompleted(object sender, getSharesDematDetailsCompletedEventArgs e) {
			try {
				this.IsLoading = false;
				if (DeCompressor.ErrorHandle(e.Error, "", null, "")) {
					if (DeCompressor.Execute(e.Result, e.Error, out mContainer)) {
						_hiddenlistDelSharesDtls = DeCompressor.Execute<List<NotionalProfitLossDerEntity>>(mContainer[0].ListItem, "");
					}
				}
			}
			catch(Exception Ex) {
				this.IsLoading = false;
				this.Dispatcher.BeginInvoke(() => {
					dttrasdate.Focus();
				});
				LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		 }
		#endregion
		#endregion
	}
}
