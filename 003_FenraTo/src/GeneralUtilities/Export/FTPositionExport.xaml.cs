/*
 * Drives a position-export screen: the Option string passed to the constructor decides which
 * controls show, which choice lists load and which of two service calls runs. On load, the form
 * asks the utility service for exchange, product and book-type masters and fills its combos from
 * the reply. Export gathers the inputs into an FTPositionExportParam, logs the click through the
 * add-on service, and sends either Ftderivativesposition or SEBIMTFposition. Each completion
 * handler decompresses a list of containers (zip file at index 0, position lists after it), builds
 * tabs per exchange, fills a status grid, shows the result layout in a separate modal window and
 * offers to save the returned files. Tab switches rebind two shared CollectionViewSource
 * resources, and Excel export reads back whichever one the selected tab uses.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.UtilityServiceProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Data;
using System.Windows.Markup;

namespace FenraTo.GeneralUtilities.Export
{
	public partial class FTPositionExport : BaseControl, IBaseControl, IComponentConnector
	{
		/// <summary>
		/// Created once in setDetails and shared by the exchange-master, derivatives-position and
		/// MTF-position calls; each completion handler unsubscribes itself from this client.
		/// </summary>
		private UtilityServiceClient proxy = null;
		/// <summary>
		/// Replaced with a new client on every Export or Excel click; it is used only to log which
		/// menu action was taken.
		/// </summary>
		private AddonServiceClient mOptionHistory = null;
		/// <summary>
		/// Keyed by "&lt;EXCHANGE&gt; - Actual Position", the same text used as the tab header, so
		/// dxTabExchangeCtrl_SelectionChanged can look up a tab's rows from its header.
		/// </summary>
		private Dictionary<string, List<FTPositionExportGrid>> dictPositionExportGrid = new Dictionary<string, List<FTPositionExportGrid>>();
		/// <summary>
		/// Keyed by "&lt;EXCHANGE&gt; - Exported Position", matching the exported-position tab
		/// header; its Count being zero is what makes tab switching do nothing before the first
		/// successful export.
		/// </summary>
		private Dictionary<string, List<ModFTPositionExport>> dictPositionExport = new Dictionary<string, List<ModFTPositionExport>>();
		private Dictionary<string, List<ModSEBIMFTPosition>> dictPositionExportGrid22 = new Dictionary<string, List<ModSEBIMFTPosition>>();
		/// <summary>
		/// Rebuilt for each exchange in the MTF completion loop, so it holds at most the last
		/// exchange; tab switching in the two-exchange MTF modes only checks that it is not empty.
		/// </summary>
		private Dictionary<string, List<ModSEBIMFTPosition>> dictPositionExport22 = new Dictionary<string, List<ModSEBIMFTPosition>>();
		private Dictionary<string, List<ModSMFTPosition>> dictMTFExport = new Dictionary<string, List<ModSMFTPosition>>();
		/// <summary>
		/// Rows currently bound to the exported-position view; reassigned from dictPositionExport
		/// when that tab is selected.
		/// </summary>
		private List<ModFTPositionExport> mPositionExport = new List<ModFTPositionExport>();
		private List<FTPositionExportGrid> mPositionExportGrid = new List<FTPositionExportGrid>();
		private List<ModSMFTPosition> mPositionMTFExport = new List<ModSMFTPosition>();
		private List<ModSEBIMFTPosition> mPositionExport22 = new List<ModSEBIMFTPosition>();
		/// <summary>
		/// Rows of the MTF reply whose trimmed, upper-cased exchange is "BSE"; bound when a tab
		/// whose header contains "BSE" is selected.
		/// </summary>
		private List<ModSEBIMFTPosition> mBSEData = new List<ModSEBIMFTPosition>();
		/// <summary>
		/// Same as mBSEData for the "NSE" exchange, bound through the exportViewSourceGrid
		/// resource.
		/// </summary>
		private List<ModSEBIMFTPosition> mNSEData = new List<ModSEBIMFTPosition>();
		/// <summary>
		/// Cleared at the start of each completion; the status grid is filled from a local list
		/// built in the handler instead.
		/// </summary>
		private List<ExportStatus> mExportStatus = new List<ExportStatus>();
		private List<ExportData> mExportData = null;
		private List<VersionControl> mVersion = null;
		private List<WriterExposure> mExposer = null;
		private List<tbllds> lstShortcutInfo = null;
		private List<ListContainer> mListContainer = null;
		private List<getExchangemaster> ListExchangeMst = null;
		private List<GetProductMaster> ListProductMst = null;
		private List<ListContainer> mList1 = null;
		private List<GetMarRiskMonitor> SelCri = null;
		private List<Booktype> lcBookType = null;
		/// <summary>
		/// Number of exchanges picked in cboExchange on the last AssignParameters call; not updated
		/// for brftmenu2706, which uses a single-choice exchange combo.
		/// </summary>
		private int ExchngCount = 0;
		/// <summary>
		/// Menu key that selects the form's mode; every branch in this class compares against these
		/// literal strings, so a new mode needs a case in setDetails, AssignParameters, Export,
		/// ExportExcel and GetTitle.
		/// </summary>
		private string Option = string.Empty;
		private string _loadedForm = "FT";
		/// <summary>
		/// This and the next five strings are pipe-separated lists read position by position, so
		/// the n-th entry of each describes the same grid column.
		/// </summary>
		private string lcFieldHeader = string.Empty;
		private string lcFieldName = string.Empty;
		private string lnColumnWidth = string.Empty;
		private string lcDataType = string.Empty;
		private string lcColumnVisible = string.Empty;
		private string lcColumnSummary = string.Empty;
		private string sRepHdr = string.Empty;
		private string lcColorField = string.Empty;
		private string lcColor = string.Empty;
		private string lcStr = string.Empty;
		private string exchange = string.Empty;
		private string fileName = string.Empty;
		private string _Title = string.Empty;
		private string lcMenuName = string.Empty;
		/// <summary>
		/// Identifier sent with lcMenuName to the option-history log; both keep their previous
		/// values when the Option matches no branch.
		/// </summary>
		private int lnUniqId = 0;
		/// <summary>
		/// Modal window that hosts lytExportResult after the constructor moves it out of
		/// LayoutRoot; it is hidden rather than closed so it can be shown again after later
		/// exports.
		/// </summary>
		private DXWindow winErrorWindow = null;
		private GridControl grFTPositionDetails = null;
		private SearchBox grdColumnGenerate = null;
		private DXTabItem tabItem = null;
		/// <summary>
		/// Scratch holder for the status row being built in a completion loop; each pass assigns a
		/// new instance before adding it to the list.
		/// </summary>
		private ExportStatus exportStat = null;
		private SaveFileDialog objSFD = null;

		/// <summary>
		/// Order matters: InitializeComponent creates the named controls, setDetails configures
		/// them for the Option and starts the exchange-master request, and only then is the result
		/// layout moved into its own window.
		/// </summary>
		public FTPositionExport(string Option)
		{
			InitializeComponent();
			// Hands the base control the action bar whose Export, Excel and Info callbacks
			// setDetails assigns.
			_CurrActionControl = this.actionCtrl;
			this.Option = Option;
			this.setDetails();
			this.ShortCutBind();
			this.winErrorWindow = new DXWindow()
			{
				HorizontalAlignment = HorizontalAlignment.Center,
				VerticalAlignment = VerticalAlignment.Center
			};
			this.winErrorWindow.KeyDown += new KeyEventHandler(winErrorWindow_KeyDown);
			this.winErrorWindow.Closing += new CancelEventHandler(winErrorWindow_Closing);
			// A WPF element can have only one logical parent, so the result layout must leave
			// LayoutRoot before it can become the window's content.
			this.LayoutRoot.Children.Remove(this.lytExportResult);
			this.winErrorWindow.Content = this.lytExportResult;
		}

		/// <summary>
		/// Cancelling the close and hiding instead keeps the window and its hosted layout alive for
		/// the next time ShowHideExportWindow(true) is called.
		/// </summary>
		private void winErrorWindow_Closing(object sender, CancelEventArgs e)
		{
			this.ShowHideExportWindow(false);
			e.Cancel = true;
		}

		/// <summary>
		/// Escape hides the result window the same way the close button does.
		/// </summary>
		private void winErrorWindow_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.Key == Key.Escape)
				this.ShowHideExportWindow(false);
		}

		/// <summary>
		/// A read-only combo still raises the popup request on click; cancelling it keeps the list
		/// closed so the value cannot be changed through the dropdown.
		/// </summary>
		private void ComboPopupOpening(object sender, OpenPopupEventArgs e)
		{
			if (typeof(ComboBoxEdit) == sender.GetType())
			{
				if (((ComboBoxEdit)sender).IsReadOnly)
				{
					((ComboBoxEdit)sender).CancelPopup();
				}
			}
		}

		/// <summary>
		/// Space toggles the product-category dropdown: it closes an open popup and opens a closed
		/// one.
		/// </summary>
		private void cbProductCategory_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.Key == Key.Space)
			{
				if (((ComboBoxEdit)sender).IsPopupOpen)
				{
					((ComboBoxEdit)sender).ClosePopup();
				}
				else
				{
					((ComboBoxEdit)sender).ShowPopup();
				}
			}
		}

		/// <summary>
		/// Forces the popup shut when the product combo is read-only and keeps it open otherwise,
		/// backing up ComboPopupOpening for this combo.
		/// </summary>
		private void cbProductCategory_PopupOpened(object sender, RoutedEventArgs e)
		{
			if (this.cbProductCategory.IsReadOnly)
			{
				this.cbProductCategory.IsPopupOpen = false;
			}
			else
			{
				this.cbProductCategory.IsPopupOpen = true;
			}
		}

		private void btnclose_Click(object sender, RoutedEventArgs e)
		{
			this.ShowHideExportWindow(false);
		}

		/// <summary>
		/// Space opens the exchange list; unlike cbProductCategory_KeyDown it never closes an open
		/// popup.
		/// </summary>
		private void cboExchange_KeyDown(object sender, KeyEventArgs e)
		{
			ComboBoxEdit obj = sender as ComboBoxEdit;
			if (e.Key == Key.Space)
			{
				obj.ShowPopup();
			}
		}

		/// <summary>
		/// Together with chkEntireClient_EditValueChanged this keeps the two client inputs
		/// consistent: an empty code means all clients, and checking "entire client" clears any
		/// typed code.
		/// </summary>
		private void txt_LostFocus(object sender, RoutedEventArgs e)
		{
			if (string.IsNullOrWhiteSpace(this.txtClientCode.Text))
			{
				this.chkEntireClient.IsChecked = true;
			}
		}

		private void combo_KeyDown(object sender, KeyEventArgs e)
		{
			ComboBoxEdit obj = sender as ComboBoxEdit;
			if (e.Key == Key.Space)
			{
				obj.ShowPopup();
			}
		}

		/// <summary>
		/// Leaving a combo with nothing selected falls back to its first item, so AssignParameters
		/// later finds a non-null SelectedItem to cast.
		/// </summary>
		private void combo_LostFocus(object sender, RoutedEventArgs e)
		{
			ComboBoxEdit obj = sender as ComboBoxEdit;
			if (obj.SelectedIndex < 0)
			{
				obj.SelectedIndex = 0;
			}
		}

		/// <summary>
		/// Unchecking dealer master also unchecks the dealer front-end code box, so the front-end
		/// option is never sent on its own from these check boxes.
		/// </summary>
		private void chkDealerMaseter_EditValueChanged(object sender, EditValueChangedEventArgs e)
		{
			bool newValue = (bool)e.NewValue;
			if (!newValue)
				this.chkDealerFECode.IsChecked = false;
		}

		/// <summary>
		/// Null edits are ignored; a true value wipes the client code so the request covers every
		/// client.
		/// </summary>
		private void chkEntireClient_EditValueChanged(object sender, EditValueChangedEventArgs e)
		{
			if (e.NewValue == null)
				return;
			if (Convert.ToBoolean(e.NewValue))
				this.txtClientCode.Text = string.Empty;
		}

		/// <summary>
		/// Builds a new grid with 13 columns from parallel pipe-separated lists; only the last five
		/// columns (the two quantities, the two values and remarks) have summaries turned on. The
		/// grid and column generator are stored in fields as well as returned.
		/// </summary>
		private GridControl GridGenerator()
		{
			this.grFTPositionDetails = new GridControl();
			this.grFTPositionDetails.View = new EvraNex();
			this.grFTPositionDetails.Columns.Clear();
			this.grdColumnGenerate = new SearchBox();
			this.lcFieldHeader = "Term Code|Client Name|Branch Code|Dealer|Expiry Date|Symbol|/ Price|OT|+ Quantity|+ Buy Value|- Quantity|- Sell Value|Successful Remarks";
			this.lcFieldName = "CTERMCODE|CCLINAME|CBRANCHCODE|CDEALERCODE|CEXPIRYDATE|CSYMBOL|NSTRIKEPRICE|COPTIONTYPE|NBUYQTY|NBUYVALUE|NSELLQTY|NSELLVALUE|CREMARKS";
			this.lnColumnWidth = "100|220|70|65|100|120|120|50|100|120|100|120|130";
			this.lcDataType = "C|C|C|C|C|C|N4|C|NN|N2|NN|N2|C";
			this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
			this.lcColumnSummary = "N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
			this.grdColumnGenerate.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lnColumnWidth, this.lcDataType, this.lcColumnSummary, this.grFTPositionDetails, "", false, "", "");
			this.grFTPositionDetails.VerticalAlignment = VerticalAlignment.Stretch;
			return this.grFTPositionDetails;
		}

		/// <summary>
		/// Produces the same 13-column layout as GridGenerator, replacing the grid and generator
		/// stored in the fields.
		/// </summary>
		private GridControl GridActualGenerator()
		{
			this.grFTPositionDetails = new GridControl();
			this.grFTPositionDetails.View = new EvraNex();
			this.grFTPositionDetails.Columns.Clear();
			this.grdColumnGenerate = new SearchBox();
			this.lcFieldHeader = "Term Code|Client Name|Branch Code|Dealer|Expiry Date|Symbol|/ Price|OT|+ Quantity|+ Buy Value|- Quantity|- Sell Value|Successful Remarks";
			this.lcFieldName = "CTERMCODE|CCLINAME|CBRANCHCODE|CDEALERCODE|CEXPIRYDATE|CSYMBOL|NSTRIKEPRICE|COPTIONTYPE|NBUYQTY|NBUYVALUE|NSELLQTY|NSELLVALUE|CREMARKS";
			this.lnColumnWidth = "100|220|70|65|100|120|120|50|100|120|100|120|130";
			this.lcDataType = "C|C|C|C|C|C|N4|C|NN|N2|NN|N2|C";
			this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
			this.lcColumnSummary = "N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
			this.grdColumnGenerate.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lnColumnWidth, this.lcDataType, this.lcColumnSummary, this.grFTPositionDetails, "", false, "", "");
			this.grFTPositionDetails.VerticalAlignment = VerticalAlignment.Stretch;
			return this.grFTPositionDetails;
		}

		/// <summary>
		/// Configures the form for the Option: it fills the export-target and version lists, shows
		/// or hides layout items, relabels some of them and sets _loadedForm. It then binds the
		/// writer-exposure list, wires the action bar, requests the exchange masters and, except
		/// for brftmenu2706, adds the two placeholder tabs.
		/// </summary>
		private void setDetails()
		{
			// Stays true until webSrv_getExchangeDetailsCompleted clears it.
			base.IsLoading = true;
			// Round-trips today's date through a dd/MM/yyyy string, which yields midnight of today
			// with the time part dropped.
			this.dteTranDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", (IFormatProvider)new System.Globalization.CultureInfo("en-GB"));
			this.chkEntireClient.IsChecked = true;
			this.mExportData = new List<ExportData>();
			this.mVersion = new List<VersionControl>();
			// Offers three export targets and three version strings for this mode.
			if (this.Option == "brftmenu1126")
			{
				this.mExportData.Add(new ExportData()
				{
					ExportDataFor = "Odin Terminal"
				});
				this.mExportData.Add(new ExportData()
				{
					ExportDataFor = "Internet Frontend"
				});
				this.mExportData.Add(new ExportData()
				{
					ExportDataFor = "Both Terminal"
				});
				this.mVersion.Add(new VersionControl()
				{
					version = "7.9.0.1"
				});
				this.mVersion.Add(new VersionControl()
				{
					version = "7.8.0.1"
				});
				this.mVersion.Add(new VersionControl()
				{
					version = "6.0.0.1"
				});
				this._loadedForm = "FT";
			}
			else if (this.Option == "brValteToFro2177")
			{
				this.mExportData.Add(new ExportData()
				{
					ExportDataFor = "Equate"
				});
				this.mVersion.Add(new VersionControl()
				{
					version = "3.0.44-A"
				});
				this.mVersion.Add(new VersionControl()
				{
					version = "3.0.44-M"
				});
				this.liIgnorProd.Visibility = Visibility.Visible;
				this.layOptExp.Label = "Option Writer";
				this.liDealerMaster.Label = "Implement Dealer";
				this.liExchangeSelection.Label = "Dealer Exchange";
				this._loadedForm = "Equate";
			}
			else if (this.Option == "brOmnesys1849" || this.Option == "brNOWFrontEn2451")
			{
				this.mExportData.Add(new ExportData()
				{
					ExportDataFor = "Omnesys"
				});
				this.mVersion.Add(new VersionControl()
				{
					version = "7.7.0.0"
				});
				this.mVersion.Add(new VersionControl()
				{
					version = "3.1.1.4"
				});
				this._loadedForm = "Omnesys";
			}
			else if (this.Option == "brAsianCERCF1283")
			{
				this.mExportData.Add(new ExportData()
				{
					ExportDataFor = "MARGIN"
				});
				this.mExportData.Add(new ExportData()
				{
					ExportDataFor = "INTRA-DAY"
				});
				this.mExportData.Add(new ExportData()
				{
					ExportDataFor = "C-FUTURES"
				});
				this.mVersion.Add(new VersionControl()
				{
					version = "4.2"
				});
				this.mVersion.Add(new VersionControl()
				{
					version = "4.3"
				});
				this._loadedForm = "Asian";
				this.liDealerMaster.Visibility = Visibility.Collapsed;
				this.liDealerCode.Visibility = Visibility.Collapsed;
				this.liExchangeSelection.Visibility = Visibility.Collapsed;
				this.liLowestDealer.Visibility = Visibility.Collapsed;
			}
			else if (this.Option == "brAsianCERCF2684" || this.Option == "brOmnesys2690" || this.Option == "brftmenu2706")
			{
				this.lytExpData.Visibility = Visibility.Collapsed;
				this.lytProduct.Visibility = Visibility.Visible;
				this.layOthCrt.Visibility = Visibility.Collapsed;
				this.lytClient.Visibility = Visibility.Collapsed;
				// brftmenu2706 swaps the tabbed area for grMTFResult, uses the single-choice
				// cboExchange1 with a book-type combo, and lets the user tick criteria whose
				// display texts AssignParameters later searches for.
				if (this.Option == "brftmenu2706")
				{
					this.lytExch.Visibility = Visibility.Collapsed;
					this.lytDetailTab.Visibility = Visibility.Collapsed;
					this.lytMTFResult.Visibility = Visibility.Visible;
					this.mVersion.Add(new VersionControl()
					{
						version = "SP16"
					});
					this.lytExHead.Label = "Transaction Date";
					this.lytExch1.Visibility = Visibility.Visible;
					this.lyBooktype.Visibility = Visibility.Visible;
					this.lytSelCrt.Visibility = Visibility.Visible;
					// The Criteria string is both display and value member; AssignParameters tests
					// the combo's Text with Contains, so changing these texts changes which flags
					// are sent.
					this.SelCri = new List<GetMarRiskMonitor>();
					this.SelCri.Add(new GetMarRiskMonitor()
					{
						Criteria = "Ignore Software Provider"
					});
					this.SelCri.Add(new GetMarRiskMonitor()
					{
						Criteria = "IP Adress Wise Generation"
					});
					this.SelCri.Add(new GetMarRiskMonitor()
					{
						Criteria = "Var Margin"
					});
					this.SelCri.Add(new GetMarRiskMonitor()
					{
						Criteria = "Live MTM indicator"
					});
					this.SelCri.Add(new GetMarRiskMonitor()
					{
						Criteria = "Implement Dealer"
					});
					this.SelCri.Add(new GetMarRiskMonitor()
					{
						Criteria = "Dealer Front Endr"
					});
					this.SelCri.Add(new GetMarRiskMonitor()
					{
						Criteria = "Lowest Dealer"
					});
					this.SelCri.Add(new GetMarRiskMonitor()
					{
						Criteria = "Used Common Scrip Master"
					});
					this.cboSelectionCriteria.DisplayMember = "Criteria";
					this.cboSelectionCriteria.ValueMember = "Criteria";
					this.cboSelectionCriteria.ItemsSource = this.SelCri;
					// The other two MTF modes get two version strings.
					this.cbProductCategory.Width = 150.0;
				}
				else
				{
					this.mVersion.Add(new VersionControl()
					{
						version = "4.2"
					});
					this.mVersion.Add(new VersionControl()
					{
						version = "4.3"
					});
				}
				// Shared by all three MTF modes.
				this.lytDetailTab.Header = "SEBI MTF Position";
			}
			else if (this.Option == "br_4qt12dtru2912" || this.Option == "brexrupee2925")
			{
				if (this.Option == "br_4qt12dtru2912")
				{
					this.lytExpData.Visibility = Visibility.Collapsed;
					this.layOthCrt.Visibility = Visibility.Collapsed;
					this.layAction.Margin = new Thickness(1075.0, -60.0, 0.0, 0.0);
					this.cboExchange.Width = 70.0;
					this.cboVersionControl.Width = 70.0;
					this.lytOptWrt.Visibility = Visibility.Visible;
					this.cboExportDataFor.Width = 100.0;
				}
				string text = "Intellect";
				string text2 = "1.0.0.1";
				if (this.Option == "brexrupee2925")
				{
					text = "RupeeSeed";
					text2 = "1.1.1.1";
					this.layOthCrt.Visibility = Visibility.Visible;
					this.liLowestDealer.Visibility = Visibility.Collapsed;
					this.layProd.Visibility = Visibility.Collapsed;
					this.liExchangeSelection.Visibility = Visibility.Collapsed;
					this.liDealerCode.Visibility = Visibility.Collapsed;
					this.liDealerMaster.Visibility = Visibility.Collapsed;
				}
				this.mExportData.Add(new ExportData()
				{
					ExportDataFor = text
				});
				this._loadedForm = text;
				this.mVersion.Add(new VersionControl()
				{
					version = text2
				});
			}
			// The two tabbed MTF modes leave the export-target combo unbound; AssignParameters
			// never reads it for them and sends an empty target.
			if (this.Option != "brAsianCERCF2684" && this.Option != "brOmnesys2690")
				this.cboExportDataFor.ItemsSource = this.mExportData;
			this.cboVersionControl.ItemsSource = this.mVersion;
			// Eleven exposure choices for every mode; the text "Net Average Method" is matched
			// literally in AssignParameters to set tnGlobalnetaverage.
			this.mExposer = new List<WriterExposure>()
			{
				new WriterExposure()
				{
					exposer = "Closing Market"
				},
				new WriterExposure()
				{
					exposer = "Cost Basis"
				},
				new WriterExposure()
				{
					exposer = "Ex-As Method"
				},
				new WriterExposure()
				{
					exposer = "FT Option Value"
				},
				new WriterExposure()
				{
					exposer = "Global OS Method"
				},
				new WriterExposure()
				{
					exposer = "In The Money"
				},
				new WriterExposure()
				{
					exposer = "Strike Price Method"
				},
				new WriterExposure()
				{
					exposer = "Zero Method"
				},
				new WriterExposure()
				{
					exposer = "Net Average Method"
				},
				new WriterExposure()
				{
					exposer = "Options Closing"
				},
				new WriterExposure()
				{
					exposer = "Buy Option (Rs.1)"
				}
			};
			// Adds a twelfth choice only for these two modes.
			if (this.Option == "brftmenu1126" || this.Option == "brOmnesys1849")
				this.mExposer.Add(new WriterExposure()
				{
					exposer = "Asian Cost"
				});
			this.cboWriterExposer.ItemsSource = this.mExposer;
			// The action bar calls these delegates; each always returns true whatever the work
			// did, so failures surface only through messages shown by the called methods.
			this.actionCtrl.ExportFunc = new System.Func<bool>(() => {
                Export();
                return true;
            });
			this.actionCtrl.ExportToExcelFunc = new System.Func<bool>(() => {
                ExportExcel();
                return true;
            });
			this.actionCtrl.InfoFunc = new System.Func<bool>(() => {
                InfoClick();
                return true;
            });
			// Five modes show the ignore-provider item relabelled; its check box feeds both
			// tnCommoninternetdealer and tnIgnoreprovider in AssignParameters.
			if (this.Option == "brftmenu1126" || this.Option == "brValteToFro2177" || (this.Option == "brAsianCERCF1283" || this.Option == "brOmnesys1849") || this.Option == "brNOWFrontEn2451")
			{
				this.liIgnorProd.Visibility = Visibility.Visible;
				this.liIgnorProd.Label = "Common Internet Dealer";
				if (this.Option == "brftmenu1126")
				{
					// Only brftmenu1126 shows the reference date, but AssignParameters copies
					// dteRbiRefDate into every request.
					this.lyRBIRefDt.Visibility = Visibility.Visible;
					this.dteRbiRefDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", (IFormatProvider)new System.Globalization.CultureInfo("en-GB"));
				}
			}
			// The reply arrives on webSrv_getExchangeDetailsCompleted, which fills the exchange,
			// product and book-type combos; Export relies on those lists being bound.
			this.proxy = ServiceFactory.CreateUtilityServiceClient();
			this.proxy.getExchangeDetailsCompleted += new EventHandler<getExchangeDetailsCompletedEventArgs>(webSrv_getExchangeDetailsCompleted);
			this.proxy.getExchangeDetailsAsync(this.Option, null);
			// brftmenu2706 shows results in grMTFResult, so it gets no placeholder tabs.
			if (this.Option != "brftmenu2706")
				this.createBlankGrid();
		}

		/// <summary>
		/// Turns on the base control's shortcut-key help, whose rows ShortCutBind supplied.
		/// </summary>
		private void InfoClick()
		{
			base.ShowShortcutKeyInfo = true;
		}

		/// <summary>
		/// Builds the shortcut help rows (name, key, action) and hands them to the help grid.
		/// </summary>
		private void ShortCutBind()
		{
			this.lstShortcutInfo = new List<tbllds>();
			this.lstShortcutInfo.Add(new tbllds()
			{
				STr1 = "Excel",
				STr2 = "Alt + Q",
				STr3 = "Export to Excel"
			});
			this.lstShortcutInfo.Add(new tbllds()
			{
				STr1 = "Export",
				STr2 = "Alt + T",
				STr3 = "Export"
			});
			this.ShortcutKeyInfo.FillGrid(this.lstShortcutInfo, true);
		}

		/// <summary>
		/// Adds two empty tabs so the tab area is not blank before an export or after one that
		/// produced no tabs. The two tabbed MTF modes get "BSE" and "NSE" tabs; every other mode
		/// gets the actual and exported position tabs with their templates.
		/// </summary>
		private void createBlankGrid()
		{
			if (this.Option == "brAsianCERCF2684" || this.Option == "brOmnesys2690")
			{
				this.tabItem = new DXTabItem();
				this.tabItem.Header = "BSE";
				this.tabItem.ContentTemplate = this.Resources["gridSEBIMTFPosition"] as DataTemplate;
				this.dxTabExchangeCtrl.Items.Add((object)this.tabItem);
				this.tabItem = new DXTabItem();
				this.tabItem.Header = "NSE";
				this.tabItem.ContentTemplate = this.Resources["gridSEBIMTFPosition22"] as DataTemplate;
				this.dxTabExchangeCtrl.Items.Add((object)this.tabItem);
			}
			else
			{
				this.tabItem = new DXTabItem();
				this.tabItem.Header = "Exchange - Actual Position";
				this.tabItem.ContentTemplate = this.Resources["gridTemplate"] as DataTemplate;
				this.dxTabExchangeCtrl.Items.Add((object)this.tabItem);
				this.tabItem = new DXTabItem();
				this.tabItem.Header = "Exchange - Exported Position";
				this.tabItem.ContentTemplate = this.Resources["gridTemplateExport"] as DataTemplate;
				this.dxTabExchangeCtrl.Items.Add((object)this.tabItem);
			}
		}

		/// <summary>
		/// Copies every input into vParam; it must run after the exchange masters load, because it
		/// casts SelectedItem of the combos and, for the MTF modes, reads the product and book-type
		/// selections.
		/// </summary>
		private void AssignParameters(ref FTPositionExportParam vParam)
		{
			// Multi-select modes join the chosen exchanges into semicolon-separated lists, e.g.
			// codes A then B become "A;B", with the matching operations joined in the same order
			// so positions line up.
			if (this.Option != "brftmenu2706")
			{
				System.Collections.Generic.List<object> list = Enumerable.ToList<object>(Enumerable.OfType<object>((System.Collections.IEnumerable)this.cboExchange.SelectedItems));
				foreach (object obj in list)
				{
					getExchangemaster exchangeItem = obj as getExchangemaster;
					vParam.tcExchangecode = vParam.tcExchangecode + (string.IsNullOrWhiteSpace(vParam.tcExchangecode) ? exchangeItem.CODE : ";" + exchangeItem.CODE);
					vParam.tcOperation = vParam.tcOperation + (string.IsNullOrWhiteSpace(vParam.tcOperation) ? exchangeItem.OPERATION : ";" + exchangeItem.OPERATION);
				}
				this.ExchngCount = list.Count;
			}
			vParam.tcClientcode = this.txtClientCode.Text;
			// Picking the first item when nothing is selected lets the casts below find an object;
			// the selection change is visible on screen.
			if (this.cboExportDataFor.SelectedIndex < 0)
				this.cboExportDataFor.SelectedIndex = 0;
			if (this.cboWriterExposer.SelectedIndex < 0)
				this.cboWriterExposer.SelectedIndex = 0;
			if (this.cboVersionControl.SelectedIndex < 0)
				this.cboVersionControl.SelectedIndex = 0;
			if (this.Option == "brAsianCERCF2684" || this.Option == "brOmnesys2690" || this.Option == "brftmenu2706")
				vParam.tcExportdatafor = string.Empty;
			else
				vParam.tcExportdatafor = ((this.cboExportDataFor.SelectedItem as ExportData).ExportDataFor);
			vParam.tcOptionwriterexposure = ((this.cboWriterExposer.SelectedItem as WriterExposure).exposer);
			vParam.tcVersioncontrol = ((this.cboVersionControl.SelectedItem as VersionControl).version);
			vParam.tdTransactiondate = this.dteTranDate.DateTime;
			// IsChecked is a nullable bool passed through Convert.ToInt16(object): true gives 1,
			// false and null give 0.
			vParam.tnDealerexchangeselection = (int)Convert.ToInt16(this.chkDealerExcSelection.IsChecked);
			vParam.tnDealerfrontendcode = (int)Convert.ToInt16(this.chkDealerFECode.IsChecked);
			vParam.tnDealermaster = (int)Convert.ToInt16(this.chkDealerMaseter.IsChecked);
			vParam.tnEntireclients = (int)Convert.ToInt16(this.chkEntireClient.IsChecked);
			vParam.tnOptionselected = 1;
			vParam.tnCommoninternetdealer = (int)Convert.ToInt16(this.chkIgnoreProv.IsChecked);
			// Only the exact text "Net Average Method" sets the flag; every other exposure sends
			// 0.
			int globalNetAverage = (this.cboWriterExposer.Text == "Net Average Method" ? 1 : 0);
			vParam.tnGlobalnetaverage = globalNetAverage;
			vParam.tdRbirefdate = this.dteRbiRefDate.DateTime;
			// For brftmenu2706 each flag is 1 when the criteria combo's text contains the label.
			// This overrides the dealer-master and front-end values taken from the check boxes
			// above, and the exchange and operation come from cboExchange1 instead of the
			// multi-select list.
			if (this.Option == "brftmenu2706")
			{
				vParam.tnIgnoreprovider = (this.cboSelectionCriteria.Text.Contains("Ignore Software Provider") ? 1 : 0);
				vParam.tnIpaddress = (this.cboSelectionCriteria.Text.Contains("IP Adress Wise Generation") ? 1 : 0);
				vParam.tnVarmargin = (this.cboSelectionCriteria.Text.Contains("Var Margin") ? 1 : 0);
				vParam.tnHasindicator = (this.cboSelectionCriteria.Text.Contains("Live MTM indicator") ? 1 : 0);
				vParam.tnDealermaster = (this.cboSelectionCriteria.Text.Contains("Implement Dealer") ? 1 : 0);
				// "Dealer Front End" is a prefix of the listed criterion "Dealer Front Endr", so
				// Contains still matches when that item is ticked.
				vParam.tnDealerfrontendcode = (this.cboSelectionCriteria.Text.Contains("Dealer Front End") ? 1 : 0);
				vParam.tnLowestdealer = (this.cboSelectionCriteria.Text.Contains("Lowest Dealer") ? 1 : 0);
				vParam.tnUsecommonscripmaster = (this.cboSelectionCriteria.Text.Contains("Used Common Scrip Master") ? 1 : 0);
				vParam.tcExchangecode = ((this.cboExchange1.SelectedItem as getExchangemaster).CODE);
				vParam.tcOperation = ((this.cboExchange1.SelectedItem as getExchangemaster).OPERATION);
				vParam.tcBooktypecode = ((this.cboBooktype.SelectedItem as Booktype).GroupCode);
			}
			// MTF modes send the selected product's numeric code; the others send 0 or 1 from the
			// product-classification check box.
			if (this.Option == "brAsianCERCF2684" || this.Option == "brOmnesys2690" || this.Option == "brftmenu2706")
			{
				GetProductMaster item = this.cbProductCategory.SelectedItem as GetProductMaster;
				short productCode = Convert.ToInt16(item.NPRODUCTCODE);
				vParam.tnProductclassification = (int)productCode;
			}
			else
				vParam.tnProductclassification = (int)Convert.ToInt16((object)this.chkProductClassification.IsChecked);
			// Assigned for every mode from the check box; this is a separate member from
			// tnLowestdealer, which only brftmenu2706 sets.
			vParam.tnLowestDealer = (int)Convert.ToInt16((object)this.chkLowestDealer.IsChecked);
			if (this.Option != "brftmenu2706")
				vParam.tnIgnoreprovider = (int)Convert.ToInt16((object)this.chkIgnoreProv.IsChecked);
			// Runs last, so for this mode the option-writer combo's text replaces the
			// writer-exposure value set earlier.
			if (this.Option == "br_4qt12dtru2912")
				vParam.tcOptionwriterexposure = (this.cboOptWriter.Text);
		}

		/// <summary>
		/// Swaps a tab's template and rebinds the shared view source when the user changes tabs;
		/// nothing happens until a completion handler has stored data. The header text decides what
		/// is bound: "BSE" or "NSE" for the two MTF modes, and "Exported Position" or "Actual
		/// Position" otherwise.
		/// </summary>
		private void dxTabExchangeCtrl_SelectionChanged(object sender, TabControlSelectionChangedEventArgs e)
		{
			if (this.Option == "brAsianCERCF2684" || this.Option == "brOmnesys2690")
			{
				if (this.dxTabExchangeCtrl == null || this.dictPositionExport22.Count == 0)
					return;
				DXTabItem oldSelectedItem = e.OldSelectedItem as DXTabItem;
				DXTabItem newSelectedItem = e.NewSelectedItem as DXTabItem;
				if (newSelectedItem == null)
					return;
				// Clearing template and content first forces the new template to be applied to the
				// newly bound source.
				newSelectedItem.ContentTemplate = (DataTemplate)null;
				newSelectedItem.Content = null;
				if (((object)newSelectedItem.Header).ToString().Contains("BSE"))
				{
					newSelectedItem.ContentTemplate = this.Resources["gridSEBIMTFPosition"] as DataTemplate;
					(this.Resources["exportViewSource"] as CollectionViewSource).Source = null;
					(this.Resources["exportViewSource"] as CollectionViewSource).Source = this.mBSEData;
				}
				if (((object)newSelectedItem.Header).ToString().Contains("NSE"))
				{
					newSelectedItem.ContentTemplate = this.Resources["gridSEBIMTFPosition22"] as DataTemplate;
					(this.Resources["exportViewSourceGrid"] as CollectionViewSource).Source = null;
					(this.Resources["exportViewSourceGrid"] as CollectionViewSource).Source = this.mNSEData;
				}
			}
			else
			{
				if (this.dxTabExchangeCtrl == null || this.dictPositionExport.Count == 0)
					return;
				DXTabItem oldSelectedItem = e.OldSelectedItem as DXTabItem;
				DXTabItem newSelectedItem = e.NewSelectedItem as DXTabItem;
				if (newSelectedItem == null)
					return;
				newSelectedItem.ContentTemplate = (DataTemplate)null;
				newSelectedItem.Content = null;
				// The header is the dictionary key, e.g. "NSE - Exported Position" fetches the
				// list stored under that exact string; the placeholder tabs never reach this
				// lookup because the count check above returns first.
				if (((object)newSelectedItem.Header).ToString().Contains("Exported Position"))
				{
					newSelectedItem.ContentTemplate = this.Resources["gridTemplate"] as DataTemplate;
					this.mPositionExport = this.dictPositionExport[((object)newSelectedItem.Header).ToString()];
					(this.Resources["exportViewSource"] as CollectionViewSource).Source = null;
					(this.Resources["exportViewSource"] as CollectionViewSource).Source = this.mPositionExport;
				}
				if (((object)newSelectedItem.Header).ToString().Contains("Actual Position"))
				{
					newSelectedItem.ContentTemplate = this.Resources["gridTemplateExport"] as DataTemplate;
					this.mPositionExportGrid = this.dictPositionExportGrid[((object)newSelectedItem.Header).ToString()];
					(this.Resources["exportViewSourceGrid"] as CollectionViewSource).Source = null;
					(this.Resources["exportViewSourceGrid"] as CollectionViewSource).Source = this.mPositionExportGrid;
				}
			}
		}

		/// <summary>
		/// Each call replaces the tabItem field with a new stretched tab and returns it.
		/// </summary>
		private DXTabItem getTabItem()
		{
			this.tabItem = new DXTabItem();
			this.tabItem.VerticalAlignment = VerticalAlignment.Stretch;
			return this.tabItem;
		}

		/// <summary>
		/// Shows the result window modally or hides it. When the status grid has not been measured
		/// yet (ActualWidth or ActualHeight is 0) it uses 725 by 415; otherwise it adds 15 to the
		/// grid's size, e.g. a 700-wide grid gives a 715-wide window.
		/// </summary>
		private void ShowHideExportWindow(bool IsShowExportWindow)
		{
			if (this.winErrorWindow == null)
				return;
			if (IsShowExportWindow)
			{
				this.winErrorWindow.Width = (this.grExportResult.ActualWidth == 0.0 ? 725.0 : this.grExportResult.ActualWidth + 15.0);
				this.winErrorWindow.Height = (this.grExportResult.ActualHeight == 0.0 ? 415.0 : this.grExportResult.ActualHeight + 15.0);
				this.winErrorWindow.ShowDialog();
			}
			else
				this.winErrorWindow.Hide();
		}

		/// <summary>
		/// Logs the click, builds the parameters, then sends one of two requests depending on the
		/// mode; results arrive later on the matching completion handler, which also clears
		/// IsLoading.
		/// </summary>
		private void Export()
		{
			this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
			// Each branch sets the menu text and identifier sent to the option-history log;
			// brftmenu2706 sends 2690 here.
			if (this.Option == "brftmenu1126")
			{
				this.lcMenuName = "Export Utilities - FT Front End Files - FT Manual Position Export - Export Click";
				this.lnUniqId = 1126;
			}
			if (this.Option == "brValteToFro2177")
			{
				this.lcMenuName = "Export Utilities - ValteTo Front End Files - Equate Manual Position Export - Export Click";
				this.lnUniqId = 2177;
			}
			if (this.Option == "brAsianCERCF1283")
			{
				this.lcMenuName = "Export Utilities - Asian CERC Front End Files - Asian CERC F&O Position Export - Export Click";
				this.lnUniqId = 1283;
			}
			if (this.Option == "brAsianCERCF2684")
			{
				this.lcMenuName = "Export Utilities - Asian CERC Front End Files - SEBI MTF Position - Export Click";
				this.lnUniqId = 2684;
			}
			if (this.Option == "brOmnesys2690")
			{
				this.lcMenuName = "Export Utilities - Omnesys Front End Files - SEBI MTF Position - Export Click";
				this.lnUniqId = 2690;
			}
			if (this.Option == "brftmenu2706")
			{
				this.lcMenuName = "General Utilities - Export Utilities - FT Front End Files - SEBI MTF Position - Export Click";
				this.lnUniqId = 2690;
			}
			if (this.Option == "brOmnesys1849")
			{
				this.lcMenuName = "Export Utilities - Omnesys Front End Files - Omnesys Manual Position Export - Export Click";
				this.lnUniqId = 1849;
			}
			if (this.Option == "brNOWFrontEn2451")
			{
				this.lcMenuName = "Export Utilities - NOW Front End Files - Derivatives Position - Export Click";
				this.lnUniqId = 2451;
			}
			if (this.Option == "br_4qt12dtru2912")
			{
				this.lcMenuName = "Export Utilities - Intellect Front End Files - Derivatives Position - Export Click";
				this.lnUniqId = 2912;
			}
			else if (this.Option == "brexrupee2925")
			{
				this.lcMenuName = "Export Utilities - Rupee Seed Front End Files - Derivatives Position - Export Click";
				this.lnUniqId = 2925;
			}
			// The completion handler only removes itself, so the log call runs without waiting for
			// it.
			this.mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
			this.mOptionHistory.OptionHistoryAsync("GeneralUtilities", this.lcMenuName, this.lnUniqId, null);
			// The three MTF modes also pass the Option as OptionName in the request.
			if (this.Option == "brAsianCERCF2684" || this.Option == "brOmnesys2690" || this.Option == "brftmenu2706")
			{
				FTPositionExportParam vParam = new FTPositionExportParam();
				this.AssignParameters(ref vParam);
				vParam.OptionName = this.Option;
				// The handler is added for each call and removes itself when it runs, keeping one
				// subscription per pending request.
				this.proxy.SEBIMTFpositionCompleted += new EventHandler<SEBIMTFpositionCompletedEventArgs>(this.webSrv_SEBIMTFpositionCompleted);
				this.proxy.SEBIMTFpositionAsync(vParam, null);
				base.StartLoadingPanel("Exporting.. Please Wait");
			}
			else
			{
				FTPositionExportParam vParam = new FTPositionExportParam();
				this.AssignParameters(ref vParam);
				this.proxy.FtderivativespositionCompleted += new EventHandler<FtderivativespositionCompletedEventArgs>(this.webSrv_FtderivativespositionCompleted);
				this.proxy.FtderivativespositionAsync(vParam, null);
				base.StartLoadingPanel("Exporting.. Please Wait");
			}
		}

		/// <summary>
		/// Writes the grid currently on show to an Excel file through the shared export helper,
		/// after logging the click the same way Export does.
		/// </summary>
		private void ExportExcel()
		{
			this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
			if (this.Option == "brftmenu1126")
			{
				this.lcMenuName = "Export Utilities - FT Front End Files - FT Manual Position Export - Excel Click";
				this.lnUniqId = 1126;
			}
			if (this.Option == "brValteToFro2177")
			{
				this.lcMenuName = "Export Utilities - ValteTo Front End Files - Equate Manual Position Export - Excel Click";
				this.lnUniqId = 2177;
			}
			if (this.Option == "brAsianCERCF1283")
			{
				this.lcMenuName = "Export Utilities - Asian CERC Front End Files - Asian CERC F&O Position Export - Excel Click";
				this.lnUniqId = 1283;
			}
			if (this.Option == "brAsianCERCF2684")
			{
				this.lcMenuName = "Export Utilities - Asian CERC Front End Files - SEBI MTF Position - Excel Click";
				this.lnUniqId = 2684;
			}
			if (this.Option == "brOmnesys2690")
			{
				this.lcMenuName = "Export Utilities - Omnesys Front End Files - SEBI MTF Position - Excel Click";
				this.lnUniqId = 2690;
			}
			// brftmenu2706 reuses another mode's menu text but logs its own identifier 2706.
			if (this.Option == "brftmenu2706")
			{
				this.lcMenuName = "Export Utilities - Omnesys Front End Files - SEBI MTF Position - Excel Click";
				this.lnUniqId = 2706;
			}
			if (this.Option == "brOmnesys1849")
			{
				this.lcMenuName = "Export Utilities - Omnesys Front End Files - Omnesys Manual Position Export - Excel Click";
				this.lnUniqId = 1849;
			}
			if (this.Option == "brNOWFrontEn2451")
			{
				this.lcMenuName = "Export Utilities - NOW Front End Files - Derivatives Position - Export Click";
				this.lnUniqId = 2451;
			}
			this.mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
			this.mOptionHistory.OptionHistoryAsync("GeneralUtilities", this.lcMenuName, this.lnUniqId, null);
			// brftmenu2706 exports grMTFResult directly and needs a completed Proceed, i.e. a
			// non-null ItemsSource.
			if (this.Option == "brftmenu2706")
			{
				if (this.grMTFResult.ItemsSource != null)
				{
					this.Cursor = Cursors.Wait;
					this.sRepHdr = "MTF Position File for the Financial Year : " + CurrentCompany.FinancialYear + "|Date : " + this.dteTranDate.DateTime.ToString("dd/MM/yyyy");
					this.lcColorField = "CCLINAME";
					this.lcColor = "Cyan";
					// The helper's returned text is shown after removing the "99~" and "01~"
					// markers; an empty return shows nothing.
					this.lcStr = TalteTra.ExportToExcel.ExportDataGrid(this.grMTFResult, this.fileName, "FTPosition", this.sRepHdr, CurrentCompany.Telnofen, this.lcColorField, this.lcColor, AppResources.XLVersion, 0, (System.Windows.Controls.Control)null);
					if (this.lcStr != "")
					{
						MessageHelper.Show(this.lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
					}
					this.Cursor = Cursors.Arrow;
				}
				else
				{
					MessageHelper.Show("Data Not Found. Please click on Proceed first.", "Not Found");
				}
			}
			else
			{
				// Loads a fresh copy of the selected tab's template, finds its grid and binds it
				// to the list that the tab's view source currently holds. Headers are tested in
				// order, so "BSE - Exported Position" takes the first branch and gives the file
				// name "FTPositionExport(Exported Position)BSE - Exported Position.xml", while a
				// plain "BSE" tab gives "SEBIMTFPositionBSE.xml".
				this.exchange = System.Convert.ToString(this.dxTabExchangeCtrl.SelectedTabItem.Header);
				this.fileName = string.Empty;
				DataTemplate dataTemplate = ((DXTabItem)this.dxTabExchangeCtrl.SelectedTabItem).ContentTemplate;
				UIElement uIElement = dataTemplate.LoadContent() as UIElement;
				GridControl gridControl = ControlFinder.FindControlByType<GridControl>((DependencyObject)uIElement);
				gridControl.ItemsSource = null;
				if (this.exchange.Contains("Exported Position"))
				{
					gridControl.ItemsSource = (((this.Resources["exportViewSource"] as CollectionViewSource).Source as System.Collections.Generic.List<ModFTPositionExport>));
					this.fileName = "FTPositionExport(Exported Position)" + this.exchange + ".xml";
				}
				else if (this.exchange.Contains("Actual Position"))
				{
					gridControl.ItemsSource = (((this.Resources["exportViewSourceGrid"] as CollectionViewSource).Source as System.Collections.Generic.List<FTPositionExportGrid>));
					this.fileName = "FTPositionExport(Actual Position)" + this.exchange + ".xml";
				}
				else if (this.exchange.Contains("BSE"))
				{
					gridControl.ItemsSource = (((this.Resources["exportViewSource"] as CollectionViewSource).Source as System.Collections.Generic.List<ModSEBIMFTPosition>));
					this.fileName = "SEBIMTFPosition" + this.exchange + ".xml";
				}
				else if (this.exchange.Contains("NSE"))
				{
					gridControl.ItemsSource = (((this.Resources["exportViewSourceGrid"] as CollectionViewSource).Source as System.Collections.Generic.List<ModSEBIMFTPosition>));
					this.fileName = "SEBIMTFPosition" + this.exchange + ".xml";
				}
				// A null source (no export yet, or a source of another list type so the cast
				// fails) shows the not-found message instead.
				if (gridControl.ItemsSource != null)
				{
					this.Cursor = Cursors.Wait;
					this.sRepHdr = "FT Position File for the Financial Year : " + CurrentCompany.FinancialYear + "|Exchange : " + this.exchange + "|Date : " + this.dteTranDate.DateTime.ToString("dd/MM/yyyy");
					this.lcColorField = "CCLINAME";
					this.lcColor = "Cyan";
					this.lcStr = TalteTra.ExportToExcel.ExportDataGrid(gridControl, this.fileName, "FTPosition", this.sRepHdr, CurrentCompany.Telnofen, this.lcColorField, this.lcColor, AppResources.XLVersion, 0, (System.Windows.Controls.Control)null);
					if (this.lcStr != "")
					{
						MessageHelper.Show(this.lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
					}
					this.Cursor = Cursors.Arrow;
				}
				else
				{
					MessageHelper.Show("Data Not Found. Please click on Proceed first.", "Not Found");
				}
				gridControl = (GridControl)null;
			}
		}

		/// <summary>
		/// Unsubscribes so the next click's new client subscription is the only one left on that
		/// client.
		/// </summary>
		private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
		{
			this.mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(this.mOptionHistory_OptionHistoryCompleted);
		}

		/// <summary>
		/// Fills the form's combos from the master-data reply: container 0 holds exchanges, 1
		/// products and 2 book types. The decoding only runs when the error check and the outer
		/// decompression both succeed.
		/// </summary>
		private void webSrv_getExchangeDetailsCompleted(object sender, getExchangeDetailsCompletedEventArgs e)
		{
			this.proxy.getExchangeDetailsCompleted -= new EventHandler<getExchangeDetailsCompletedEventArgs>(this.webSrv_getExchangeDetailsCompleted);
			base.IsLoading = false;
			this.mListContainer = (List<ListContainer>)null;
			this.ListExchangeMst = new List < getExchangemaster >();
			this.ListProductMst = new List < GetProductMaster >();
			if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out this.mListContainer, true, string.Empty, string.Empty))
			{
				this.ListExchangeMst = DeCompressor.Execute<List<getExchangemaster>>(this.mListContainer[0].ListItem, string.Empty);
				this.ListProductMst = DeCompressor.Execute<List<GetProductMaster>>(this.mListContainer[1].ListItem, string.Empty);
				this.lcBookType = DeCompressor.Execute<List<Booktype>>(this.mListContainer[2].ListItem, string.Empty);
				this.cboExchange.ItemsSource = this.ListExchangeMst;
				// MTF modes bind products by description and preselect the first one, so
				// AssignParameters always has a product to read.
				if (this.Option == "brAsianCERCF2684" || this.Option == "brOmnesys2690" || this.Option == "brftmenu2706")
				{
					this.cbProductCategory.ValueMember = "CPRODUCTDESCRIPTION";
					this.cbProductCategory.DisplayMember = "CPRODUCTDESCRIPTION";
					this.cbProductCategory.ItemsSource = this.ListProductMst;
					this.cbProductCategory.SelectedIndex = 0;
					if (this.Option == "brftmenu2706")
					{
						// brftmenu2706 preselects the first exchange and shows only book types
						// whose trimmed Code equals that exchange's trimmed CODE.
						this.cboExchange1.ItemsSource = this.ListExchangeMst;
						this.cboExchange1.SelectedIndex = 0;
						this.cboBooktype.ItemsSource = Enumerable.ToList<Booktype>(Enumerable.Where<Booktype>(this.lcBookType, (Booktype x) => x.Code.Trim() == this.ListExchangeMst[0].CODE.Trim()));
						this.cboBooktype.DisplayMember = "BookType";
						this.cboBooktype.ValueMember = "BookType";
						this.cboBooktype.SelectedIndex = 0;
						// Subscribed after the initial selection so setting SelectedIndex above
						// does not run the filter a second time.
						this.cboExchange1.SelectedIndexChanged += new RoutedEventHandler(this.cboExchange_SelectedIndexChanged);
					}
					else
						this.cboExchange.SelectAllItems();
				}
				this.cboExchange.Focus();
			}
		}

		/// <summary>
		/// Refilters book types to the newly chosen exchange using the same trimmed-code match as
		/// the initial load; a cleared selection (index below 0) leaves the list as it is.
		/// </summary>
		private void cboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
		{
			if (this.cboExchange1.SelectedIndex < 0)
				return;
			this.cboBooktype.ItemsSource = Enumerable.ToList<Booktype>(Enumerable.Where<Booktype>(this.lcBookType, (Booktype x) => x.Code.Trim() == (this.cboExchange1.SelectedItem as getExchangemaster).CODE.Trim()));
		}

		/// <summary>
		/// Handles the derivatives-position reply: container 0 holds an optional zip, 1 the
		/// exported-position lists and 2 the actual-position lists, paired by index. It rebuilds
		/// the per-exchange dictionaries and tabs, fills the status grid, and then either offers to
		/// save files or shows the status window.
		/// </summary>
		private void webSrv_FtderivativespositionCompleted(object sender, FtderivativespositionCompletedEventArgs e)
		{
			this.proxy.FtderivativespositionCompleted -= new EventHandler<FtderivativespositionCompletedEventArgs>(this.webSrv_FtderivativespositionCompleted);
			this.dictPositionExport.Clear();
			this.dictPositionExportGrid.Clear();
			this.mExportStatus.Clear();
			base.IsLoading = false;
			// Removes previous tabs, including the placeholders; if nothing is added back, the end
			// of this method restores the placeholders.
			this.dxTabExchangeCtrl.Items.Clear();
			this.mList1 = new List<ListContainer>();
			if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out this.mList1, true, string.Empty, string.Empty))
			{
				List<ListContainer> exportedLists = DeCompressor.Execute<List<ListContainer>>(this.mList1[1].ListItem, string.Empty);
				clsZipFile zipFile = this.mList1[0].ListItem == null ? (clsZipFile)null : DeCompressor.Execute<clsZipFile>(this.mList1[0].ListItem, string.Empty);
				List<ListContainer> actualLists = DeCompressor.Execute<List<ListContainer>>(this.mList1[2].ListItem, string.Empty);
				List<ExportStatus> exportStatusList = new List<ExportStatus>();
				int index = 0;
				while (index < exportedLists.Count)
				{
					List<ModFTPositionExport> exportedPositions = DeCompressor.Execute<List<ModFTPositionExport>>(exportedLists[index].ListItem, string.Empty);
					List<FTPositionExportGrid> actualPositions = DeCompressor.Execute<List<FTPositionExportGrid>>(actualLists[index].ListItem, string.Empty);
					// The index is advanced before any skip, so the continue below cannot loop
					// forever.
					++index;
					if (exportedPositions == null || exportedPositions.Count == 0)
					{
						MessageHelper.Show("Data Not Found", "Error");
					}
					else
					{
						// The first row of each exchange's list carries its error, exchange name
						// and remarks; a status row is recorded even when that exchange failed.
						this.exportStat = new ExportStatus();
						this.exportStat.Error = exportedPositions[0].ERROR;
						this.exportStat.Exchange = exportedPositions[0].EXCHANGE;
						this.exportStat.Exported = exportedPositions[0].CREMARKS;
						exportStatusList.Add(this.exportStat);
						// An exchange whose first row has a non-null ERROR gets a status row but
						// no tabs or dictionary entries.
						if (exportedPositions[0].ERROR != (string)null)
						{
							continue;
						}
						// Dictionary keys and tab headers are built from the same text, so
						// SelectionChanged can map a selected tab back to its rows; a repeated
						// exchange name would make Add throw.
						this.dictPositionExport.Add(exportedPositions[0].EXCHANGE + " - Exported Position", exportedPositions);
						this.dictPositionExportGrid.Add(exportedPositions[0].EXCHANGE + " - Actual Position", actualPositions);
						this.mainGroupBox.IsCollapsed = true;
						DXTabItem tabItem1 = this.getTabItem();
						tabItem1.Header = (exportedPositions[0].EXCHANGE + " - Actual Position");
						this.dxTabExchangeCtrl.Items.Add((object)tabItem1);
						DXTabItem tabItem2 = this.getTabItem();
						tabItem2.Header = (exportedPositions[0].EXCHANGE + " - Exported Position");
						this.dxTabExchangeCtrl.Items.Add((object)tabItem2);
					}
				}
				this.grExportResult.ItemsSource = null;
				this.grExportResult.ItemsSource = exportStatusList;
				// With a zip and no single file, the user may save the whole zip; with a single
				// file, it is unzipped in memory and offered as text; with no zip, the status
				// window opens right away.
				if (zipFile != null)
				{
					if (e.vSingleFile == null)
					{
						AppControls.ErrorWindow.Result result = MessageHelper.Show("FT Position Export Completed. Click OK to Save Files.", "Export Completed", MsgBoxBtnType.OkCancel);
						if (result == AppControls.ErrorWindow.Result.Ok)
						{
							try
							{
								this.objSFD = new SaveFileDialog();
								this.objSFD.DefaultExt = "*.zip";
								this.objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
								this.objSFD.DefaultFileName = "FTPositionExport-" + DateTime.Now.ToString("dd-MM-yyyy") + ".zip";
								this.objSFD.FilterIndex = 1;
								bool? nullable = this.objSFD.ShowDialog();
								// True only when the dialog returned true; cancel or a null result
								// goes to the else branch, which still opens the status window.
								if (nullable.GetValueOrDefault() && nullable.HasValue)
								{
									BinaryWriter binaryWriter = new BinaryWriter(this.objSFD.OpenFile());
									binaryWriter.Write(zipFile.ZipStream);
									binaryWriter.Close();
									AppControls.ErrorWindow.Result result1 = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
									if (result1 == AppControls.ErrorWindow.Result.Ok)
									{
										this.ShowHideExportWindow(true);
									}
									else if (result1 == AppControls.ErrorWindow.Result.Open)
									{
										this.ShowHideExportWindow(true);
										DeCompressor.UnZipFileOpen(this.objSFD.FileName);
									}
								}
								else
								{
									this.ShowHideExportWindow(true);
								}
							}
							catch (System.Exception ex)
							{
								MessageHelper.Show(ex.Message, "Error");
							}
						}
					}
					else
					{
						// The entry name is the file name from its first dot on, e.g. "POS.txt"
						// gives ".txt"; a name without a dot or starting with one gives an empty
						// string.
						int dotIndex = e.vSingleFile.ZipName.IndexOf(".");
						string zipFileEntryName = dotIndex > 0 ? e.vSingleFile.ZipName.Substring(dotIndex) : string.Empty;
						MemoryStream memoryStream = new MemoryStream(DeCompressor.UnZip(e.vSingleFile, true, zipFileEntryName, string.Empty, false));
						StreamReader streamReader = new StreamReader((Stream)memoryStream);
						string fileName = e.vSingleFile.ZipName;
						AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to download the file ? ", "Download File", MsgBoxBtnType.YesNo);
						if (result == AppControls.ErrorWindow.Result.Ok)
						{
							this.objSFD = new SaveFileDialog();
							this.objSFD.DefaultExt = "*.txt";
							this.objSFD.Filter = "All files (*.txt)|*.txt";
							this.objSFD.DefaultFileName = e.vSingleFile.ZipName;
							// File.Exists with a bare file name checks the process's current
							// directory, not the folder picked in the dialog.
							if (File.Exists(this.objSFD.DefaultFileName))
							{
								File.Delete(this.objSFD.DefaultFileName);
							}
							bool? nullable = this.objSFD.ShowDialog();
							if (nullable.GetValueOrDefault() && nullable.HasValue)
							{
								StreamWriter streamWriter = new StreamWriter(this.objSFD.OpenFile());
								streamWriter.Write(streamReader.ReadToEnd());
								streamWriter.Close();
								AppControls.ErrorWindow.Result result1 = MessageHelper.Show("Files Download successfully", "Download Completed", MsgBoxBtnType.Ok);
								if (result1 == AppControls.ErrorWindow.Result.Open)
									DeCompressor.UnZipFileOpen(this.objSFD.FileName);
							}
						}
					}
				}
				else
				{
					this.ShowHideExportWindow(true);
				}
			}
			// When every exchange failed or the reply could not be decoded, the placeholder tabs
			// come back and both view sources are cleared so no stale rows remain.
			if (this.dxTabExchangeCtrl.Items.Count == 0)
			{
				this.createBlankGrid();
				(this.Resources["exportViewSource"] as CollectionViewSource).Source = null;
				(this.Resources["exportViewSourceGrid"] as CollectionViewSource).Source = null;
			}
		}

		/// <summary>
		/// Handles the MTF-position reply. brftmenu2706 fills grMTFResult and can only offer the
		/// single-file download; the other two modes build one tab per exchange named by the raw
		/// exchange text, keep BSE and NSE rows for tab switching, fill the status grid and offer
		/// the zip or single file as the derivatives handler does.
		/// </summary>
		private void webSrv_SEBIMTFpositionCompleted(object sender, SEBIMTFpositionCompletedEventArgs e)
		{
			this.proxy.SEBIMTFpositionCompleted -= new EventHandler<SEBIMTFpositionCompletedEventArgs>(this.webSrv_SEBIMTFpositionCompleted);
			this.dictPositionExport.Clear();
			this.dictPositionExportGrid.Clear();
			this.mExportStatus.Clear();
			base.IsLoading = false;
			this.dxTabExchangeCtrl.Items.Clear();
			this.mList1 = new List<ListContainer>();
			if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out this.mList1, true, string.Empty, string.Empty))
			{
				if (this.Option == "brftmenu2706")
				{
					List<ListContainer> positionLists = DeCompressor.Execute<List<ListContainer>>(this.mList1[1].ListItem, string.Empty);
					clsZipFile zipFile = this.mList1[0].ListItem == null ? (clsZipFile)null : DeCompressor.Execute<clsZipFile>(this.mList1[0].ListItem, string.Empty);
					int index = 0;
					while (index < positionLists.Count)
					{
						this.mPositionMTFExport = DeCompressor.Execute<List<ModSMFTPosition>>(positionLists[0].ListItem, string.Empty);
						++index;
						if (this.mPositionMTFExport == null || this.mPositionMTFExport.Count == 0)
						{
							MessageHelper.Show("Data Not Found", "Error");
						}
						else
						{
							// The last non-empty decoded list ends up as the grid's source.
							this.grMTFResult.ItemsSource = (this.mPositionMTFExport);
						}
					}
					// For this mode, a zip without a single file offers nothing to save.
					if (zipFile != null)
					{
						if (e.vSingleFile != null)
						{
							int dotIndex = e.vSingleFile.ZipName.IndexOf(".");
							string zipFileEntryName = dotIndex > 0 ? e.vSingleFile.ZipName.Substring(dotIndex) : string.Empty;
							MemoryStream memoryStream = new MemoryStream(DeCompressor.UnZip(e.vSingleFile, true, zipFileEntryName, string.Empty, false));
							StreamReader streamReader = new StreamReader((Stream)memoryStream);
							string fileName = e.vSingleFile.ZipName;
							AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to download the file ? ", "Download File", MsgBoxBtnType.YesNo);
							if (result == AppControls.ErrorWindow.Result.Ok)
							{
								this.objSFD = new SaveFileDialog();
								this.objSFD.DefaultExt = "*.txt";
								this.objSFD.Filter = "All files (*.txt)|*.txt";
								this.objSFD.DefaultFileName = e.vSingleFile.ZipName;
								if (File.Exists(this.objSFD.DefaultFileName))
								{
									File.Delete(this.objSFD.DefaultFileName);
								}
								bool? nullable = this.objSFD.ShowDialog();
								if (nullable.GetValueOrDefault() && nullable.HasValue)
								{
									StreamWriter streamWriter = new StreamWriter(this.objSFD.OpenFile());
									streamWriter.Write(streamReader.ReadToEnd());
									streamWriter.Close();
									AppControls.ErrorWindow.Result saveResult = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
									this.ShowHideExportWindow(false);
									if (saveResult == AppControls.ErrorWindow.Result.Open)
										DeCompressor.UnZipFileOpen(this.objSFD.FileName);
								}
							}
						}
					}
				}
				else
				{
					List<ListContainer> positionLists = DeCompressor.Execute<List<ListContainer>>(this.mList1[1].ListItem, string.Empty);
					clsZipFile zipFile = this.mList1[0].ListItem == null ? (clsZipFile)null : DeCompressor.Execute<clsZipFile>(this.mList1[0].ListItem, string.Empty);
					List<ListContainer> gridLists = DeCompressor.Execute<List<ListContainer>>(this.mList1[2].ListItem, string.Empty);
					List<ExportStatus> exportStatusList = new List<ExportStatus>();
					int index = 0;
					while (index < positionLists.Count)
					{
						this.mPositionExport22 = DeCompressor.Execute<List<ModSEBIMFTPosition>>(positionLists[index].ListItem, string.Empty);
						List<ModSEBIMFTPosition> gridPositions = DeCompressor.Execute<List<ModSEBIMFTPosition>>(gridLists[index].ListItem, string.Empty);
						++index;
						if (this.mPositionExport22 == null || this.mPositionExport22.Count == 0)
						{
							MessageHelper.Show("Data Not Found", "Error");
						}
						else
						{
							this.exportStat = new ExportStatus();
							this.exportStat.Error = this.mPositionExport22[0].ERROR;
							this.exportStat.Exchange = this.mPositionExport22[0].EXCHANGE;
							this.exportStat.Exported = this.mPositionExport22[0].CREMARKS;
							exportStatusList.Add(this.exportStat);
							if (this.mPositionExport22[0].ERROR != (string)null)
							{
								continue;
							}
							// The exchange text is trimmed and upper-cased for this match, while
							// the tab header below keeps the raw text; SelectionChanged tests
							// headers with Contains, so " bse " would store data under mBSEData
							// but give a tab that matches neither branch there.
							if (this.mPositionExport22[0].EXCHANGE.ToUpper().Trim() == "BSE")
								this.mBSEData = this.mPositionExport22;
							if (this.mPositionExport22[0].EXCHANGE.ToUpper().Trim() == "NSE")
								this.mNSEData = this.mPositionExport22;
							this.dictPositionExport22 = new Dictionary<string, List<ModSEBIMFTPosition>>();
							this.dictPositionExport22.Add(this.mPositionExport22[0].EXCHANGE + " - Exported Position", this.mPositionExport22);
							this.mainGroupBox.IsCollapsed = true;
							this.tabItem = new DXTabItem();
							this.tabItem = this.getTabItem();
							this.tabItem.Header = this.mPositionExport22[0].EXCHANGE;
							this.dxTabExchangeCtrl.Items.Add((object)this.tabItem);
						}
					}
					this.grExportResult.ItemsSource = null;
					this.grExportResult.ItemsSource = exportStatusList;
					if (zipFile != null)
					{
						if (e.vSingleFile == null)
						{
							AppControls.ErrorWindow.Result result = MessageHelper.Show("FT Position Export Completed. Click OK to Save Files.", "Export Completed", MsgBoxBtnType.OkCancel);
							if (result == AppControls.ErrorWindow.Result.Ok)
							{
								try
								{
									this.objSFD = new SaveFileDialog();
									this.objSFD.DefaultExt = "*.zip";
									this.objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
									// Same save flow as the derivatives handler but with a
									// different default file-name prefix.
									this.objSFD.DefaultFileName = "AsianCERCExport-" + DateTime.Now.ToString("dd-MM-yyyy") + ".zip";
									this.objSFD.FilterIndex = 1;
									bool? nullable = this.objSFD.ShowDialog();
									if (nullable.GetValueOrDefault() && nullable.HasValue)
									{
										BinaryWriter binaryWriter = new BinaryWriter(this.objSFD.OpenFile());
										binaryWriter.Write(zipFile.ZipStream);
										binaryWriter.Close();
										AppControls.ErrorWindow.Result saveResult = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OkCancel);
										// The status window opens after saving in these modes, and
										// the "Open" reply also unzips and opens the saved file.
										if ((this.Option == "brAsianCERCF2684" || this.Option == "brOmnesys2690" || this.Option == "brftmenu2706"))
											this.ShowHideExportWindow(true);
										if (saveResult == AppControls.ErrorWindow.Result.Open)
											DeCompressor.UnZipFileOpen(this.objSFD.FileName);
									}
									else
									{
										this.ShowHideExportWindow(true);
									}
								}
								catch (System.Exception ex)
								{
									MessageHelper.Show(ex.Message, "Error");
								}
							}
						}
						else
						{
							int dotIndex = e.vSingleFile.ZipName.IndexOf(".");
							string zipFileEntryName = dotIndex > 0 ? e.vSingleFile.ZipName.Substring(dotIndex) : string.Empty;
							MemoryStream memoryStream = new MemoryStream(DeCompressor.UnZip(e.vSingleFile, true, zipFileEntryName, string.Empty, false));
							StreamReader streamReader = new StreamReader((Stream)memoryStream);
							string fileName = e.vSingleFile.ZipName;
							AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to download the file ? ", "Download File", MsgBoxBtnType.YesNo);
							if (result == AppControls.ErrorWindow.Result.Ok)
							{
								this.objSFD = new SaveFileDialog();
								this.objSFD.DefaultExt = "*.txt";
								this.objSFD.Filter = "All files (*.txt)|*.txt";
								this.objSFD.DefaultFileName = e.vSingleFile.ZipName;
								if (File.Exists(this.objSFD.DefaultFileName))
								{
									File.Delete(this.objSFD.DefaultFileName);
								}
								bool? nullable = this.objSFD.ShowDialog();
								if (nullable.GetValueOrDefault() && nullable.HasValue)
								{
									StreamWriter streamWriter = new StreamWriter(this.objSFD.OpenFile());
									streamWriter.Write(streamReader.ReadToEnd());
									streamWriter.Close();
									AppControls.ErrorWindow.Result downloadResult = MessageHelper.Show("Files Download successfully", "Download Completed", MsgBoxBtnType.Ok);
									if (downloadResult == AppControls.ErrorWindow.Result.Open)
										DeCompressor.UnZipFileOpen(this.objSFD.FileName);
								}
							}
						}
					}
					else
					{
						this.ShowHideExportWindow(true);
					}
				}
			}
			// Same placeholder restore as the derivatives handler when no exchange produced a tab.
			if (this.dxTabExchangeCtrl.Items.Count == 0)
			{
				this.createBlankGrid();
				(this.Resources["exportViewSource"] as CollectionViewSource).Source = null;
				(this.Resources["exportViewSourceGrid"] as CollectionViewSource).Source = null;
			}
		}

		/// <summary>
		/// Returns the window title for the Option; an Option matching none of the branches returns
		/// whatever _Title already holds, empty on a new instance.
		/// </summary>
		public string GetTitle()
		{
			if (this.Option == "brftmenu1126")
				this._Title = "FT Manual Position Export";
			if (this.Option == "brValteToFro2177")
				this._Title = "Equate Manual Position Export";
			if (this.Option == "brAsianCERCF1283")
				this._Title = "Asian CERC F&O Position Export";
			if (this.Option == "brAsianCERCF2684" || this.Option == "brOmnesys2690" || this.Option == "brftmenu2706")
				this._Title = "SEBI MTF Position";
			if (this.Option == "brOmnesys1849" || this.Option == "brNOWFrontEn2451")
				this._Title = "Omnesys Manual Position Export";
			if (this.Option == "br_4qt12dtru2912")
				this._Title = "Intellect Manual Position Export";
			if (this.Option == "brexrupee2925")
				this._Title = "Rupee Seed Manual Position Export";
			return this._Title;
		}

		/// <summary>
		/// Always null, so the form names no control to receive focus through this property.
		/// </summary>
		public System.Windows.Controls.Control DefaultFocusableControl
		{
			get
			{
				return (System.Windows.Controls.Control)null;
			}
		}

		/// <summary>
		/// Aborts both service clients, detaches every handler this class wired, and nulls lists,
		/// dictionaries, resources and named controls. It ends by emptying the window's content and
		/// the control's DataContext and Content, so the instance cannot be used after this call.
		/// </summary>
		public void Dispose()
		{
			if (this.proxy != null)
			{
				// Aborting before unsubscribing means a pending reply no longer reaches handlers
				// that touch controls about to be nulled.
				this.proxy.Abort();
				this.proxy.getExchangeDetailsCompleted -= new EventHandler<getExchangeDetailsCompletedEventArgs>(this.webSrv_getExchangeDetailsCompleted);
				this.proxy.FtderivativespositionCompleted -= new EventHandler<FtderivativespositionCompletedEventArgs>(this.webSrv_FtderivativespositionCompleted);
				this.proxy.SEBIMTFpositionCompleted -= new EventHandler<SEBIMTFpositionCompletedEventArgs>(this.webSrv_SEBIMTFpositionCompleted);
				this.proxy = (UtilityServiceClient)null;
			}
			if (this.mOptionHistory != null)
			{
				this.mOptionHistory.Abort();
				this.mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(this.mOptionHistory_OptionHistoryCompleted);
				this.mOptionHistory = (AddonServiceClient)null;
			}
			this.cboExchange.KeyDown -= new KeyEventHandler(this.combo_KeyDown);
			this.chkEntireClient.EditValueChanged -= new EditValueChangedEventHandler(this.chkEntireClient_EditValueChanged);
			this.txtClientCode.LostFocus -= new RoutedEventHandler(this.txt_LostFocus);
			this.cboExportDataFor.KeyDown -= new KeyEventHandler(this.combo_KeyDown);
			this.cboExportDataFor.LostFocus -= new RoutedEventHandler(this.combo_LostFocus);
			this.cboVersionControl.KeyDown -= new KeyEventHandler(this.combo_KeyDown);
			this.cboVersionControl.LostFocus -= new RoutedEventHandler(this.combo_LostFocus);
			this.cboWriterExposer.KeyDown -= new KeyEventHandler(this.combo_KeyDown);
			this.cboWriterExposer.LostFocus -= new RoutedEventHandler(this.combo_LostFocus);
			this.chkDealerMaseter.EditValueChanged -= new EditValueChangedEventHandler(this.chkDealerMaseter_EditValueChanged);
			this.dxTabExchangeCtrl.SelectionChanged -= new TabControlSelectionChangedEventHandler(this.dxTabExchangeCtrl_SelectionChanged);
			this.cbProductCategory.KeyDown -= new KeyEventHandler(this.cbProductCategory_KeyDown);
			this.cbProductCategory.PopupOpened -= new RoutedEventHandler(this.cbProductCategory_PopupOpened);
			this._loadedForm = (string)null;
			this.lcFieldHeader = (string)null;
			this.lcFieldName = (string)null;
			this.lnColumnWidth = (string)null;
			this.lcDataType = (string)null;
			this.lcColumnVisible = (string)null;
			this.lcColumnSummary = (string)null;
			this.sRepHdr = (string)null;
			this.lcColorField = (string)null;
			this.lcColor = (string)null;
			this.lcStr = (string)null;
			this.cboExportDataFor.ItemsSource = null;
			this.cboVersionControl.ItemsSource = null;
			this.cboWriterExposer.ItemsSource = null;
			this.cboExchange.ItemsSource = null;
			this.cbProductCategory.ItemsSource = null;
			this.grExportResult.ItemsSource = null;
			this.cboBooktype.ItemsSource = null;
			this.mPositionExport = (List<ModFTPositionExport>)null;
			this.mPositionExportGrid = (List<FTPositionExportGrid>)null;
			this.mPositionExport22 = (List<ModSEBIMFTPosition>)null;
			this.mBSEData = (List<ModSEBIMFTPosition>)null;
			this.mNSEData = (List<ModSEBIMFTPosition>)null;
			this.mExportStatus = (List<ExportStatus>)null;
			this.mExportData = (List<ExportData>)null;
			this.mVersion = (List<VersionControl>)null;
			this.mExposer = (List<WriterExposure>)null;
			this.lstShortcutInfo = (List<tbllds>)null;
			this.mListContainer = (List<ListContainer>)null;
			this.ListExchangeMst = (List<getExchangemaster>)null;
			this.ListProductMst = (List<GetProductMaster>)null;
			this.mList1 = (List<ListContainer>)null;
			this.lcBookType = (List<Booktype>)null;
			this.Resources.Clear();
			if (this.Option != "brAsianCERCF2684" && this.Option != "brOmnesys2690" && this.Option != "brftmenu2706")
			{
				if ((this.Resources["exportViewSource"] as CollectionViewSource) != null)
					(this.Resources["exportViewSource"] as CollectionViewSource).Source = null;
				if ((this.Resources["exportViewSourceGrid"] as CollectionViewSource) != null)
					(this.Resources["exportViewSourceGrid"] as CollectionViewSource).Source = null;
			}
			this.dictPositionExportGrid = (Dictionary<string, List<FTPositionExportGrid>>)null;
			this.dictPositionExport = (Dictionary<string, List<ModFTPositionExport>>)null;
			this.dictPositionExportGrid22 = (Dictionary<string, List<ModSEBIMFTPosition>>)null;
			this.dictPositionExport22 = (Dictionary<string, List<ModSEBIMFTPosition>>)null;
			this.mPositionExport = (List<ModFTPositionExport>)null;
			this.mPositionExportGrid = (List<FTPositionExportGrid>)null;
			this.mExportStatus = (List<ExportStatus>)null;
			// Detaches the result layout from the hidden window before the reference to the window
			// is dropped.
			this.winErrorWindow.Content = null;
			this.winErrorWindow = (DXWindow)null;
			this.grFTPositionDetails = (GridControl)null;
			this.grdColumnGenerate = (SearchBox)null;
			this.tabItem = (DXTabItem)null;
			this.exportStat = (ExportStatus)null;
			this.objSFD = null;
			this.LayoutRoot = (LayoutControl)null;
			this.mainGroupBox = (LayoutGroup)null;
			this.cboExchange = (ComboBoxEdit)null;
			this.dteTranDate = (DateEdit)null;
			this.lytClient = (LayoutGroup)null;
			this.chkEntireClient = (CheckEdit)null;
			this.txtClientCode = (TextEdit)null;
			this.lytExpData = (LayoutItem)null;
			this.cboExportDataFor = (ComboBoxEdit)null;
			this.lytProduct = (LayoutItem)null;
			this.cbProductCategory = (ComboBoxEdit)null;
			this.cboBooktype = (ComboBoxEdit)null;
			this.cboVersionControl = (ComboBoxEdit)null;
			this.layOthCrt = (LayoutGroup)null;
			this.layOptExp = (LayoutItem)null;
			this.cboWriterExposer = (ComboBoxEdit)null;
			this.liDealerMaster = (LayoutItem)null;
			this.chkDealerMaseter = (CheckEdit)null;
			this.liDealerCode = (LayoutItem)null;
			this.chkDealerFECode = (CheckEdit)null;
			this.liExchangeSelection = (LayoutItem)null;
			this.chkDealerExcSelection = (CheckEdit)null;
			this.layProd = (LayoutItem)null;
			this.chkProductClassification = (CheckEdit)null;
			this.liLowestDealer = (LayoutItem)null;
			this.chkLowestDealer = (CheckEdit)null;
			this.liIgnorProd = (LayoutItem)null;
			this.chkIgnoreProv = (CheckEdit)null;
			this.actionCtrl = (ActionControl)null;
			this._CurrActionControl = null;
			this.lytDetailTab = (LayoutGroup)null;
			this.dxTabExchangeCtrl = (DXTabControl)null;
			this.lytExportResult = (LayoutGroup)null;
			this.grExportResult = (GridControl)null;
			this.DataContext = null;
			this.Content = null;
		}
	}
}
