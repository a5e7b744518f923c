/*
 * Runs a WPF screen that loads master lists, lets the user set a financial year, a date range and
 * zone, region, branch, exchange and product filters, then fills a grid with cash and bank
 * checker/maker rows, exports that grid to Excel or sends the same filters to a print output. The
 * constructor starts an async load whose completion handler fills every lookup and the financial
 * year list. Refresh, Excel, Print and Ok reach this class through delegates set on the button
 * bars, and Refresh and Ok both run ErrorPopupFunction before building one parameter set from the
 * controls and the nchkEnt* flags. Those flags and the check box references captured in Loaded
 * handlers are the state shared between validation, requests and report headers. Print opens a
 * modal dialog whose Ok sends the request to one of two services, and Dispose detaches handlers
 * and clears the references.
 */
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Preview;
using DevExpress.Xpf.Printing;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Input;
using System.Globalization;
using FenraTo.Web.Reports.MainReport;


namespace FenraTo.MainReport
{
    public partial class CashBankChkrMaker : BaseControl, IBaseControl
    {
        #region GlobalVariable
        /// <summary>
        /// Financial year text last chosen in cboFinyear; it is copied again before each request
        /// and appears in the Excel header.
        /// </summary>
        string PreFinancialYear = string.Empty;
        /// <summary>
        /// Setup rows, one per financial year, taken from the sixth list of the load result;
        /// cboFinyear_SelectedIndexChanged looks up the start and end dates here.
        /// </summary>
        List<GetSetupParameters> listFinyear = new List<GetSetupParameters>();
        /// <summary>
        /// Lower date bound for validation, parsed as day/month/year with the en-GB culture;
        /// ParseExact throws FormatException on any other layout, and since field initializers run
        /// before the constructor body the control would then fail to build. Both bounds are
        /// overwritten with the chosen year's dates once the load completes.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        /// <summary>
        /// Each flag is 1 while its "entire" check box is checked and 0 while it is unchecked.
        /// Requests send the branch, exchange, zone and region flags, while the product value sent
        /// is taken from its check box directly.
        /// </summary>
        int nchkEntBranch = 1, nchkEntExch = 1, nchkEntProd = 0, nchkEntNarr = 0, nchkEntZon = 1, nchkEntRegion = 1;
        /// <summary>
        /// Master lists from the load result; they are kept so the DataSelection helpers can
        /// cascade zone, region and branch choices.
        /// </summary>
        List<GetRegionMaster> _Regioncode = null;
        List<GetZonalMaster> _ZoneMaster = null;
        List<GetBranchMaster> _Branchcode = null;
        List<getExchangemaster> _Exchange = null;
        List<GetProductMaster> _productcode = null;
        /// <summary>
        /// Rows from the last successful refresh, bound to grdChkrmaker only when the list is
        /// non-empty.
        /// </summary>
        List<CashBankCheckerMakerSC> _lchkmkr = null;
        string selProduc = string.Empty;
        /// <summary>
        /// Exchange code used by the Ok request and the report header; it is set when the
        /// entire-exchange box is unchecked and when the exchange selection changes.
        /// </summary>
        string SelExchange = string.Empty;
        /// <summary>
        /// Reports client; the load uses one instance and each refresh replaces it with a new one,
        /// so Dispose only reaches the latest.
        /// </summary>
        MainReportsServiceClient mClient = null;
        /// <summary>
        /// Modal print dialog, created anew on each Print click and closed by Ok once a request is
        /// started.
        /// </summary>
        BaseDXWindow loSlipBookPrint = null;
        /// <summary>
        /// Check box references are null until each box raises Loaded, and code that reads
        /// IsChecked expects them to have loaded.
        /// </summary>
        CheckEdit chkentirebranch;
        CheckEdit chkentireexchange;
        CheckEdit chkentireProduct;
        CheckEdit chkentirezone;
        CheckEdit chkentireRegion;
        /// <summary>
        /// Client that records Excel and Print clicks; each click replaces it.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        #endregion


        #region ConstructorSection
        /// <summary>
        /// Order matters here: InitializeComponent creates the named controls that the next calls
        /// touch, and the dates set after FillViewData are only placeholders until the async load
        /// replaces them with the current year's dates.
        /// </summary>
        public CashBankChkrMaker()
        {
            InitializeComponent();
            _CurrActionControl = BtnBasic;
            CrudNavigation();
            ShortCutBind();
            // Starts the async master-list load; the lookups stay empty until
            // mClient_getCashBankChkrMakerDeatilsCompleted runs.
            FillViewData();
            dtxtStartdate.EditValue = ldStartsysdate;
            dtxtEnddate.EditValue = ldEndsysdate;
            // Any output choice change re-applies the read-only states; Dispose removes this
            // subscription.
            cboSlctOtput.SelectedIndexChangedHandler += new ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);

        }
        #endregion

        #region FillViewData
        /// <summary>
        /// Subscribes before calling the async method so the completion cannot be missed; the
        /// handler detaches itself and clears IsLoading.
        /// </summary>
        void FillViewData()
        {
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getCashBankChkrMakerDeatilsCompleted += new EventHandler<getCashBankChkrMakerDeatilsCompletedEventArgs>(mClient_getCashBankChkrMakerDeatilsCompleted);
            mClient.getCashBankChkrMakerDeatilsAsync();
            IsLoading = true;
        }
        #endregion

        #region Key_Action Region
        /// <summary>
        /// Binds the toolbar actions to this class. Each delegate returns true whatever the action
        /// does. OkFunc belongs to BasicButtons, which Print sets as the dialog's action control.
        /// </summary>
        void CrudNavigation()
        {
            BtnBasic.RefreshFunc = new Func<bool>(() =>
            {
                BtnBasic_RefreshClick();
                return true;
            });
            BtnBasic.ExportToExcelFunc = new Func<bool>(() =>
            {
                BtnBasic_ExcelClick();
                return true;
            });
            BtnBasic.PrintFunc = new Func<bool>(() =>
            {
                BtnBasic_PrintClick();
                return true;
            });
            BasicButtons.OkFunc = new Func<bool>(() =>
            {
                BasicButtons_OkClick();
                return true;
            });

            BtnBasic.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });
        }
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Rows are name, key combination and description for the shortcut help grid shown by
        /// InfoClick.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> li = new List<tbllds>();
            li.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            li.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            li.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(li, true);
        }
        #endregion

        #region ErrorPopupFunction
        /// <summary>
        /// Checks run in order, and the first failure shows its message, focuses the related
        /// control and returns false. For example, a start date one day before ldStartsysdate with
        /// a valid end date fails the second check. Zone, region, branch and exchange text is
        /// required only while the matching entire flag is 0.
        /// </summary>
        bool ErrorPopupFunction()
        {
            if (dtxtEnddate.DateTime < dtxtStartdate.DateTime)
            {
                MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtxtEnddate);
                return false;
            }
            else if (dtxtStartdate.DateTime > dtxtEnddate.DateTime || dtxtStartdate.DateTime < ldStartsysdate ||
            string.IsNullOrEmpty(dtxtStartdate.Text) || string.IsNullOrEmpty(dtxtEnddate.Text))
            {
                MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtStartdate);
                return false;
            }
            else if (dtxtEnddate.DateTime > ldEndsysdate)
            {
                MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtEnddate);
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ccboZone.Text) && nchkEntZon == 0)
            {
                MessageHelper.Show("Please Select Zone", "Zone Selection", ccboZone);
                return false;
            }
            else if (string.IsNullOrWhiteSpace(lcRegion.Text) && nchkEntRegion == 0)
            {
                MessageHelper.Show("Please Select Region", "Region Selection", lcRegion);
                return false;
            }
            else if (string.IsNullOrWhiteSpace(leBranch.Text) && nchkEntBranch == 0)
            {
                MessageHelper.Show("Please Select Branch", "Branch Selection", leBranch);
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ccboExchange.Text) && nchkEntExch == 0)
            {
                MessageHelper.Show("Please Select Exchange", "Exchange Selection", leBranch);
                return false;
            }
            else
            {
                return true;
            }
        }
        #endregion

        void BtnBasic_RefreshClick()
        {
            // A request is built only after validation passes.
            if (ErrorPopupFunction())
            {
                {
                    // A fresh client per refresh, so the completion handler attaches to this
                    // instance and detaches itself when it fires.
                    mClient = ServiceFactory.CreateMainReportsClient();
                    mClient.getCashbankcheckermakerRefreshCompleted += new EventHandler<getCashbankcheckermakerRefreshCompletedEventArgs>(mClient_getCashbankcheckermakerRefreshCompleted);
                    // Convert.ToDateTime parses the displayed text with the current culture, not
                    // the en-GB format used for the company dates.
                    DateTime dtstartdate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                    DateTime dtenddate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                    int nchkExch = nchkEntExch;
                    // GetValueOrDefault treats an undetermined box as unchecked, so the exchange
                    // text is then sent; an empty string goes with the entire flag.
                    string Exchg = chkentireexchange.IsChecked.GetValueOrDefault() ? string.Empty : ccboExchange.Text;
                    int nchkBranch = nchkEntBranch;
                    string cBranch = chkentirebranch.IsChecked.GetValueOrDefault() ? string.Empty : leBranch.Text;
                    // The product box works the other way from the others: checked means one
                    // product is chosen, so unchecked sends -1 and checked sends the selected
                    // NPRODUCTCODE.
                    int Product = chkentireProduct.IsChecked == false ? -1 : (((GetProductMaster)ccboProductcategory.SelectedItem).NPRODUCTCODE);
                    int zonallist = nchkEntZon;
                    // Zone and region text is sent even when the entire flag is set; the service
                    // receives both the flag and the text.
                    string czonallist = ccboZone.Text;
                    int regionlist = nchkEntRegion;
                    string cregionlist = lcRegion.Text;
                    PreFinancialYear = cboFinyear.Text;
                    mClient.getCashbankcheckermakerRefreshAsync(dtstartdate, dtenddate, nchkExch, Exchg, nchkBranch, cBranch, Product, zonallist, czonallist, regionlist, cregionlist, PreFinancialYear);
                    // Clears the grid before the reply arrives, so an empty or failed result
                    // leaves ItemsSource null and Excel then reports no records.
                    grdChkrmaker.ItemsSource = null;
                    IsLoading = true;
                }
            }
        }

        /// <summary>
        /// Export needs a bound grid, and the refresh handler binds one only when rows came back.
        /// The click is logged with the date range under option code 1725 before the workbook is
        /// written.
        /// </summary>
        void BtnBasic_ExcelClick()
        {
            if (grdChkrmaker.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.OptionHistoryAsync("MainReport", "Cash : Bank Reg. - Checker-Maker Details - Excel Click, Start Date : " + dtxtStartdate.DateTime.ToString("dd/MM/yyyy") + " End Date : " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy"), 1725);
                this.Cursor = Cursors.Wait;
                {
                    GridControl _grid = grdChkrmaker;
                    // Header segments are joined with '|'. Each non-entire filter casts
                    // SelectedItem or reads text, and product again reads inverted, so an
                    // unchecked product box prints "All Product".
                    string cHeader = "Cash Bank Maker Checker Details for the Financial Year : " + PreFinancialYear + "|"
                                    + "ZONE: " + ((bool)chkentirezone.IsChecked ? "All Zone" : ((GetZonalMaster)ccboZone.SelectedItem).CZONAME) + ",  "
                                    + "REGION: " + ((bool)chkentireRegion.IsChecked ? "All Region" : ((GetRegionMaster)lcRegion.SelectedItem).CRONAME) + ",  "
                                    + "BRANCH: " + ((bool)chkentirebranch.IsChecked ? "All Branch" : leBranch.Text) + ", "
                                    + "EXCHANGE: " + ((bool)chkentireexchange.IsChecked ? "All Exchange" : ccboExchange.Text) + ", "
                                    + "PRODUCT: " + (!(bool)chkentireProduct.IsChecked ? "All Product" : ((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION) + "|Start Date : " + dtxtStartdate.DateTime.ToString("dd/MM/yyyy") + "  " +
                                       "End Date : " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy") + "|";
                    // Pipe-delimited column names and colours passed to
                    // ExportToExcel.ExportDataGrid.
                    string hideColumns = "CBNUMBER|CCLIENTNAME|CHEQUE|CBNAME|CREDIT|VDEBIT|";
                    string cellColor_Column = "Pink|Yellow|Peach|Cyan|Pink|Peach|";
                    string str = ExportToExcel.ExportDataGrid(_grid, "CashBankChkMkr.xml",
                        "Cash Bank ChkMkr", cHeader, CurrentCompany.Telnofen, hideColumns, cellColor_Column, AppResources.XLVersion, 0, grdChkrmaker);
                    // A non-empty return string from the export is shown to the user.
                    if (!string.IsNullOrWhiteSpace(str))
                    {
                        MessageHelper.Show(str, "Excel", dtxtStartdate);
                    }
                    this.Cursor = Cursors.Arrow;
                }
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Export to Excel", dtxtStartdate);
            }
        }
        /// <summary>
        /// Detaches itself because each click creates a new client and subscribes again.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        /// <summary>
        /// Logs the click, then shows lyctrlprint in a new modal window; BasicButtons becomes that
        /// window's action control, so its Ok runs BasicButtons_OkClick.
        /// </summary>
        void BtnBasic_PrintClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
            mOptionHistory.OptionHistoryAsync("MainReport", "Cash : Bank Reg. - Checker-Maker Details - Print Click", 1725);
            {
                loSlipBookPrint = new BaseDXWindow();
                loSlipBookPrint._CurrActionControl = BasicButtons;
                loSlipBookPrint.Title = "Cash Bank Maker Checker Report Print";
                loSlipBookPrint.Content = lyctrlprint;
                // Removes the "Screen" output and selects the first remaining entry. The filtered
                // list is written back, so later opens find nothing more to remove.
                if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
                {
                    List<tblld> newSlctn = new List<tblld>();
                    newSlctn = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                    newSlctn = newSlctn.Where(obj => obj.Str1 != "Screen").ToList();
                    cboSlctOtput.cboSelectOutput.ItemsSource = newSlctn;
                    cboSlctOtput.cboSelectOutput.SelectedIndex = 0;
                }
                // Focus is queued on the dispatcher because the dialog is not shown yet;
                // ShowDialog below blocks until the window closes.
                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                {
                    cboSlctOtput.cboSelectOutput.Focus();
                }));
                loSlipBookPrint.ShowDialog();
            }
        }

        /// <summary>
        /// Expects the combo text to match a CFaYear in listFinyear and uses the first match. It
        /// resets both date boxes and the validation bounds to that year.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if(!string.IsNullOrEmpty(cboFinyear.Text))
            {
                List<GetSetupParameters> finyradate = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();
                PreFinancialYear = cboFinyear.Text;
                dtxtStartdate.EditValue = finyradate[0].DFinancialStartDate;
                dtxtEnddate.EditValue = finyradate[0].DFinancialEndDate;
                ldStartsysdate = finyradate[0].DFinancialStartDate;
                ldEndsysdate = finyradate[0].DFinancialEndDate;
            }
        }

        private void chkentireBranch_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntBranch = 1;
        }

        private void chkentireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntBranch = 0;
        }

        /// <summary>
        /// Captures the box, subscribes to its value changes, then detaches Loaded so this runs
        /// once even if the box loads again.
        /// </summary>
        private void chkentireBranch_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirebranch = (CheckEdit)sender;
            chkentirebranch.EditValueChanged += chkentirebranch_EditValueChanged;
            chkentirebranch.Loaded -= chkentireBranch_Loaded;
        }

        /// <summary>
        /// Checked disables the branch lookup, and unchecked enables it.
        /// </summary>
        void chkentirebranch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                leBranch.IsEnabled = true;
            }
            else
            {
                leBranch.IsEnabled = false;
            }
        }

        private void chkentireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireexchange = (CheckEdit)sender;
            chkentireexchange.EditValueChanged += chkentireexchange_EditValueChanged;
            chkentireexchange.Loaded -= chkentireExchange_Loaded;
        }

        void chkentireexchange_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                ccboExchange.IsEnabled = true;
            }
            else
            {
                ccboExchange.IsEnabled = false;
            }
        }

        /// <summary>
        /// Checking resets the exchange combo to its first item.
        /// </summary>
        private void chkentireExchange_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntExch = 1;
            ccboExchange.SelectedIndex = 0;
        }

        /// <summary>
        /// Records the code of the exchange selected at the moment of unchecking.
        /// </summary>
        private void chkentireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntExch = 0;
            SelExchange = (ccboExchange.SelectedItem  as getExchangemaster).CODE.ToString();
        }

        private void chkentireProd_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireProduct = (CheckEdit)sender;
            chkentireProduct.EditValueChanged += chkentireProduct_EditValueChanged;
            chkentireProduct.Loaded -= chkentireProd_Loaded;
        }

        /// <summary>
        /// Unlike the other boxes, checked enables the product combo, matching the request logic
        /// where checked means one product.
        /// </summary>
        void chkentireProduct_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                ccboProductcategory.IsEnabled = true;
            }
            else
            {
                ccboProductcategory.IsEnabled = false;
            }
        }

        private void chkentireProd_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntProd = 1;
        }

        private void chkentireProd_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntProd = 0;
        }

        void chkentirezone_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                ccboZone.IsEnabled = true;
            }
            else
            {
                ccboZone.IsEnabled = false;
            }
        }
        /// <summary>
        /// Checking also selects every zone item.
        /// </summary>
        private void chkentireZone_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 1;
            ccboZone.SelectAllItems();
        }
        private void chkentireZone_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 0;
        }
        private void chkentireZone_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirezone = (CheckEdit)sender;
            chkentirezone.EditValueChanged += chkentirezone_EditValueChanged;
            chkentirezone.Loaded -= chkentireZone_Loaded;
        }

        /// <summary>
        /// Clears NSelect on every region and rebuilds the branch lookup as the branches of all
        /// regions. The list grows on each pass and is reassigned every pass, so the final
        /// ItemsSource holds all branches. For example, regions with two and one branches give
        /// three entries, with the first branch of the first region as text.
        /// </summary>
        private void chkentireRegion_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntRegion = 1;
            var _RegioncodeLU = lcRegion.ItemsSource;
            if (!string.IsNullOrWhiteSpace(_RegioncodeLU.ToString()))
            {
                List<GetBranchMaster> chkEnutityLc = new List<GetBranchMaster>();
                foreach (GetRegionMaster obj in _RegioncodeLU as IEnumerable<GetRegionMaster>)
                {
                    obj.NSelect = false;
                    var leRegionSelectedItem = obj;
                    chkEnutityLc.AddRange(_Branchcode.Where(branch => branch.CROCODE == leRegionSelectedItem.CROCODE).ToList());
                    leBranch.ItemsSource = chkEnutityLc;
                    // With no matching branch yet, the text falls back to the first region code
                    // from _Regioncode.
                    leBranch.Text = chkEnutityLc.Count > 0 ? chkEnutityLc.First().BRANCHCODE : _Regioncode.FirstOrDefault().CROCODE;
                }
            }
        }
        private void chkentireRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntRegion = 0;
        }
        private void chkentireRegion_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireRegion = (CheckEdit)sender;
            chkentireRegion.EditValueChanged += chkentireRegion_EditValueChanged;
            chkentireRegion.Loaded -= chkentireRegion_Loaded;
        }
        void chkentireRegion_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                lcRegion.IsEnabled = true;
            }
            else
            {
                lcRegion.IsEnabled = false;
            }
        }

        /// <summary>
        /// Stores the record passed by the combo as the exchange code sent by Ok.
        /// </summary>
        void ccboExchange_SelectedIndexChangedHandler(object SelectedRecordNo)
        {
            SelExchange = SelectedRecordNo.ToString();
            int i = ccboExchange.SelectedIndex;
        }
        /// <summary>
        /// Copies NSelect from the changed region into the matching _Regioncode entry by CROCODE;
        /// SingleOrDefault throws if two entries share a CROCODE.
        /// </summary>
        void _Regioncode_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (_Regioncode == null) return;
            var obj = _Regioncode.SingleOrDefault(item => item.CROCODE == ((GetRegionMaster)sender).CROCODE);
            obj.NSelect = ((GetRegionMaster)sender).NSelect;
        }

        void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit cbe = new ComboBoxEdit();
                if (cbe.IsPopupOpen)
                {
                    cbe.ClosePopup();
                }
                else
                {
                    cbe.ShowPopup();
                }
            }
        }

        void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                LookUpEdit lke = new LookUpEdit();
                if (lke.IsPopupOpen)
                {
                    lke.ClosePopup();
                }
                else
                {
                    lke.ShowPopup();
                }
                MyLookUp cbe = new MyLookUp();
                if (cbe.IsPopupOpen)
                {
                    cbe.ClosePopup();
                }
                else
                {
                    cbe.ShowPopup();
                }
            }
        }
        /// <summary>
        /// Space toggles the zone popup.
        /// </summary>
        void ccboZone_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboZone.IsPopupOpen)
                {
                    ccboZone.ClosePopup();
                }
                else
                {
                    ccboZone.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Passes the branch and region controls and lists to the shared DataSelection helper to
        /// cascade the region choice.
        /// </summary>
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            //Common function
            DataSelection.leRegionPopupClosed(leBranch, lcRegion, _Branchcode, _Regioncode);

        }
        /// <summary>
        /// Cascades a zone change through regions and branches; it is attached only at the end of
        /// the load handler, so filling the zone combo there does not fire it.
        /// </summary>
        private void ccboZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DataSelection.cbcZoneSelectedValue(ccboZone, lcRegion, _Regioncode, _Branchcode, leBranch, _ZoneMaster);
        }
        void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            //Common function
            DataSelection.leBranchPopupClosed(leBranch, lcRegion, _Branchcode);
        }
        /// <summary>
        /// An empty zone clears the branch text and keeps focus on the zone combo; otherwise
        /// DataSelection cascades the popup result.
        /// </summary>
        private void ccboZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (ccboZone.Text == "")
            {
                ccboZone.Text = "";
                leBranch.Text = "";
                ccboZone.Focus();
            }
            else
            {
                DataSelection.cbcZone_PopupClosed(sender, e, lcRegion, leBranch, ccboZone);
            }
        }
        /// <summary>
        /// Detaches itself and clears IsLoading even on error. On success the result lists come in
        /// fixed positions: 0 branch, 1 exchange, 2 product, 3 zone, 4 region, 5 financial year.
        /// Each cast depends on that order.
        /// </summary>
        void mClient_getCashBankChkrMakerDeatilsCompleted(object sender, getCashBankChkrMakerDeatilsCompletedEventArgs e)
        {
            mClient.getCashBankChkrMakerDeatilsCompleted -= mClient_getCashBankChkrMakerDeatilsCompleted;
            List<ListContainer> lstrc = null;
            IsLoading = false;
             if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out lstrc, true))
            {
                // Focus goes to the start date before the lookups fill.
                dtxtStartdate.Focus();
                _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(lstrc[0].ListItem);
                _Exchange = DeCompressor.Execute<List<getExchangemaster>>(lstrc[1].ListItem);
                _productcode = DeCompressor.Execute<List<GetProductMaster>>(lstrc[2].ListItem);
                _ZoneMaster = DeCompressor.Execute<List<GetZonalMaster>>(lstrc[3].ListItem);
                _Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(lstrc[4].ListItem);
                ccboExchange.ItemsSource = _Exchange;
                ccboExchange.SelectedIndex = 0;
                ccboProductcategory.ItemsSource = _productcode;
                ccboProductcategory.SelectedIndex = 0;
                ccboZone.ItemsSource = _ZoneMaster;
                lcRegion.ItemsSource = _Regioncode;
                // Only the last region entry gets the NSelect sync handler.
                _Regioncode.Last().PropertyChanged += new PropertyChangedEventHandler(_Regioncode_PropertyChanged);
                leBranch.ItemsSource = _Branchcode.ToList();
                // FirstOrDefault returns null on an empty list, so this line and the region one
                // below expect at least one branch and one region.
                leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                leBranch.SelectAllItems();
                // The zone combo displays CZOCODE and uses CZONAME as its value member.
                ccboZone.ValueMember = "CZONAME";
                ccboZone.DisplayMember = "CZOCODE";
                ccboZone.SelectAllItems();
                lcRegion.Text = _Regioncode.FirstOrDefault().CROCODE;
                lcRegion.SelectAllItems();

                listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(lstrc[5].ListItem);
                // Count is read before the null test, so the list must not be null here.
                if (listFinyear.Count > 0 && listFinyear != null)
                {
                    // Expects the company's current year to be in the list; its dates become both
                    // the shown range and the validation bounds.
                    var finyrradioSelect = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();
                    cboFinyear.ItemsSource = listFinyear;
                    cboFinyear.SelectedItem = finyrradioSelect[0].CFaYear;
                    cboFinyear.EditValue = CurrentCompany.FinancialYear;
                    dtxtStartdate.EditValue = finyrradioSelect[0].DFinancialStartDate;
                    dtxtEnddate.EditValue = finyrradioSelect[0].DFinancialEndDate;
                    ldStartsysdate = finyrradioSelect[0].DFinancialStartDate;
                    ldEndsysdate = finyrradioSelect[0].DFinancialEndDate;

                }
                // Attached last so the initial zone selection does not cascade.
                ccboZone.SelectedIndexChanged += ccboZone_SelectedIndexChanged;
            }
        }

        /// <summary>
        /// Detaches itself, clears the busy state and unlocks the criteria panel whatever the
        /// outcome; only a successful result collapses the panel.
        /// </summary>
        void mClient_getCashbankcheckermakerRefreshCompleted(object sender, getCashbankcheckermakerRefreshCompletedEventArgs e)
        {
            mClient.getCashbankcheckermakerRefreshCompleted -= mClient_getCashbankcheckermakerRefreshCompleted;

            IsLoading = false;
            this.Cursor = Cursors.Arrow;
            SelectCriteriaTop.IsLocked = false;
            List<ListContainer> lstrc = null;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out lstrc, true))
            {
                this._lchkmkr = DeCompressor.Execute<List<CashBankCheckerMakerSC>>(lstrc[0].ListItem);
                SelectCriteriaTop.IsCollapsed = true;
                // An empty result leaves the grid unbound.
                if (_lchkmkr.Count > 0)
                    grdChkrmaker.ItemsSource = _lchkmkr;
            }
        }
        #region Output chooser
        void cboSlctOtput_SelectedIndexChangedHandler(object SelectedRecord)
        {
            IsReadOnlyControls(true, "MyControl");
        }
        /// <summary>
        /// Compares the selected item's text with option names. Printer makes copies editable and
        /// the file name read-only; either preview fixes copies at 1; File enables the file name.
        /// Any other text leaves the current states.
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            if (Convert.ToString(cboSlctOtput.SelectedItem) == "Printer")
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "Dos Preview" || Convert.ToString(cboSlctOtput.SelectedItem) == "Window Preview")
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "File")//To File
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }
        #endregion

        /// <summary>
        /// Validates the filters, then checks the file name for output indexes 0 and 1. It builds
        /// the same parameters as Refresh, sends index 2 to the report data service and every other
        /// index to the main reports service, then closes the print dialog.
        /// </summary>
        void BasicButtons_OkClick()
        {
            if (ErrorPopupFunction())
            {
                if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty", "Empty File Name", cboSlctOtput);
                    return;
                }
                else if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && cboSlctOtput.TextFileName == ".")
                {
                    MessageHelper.Show(". and extension should not be given", "File Name Problem", cboSlctOtput);
                    return;
                }
                // The copy count comes from the spinner only for indexes 0 and 1; every other
                // output prints one copy.
                int chequePrintCount = (cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) ? Convert.ToInt32(spnNosCopy.SelectedValue) : 1;

                {
                    DateTime dtstartdate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                    DateTime dtenddate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                    int nchkExch = nchkEntExch;
                    // Unlike Refresh, the exchange is sent as the stored SelExchange code rather
                    // than the combo text.
                    string ExchCd = chkentireexchange.IsChecked.GetValueOrDefault() ? string.Empty : SelExchange;
                    int nchkBranch = nchkEntBranch;
                    string cBranch = chkentirebranch.IsChecked.GetValueOrDefault() ? string.Empty : leBranch.Text;
                    int Product = chkentireProduct.IsChecked == false ? -1 : (((GetProductMaster)ccboProductcategory.SelectedItem).NPRODUCTCODE);
                    int zonallist = nchkEntZon;
                    string czonallist = ccboZone.Text;
                    int regionlist = nchkEntRegion;
                    string cregionlist = lcRegion.Text;
                    PreFinancialYear = cboFinyear.Text;
                    int outputselected = cboSlctOtput.ComboSelectedIndex;

                    // Each branch creates its own client and never detaches, so the completion
                    // handlers run once per client.
                    if (cboSlctOtput.ComboSelectedIndex != 2)
                    {
                        MainReportsServiceClient mDos = ServiceFactory.CreateMainReportsClient();
                        mDos.getDosCashbankcheckermakerCompleted += new EventHandler<MainReportProxy.getDosCashbankcheckermakerCompletedEventArgs>(mDos_getDosCashbankcheckermakerCompleted);
                        mDos.getDosCashbankcheckermakerAsync(dtstartdate, dtenddate, nchkExch, ExchCd, nchkBranch, cBranch, Product, zonallist, czonallist, regionlist, cregionlist, outputselected, chequePrintCount, cboSlctOtput.TextFileName, ccboVouhertyp.Text, PreFinancialYear);
                        IsLoading = true;
                        loSlipBookPrint.Close();
                    }
                    else
                    {
                        MyServiceClient mWindow = ServiceFactory.CreateMyReportsClient();
                        mWindow.getDosCashbankcheckermakerCompleted += new EventHandler<ReportDataProxy.getDosCashbankcheckermakerCompletedEventArgs>(mWindow_getDosCashbankcheckermakerCompleted);
                        mWindow.getDosCashbankcheckermakerAsync(dtstartdate, dtenddate, nchkExch, ExchCd, nchkBranch, cBranch, Product, zonallist, czonallist, regionlist, cregionlist, outputselected, chequePrintCount, cboSlctOtput.TextFileName, ccboVouhertyp.Text, PreFinancialYear);
                        IsLoading = true;
                        loSlipBookPrint.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Any error shows "No Data Exist". On success the zip is unpacked as .xml and the report
        /// is pointed at its base name. Each hidden header parameter shows "All " when its entire
        /// box is checked, else the list, cut after three items: "B1,B2,B3,B4" becomes "B1, B2,
        /// B3...".
        /// </summary>
        void mWindow_getDosCashbankcheckermakerCompleted(object sender, ReportDataProxy.getDosCashbankcheckermakerCompletedEventArgs e)
        {
            IsLoading = false;
            if (e.Error != null)
            {
                MessageHelper.Show("No Data Exist", "No Data Found");
            }
            else
            {
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                CBCheckerMakerReport rpt = new CBCheckerMakerReport();

                rpt.Parameters["FileChkrMker"].Value = e.Result.ZipName.Replace(".zip", "");
                rpt.Parameters["FileChkrMker"].Visible = false;
                rpt.Parameters["cVoucherTyp"].Value = ccboVouhertyp.Text;
                rpt.Parameters["cVoucherTyp"].Visible = false;

                string strbranch = leBranch.Text;
                var cBranch = strbranch.Split(',');
                rpt.Parameters["cBranch"].Value = (bool)chkentirebranch.IsChecked == true ? "All " : cBranch.Count() <= 3 ? leBranch.Text : cBranch[0] + ", " + cBranch[1] + ", " + cBranch[2] + "...";
                rpt.Parameters["cBranch"].Visible = false;

                string strExchg = SelExchange;
                // Exchange codes are split on ';' and shown with commas instead.
                var cExchg = strExchg.Split(';'); 
                rpt.Parameters["cExchange"].Value = (bool)chkentireexchange.IsChecked == true ? "All " : cExchg.Count() <= 3 ? SelExchange.Replace(";", ",") : cExchg[0] + ", " + cExchg[1] + ", " + cExchg[2] + "...";
                rpt.Parameters["cExchange"].Visible = false;

                string strzone = ccboZone.Text;
                var cZone = strzone.Split(',');
                rpt.Parameters["cZone"].Value = chkentirezone.IsChecked == true ? "All " : cZone.Count() <= 3 ? ccboZone.Text : cZone[0] + ", " + cZone[1] + ", " + cZone[2] + "...";
                rpt.Parameters["cZone"].Visible = false;

                string strregion = lcRegion.Text;
                var cRegion = strregion.Split(',');
                rpt.Parameters["cRegion"].Value = chkentireRegion.IsChecked == true ? "All " : cRegion.Count() <= 3 ? lcRegion.Text : cRegion[0] + ", " + cRegion[1] + ", " + cRegion[2] + "...";
                rpt.Parameters["cRegion"].Visible = false;

                // Checked shows the chosen product's description and unchecked shows "All",
                // following the inverted product box.
                rpt.Parameters["PRODUCT"].Value = chkentireProduct.IsChecked == true ? ((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION : "All";

                rpt.Parameters["PRODUCT"].Visible = false;
                rpt.Parameters["Date"].Value = dtxtStartdate.DateTime.ToString("dd/MM/yyyy") + " To " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy");
                rpt.Parameters["Date"].Visible = false;
                rpt.Parameters["FinancialYear"].Value = cboFinyear.Text;
                rpt.Parameters["FinancialYear"].Visible = false;

                // Hands the configured report and this control to ReportModel for display.
                new ReportModel(rpt, this);
            }

        }

        /// <summary>
        /// After ErrorHandle passes, output index 0 prints in mode 1, index 1 in mode 2 and index 3
        /// in mode 4; other indexes do nothing. A null result shows a message instead.
        /// </summary>
        void mDos_getDosCashbankcheckermakerCompleted(object sender, MainReportProxy.getDosCashbankcheckermakerCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (e.Result != null)
                {
                    if (cboSlctOtput.ComboSelectedIndex == 0)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, dtxtStartdate, true);
                    }
                    else if (cboSlctOtput.ComboSelectedIndex == 1)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, dtxtStartdate, true);
                    }
                    else if (cboSlctOtput.ComboSelectedIndex == 3)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, dtxtStartdate, true);
                    }
                    else
                    {
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist", "No Data", dtxtStartdate);
                }
            }
        }

        #region IBaseControl Members
        public string GetTitle()
        {
            return "Cash Bank Maker Checker Details";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtxtStartdate; }
        }

        /// <summary>
        /// Detaches handlers before nulling the controls, since detaching needs the references. The
        /// check box lines expect every box to have loaded; a box that never raised Loaded is still
        /// null here.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.getCashBankChkrMakerDeatilsCompleted -= mClient_getCashBankChkrMakerDeatilsCompleted;
                mClient.getCashbankcheckermakerRefreshCompleted -= new EventHandler<getCashbankcheckermakerRefreshCompletedEventArgs>(mClient_getCashbankcheckermakerRefreshCompleted);
                // Abort closes the channel without waiting for a pending call.
                mClient.Abort();
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            ccboZone.ItemsSource = null;
            ccboZone.KeyDown -= new KeyEventHandler(ccboZone_KeyDown);
            ccboZone.PopupClosed -= new ClosePopupEventHandler(ccboZone_PopupClosed);
            ccboZone.SelectedIndexChanged -= new RoutedEventHandler(ccboZone_SelectedIndexChanged);
            ccboZone = null;
            cboSlctOtput.SelectedIndexChangedHandler -= new ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);
            cboSlctOtput = null;
            chkentirebranch.EditValueChanged -= new EditValueChangedEventHandler(chkentirebranch_EditValueChanged);
            chkentireexchange.EditValueChanged -= new EditValueChangedEventHandler(chkentireexchange_EditValueChanged);
            chkentireProduct.EditValueChanged -= new EditValueChangedEventHandler(chkentireProduct_EditValueChanged);
            chkentireRegion.Checked -= new RoutedEventHandler(chkentireRegion_Checked);
            chkentireRegion.Loaded -= new RoutedEventHandler(chkentireRegion_Loaded);
            chkentireRegion.EditValueChanged -= new EditValueChangedEventHandler(chkentireRegion_EditValueChanged);
            chkentireRegion.Unchecked -= new RoutedEventHandler(chkentireRegion_Unchecked);
            chkentirezone.EditValueChanged -= new EditValueChangedEventHandler(chkentirezone_EditValueChanged);
            chkentirezone = chkentireexchange = chkentirebranch = chkentireProduct = chkentireRegion = null;
            _Branchcode = null;
            _Exchange = null;
            _lchkmkr = null;
            _productcode = null;
            _Regioncode = null;
            _ZoneMaster = null;
            SelExchange = selProduc = null;
            lcRegion.ItemsSource = null; lcRegion = null;
            leBranch.ItemsSource = null; leBranch = null;
            ccboVouhertyp.ItemsSource = null; ccboVouhertyp = null;
            ccboExchange.KeyDown -= new KeyEventHandler(AllCombo_KeyDown);
            ccboExchange.ItemsSource = null; ccboExchange = null;
            ccboProductcategory.KeyDown -= new KeyEventHandler(AllCombo_KeyDown);
            ccboProductcategory = null;
            grdChkrmaker.Columns.Clear(); grdChkrmaker.ItemsSource = null; grdChkrmaker = null;
            gridColumn1 = gridColumn2 = gridColumnCCode = gridColumnCName = gridColumnDrCr = gridColumnDramt = gridColumnCramt = gridColumnN1 =
            gridColumnN2 = gridColumnN3 = gridColumnN4 = gridColumn5 = gridColumn7 = gridColumn8 = gridColumn9 = gridColumn10 = gridColumn11 =
            gridColumnCreatedby = gridColumnPay = gridColumnBCe = gridColumnBankName = gridColumn23 = gridColumn28 = gridColumn31 = null;
            lytRepSlctn = lytNosCopy = LayZone = LayReg = LayProduct = layoutItem8 = layoutItem7 = layoutItem3 = layoutItem2 = layoutItem1 = LayExchange = null;
            SelectCriteriaTop = layoutGroup9 = layoutGroup7 = layoutGroup3 = layoutGroup2 = layoutGroup1 = layoutGr = null;
            lyctrlprint = null;
            spnNosCopy = null;
            tableChkrmaker.DataContext = null; tableChkrmaker = null;
            dtxtStartdate = dtxtEnddate = null;
            wndPrintCBCHRMKR = null; loSlipBookPrint = null;
            BasicButtons = BtnBasic = null;
            LayoutRoot.DataContext = null; LayoutRoot = null;
            this.DataContext = null; this.Content = null;
            // Only cboFinyear is tested for null before its handler is removed.
            if (cboFinyear != null)
            {
                cboFinyear.SelectedIndexChanged -= new RoutedEventHandler(cboFinyear_SelectedIndexChanged);
                cboFinyear.DataContext = null; cboFinyear.ItemsSource = null; cboFinyear.DisplayMember = null; cboFinyear.ValueMember = null; cboFinyear = null;
            }
            layoutItemfinyear.Label = null; layoutItemfinyear.Content = null; layoutItemfinyear = null;
            // Resets the year text and drops the setup rows last, after every control is released.
            PreFinancialYear = string.Empty;listFinyear=null;
        }
        #endregion

    }
}
