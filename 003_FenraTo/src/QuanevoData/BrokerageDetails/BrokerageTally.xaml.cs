/*
 * Runs one of four screens chosen by the short passed to its constructors: 1 Brokerage Tally, 2
 * Exchange Obligation, 3 Mutual Trades and 4 Auto Booktype Transfer, as set by DesignScreen. Each
 * constructor stores the mode in lnOptType, builds the shortcut list and layout, then starts
 * asynchronous service requests. Their completion handlers detach themselves, decompress the
 * result containers and fill the lookup combos or grids. The toolbar callbacks wired for the mode
 * then send the selected exchange-booktype-settlement rows or the criteria filters to the server.
 * The result handler builds one tab per group and records it in tabDict, which the Excel export
 * and the next rebuild walk, and Dispose aborts the clients and drops lists and controls.
 */
using System;
using System.Windows;
using System.Collections.Generic;
using System.IO;
using System.Windows.Controls;
using System.Windows.Input;
using System.Linq;
using System.Globalization;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using TalteTra;
using AppControls;
using Model;
using FenraTo.LDErrorWriter;
using FenraTo.QueryDataProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.AddonProxy;
using FenraTo.QueryData.SettlementwiseDetails;
using FenraTo.MainReportProxy;

namespace FenraTo.QuanevoData.BrokerageDetails
{
    public partial class BrokerageTally : BaseControl, IBaseControl
    {
        #region Variable
        /// <summary>
        /// lcAutoFileName1 and lcAutoFileName2 hold the two names returned by the auto book-type
        /// query with ".xml" appended, and SaveClick sends them back unchanged, so they stay empty
        /// until a successful mode 4 refresh. FileNameMutual and FileNameRed hold the last names
        /// returned by UploadFile for the mutual and redemption files, and the mode 3 refresh
        /// passes both to getMutualTradesAsync.
        /// </summary>
        string lcAutoFileName1 = string.Empty, lcAutoFileName2 = string.Empty, FileNameMutual = null, FileNameRed = null;
        private List<AutoBookTypeTransfer> _lstAutoBk = null;
        /// <summary>
        /// _listSettlementEntity is the settlement list behind the main lookup, and in mode 4
        /// behind the source lookup; its NSelect flags drive the filters and report header.
        /// _listSettlementEntity1 is the mode 4 destination list, filled from the
        /// transaction-details request.
        /// </summary>
        private List<getSettlementMaster> _listSettlementEntity = null, _listSettlementEntity1 = null;
        private List<GetBranchMaster> _listBranchMaster = null;
        /// <summary>
        /// Criteria bound as the DataContext of LayoutRoot, so the date and branch editors write
        /// straight into it. RefreshClick reads its TransactionDate, filters and flags for the
        /// tally request, and FormatComboString writes BillFilter and LedgerFilter into it, so it
        /// must exist before either runs.
        /// </summary>
        protected internal BrokTallyCriteria objBrokTallyCriteria;
        private List<ExchObligation> lstExch=null;
        /// <summary>
        /// _listBrokTallyEntity holds the detail rows of the first result container and is split
        /// into tabs by CreateTab; _listBrokTallyEntity2 and _listBrokTallyEntity3 hold the second
        /// and third containers, shown only in mode 1; _listBrokTallyEntitySummary is rebuilt by
        /// CreateTab with one totals row per group.
        /// </summary>
        private List<BrokTallyEntity> _listBrokTallyEntity = null, _listBrokTallyEntity2 = null, _listBrokTallyEntity3 = null, _listBrokTallyEntitySummary = null;
        private List<getMutualTradesUpload> _listMutualTradesSummary = null, _listMutualTradesEntity = null;
        /// <summary>
        /// Detail and summary rows of the last auto book-type query; the summary keeps just the
        /// rows whose NFINALQTY is above zero.
        /// </summary>
        private List<AutoBookTypeTransfer> lstAutoBookType1 = null, lstAutoBookType2 = null;
        /// <summary>
        /// Each request method creates a fresh service client and stores it in one of these fields,
        /// so the completion handler can detach itself through the field and Dispose can abort
        /// whatever client is current.
        /// </summary>
        private QuanevoDataServiceClient objQuanevo = null;
        private SystemSupportServiceClient mClient = null;
        private MainReportsServiceClient mMainrepo = null;
        /// <summary>
        /// Upload controls for the mutual and redemption files. Their Name is set to "UpMutFile" or
        /// "UpRedFile" before each upload, and the completion handler reads that name to pick the
        /// row field it fills.
        /// </summary>
        private UploadControl UploadMut = new UploadControl();
        private UploadControl UploadRed = new UploadControl();
        /// <summary>
        /// Maps each generated grid to the tab holding it. CreateTab and the obligation handler
        /// rebuild it, and the three Excel exports walk it in insertion order to collect grids and
        /// tab captions.
        /// </summary>
        private Dictionary<GridControl, DXTabItem> tabDict = null;
        /// <summary>
        /// Result containers of the mutual trades request. CreateTab reads them by position, one
        /// container per selected exchange-booktype-settlement group.
        /// </summary>
        private List<ListContainer> _listContainer = new List<ListContainer>();
        /// <summary>
        /// Report header text with sections split by '|'. GenerateReportHeader or an export method
        /// sets it, the grid views get it as CustomReportHeader, and the Excel export receives it.
        /// </summary>
        private string strReoprtHeader = string.Empty;
        /// <summary>
        /// Gate for objQuanevo_getSettlementDetailsCompleted: while false, a result goes to the
        /// clearing branch, which sets it true. objQuanevo_getSettlementDetailsCompleted1 sets it
        /// true as well, so later results are used.
        /// </summary>
        private bool PageLoad = false;
        private bool SortingFlag = false;
        private ShortageDeliveryFile objShortageDeliveryFile = null;
        /// <summary>
        /// Settlement rows already in the main lookup; LoadExchangeBookType checks them before
        /// deciding whether to request the list again.
        /// </summary>
        private List<getSettlementMaster> _ListFilled = null;
        /// <summary>
        /// Mode chosen at construction: 1 tally, 2 obligation, 3 mutual trades, 4 auto book-type.
        /// Nearly every method branches on it, and no code shown changes it after the constructor.
        /// </summary>
        private short lnOptType;
        /// <summary>
        /// Client for option-history logging and the role check. It is created lazily by CheckRole
        /// and the Excel methods, while the two print methods create a new one on each call.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Result containers of the tally request; in mode 1 four containers are read, in other
        /// modes only the first.
        /// </summary>
        private List<ListContainer> _ListContainer = null;
        /// <summary>
        /// True only after the bill-generation constructor. GenerateReportHeader then leaves the
        /// header as it is, and FormatComboString filters the rows whose NSelect is true.
        /// </summary>
        private Boolean _billgen = false;
        /// <summary>
        /// Result of the IMPORTMUTUALTRADES role check. In mode 3 the Process button follows this
        /// flag rather than the enable value that other modes use.
        /// </summary>
        private bool lOptionEnable = false;
      
        #endregion

        #region ContructorAndForm
      
       
        /// <summary>
        /// Standard entry point. OptType 1 to 4 selects the mode; other values get only the
        /// shortcut list, report header and DesignScreen. lnOptType is stored before ShortCutBind
        /// because that method branches on it. GenerateReportHeader runs before any criteria exist,
        /// so for modes other than 2 it changes nothing here.
        /// </summary>
        public BrokerageTally(short OptType)
        {
            InitializeComponent();
            lnOptType = OptType;
            ShortCutBind();
            _CurrActionControl = navcrud;
            GenerateReportHeader();
            DesignScreen(OptType);
            // Mode 1 requests the branch list, creates the criteria and toolbar through
            // AddDefaultDetail, then asks for the settlement list. The criteria come first because
            // the settlement handler calls FormatComboString, which writes the bill and ledger
            // filters into them.
            if (OptType == 1)
            {
                _listSettlementEntity = new List<getSettlementMaster>();
                _listBrokTallyEntity = new List<BrokTallyEntity>();
                _listBrokTallyEntitySummary = new List<BrokTallyEntity>();
                LayExTrd.Visibility =Visibility.Visible;
                GridColumnGeneratorExtrd();
                FillDetails();
                AddDefaultDetail();
                LoadExchangeBookType();
                this.dgvExchBook2.ReportCode = "696";
                this.dgvExchBook3.ReportCode = "742";
            }
            else if (OptType == 2)
            {
                // Mode 2 hides Save and enables Refresh. It lays out the 32 cash obligation
                // columns, requests the exchange list for the multi-select combo and wires
                // Refresh, Print and Excel to the obligation methods.
                this.navcrud.ShowSave = false;
                this.navcrud.EnableButton(ButtonType.Save, false);
                this.navcrud.EnableButton(ButtonType.Refresh, true);
                OblgCashGridColumnGenerator(gridExchBook);
                FillExchObligationDetails();
                AddCrudObligationButton();
                this.dgvExchBook.ReportCode = "695";
                this.dgvExchBook2.ReportCode = "794";
            }
            else if (OptType == 3)
            {
                // Mode 3 sets up the mutual trades grid and criteria, then asks the role service
                // whether Process may be enabled. The two checkbox handlers make Provisional Trade
                // and Allot mutually exclusive.
                _listMutualTradesEntity = new List<getMutualTradesUpload>();
                _listMutualTradesSummary = new List<getMutualTradesUpload>();
                MutualTradesGridColumnGenerator(gridExchBook);
                AddDefaultDetail();
                this.dgvExchBook.ReportCode = "795";
                CheckRole();
                chkProvisionalTrade.Checked += new RoutedEventHandler(chkProvisionalTrade_Checked);
                chkAllot.Checked += new RoutedEventHandler(chkAllot_Checked);
            }
            else if (OptType == 4)
            {
                // Mode 4 requests the settlement list at once. CallSettlementDetails first checks
                // dtTranDate against the company's start and end dates and stops with a message if
                // it falls outside.
                lytAutoGrp1.Visibility = Visibility.Visible;
                _listSettlementEntity = new List<getSettlementMaster>();
                _listBrokTallyEntity = new List<BrokTallyEntity>();
                _listBrokTallyEntitySummary = new List<BrokTallyEntity>();
                AddDefaultDetail();
                CallSettlementDetails();
                dtTranDate.Focus();
                this.dgvExchBook.ReportCode = "796";
            }
        }

        /// <summary>
        /// Checking Allot clears Provisional Trade. Unchecking either box does nothing, so both may
        /// end up unchecked but never both checked through these handlers.
        /// </summary>
        void chkAllot_Checked(object sender, RoutedEventArgs e)
        {
            if(chkProvisionalTrade.IsChecked==true)
                chkProvisionalTrade.IsChecked =false;
        }

        void chkProvisionalTrade_Checked(object sender, RoutedEventArgs e)
        {
            if (chkAllot.IsChecked == true)
                chkAllot.IsChecked = false;
        }

        /// <summary>
        /// Bill-generation entry point for mode 1. The caller's settlement list becomes the lookup
        /// source, TransDate becomes the criteria date, and RefreshClick runs at once. Because
        /// _billgen is set here, GenerateReportHeader later leaves strReoprtHeader as it is. Other
        /// OptType values get only the layout.
        /// </summary>
        public BrokerageTally(short OptType, DateTime TransDate, List<getSettlementMaster> _listBillDataGenerationEntity, int lnIncludeCustodian)
        {
            InitializeComponent();
            lnOptType = OptType;
            ShortCutBind();
            _CurrActionControl = navcrud;
            _billgen = true;
            DesignScreen(OptType);
            if (OptType == 1)
            {
               
                // Built here rather than in AddDefaultDetail so that TransactionDate is the
                // caller's date; the other two dates still take the current time.
                objBrokTallyCriteria = new BrokTallyCriteria
                {
                    TransactionDate = TransDate,
                    InterSetDate = System.DateTime.Now,
                    DoDate = System.DateTime.Now,
                    EntireBranch = true,
                    tcCashfilter = "",
                    tcFofilter = "",
                    BillFilter = "",
                    LedgerFilter = "",
                    BranchFilter = ""
                };
                this.LayoutRoot.DataContext = objBrokTallyCriteria;
                // A lnIncludeCustodian of 1 checks the box; any other value, 0 or 2 alike, leaves
                // it unchecked.
                chkIncludeCust.IsChecked = lnIncludeCustodian == 1 ? true : false;
                FillDetails();
                this.cboExchangeBooktype.ShowTemplate=MyLookUp.TemplateList.BillLedSelection;
                this.cboExchangeBooktype.ItemsSource = _listBillDataGenerationEntity;
                // The field and the lookup share the same list object, so NSelect changes made in
                // the lookup are what FormatComboString and GenerateReportHeader read.
                _listSettlementEntity = _listBillDataGenerationEntity;
                // Filters must be built before RefreshClick, which sends BillFilter and
                // LedgerFilter straight to getBrokTallyAsync.
                FormatComboString();
                LayExTrd.Visibility=Visibility.Visible;
                GridColumnGeneratorExtrd();
                GridColumnGenerator(gridExchBook);
                GridColumnGenerator2(gridExchBook2);
                GridColumnGenerator3(gridExchBook3);
                RefreshClick();
                // Wired here because this path never calls AddDefaultDetail, so AddCrudButton has
                // not set any toolbar callback.
                navcrud.RefreshFunc = new Func<bool>(() => { RefreshClick(); return true; });
            }
        }


        /// <summary>
        /// Obligation entry point used with a ready exchange list and date range. All exchanges are
        /// selected and ObgRefreshClick runs at once, so the grid fills without user input; other
        /// OptType values get only the layout.
        /// </summary>
        public BrokerageTally(short OptType, List<getExchangemaster> _listBillDataGenerationEntity, DateTime tdStartDate, DateTime tdToDate,int lnIncludeCustodian)
        {
            InitializeComponent();
            lnOptType = OptType;
            ShortCutBind();
            _CurrActionControl = navcrud;
            DesignScreen(OptType);
            if (OptType == 2)
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Exchange Obligation - Main Window";
                lyIncludeCust.Visibility = Visibility.Visible;
                chkIncludeCust.IsChecked=lnIncludeCustodian == 1 ? true : false;
                cbcExchange.ItemsSource = _listBillDataGenerationEntity;
                this.cbcExchange.DisplayMember="CODE";
                this.cbcExchange.ValueMember = "CODE";
                // SelectAllItems after SelectedIndex leaves every supplied exchange selected,
                // which ObgRefreshClick needs: with no selection it stops with "No Exchange
                // Selected".
                this.cbcExchange.SelectedIndex = 0;
                cbcExchange.SelectAllItems();
                ddpdtStart.DateTime = tdStartDate;
                ddpdtEndTo.DateTime=tdToDate;
                OblgCashGridColumnGenerator(gridExchBook);
                ObgRefreshClick();
                navcrud.RefreshFunc = new Func<bool>(() => { ObgRefreshClick(); return true; });
            }
        }
        #endregion

        #region Events

        /// <summary>
        /// Space toggles the popup of a ComboBoxEdit: it closes an open popup and opens a closed
        /// one. Other keys, and senders of other control types, are ignored.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control uc = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (uc is ComboBoxEdit)
                {
                    ComboBoxEdit box = (ComboBoxEdit)(object)uc;
                    if (box.IsPopupOpen)
                        box.ClosePopup();
                    else
                        box.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Starts a background upload of one local file to the import handler and returns at once
        /// with the bare file name, before the upload finishes. The completion event later writes
        /// the same name into the focused lookup row.
        /// </summary>
        private string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {
                // Clearing first means the control holds just this file, so a second call replaces
                // the earlier queued item.
                UploadProgressBar.Items.Clear();
                System.IO.Stream st = null;
                st = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(vFileInfo.Name, st, null));
                // The handler address comes from the application's service URL by replacing
                // "/service1.svc" with the handler path; a URL without that text is used
                // unchanged.
                UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
              
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible; 
                UploadProgressBar.StartUpload();
                // Only the name without its folder is returned, and callers store it in the row's
                // MUTFILE or REDMFILE. If anything above throws, the error is shown and null is
                // returned, and callers store that null too.
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex);
                return null;
            }
        }

        /// <summary>
        /// Runs when one file finishes. Only the "Uploaded" state, compared as text, updates the
        /// row; any other state leaves the lookup untouched.
        /// </summary>
        void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
              
                    // Runs when the sender's Name matches and the lookup has a grid.
                    // FocusedRowHandle is used as the list index, which assumes the popup grid
                    // shows rows in list order, unsorted and unfiltered.
                    List<getSettlementMaster> _ex = cboExchangeBooktype1.ItemsSource as List<getSettlementMaster>;
                    if (((UploadControl)sender).Name == "UpMutFile" & cboExchangeBooktype1.GetGridControl() != null)
                        _ex[cboExchangeBooktype1.GetGridControl().View.FocusedRowHandle].MUTFILE = e.ItemInfo.Name;
                    else if (((UploadControl)sender).Name == "UpRedFile" & cboExchangeBooktype1.GetGridControl() != null)

                        _ex[cboExchangeBooktype1.GetGridControl().View.FocusedRowHandle].REDMFILE = e.ItemInfo.Name;
                    // Clearing and reassigning ItemsSource makes the lookup rebind so the new file
                    // name appears; the popup is closed between the two steps.
                    cboExchangeBooktype1.ItemsSource = null;
                    cboExchangeBooktype1.ClosePopup();
                   
                    cboExchangeBooktype1.ItemsSource = _ex;
            }
        }

        /// <summary>
        /// Handles the file buttons inside the mode 3 lookup rows. Only a row whose NSelect is true
        /// gets the prompt. After confirmation and a .txt pick, the button's Name picks the mutual
        /// or redemption path, and UploadFile's returned name goes into the row and into the field
        /// RefreshClick sends. Exceptions go to the error log.
        /// </summary>
        private void btn_click(object sender, RoutedEventArgs e)
        {
            try
            {
                List<getSettlementMaster> _ex = cboExchangeBooktype1.ItemsSource as List<getSettlementMaster>;
                bool lSelected = Convert.ToBoolean(_ex[cboExchangeBooktype1.GetGridControl().View.FocusedRowHandle].NSelect);
                int lnFocusedRow = cboExchangeBooktype1.GetGridControl().View.FocusedRowHandle;
                if (lSelected)
                {
                    ErrorWindow.Result _Result = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.YesNo);
                    if (_Result == ErrorWindow.Result.Yes)
                    {
                        Microsoft.Win32.OpenFileDialog myDialog = new Microsoft.Win32.OpenFileDialog();
                        myDialog.Multiselect = false;
                        myDialog.Filter = "txt files (*.txt)|*.txt";
                        if (myDialog.ShowDialog() == true)
                        {
                            // Buttons named anything other than "ctxtMutFile" or "ctxtRedFile"
                            // start no upload, but the lookup is still recomputed below.
                            switch (((DevExpress.Xpf.Editors.ButtonEdit)sender).Name)
                            {
                                case "ctxtMutFile": UploadMut.Name = "UpMutFile"; FileNameMutual = _ex[lnFocusedRow].MUTFILE = UploadFile(new FileInfo(myDialog.FileName), "test", UploadMut); break;
                                case "ctxtRedFile": UploadRed.Name = "UpRedFile"; FileNameRed = _ex[lnFocusedRow].REDMFILE = UploadFile(new FileInfo(myDialog.FileName), "test", UploadRed); break;
                            }
                            string _Result2 = string.Empty;
                            int _cnt = 0;
                            string lcDataQuery = string.Empty;
                            // ExchBookSettle is run again over the updated rows; its return value
                            // and out values are not kept here.
                            lcDataQuery= Helper.ExchBookSettle(
                               cboExchangeBooktype1,
                               out _Result2, out _Result2, out _cnt,"");
                        }
                    }
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
        }

        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Sets the tab header and shows or collapses layout groups for the mode. Mode 3 hides the
        /// branch controls and the main lookup, and shows the upload group. Values other than 1 to
        /// 4 leave the markup defaults.
        /// </summary>
        private void DesignScreen(short OptType)
        {
            if (OptType == 1)
            {
                base.TabHeader = "Brokerage Tally"; ;
                layoutGroup3.Header = "Brokerage Tally";
                this.tabDefault.Header = "Exchange-BookType-Settlement";
                layoutFlip.Visibility = Visibility.Collapsed;
                lytBrokerageTally.Visibility = Visibility.Visible;
                lblExchangeBookType.Visibility = Visibility.Visible;
                cboExchangeBooktype.Visibility = Visibility.Visible;
                lblExchangeBookType1.Visibility = Visibility.Collapsed;
                cboExchangeBooktype1.Visibility = Visibility.Collapsed;
                tabDefault2.Visibility=Visibility.Visible;
                tabDefault2.Header="Accrued V/s Realized Brokerage";
                tabDefault3.Visibility = Visibility.Visible;
           }
            else if (OptType == 2)
            {
                base.TabHeader = "Exchange Obligation";
                layoutGroup3.Header="Exchange Obligation";
                tabDefault.Header="Exchange Obligation";
                layoutFlip.Visibility = Visibility.Visible;
                lytExchObligation.Visibility = Visibility.Visible;
            }
            else if (OptType == 3)
            {
                base.TabHeader = "Mutual Trades";
                layoutGroup3.Header = "Mutual Trades";
                this.tabDefault.Header = "Mutual Trades";
                layoutFlip.Visibility = Visibility.Visible;
                lytBrokerageTally.Visibility = Visibility.Visible;
                lblExchangeBookType.Visibility = Visibility.Collapsed;
                cboExchangeBooktype.Visibility = Visibility.Collapsed;
                lblBranch.Visibility = Visibility.Collapsed;
                lblEntireBranch.Visibility = Visibility.Collapsed;
                chkEntireBranch.Visibility = Visibility.Collapsed;
                cboBranchcode.Visibility = Visibility.Collapsed;
                lytMutualFileUpload.Visibility = Visibility.Visible;
            }
            else if (OptType == 4)
            {
                base.TabHeader = "Auto Booktype Transfer"; ;
                layoutGroup3.Header = "Auto Booktype Transfer";
                tabDefault2.Visibility= Visibility.Visible;
                this.tabDefault.Header = "Auto Booktype Detail";
                this.tabDefault2.Header = "Auto Booktype Summary";
                layoutFlip.Visibility = Visibility.Collapsed;
                lytAutoBookType.Visibility = Visibility.Visible;
            }
        }

        /// <summary>
        /// Gives modes 1, 3 and 4 fresh criteria with today's dates, then the mode's grid columns
        /// and toolbar callbacks. Save starts disabled, and the result handlers enable it after a
        /// successful fetch. Mode 2 and the bill-generation path do not call it.
        /// </summary>
        private void AddDefaultDetail()
        {
            objBrokTallyCriteria = new BrokTallyCriteria
            {
                TransactionDate = System.DateTime.Now,
                InterSetDate = System.DateTime.Now,
                DoDate = System.DateTime.Now,
                EntireBranch = true,
                tcCashfilter = "",
                tcFofilter = "",
                BillFilter = "",
                LedgerFilter = "",
                BranchFilter = ""
            };
            this.LayoutRoot.DataContext = objBrokTallyCriteria;
            // gridExchBook gets the tally columns in modes 1 and 3; mode 3 replaces them with the
            // mutual trades columns in its own constructor right after this returns.
            if (lnOptType != 4)
                GridColumnGenerator(gridExchBook);
            if (lnOptType == 1)
            {
                GridColumnGenerator2(gridExchBook2);
                GridColumnGenerator3(gridExchBook3);
            }
            if (lnOptType == 4)
            {
                GridAuto1ColumnGenerator(gridExchBook);
                GridAuto2ColumnGenerator(gridExchBook2);
                // The date text is everything before the first space of DateTime.Now.ToString(),
                // parsed as dd/MM/yyyy. This works only where the current culture prints the date
                // first in that form, e.g. "25/03/2024 10:15:00" gives 25 March; otherwise
                // ParseExact throws.
                InterSetDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString().Substring(0, DateTime.Now.ToString().IndexOf(" ")), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtDODate.EditValue = DateTime.ParseExact(DateTime.Now.ToString().Substring(0, DateTime.Now.ToString().IndexOf(" ")), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            if (lnOptType == 3)
            {
                // Mode 3 layout tweaks: the upload group is 65 high with a negative left margin,
                // and the two checkbox labels are aligned to its top and bottom edges.
                lytMutualFileUpload.Height = 65;
                lblProvisional.VerticalAlignment = VerticalAlignment.Top;
                lblAllot.VerticalAlignment = VerticalAlignment.Bottom;
                lytMutualFileUpload.Margin = new Thickness(-120, 0, 0, 0);
                AddMutalTradeCrudButton();
            }
            // Mode 4 gets Save, Refresh, Excel and Info callbacks without Print; other modes get
            // Print, Excel, Refresh and Info. Mode 3 then has its Excel and Refresh callbacks set
            // by AddMutalTradeCrudButton and again by AddCrudButton.
            if (lnOptType == 4)
                AddAutoBookTypeCrudButton();
            else
                AddCrudButton();
            this.navcrud.EnableButton(ButtonType.Save, false);
            if (lnOptType == 4)
            {
                // In mode 4 Refresh and Info stay disabled until the settlement and auto book-type
                // results arrive; other modes only hide the Save button.
                this.navcrud.EnableButton(ButtonType.Refresh, false);
                this.navcrud.EnableButton(ButtonType.Info, false);
            }
            else
            {
                this.navcrud.ShowSave=false;
            }
        }





        /// <summary>
        /// Columns for the Accrued versus Realized grid in mode 1. The six pipe-separated strings
        /// are parallel, so entry n of each describes column n, and all need the same count, seven
        /// here. The codes are handed to SearchBox.Generate unchanged, and the column chooser is
        /// turned off.
        /// </summary>
        private void GridColumnGenerator2(GridControl grid1)
        {
            string strCaption = "Exchange|BookType|Settlement|Realized Amt.|Accrued Brokerage|Incl. Taxes|Diff.";
            string strFieldnames = "ExchangeName|BookType|Settlement|NREALIZEDAMOUNT|NACCRUEDBROKERAGE|NINCLCHARGE|NDIFFERENCE";
            string strVisibility = "Y|Y|Y|Y|Y|Y|Y";
            string strAlignment = "70|80|90|100|100|100|100";
            string strDataAlignment = "C|C|N|N2|N2|N2|N2";
            string strReadOnly = "N|N|N|N|N|N|N";
            using (SearchBox mySearch = new SearchBox())
            {
                mySearch.Generate(strCaption, strFieldnames, strVisibility, strAlignment, strDataAlignment, strReadOnly, grid1);
                mySearch.ShowColumnChooser(false);
            }
        }

        /// <summary>
        /// Columns for gridExTrd, which mode 1 fills from the fourth result container. Captions
        /// pair with field names by position: "Exchange Trades" shows Settlement and "Imported
        /// Trades" shows SortOrder, and both are read-only.
        /// </summary>
        private void GridColumnGeneratorExtrd()
        {
            string strCaption = "Exchange|Exchange Trades|Imported Trades";
            string strFieldnames = "ExchangeName|Settlement|SortOrder";
            string strVisibility = "Y|Y|Y";
            string strAlignment = "70|140|140";
            string strDataAlignment = "C|N|N";
            string strReadOnly = "N|Y|Y";

            using (SearchBox mySearch = new SearchBox())
            {
                mySearch.Generate(strCaption, strFieldnames, strVisibility, strAlignment, strDataAlignment, strReadOnly, gridExTrd);
                mySearch.ShowColumnChooser(false);
            }
        }
       
        /// <summary>
        /// Columns for the obligation-difference grid in mode 1, seven parallel entries like
        /// GridColumnGenerator2, with ledger-post, obligation and difference amounts.
        /// </summary>
        private void GridColumnGenerator3(GridControl grid1)
        {
            string strCaption = "Exchange|BookType|Settlement|Ledger Post Amt.|Exch. Obligation|Inst. Diff.|Diff.";
            string strFieldnames = "ExchangeName|BookType|Settlement|NLEDGERPOSTAMOUNT|NEXCHOBLIGATION|NINSTDIFFERENCE|NDIFFERENCE";
            string strVisibility = "Y|Y|Y|Y|Y|Y|Y";
            string strAlignment = "70|80|90|100|100|100|100";
            string strDataAlignment = "C|C|N|N2|N2|N2|N2";
            string strReadOnly = "N|N|N|N|N|N|N";
            using (SearchBox mySearch = new SearchBox())
            {
                mySearch.Generate(strCaption, strFieldnames, strVisibility, strAlignment, strDataAlignment, strReadOnly, grid1);
                mySearch.ShowColumnChooser(false);
            }
        }

        /// <summary>
        /// Turns the lookup selection into the bill and ledger filter strings stored in the
        /// criteria. ExchBookSettle builds one filter text from the mode's lookup, and the two
        /// filters are derived from it by plain text replacement. The selected-row list only
        /// decides whether any work is done; it is not passed on.
        /// </summary>
        private void FormatComboString()
        {
            List<getSettlementMaster> _List = new List<getSettlementMaster>();
            // Mode 3 counts unselected rows; every other mode, bill generation included, counts
            // selected rows.
            if (lnOptType == 3)
                _List = _listSettlementEntity.Where(p => p.NSelect.Equals(false)).ToList();
            else if (_billgen == true)
                _List = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            else
                _List = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (_List != null && _List.Count > 0)
            {
                string _Result = string.Empty;
                int _cnt = 0;
                string lcDataQuery = string.Empty;
                // The lookup read depends on the mode: cboExchangeBooktype1 for mode 3,
                // cboExchBooktype1 for mode 4, cboExchangeBooktype otherwise. The mode-specific
                // lookup must already hold its list.
                if (lnOptType == 3)
                    lcDataQuery = Helper.ExchBookSettle(
                        cboExchangeBooktype1,
                        out _Result, out _Result, out _cnt,"");
                else if (lnOptType == 4)
                    lcDataQuery = Helper.ExchBookSettle(
                         cboExchBooktype1,
                         out _Result, out _Result, out _cnt,"");
                else
                    lcDataQuery = Helper.ExchBookSettle(
                        cboExchangeBooktype,
                        out _Result, out _Result, out _cnt, "");

                // Replacements are case-sensitive and run in order. For "FoSauda.Exchcode = 'X1'
                // And Sauda.Egroup = 'G1'", BillFilter becomes "BillSum.Exchcode = 'X1' And
                // BillSum.Egroup = 'G1'", and LedgerFilter becomes "Ledger.Exchange = 'X1' And
                // Ledger.Booktype = 'G1'".
                objBrokTallyCriteria.BillFilter = lcDataQuery.Replace("Sauda","BillSum");
                objBrokTallyCriteria.LedgerFilter = lcDataQuery.Replace("Sauda", "Ledger");
                objBrokTallyCriteria.BillFilter = objBrokTallyCriteria.BillFilter.Replace("FoBillSum", "BillSum");
                objBrokTallyCriteria.LedgerFilter = objBrokTallyCriteria.LedgerFilter.Replace("FoLedger", "Ledger");
                objBrokTallyCriteria.LedgerFilter = objBrokTallyCriteria.LedgerFilter.Replace("Exchcode", "Exchange");
                objBrokTallyCriteria.LedgerFilter = objBrokTallyCriteria.LedgerFilter.Replace("Egroup", "Booktype");
            }
            else
                cboExchangeBooktype.Text = "";
        }
        /// <summary>
        /// Refreshes the text of the mode 4 source and destination lookups from their current rows
        /// whenever the matching list has items. Focus goes back to the source lookup through the
        /// dispatcher, so it happens after the current popup or layout work ends.
        /// </summary>
        private void FormatComboString11()
        {
            if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
            {
                List<getSettlementMaster> _List = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                string _Result = string.Empty;
                int _cnt = 0;
                Helper.ExchBookSettle(
                    cboExchBooktype1,
                    out _Result, out _Result, out _cnt,"");
                this.Dispatcher.BeginInvoke(new Action(() => { cboExchBooktype1.Focus(); }));
            }
            if (_listSettlementEntity1 != null && _listSettlementEntity1.Count > 0)
            {
                List<getSettlementMaster> _List = _listSettlementEntity1.Where(p => p.NSelect.Equals(true)).ToList();
                string _Result = string.Empty;
                int _cnt = 0;
                Helper.ExchBookSettle(
                    cboExchBooktype2,
                    out _Result, out _Result, out _cnt, "");
                this.Dispatcher.BeginInvoke(new Action(() => { cboExchBooktype1.Focus(); }));
            }

        }
        /// <summary>
        /// Requests the settlement list for the transaction date. Mode 4 first rejects a date
        /// outside the company's start and end dates and shows a message. The mode 4 date comes
        /// from dtTranDate, other modes use dtTransaction. Exceptions go to the error log.
        /// </summary>
        private void CallSettlementDetails()
        {
            try
            {
                if (lnOptType == 4 && dtTranDate != null)
                {
                    // Company dates must be dd/MM/yyyy text; any other form throws
                    // FormatException, which the catch writes to the error log so no request is
                    // sent.
                    DateTime StartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
                    DateTime EndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;

                    // A positive Compare means the start date is later, e.g. a start of 01/04/2024
                    // with a transaction on 31/03/2024 stops here.
                    if (DateTime.Compare(StartDate, this.dtTranDate.DateTime) > 0)
                    {
                        MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", this.dtTranDate);
                        return;
                    }
                    if (DateTime.Compare(this.dtTranDate.DateTime, EndDate) > 0)
                    {
                        MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", this.dtTranDate);
                        return;
                    }
                }

                DateTime tdTransDate = lnOptType == 4 ? this.dtTranDate.DateTime : this.dtTransaction.DateTime;
                // IsLoading stays on until objQuanevo_getSettlementDetailsCompleted clears it.
                base.IsLoading = true;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                // The handler is attached per request and removes itself when it runs, so each
                // request gets one callback.
                objQuanevo.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo.getSettlementDetailsAsync(0, 9, "", "", 0, tdTransDate, "MutualTrade",false);
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Rebuilds the dynamic tabs from the latest results. Mode 3 makes one tab per selected
        /// exchange-booktype-settlement group of the lookup, filled from _listContainer. Other
        /// modes make one tab per group of tally rows and put one totals row per group into
        /// gridExchBook. Errors are logged and shown.
        /// </summary>
        private void CreateTab()
        {
            try
            {
                List<getSettlementMaster> _getSettlementMaster = new List<getSettlementMaster>();
               

                #region Mutual

                if (lnOptType == 3)
                {
                    // Mode 3 drops the default tab, so only the generated group tabs remain
                    // visible.
                    myTabControl.Items.Remove(tabDefault);
                    _getSettlementMaster= new List<getSettlementMaster>();
                    int _count = 0;
                    // Tabs from the previous run are removed from the tab control before tabDict
                    // is replaced; nulling the locals only drops those references.
                    if (tabDict != null)
                    {
                        foreach (KeyValuePair<GridControl, DXTabItem> tab in tabDict)
                        {
                            GridControl grd = tab.Key;
                            grd = null;
                            DXTabItem refTreeItem = tab.Value;
                            myTabControl.Items.Remove(refTreeItem);
                            refTreeItem = null;
                        }
                    }
                    List<getSettlementMaster> lstExchBook = this.cboExchangeBooktype1.ItemsSource as List<getSettlementMaster>;
                    // Rows are grouped by exchange, book type, settlement and NSelect, so a
                    // selected row and an unselected one never share a group.
                    var _result = lstExchBook.GroupBy(p => new { EXCHCODE = p.EXCHCODE, GROUPCODE = p.GROUPCODE, VALLAN = p.VALLAN, NSelect = p.NSelect }).Select(grp => grp.Key);
                    tabDict = new Dictionary<GridControl, DXTabItem>();
                    int lnRow = 0;
                    // lnRow counts only selected groups, so container n must belong to the n-th
                    // selected group in the lookup's order. E.g. with groups A unselected, B and C
                    // selected, B gets container 0 and C container 1.
                    foreach (var _ExchBook in _result)
                    {
                        if (_ExchBook.NSelect)
                        {
                            _getSettlementMaster = lstExchBook.Where(p => p.EXCHCODE.Equals(_ExchBook.EXCHCODE) & p.GROUPCODE.Equals(_ExchBook.GROUPCODE) & p.VALLAN.Equals(_ExchBook.VALLAN)).ToList();
                            DXTabItem refTreeItem = null;
                            refTreeItem = new DXTabItem();
                            // Header and Uid are built from the same parts, e.g. "X1-G1-5" and
                            // "tabX1-G1-5" for exchange X1, group G1 and settlement 5.
                            refTreeItem.Header = string.Format("{0}-{1}-{2}",
                                                Convert.ToString(_ExchBook.EXCHCODE), Convert.ToString(_ExchBook.GROUPCODE), Convert.ToString(_ExchBook.VALLAN));
                            refTreeItem.Uid = string.Format("{0}{1}-{2}-{3}", "tab", Convert.ToString(_ExchBook.EXCHCODE),
                                                Convert.ToString(_ExchBook.GROUPCODE), Convert.ToString(_ExchBook.VALLAN));
                            GridControl gridFind = new GridControl();
                            gridFind.Name = refTreeItem.Name.Replace("tab", "grid");
                            gridFind.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                            gridFind.VerticalAlignment = System.Windows.VerticalAlignment.Stretch;
                            EvraNex dgView = new EvraNex();
                            dgView.ShowTotalSummary = true;
                            dgView.ShowGroupPanel = false;
                            gridFind.View = dgView;
                            MutualTradesGridColumnGenerator(gridFind);
                            // Each container holds a compressed list of mutual trade rows that
                            // DeCompressor turns into the grid's rows.
                            gridFind.ItemsSource = DeCompressor.Execute<List<getMutualTradesUpload>>(_listContainer[lnRow].ListItem);
                            refTreeItem.Content = gridFind;
                            myTabControl.Items.Add(refTreeItem);
                            tabDict.Add(gridFind, refTreeItem);
                            _count++;
                            lnRow++;
                        }
                    }
                }
                #endregion
                #region Brokerage
                else
                {
                    List<BrokTallyEntity> _TallyEntity = new List<BrokTallyEntity>();
                    int _count = 0;
                    if (tabDict != null)
                    {
                        foreach (KeyValuePair<GridControl, DXTabItem> tab in tabDict)
                        {
                            GridControl grd = tab.Key;
                            grd = null;
                            DXTabItem refTreeItem = tab.Value;
                            myTabControl.Items.Remove(refTreeItem);
                            refTreeItem = null;
                        }
                    }
                    // Groups are keyed by exchange name, book type, book type code and settlement;
                    // each key yields one tab and one summary row.
                    var _result = _listBrokTallyEntity.GroupBy(p => new { ExchangeName = p.ExchangeName, BookType = p.BookType, BookTypeCode = p.BookTypeCode, Settlement = p.Settlement }).Select(grp => grp.Key);
                    tabDict = new Dictionary<GridControl, DXTabItem>();
                    _listBrokTallyEntitySummary = new List<BrokTallyEntity>();
                    foreach (var _ExchBook in _result)
                    {
                        _TallyEntity = _listBrokTallyEntity.Where(p => p.ExchangeName.Equals(_ExchBook.ExchangeName) & p.BookType.Equals(_ExchBook.BookType) & p.Settlement.Equals(_ExchBook.Settlement)).ToList();
                        // Totals are rounded to two places after summing, e.g. debits 10.456 and
                        // 20.1 add to 30.556, shown as 30.56.
                        double dbdrcr1 = _TallyEntity.Select(p => p.DrAmt).Sum(), dbdrcr2 = _TallyEntity.Select(p => p.CrAmt).Sum();
                        dbdrcr1 = Math.Round(dbdrcr1, 2);
                        dbdrcr2 = Math.Round(dbdrcr2, 2);
                        DXTabItem refTreeItem = null;
                        refTreeItem = new DXTabItem();
                        refTreeItem.Header = string.Format("{0}-{1}-{2}", Convert.ToString(_ExchBook.ExchangeName), Convert.ToString(_ExchBook.BookType), Convert.ToString(_ExchBook.Settlement));
                        refTreeItem.Uid = string.Format("{0}{1}-{2}-{3}", "tab", Convert.ToString(_ExchBook.ExchangeName), Convert.ToString(_ExchBook.BookType), Convert.ToString(_ExchBook.Settlement));
                        GridControl gridFind = new GridControl();
                        gridFind.Name = refTreeItem.Name.Replace("tab", "grid");
                        gridFind.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                        gridFind.VerticalAlignment = System.Windows.VerticalAlignment.Stretch;
                        EvraNex dgView = new EvraNex();
                        dgView.ShowTotalSummary = true;
                        dgView.ShowGroupPanel = false;
                        gridFind.View = dgView;
                        GridColumnGenerator(gridFind);
                        dgView.CustomReportHeader = strReoprtHeader;
                        // Rows inside a tab are ordered by SortOrder, whatever order the server
                        // sent.
                        gridFind.ItemsSource = _TallyEntity.OrderBy(p => p.SortOrder);
                        // The summary row carries only the key fields and the rounded totals, so
                        // its Description stays empty; GridColumnGenerator hides that column in
                        // gridExchBook.
                        _listBrokTallyEntitySummary.Add(new BrokTallyEntity
                        {
                            ExchangeName = _ExchBook.ExchangeName,
                            BookType = _ExchBook.BookType,
                            BookTypeCode = _ExchBook.BookTypeCode,
                            Settlement = _ExchBook.Settlement,
                            DrAmt = dbdrcr1,
                            CrAmt = dbdrcr2
                        });
                       
                        refTreeItem.Content = gridFind;
                        myTabControl.Items.Add(refTreeItem);
                        tabDict.Add(gridFind, refTreeItem);
                        _count++;
                    }
                    // The summary grid is refilled after every group is processed. In mode 1 the
                    // two comparison grids are also refilled from the lists the tally handler just
                    // stored.
                    gridExchBook.ItemsSource = _listBrokTallyEntitySummary;
                    gridExchBook.RefreshData();
                    if (lnOptType == 1)
                    {
                        gridExchBook2.ItemsSource = _listBrokTallyEntity2;
                        gridExchBook2.RefreshData();
                        gridExchBook3.ItemsSource = _listBrokTallyEntity3;
                        gridExchBook3.RefreshData();
                    }
                }
                #endregion
            }
            catch (Exception ex)
            {
                // Errors are both logged with the current user and financial year and shown to the
                // user; the tabs made before the failure remain.
                AppErrorWriter.WriteErrorLog(ex, CurrentUser.Userid, CurrentCompany.FinancialYear);
                MyMessageHelper.ShowError(ex);
            }
        }
        /// <summary>
        /// Seven tally columns for the summary grid and the per-group tab grids. Dr. and Cr.
        /// amounts are read-only, and Book Type Code is always hidden.
        /// </summary>
        private void GridColumnGenerator(GridControl grid1)
        {
            string strCaption = string.Empty;

            strCaption = strCaption + "Exchange|";
            strCaption = strCaption + "Book Type|";
            strCaption = strCaption + "Settlement|";
            strCaption = strCaption + "Description|";
            strCaption = strCaption + "Dr. Amount|";
            strCaption = strCaption + "Cr. Amount|";
            strCaption = strCaption + "Book Type Code";
            string strFieldnames = string.Empty;
            strFieldnames = strFieldnames + "ExchangeName|";
            strFieldnames = strFieldnames + "BookType|";
            strFieldnames = strFieldnames + "Settlement|";
            strFieldnames = strFieldnames + "Description|";
            strFieldnames = strFieldnames + "DrAmt|";
            strFieldnames = strFieldnames + "CrAmt|";
            strFieldnames = strFieldnames + "BookTypeCode";
            string strVisibility = string.Empty;
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            // Only the grid named "gridExchBook" hides Description; the generated tab grids show
            // it, since their detail rows carry one.
            if (grid1.Name == "gridExchBook") strVisibility = strVisibility + "N|"; else strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "N";
            string strAlignment = string.Empty;
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "110|";
            strAlignment = strAlignment + "87|";
            strAlignment = strAlignment + "360|";
            strAlignment = strAlignment + "120|";
            strAlignment = strAlignment + "120|";
            strAlignment = strAlignment + "100";
            string strDataAlignment = string.Empty;
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "N|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "C";
            string strReadOnly = string.Empty;
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "N";
            using (SearchBox mySearch = new SearchBox())
            {
                mySearch.Generate(strCaption, strFieldnames, strVisibility, strAlignment, strDataAlignment, strReadOnly, grid1);
                mySearch.ShowColumnChooser(false);
            }
        }

        /// <summary>
        /// Five columns for mutual trade result grids, used on gridExchBook and on each mode 3 tab
        /// grid. gridExchBook's columns are cleared first, whichever grid is passed.
        /// </summary>
        private void MutualTradesGridColumnGenerator(GridControl grid1)
        {
            gridExchBook.Columns.Clear();
            string strCaption = string.Empty;
            string strFieldnames = string.Empty;
            string strDataAlignment = string.Empty;
            string strReadOnly = string.Empty;
            string strAlignment = string.Empty;
            string strVisibility = string.Empty;
            SearchBox mySearch = new SearchBox();
            strCaption = "Order Number|Trade Number|Scrip Code|Trade Status|Reason For Suceess/Failure";
            strFieldnames = "OrderNo|TradeNo|ScripCode|TradeStatus|CReason";
            strDataAlignment = "C|C|C|C|C";
            strAlignment = "100|100|100|100|220";
            strVisibility = "Y|Y|Y|Y|Y";
            strReadOnly = "N|N|N|N|N";
            using (SearchBox mySearch1 = new SearchBox())
            {
                mySearch.Generate(strCaption, strFieldnames, strVisibility, strAlignment, strDataAlignment, strReadOnly, grid1);
                mySearch1.ShowColumnChooser(false);
            }
        }
        #endregion

        #region Validation
        /// <summary>
        /// Enables or disables the lookup, date and entire-branch check during a request. The
        /// branch combo follows only while Entire Branch is unchecked, so with it checked the combo
        /// stays disabled.
        /// </summary>
        private void EnableControls(bool isTrue)
        {
            cboExchangeBooktype.IsEnabled = dtTransaction.IsEnabled =chkEntireBranch.IsEnabled =  isTrue;
            if (chkEntireBranch.IsChecked == false)
                cboBranchcode.IsEnabled = isTrue;
        }
        /// <summary>
        /// Writes the selected branch codes into the combo text, comma-separated without a trailing
        /// comma, e.g. "01,05". With nothing selected the text is left unchanged. The text later
        /// becomes BranchFilter in RefreshClick.
        /// </summary>
        private void FormatBrach()
        {
            var _result = _listBranchMaster.Where(item => item.NSelect == true);
            String strPatt = "";
            foreach (var res in _result)
                strPatt += res.BRANCHCODE + ",";
            if (strPatt.Length > 0)
            {
                strPatt = strPatt.Substring(0, strPatt.Length - 1);
                cboBranchcode.Text = strPatt;
            }
        }

        /// <summary>
        /// Enables or disables Process, Refresh and Save together; in mode 3 Process follows the
        /// role flag instead.
        /// </summary>
        private void EnableButtons(bool IsTrue)
        {
            this.navcrud.EnableButton(ButtonType.Process, lnOptType == 3 ? lOptionEnable : IsTrue);
            this.navcrud.EnableButton(ButtonType.Refresh, IsTrue);
            this.navcrud.EnableButton(ButtonType.Save, IsTrue);
        }
        #endregion

        #region AddCrud
        /// <summary>
        /// Standard toolbar wiring for modes 1 and 3: Print, Excel, Refresh and Info. Each callback
        /// returns true once the action has been started.
        /// </summary>
        private void AddCrudButton()
        {
            navcrud.PrintFunc = new Func<bool>(() => { PrintClick(); return true; });
            navcrud.ExportToExcelFunc = new Func<bool>(() => { ExcelClick(); return true; });
            navcrud.RefreshFunc = new Func<bool>(() => { RefreshClick(); return true; });
            navcrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
          
        }

        /// <summary>
        /// Mode 4 toolbar: Print hidden and Refresh disabled until the settlement result enables
        /// it; Save runs the transfer and Excel exports both auto book-type grids.
        /// </summary>
        private void AddAutoBookTypeCrudButton()
        {
            this.navcrud.ShowPrint=false;
            this.navcrud.EnableButton(ButtonType.Refresh, false);
            navcrud.RefreshFunc = new Func<bool>(() => { RefreshClick(); return true; });
            navcrud.SaveFunc = new Func<bool>(() => { SaveClick(); return true; });
            navcrud.ExportToExcelFunc = new Func<bool>(() => { AutoBkExcelClick(); return true; });
            navcrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        /// <summary>
        /// Mode 3 toolbar: Print hidden, Refresh disabled until data loads, and Excel exports the
        /// mutual trade tabs.
        /// </summary>
        private void AddMutalTradeCrudButton()
        {
            this.navcrud.ShowPrint=false;
            this.navcrud.EnableButton(ButtonType.Refresh, false);
            navcrud.ExportToExcelFunc = new Func<bool>(() => { MutualExcelClick(); return true; });
            navcrud.RefreshFunc = new Func<bool>(() => { RefreshClick(); return true; });
            navcrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        /// <summary>
        /// Mode 2 toolbar: refresh, print and Excel all work on the selected exchanges and the date
        /// range.
        /// </summary>
        private void AddCrudObligationButton()
        {
            navcrud.RefreshFunc = new Func<bool>(() => { ObgRefreshClick(); return true; });
            navcrud.PrintFunc = new Func<bool>(() => { ObgPrintClick(); return true; });
            navcrud.ExportToExcelFunc = new Func<bool>(() => { ObgExcelClick(); return true; });
            navcrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }
        #endregion

        #region CrudMethods
        /// <summary>
        /// Sets the base control's ShowShortcutKeyInfo so the shortcut list built by ShortCutBind
        /// is displayed.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the shortcut help list for the mode: Excel, Refresh and Print for modes 2 and 4,
        /// Refresh and Print for mode 1, and Excel and Refresh for mode 3. The STr4 values are
        /// handed to FillGrid as they stand.
        /// </summary>
        private void ShortCutBind()
        {
            List<AppControls.tbllds> _Shortcut = new List<AppControls.tbllds>();
            if (lnOptType == 4)
            {
                _Shortcut.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel", STr4 = "DEMATINSERT" });
                _Shortcut.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "DEMATUPDATE" });
                _Shortcut.Add(new AppControls.tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            }
            else if (lnOptType == 1)
            {
                _Shortcut.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                _Shortcut.Add(new AppControls.tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            }
            else if (lnOptType == 3)
            {
                _Shortcut.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel", STr4 = "" });
                _Shortcut.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "IMPORTMUTUALTRADES" });
            }
            else
            {
                _Shortcut.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                _Shortcut.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                _Shortcut.Add(new AppControls.tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            }
            ShortcutKeyInfo.FillGrid(_Shortcut);
        }
        /// <summary>
        /// Exports both auto book-type grids to one Excel file, named "AutoBookTypeTransfer", under
        /// a header holding the financial year and the criteria date. The action is logged through
        /// the option-history service, and a non-empty result is shown. Errors show their message.
        /// </summary>
        private void AutoBkExcelClick()
        {
            try
            {
                strReoprtHeader = string.Format("{0} for the Financial Year : {1} |", "Auto BookType Transfer", CurrentCompany.FinancialYear);
                strReoprtHeader += string.Format("Date : {0}|", objBrokTallyCriteria.TransactionDate.ToString("dd/MM/yyyy"));
                List<GridControl> _GridLists = new List<GridControl>();
                List<string> _GridCaptionLists = new List<string>();
                _GridCaptionLists.Add("Auto BookType Summary");
                _GridCaptionLists.Add("Auto BookType Detail");
                _GridLists.Add(gridExchBook2);
                // Grids and captions are parallel lists, so the summary grid comes first and the
                // detail grid second in the export.
                _GridLists.Add(gridExchBook);
                if (mOptionHistory == null)
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("DayToDay", "Demat Stock Transfer-  Auto Booktype Transfer - Excel clicked for Transaction Date " + objBrokTallyCriteria.TransactionDate.ToString("dd/MM/yyyy"), (short)FenraTo.DEMATE.StockTransfer);
                string _Result = TalteTra.ExportToExcel.ExportDataGrids(_GridLists, "AutoBookTypeTransfer", _GridCaptionLists, strReoprtHeader, CurrentCompany.Telnofen,"Description","Cyan",AppResources.XLVersion,0);
                if (!string.IsNullOrWhiteSpace(_Result))
                    MessageHelper.Show(_Result, "Export Done", "");
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Exports the summary grid, then each group tab in tabDict insertion order, and in mode 1
        /// the two comparison grids last. The header is rebuilt first. The export result is not
        /// shown here, and errors show their message.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                GenerateReportHeader();
                List<GridControl> _GridLists = new List<GridControl>();
                _GridLists.Add(gridExchBook);
                List<string> _GridCaptionLists = new List<string>();
                _GridCaptionLists.Add("Exchange-BookType-Settlement");

                if (tabDict != null)
                {
                    foreach (KeyValuePair<GridControl, DXTabItem> tab in tabDict)
                    {
                        GridControl grd = tab.Key;
                        _GridLists.Add(grd);
                        _GridCaptionLists.Add(tab.Value.Header.ToString());
                    }
                }
                if (lnOptType == 1)
                {

                    _GridLists.Add(gridExchBook2); _GridCaptionLists.Add("Accrued Brokerage");
                    _GridLists.Add(gridExchBook3); _GridCaptionLists.Add("Obligation Difference");
                }
                if (mOptionHistory == null)
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The history entry names "Entire Branch" or the branch combo's display text, plus
                // the criteria date.
                mOptionHistory.OptionHistoryAsync("QuanevoData", "Brokerage Tally - Excel for Branch Code " + (objBrokTallyCriteria.EntireBranch == true ? "Entire Branch" : cboBranchcode.DisplayText) + ", For Transaction Date " + objBrokTallyCriteria.TransactionDate.ToString("dd/MM/yyyy"), (short)FenraTo.Quanevo.Tallylist);
                string _Result = TalteTra.ExportToExcel.ExportDataGrids(_GridLists, "SettleTally", _GridCaptionLists, strReoprtHeader, CurrentCompany.Telnofen,"Description","Cyan",AppResources.XLVersion,0);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Exports the mutual trade tabs, one sheet per tab, with captions taken from the tab
        /// headers. With no tabs yet, the lists passed to the export are empty.
        /// </summary>
        private void MutualExcelClick()
        {
            try
            {
                strReoprtHeader = string.Format("{0} for the Financial Year : {1} |", "Mutual Trades Upload Details", CurrentCompany.FinancialYear);

                // The first ten characters of the editor value's text are used as the date, so the
                // text must be at least ten long; a shorter value throws, and the catch shows the
                // message.
                strReoprtHeader += string.Format("Transaction Date : {0}  ", dtTransaction.EditValue.ToString().Substring(0, 10));
                List<GridControl> _GridLists = new List<GridControl>();
                List<string> _GridCaptionLists = new List<string>();
                if (tabDict != null)
                {
                    foreach (KeyValuePair<GridControl, DXTabItem> tab in tabDict)
                    {
                        GridControl grd = tab.Key;
                        _GridLists.Add(grd);
                        _GridCaptionLists.Add(tab.Value.Header.ToString());
                    }
                }
                if (mOptionHistory == null)
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("SystemSupport", "Import Data Files - Mutual Trades Upload Excel Clicked for Transaction Date :" + dtTransaction.DateTime.ToString("dd/MM/yyyy"), (short)FenraTo.Support.ImportDataSupport);
                string _Result = TalteTra.ExportToExcel.ExportDataGrids(_GridLists, "MutualTrade", _GridCaptionLists, strReoprtHeader, CurrentCompany.Telnofen,"ScripCode|CReason","Cyan|Yellow",AppResources.XLVersion,0);
                if (!string.IsNullOrWhiteSpace(_Result))
                    MessageHelper.Show(_Result, "Export Done Sucessfully", string.Empty);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Exports the obligation tabs with a header holding the date range, cut like the mutual
        /// header to the first ten characters of each editor value's text.
        /// </summary>
        private void ObgExcelClick()
        {
            try
            {
                strReoprtHeader = string.Format("{0} for the Financial Year : {1} |", "Exchange Wise Obligation Details", CurrentCompany.FinancialYear);
                strReoprtHeader += string.Format("From Date : {0}  To Date : {1}", (this.ddpdtStart.EditValue).ToString().Substring(0, 10), (this.ddpdtEndTo.EditValue.ToString()).Substring(0, 10));
                List<GridControl> _GridLists = new List<GridControl>();
                List<string> _GridCaptionLists = new List<string>();
                if (tabDict != null)
                {
                    foreach (KeyValuePair<GridControl, DXTabItem> tab in tabDict)
                    {
                        GridControl grd = tab.Key;
                        _GridLists.Add(grd);
                        _GridCaptionLists.Add(tab.Value.Header.ToString());
                    }
                }
                if (mOptionHistory == null)
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("QuanevoData", "Settlement Wise Details - Exchange Obligation - Excel clicked for Transaction From Date " + ddpdtStart.DateTime.ToString("dd/MM/yyyy") + " To " + ddpdtEndTo.DateTime.ToString("dd/MM/yyyy"), (short)FenraTo.Support.ImportDataSupport);
                string _Result = TalteTra.ExportToExcel.ExportDataGrids(_GridLists, "ExchangeObligation", _GridCaptionLists, strReoprtHeader, CurrentCompany.Telnofen,"SCRIPCODE|SCRIPNAME|CLIENTCODE|CLIENTNAME","Yellow|Cyan|Yellow|Cyan",AppResources.XLVersion,0);
                if (!string.IsNullOrWhiteSpace(_Result))
                    MessageHelper.Show(_Result, "Export Done Sucessfully", string.Empty);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion

        #region SaveRefrehPrint
        /// <summary>
        /// Saves the auto book-type transfer in mode 4 only; other modes do nothing here. The Inter
        /// Settle date must lie within the company's start and end dates, and the user must
        /// confirm.
        /// </summary>
        private void SaveClick()
        {
            if (lnOptType == 4)
            {
                #region Condition
                DateTime StartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
                DateTime EndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;

                if (DateTime.Compare(StartDate, this.InterSetDate.DateTime) > 0)
                {
                    MessageHelper.Show("Inter Settle date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", this.InterSetDate);
                    return;
                }
                if (DateTime.Compare(this.InterSetDate.DateTime, EndDate) > 0)
                {
                    MessageHelper.Show("Inter Settle date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", this.InterSetDate);
                    return;
                }

                ErrorWindow.Result _Result = MessageHelper.Show("Do you want to Save ?", "Save Data",MsgBoxBtnType.YesNo);
                if (_Result == ErrorWindow.Result.Yes)
                {

                    DateTime InterSetdate = this.InterSetDate.DateTime;
                    DateTime Dodate = this.dtDODate.DateTime;
                    base.IsLoading = true;
                    objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                    objQuanevo.SaveAutobooktypetransferCompleted += new EventHandler<SaveAutobooktypetransferCompletedEventArgs>(objQuanevo_SaveAutobooktypetransferCompleted);
                    // The two file names come from the last successful mode 4 refresh; before one
                    // they are still empty strings.
                    objQuanevo.SaveAutobooktypetransferAsync(lcAutoFileName1, lcAutoFileName2, InterSetdate, Dodate, dtTranDate.DateTime);
                }
                #endregion
            }
        }
        /// <summary>
        /// Starts the data request for the current mode and disables the criteria controls until
        /// the result handler re-enables them. Mode 3 sends the selected lookup rows and uploaded
        /// file names. Mode 4 builds source and destination condition strings. Modes 1 and 2 send
        /// the criteria filters.
        /// </summary>
        private void RefreshClick()
        {
            EnableControls(false);
            base.IsLoading = true;
            GenerateReportHeader();
            List<getSettlementMaster> lstExchBook;
            if (lnOptType == 3)//Mutual Trades
            {
                // The mode 3 request runs only when the transaction date passes Helper.DateCheck
                // against the company dates.
                if (!Helper.DateCheck(dtTransaction, dtTransaction, CurrentCompany.Startdate, CurrentCompany.Enddate))
                {
                    return;
                }
                // Only rows whose NSelect is true go to the server; the list is cast from the
                // lookup's ItemsSource, which is why that source is kept as a List.
                lstExchBook = (cboExchangeBooktype1.ItemsSource as List<getSettlementMaster>).Where(i => i.NSelect == true).ToList();
                int _provisionalTrade = chkProvisionalTrade.IsChecked == true ? 1 : 0;
                // The displayed date goes through Helper.year4Dig before it is parsed as
                // dd/MM/yyyy.
                DateTime TransDate = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));                
                int _allot = chkAllot.IsChecked == true ? 1 : 0;
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getMutualTradesCompleted +=new EventHandler<getMutualTradesCompletedEventArgs>(mClient_getMutualTradesCompleted);
                mClient.getMutualTradesAsync(CurrentCompany.Firmnumber.ToString(), lstExchBook, TransDate, FileNameMutual, FileNameRed, _provisionalTrade, _allot);
            }
            else if (lnOptType == 4)//Auto Booktype Transfer
            {
                // Mode 4 turns the selected source and destination rows into two condition strings
                // that start with " And ((" and use the DEMAT prefix. The selected rows are also
                // copied into new objects.
                Int32 lnIndex;
                string _Query ="DEMAT";
                string ExchCode = " And ((";
                string ExchCode1 = " And ((";
                List<getSettlementMaster> lstExchBook1 = new List<getSettlementMaster>();
                lstExchBook = cboExchBooktype1.ItemsSource as List<getSettlementMaster>;
                // Without a source list the request stops with a message and IsLoading is cleared.
                if (lstExchBook == null)
                {
                    IsLoading = false;
                    MessageHelper.Show("No Exchange/BookType/Settlement Exist", "Selection Error");
                    return;
                }

                var _result = lstExchBook.Where(i => i.NSelect == true);
                lnIndex = 0;
                foreach (getSettlementMaster item in _result)
                {
                    lstExchBook1.Add(new getSettlementMaster()
                    {
                        EXCHCODE = item.EXCHCODE,
                        GROUPCODE = item.GROUPCODE,
                        GROUPNAME=item.GROUPNAME,
                        SEGMENTPERMITTED=item.SEGMENTPERMITTED,
                        VALLAN = item.VALLAN,
                        EXCHGRPVal = item.EXCHGRPVal,
                        OPERATION = item.OPERATION,
                        MUTFILE=lstExchBook[lnIndex].MUTFILE,
                        REDMFILE=lstExchBook[lnIndex].REDMFILE
                        
                    });
                    // Conditions after the first are joined with " Or (". For selected rows
                    // X1/G1/5 and X2/G2/7 the result is " And ((DEMAT.EXCHCODE = 'X1' And
                    // DEMAT.EGROUP = 'G1' And DEMAT.VALLAN = 5) Or (DEMAT.EXCHCODE = 'X2' And
                    // DEMAT.EGROUP = 'G2' And DEMAT.VALLAN = 7))".
                    if (ExchCode != " And ((")
                    {
                        ExchCode += " Or (";
                    }
                    ExchCode = ExchCode + _Query + ".EXCHCODE = '" + item.EXCHCODE;
                    ExchCode = ExchCode + "' And " + _Query + ".EGROUP = '" + item.GROUPCODE;
                    ExchCode = ExchCode + "' And " + _Query + ".VALLAN = " + item.VALLAN + ")";
                    
                    lnIndex++;
                }
                // The string starts non-blank, so the closing parenthesis is appended in every
                // case; with no selected rows the result is " And (())".
                ExchCode += string.IsNullOrWhiteSpace(ExchCode) ? "" : ")";
                List<getSettlementMaster> lstExchBookdest1 = new List<getSettlementMaster>();
                lstExchBook = cboExchBooktype2.ItemsSource as List<getSettlementMaster>;
                _result = lstExchBook.Where(i => i.NSelect == true);
                lnIndex = 0;
                foreach (getSettlementMaster _ExchBook in _result)
                {
                    lstExchBookdest1.Add(new getSettlementMaster()
                    {
                        EXCHCODE = _ExchBook.EXCHCODE,
                        GROUPCODE = _ExchBook.GROUPCODE,
                        GROUPNAME = _ExchBook.GROUPNAME,
                        SEGMENTPERMITTED = _ExchBook.SEGMENTPERMITTED,
                        VALLAN = _ExchBook.VALLAN,
                        EXCHGRPVal = _ExchBook.EXCHGRPVal,
                        OPERATION = _ExchBook.OPERATION,
                        MUTFILE = lstExchBook[lnIndex].MUTFILE,
                        REDMFILE = lstExchBook[lnIndex].REDMFILE
                    });
                    if (ExchCode1 != " And ((")
                    {
                        ExchCode1 += " Or (";
                    }
                    ExchCode1 = ExchCode1 + _Query + ".EXCHCODE = '" + _ExchBook.EXCHCODE;
                    ExchCode1 = ExchCode1 + "' And " + _Query + ".EGROUP = '" + _ExchBook.GROUPCODE;
                    ExchCode1 = ExchCode1 + "' And " + _Query + ".VALLAN = " + _ExchBook.VALLAN + ")";
                    lnIndex++;
                }
                ExchCode1 += string.IsNullOrWhiteSpace(ExchCode1) ? "" : ")";

               // The destination conditions are copied for other prefixes by replacing "DEMAT",
               // and these Replace calls are case-sensitive.
               string _benstk = ExchCode1.Replace("DEMAT", "SAUDA");
                _benstk = _benstk.Replace("Sauda.Exchcode", "Sauda.cClearexchcode");
                _benstk = _benstk.Replace("Sauda.Egroup", "Sauda.Cclearbooktypecode");
                _benstk = _benstk.Replace("Sauda.Vallan", "Sauda.nClearvallan");
                
                // E.g. "DEMAT.EXCHCODE = 'X2' And DEMAT.EGROUP = 'G2'" becomes "NODELIV.EXCHANGE =
                // 'X2' And NODELIV.BOOKTYPE = 'G2'".
                string _bendelstk = ExchCode1.Replace("DEMAT", "NODELIV").Replace("EXCHCODE","EXCHANGE").Replace("EGROUP","BOOKTYPE");
                
                string _destShi= ExchCode1.Replace("DEMAT", "SHRINOUT");
                string _strejoutstk = ExchCode1;
                string _strejinstk = ExchCode1.Replace("DEMAT", "EXSAUDA");
                _strejinstk = _strejinstk.Replace("ExSauda.Exchcode", "ExSauda.cClearexchcode");
                _strejinstk = _strejinstk.Replace("ExSauda.Egroup", "ExSauda.Cclearbooktypecode");
                _strejinstk = _strejinstk.Replace("ExSauda.Vallan", "ExSauda.nClearvallan");
                Int32 job = 1;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getAutobooktypetransferCompleted += new EventHandler<getAutobooktypetransferCompletedEventArgs>(objQuanevo_getAutobooktypetransferCompleted);
                // The source conditions go first, then the six destination variants, with
                // _strejoutstk being the destination string unchanged.
                objQuanevo.getAutobooktypetransferAsync(job, ExchCode, _benstk, _bendelstk, _destShi, _strejoutstk, _strejinstk, dtTransaction.DateTime);

            }
            else
            {
                // Entire Branch sends an empty branch filter; otherwise the comma-separated text
                // built by FormatBrach is sent.
                if (objBrokTallyCriteria.EntireBranch == false)
                    objBrokTallyCriteria.BranchFilter = cboBranchcode.Text;
                else objBrokTallyCriteria.BranchFilter = "";
                // Modes 1 and 2 send tnAngleselection as 1, and the custodian flag as 1 when
                // chkIncludeCust is checked, else 0.
                objBrokTallyCriteria.tnAngleselection = 1;
                objBrokTallyCriteria.tnIncludecustodian = chkIncludeCust.IsChecked == true ? 1 : 0;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getBrokTallyCompleted += new EventHandler<getBrokTallyCompletedEventArgs>(objQuanevo_getBrokTallyCompleted);
                objQuanevo.getBrokTallyAsync(objBrokTallyCriteria.TransactionDate, objBrokTallyCriteria.BillFilter,
                    objBrokTallyCriteria.LedgerFilter, objBrokTallyCriteria.BranchFilter, objBrokTallyCriteria.tnAngleselection,
                    objBrokTallyCriteria.tcCashfilter, objBrokTallyCriteria.tcFofilter, objBrokTallyCriteria.tnIncludecustodian);
            }
        }

        /// <summary>
        /// Mutual trades result. The handler detaches itself and clears loading, then unpacks the
        /// containers into _listContainer. Save and Refresh are enabled and the tabs rebuilt on
        /// success, or both disabled on failure. Exceptions go to the error log.
        /// </summary>
        void mClient_getMutualTradesCompleted(object sender, getMutualTradesCompletedEventArgs e)
        {
            mClient.getMutualTradesCompleted -= new EventHandler<getMutualTradesCompletedEventArgs>(mClient_getMutualTradesCompleted);
            base.IsLoading = false;
            try
            {
                _listContainer = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listContainer))
                {
                    this.navcrud.EnableButton(ButtonType.Save, true);
                    this.navcrud.EnableButton(ButtonType.Refresh, true);
                    CreateTab();
                }
                else
                {
                    this.navcrud.EnableButton(ButtonType.Save, false);
                    this.navcrud.EnableButton(ButtonType.Refresh, false);
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Opens the print dialog in mode 1 with the transaction date as both ends of the range.
        /// The history entry is logged first. The dialog stays in objShortageDeliveryFile so its
        /// Opened handler can reach it and Dispose can release it.
        /// </summary>
        private void PrintClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("QuanevoData", "Settlement Tally - Print for Branch Code " + (objBrokTallyCriteria.EntireBranch == true ? "Entire Branch" : cboBranchcode.DisplayText) + ", For Transaction Date " + objBrokTallyCriteria.TransactionDate.ToString("dd/MM/yyyy"), (short)FenraTo.Quanevo.Tallylist);
            int _Inclcustdetails = chkIncludeCustodian.IsChecked == true ? 1 : 0;
            objShortageDeliveryFile = new ShortageDeliveryFile(this, 1, null, null, null, dtTransaction.DateTime, dtTransaction.DateTime, _Inclcustdetails);
            objShortageDeliveryFile.Title = "Settlement Tally Print";
            objShortageDeliveryFile.Opened += new EventHandler(objShortageDeliveryFile_Opened);
            objShortageDeliveryFile.Show();
        }

        /// <summary>
        /// Focus is posted to the dispatcher so it lands on the output combo after the dialog has
        /// finished opening.
        /// </summary>
        void objShortageDeliveryFile_Opened(object sender, EventArgs e)
        {

            this.Dispatcher.BeginInvoke(new Action(() => { objShortageDeliveryFile.cboSendOutputto.Focus(); }));
        }

        /// <summary>
        /// Opens the obligation print dialog modally with the selected exchanges. Codes are padded
        /// to four characters and operations to two, e.g. "NSE" becomes "NSE " and "N" becomes "N
        /// ", the same as ObgRefreshClick.
        /// </summary>
        private void ObgPrintClick()
        {
            List<string> _Exchange = new List<string>();
            List<string> _Segment = new List<string>();
            List<string> _Operation = new List<string>();
            System.Collections.IList _ExchSegmnt = cbcExchange.SelectedItems;
            for (Int32 i = 0; i <= _ExchSegmnt.Count - 1; i++)
            {
                getExchangemaster _ExchSeg = (getExchangemaster)_ExchSegmnt[i];
                _Exchange.Add(_ExchSeg.CODE.ToString().PadRight(4));
                _Segment.Add(_ExchSeg.CSEGMENTPERMITTED.ToString());
                _Operation.Add(_ExchSeg.OPERATION.ToString().PadRight(2));
            }
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            int _Inclcustdetails = chkIncludeCustodian.IsChecked == true ? 1 : 0;
            ShortageDeliveryFile _SettleDetail = new ShortageDeliveryFile(this, 2, _Exchange, _Segment, _Operation, ddpdtStart.DateTime, ddpdtEndTo.DateTime, _Inclcustdetails);
            mOptionHistory.OptionHistoryAsync("QuanevoData", "Settlement Wise Details - Exchange Obligation - Print ", (short)FenraTo.Quanevo.SettlementDetails);
            _SettleDetail.Title = "Exchange Obligation";
            _SettleDetail._CurrActionControl = _SettleDetail.navCrud;
            _SettleDetail.ShowDialog();
        }

        /// <summary>
        /// Requests the settlement list when the main lookup has none. A filled non-empty list is
        /// kept only when it has at least one row for the transaction date with group code NM, NN
        /// or RN; an empty filled list is also kept.
        /// </summary>
        public void LoadExchangeBookType()
        {
            base.IsLoading = true;
            if (cboExchangeBooktype.ItemsSource != null)
            {
                _ListFilled = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                if (_ListFilled.Count > 0)
                {
                    // Rows count only when OP_DATE equals the transaction date exactly and the
                    // group is NM, NN or RN; zero such rows triggers a reload.
                    int lnCount = _ListFilled.Where(p => p.OP_DATE.Equals(dtTransaction.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                    if (lnCount == 0)
                        CallSettlementDetailsLoad();
                }
            }
            else
                CallSettlementDetailsLoad();
        }

        /// <summary>
        /// Variant of CallSettlementDetails used by LoadExchangeBookType. It reads dtTranDate in
        /// every mode, sends an empty seventh argument and reports to
        /// objQuanevo_getSettlementDetailsCompleted1, which selects every row.
        /// </summary>
        private void CallSettlementDetailsLoad()
        {
            try
            {
                if (lnOptType == 4)
                {
                    DateTime StartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
                    DateTime EndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;

                    if (DateTime.Compare(StartDate, this.dtTranDate.DateTime) > 0)
                    {
                        MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", this.dtTranDate);
                        return;
                    }
                    if (DateTime.Compare(this.dtTranDate.DateTime, EndDate) > 0)
                    {
                        MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", this.dtTranDate);
                        return;
                    }
                }

                DateTime tdTransDate = this.dtTranDate.DateTime;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted1);
                objQuanevo.getSettlementDetailsAsync(0, 9, "", "", 0, tdTransDate, "", false);
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Rebuilds strReoprtHeader for the mode and copies it to the three grid views; the text is
        /// also returned. In bill-generation mode nothing changes. Modes 1, 3 and 4 need the
        /// criteria to exist first. Errors show their message, and the current header is still
        /// returned.
        /// </summary>
        private string GenerateReportHeader()
        {
            try
            {
                string lcSelection = "";
                if (!_billgen)
                {
                    if (lnOptType != 2)
                    {
                        if (objBrokTallyCriteria != null)
                        {
                            lcSelection = "Exchange-BookType-Settlement : ";
                            List<getSettlementMaster> _List = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                            if (_List != null && _List.Count > 0)
                            {
                                foreach (getSettlementMaster _Settlement in _List)
                                    lcSelection += string.Format("{0}-{1}-{2}; ", _Settlement.EXCHCODE, _Settlement.GROUPNAME, _Settlement.VALLAN);
                                lcSelection = lcSelection.Substring(0, lcSelection.Length - 1);
                            }
                            // Modes 1 and 4 replace the header with a title, the financial year
                            // and the criteria date, e.g. "Settlement Tally for the Financial Year
                            // : … |Date : 25/03/2024|".
                            if (lnOptType == 1)
                            {
                                strReoprtHeader = string.Format("{0} for the Financial Year : {1} |", "Settlement Tally", CurrentCompany.FinancialYear);
                                strReoprtHeader += string.Format("Date : {0}|", objBrokTallyCriteria.TransactionDate.ToString("dd/MM/yyyy"));
                                dgvExchBook.CustomReportHeader = dgvExchBook3.CustomReportHeader = dgvExchBook2.CustomReportHeader = strReoprtHeader;
                            }
                            else if (lnOptType == 4)
                            {
                                strReoprtHeader = string.Format("{0} for the Financial Year : {1} |", "Auto BookType Transfer", CurrentCompany.FinancialYear);
                                strReoprtHeader += string.Format("Date : {0}|", objBrokTallyCriteria.TransactionDate.ToString("dd/MM/yyyy"));
                                dgvExchBook.CustomReportHeader = dgvExchBook3.CustomReportHeader = dgvExchBook2.CustomReportHeader = strReoprtHeader;
                            }
                            else if (lnOptType == 3)
                            {
                                strReoprtHeader = string.Format("{0} for the Financial Year : {1} |", "Mutual Trades Upload Details", CurrentCompany.FinancialYear);
                                strReoprtHeader += string.Format("Transaction Date : {0}  ", dtTransaction.EditValue.ToString().Substring(0, 10));
                                dgvExchBook.CustomReportHeader = dgvExchBook3.CustomReportHeader = dgvExchBook2.CustomReportHeader = strReoprtHeader;
                            }
                        }
                    }
                    else
                    {
                        // Mode 2 appends to whatever header text is already held, adding the
                        // financial year and the displayed from and to dates.
                        strReoprtHeader += "Exchange Wise Obligation Details for the Financial Year :" + CurrentCompany.FinancialYear + "|From Date :" + ddpdtStart.DisplayText + "To :" + ddpdtEndTo.DisplayText;
                        dgvExchBook3.CustomReportHeader = dgvExchBook2.CustomReportHeader = dgvExchBook.CustomReportHeader = strReoprtHeader;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
            return strReoprtHeader;
        }

        #endregion

        #region Callbacks

        /// <summary>
        /// Settlement list result for CallSettlementDetails. With PageLoad set and a successful
        /// unpack, rows are preselected for the mode and placed in the mode's lookup. Process and
        /// Refresh are enabled, and filters rebuilt outside mode 3. Otherwise the lookups are
        /// cleared and buttons disabled. Exceptions go to the error log.
        /// </summary>
        void objQuanevo_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            try
            {
                // Any error moves focus back to dtTranDate before the result is checked.
                if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Error)))
                    this.dtTranDate.Focus();


                if (PageLoad && DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listSettlementEntity))
                {
                    this.navcrud.EnableButton(ButtonType.Process, lnOptType == 3 ? lOptionEnable:true);
                    this.navcrud.EnableButton(ButtonType.Refresh, true);
                    if (_listSettlementEntity.Count > 0)
                    {
                        // Mode 1 starts with every settlement selected.
                        if (lnOptType == 1)
                        {
                            foreach (getSettlementMaster _SettlmentMaster in _listSettlementEntity)
                            {
                                _SettlmentMaster.NSelect = true;
                            }
                        }
                        // Mode 3 clears every selection, then keeps rows whose OPERATION is N or B
                        // with WAPOPERATION M, and reselects those whose saved file still exists
                        // locally.
                        if (lnOptType == 3)
                        {
                            foreach (getSettlementMaster _SettlmentMaster in _listSettlementEntity)
                                _SettlmentMaster.NSelect = false;
                            var _result = _listSettlementEntity.Where(p => (p.OPERATION == "N" || p.OPERATION == "B") && p.WAPOPERATION == "M").ToList();
                            foreach (getSettlementMaster _SettlmentMaster in _result)
                            {
                                // A saved MUTFILE path that exists on disk is uploaded again; the
                                // row is selected and its MUTFILE becomes the bare name UploadFile
                                // returns.
                                if (!string.IsNullOrWhiteSpace(_SettlmentMaster.MUTFILE) && System.IO.File.Exists(_SettlmentMaster.MUTFILE))
                                {
                                    _SettlmentMaster.NSelect = true;
                                    UploadMut.Name = "UpMutFile";
                                    FileNameMutual = _SettlmentMaster.MUTFILE = UploadFile(new FileInfo(_SettlmentMaster.MUTFILE), "test", UploadMut);
                                }
                                if (!string.IsNullOrWhiteSpace(_SettlmentMaster.REDMFILE) && System.IO.File.Exists(_SettlmentMaster.REDMFILE))
                                {
                                    _SettlmentMaster.NSelect = true;
                                    UploadRed.Name = "UpRedFile";
                                    FileNameRed = _SettlmentMaster.REDMFILE = UploadFile(new FileInfo(_SettlmentMaster.REDMFILE), "test", UploadRed);
                                }
                                
                            }
                            this.cboExchangeBooktype.Visibility = Visibility.Collapsed;
                            // _result is a List, which matters because RefreshClick and the upload
                            // handlers cast this ItemsSource with "as List<getSettlementMaster>"
                            // and would get null from a plain sequence.
                            this.cboExchangeBooktype1.ItemsSource = _result;
                            
                        }
                        // Modes 2 and 4 preselect rows whose group code is one of NM, C, NN, NW,
                        // RN, TM, O, TN or TW; other rows keep the NSelect they arrived with.
                        if (lnOptType == 2 || lnOptType == 4)
                        {
                            foreach (getSettlementMaster _SettlmentMaster in _listSettlementEntity)
                            {
                                if (_SettlmentMaster.GROUPCODE == "NM" || _SettlmentMaster.GROUPCODE == "C"

      || _SettlmentMaster.GROUPCODE == "NN" || _SettlmentMaster.GROUPCODE == "NW"

      || _SettlmentMaster.GROUPCODE == "RN"

      || _SettlmentMaster.GROUPCODE == "TM" || _SettlmentMaster.GROUPCODE == "O"

      || _SettlmentMaster.GROUPCODE == "TN" || _SettlmentMaster.GROUPCODE == "TW")

                                    _SettlmentMaster.NSelect = true;
                            }
                        }
                        // Mode 4 fills the source lookup and then requests the transaction details
                        // that become the destination list. IsLoading is turned on again so it
                        // stays on until that second result clears it.
                        if (lnOptType == 4)
                        {
                            cboExchBooktype1.ItemsSource = _listSettlementEntity;
                            FormatComboString11();
                            mMainrepo = ServiceFactory.CreateMainReportsClient();
                            mMainrepo.getTransactionDetailsCompleted += new EventHandler<getTransactionDetailsCompletedEventArgs>(mMainrepo_getTransactionDetailsCompleted);
                            mMainrepo.getTransactionDetailsAsync(dtTranDate.DateTime, string.Empty);
                            base.IsLoading = true;
                        }
                        else
                        {
                            this.cboExchangeBooktype.Visibility = Visibility.Visible;
                            if (lnOptType != 3)
                                this.cboExchangeBooktype1.Visibility = Visibility.Collapsed;
                            this.cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                            SortingFlag = true;
                        }
                        
                        // Mode 3 skips filter building; its lookup is not cboExchangeBooktype and
                        // its request sends the rows themselves.
                        if(lnOptType != 3)
                        FormatComboString();
                    }
                    else
                    {
                        // An empty list clears the mode's lookups and disables Process, Refresh
                        // and Save, and it also sets PageLoad.
                        this.PageLoad = true;
                        if (lnOptType == 3)
                        {
                            this.cboExchangeBooktype1.ItemsSource = null;
                            this.cboExchangeBooktype1.Text = string.Empty;
                            this.Dispatcher.BeginInvoke(new Action(() => { dtTransaction.Focus(); }));
                        }
                        else if (lnOptType == 4)
                        {
                            this.cboExchBooktype1.ItemsSource = null; this.cboExchBooktype1.Text = string.Empty;
                            this.cboExchBooktype2.ItemsSource = null; this.cboExchBooktype2.Text = string.Empty;
                            this.Dispatcher.BeginInvoke(new Action(() => { dtTransaction.Focus(); }));
                        }
                        else
                        {
                            this.cboExchangeBooktype.ItemsSource = null;
                            this.cboExchangeBooktype.Text = string.Empty;
                        }
                        EnableButtons(false);
                    }
                }
                else
                {
                    // A failed or gated result takes the same path: PageLoad becomes true, the
                    // lookups are cleared and the buttons disabled.
                    this.PageLoad = true;
                    if (lnOptType == 3)
                    {
                        this.cboExchangeBooktype1.ItemsSource = null;
                        this.cboExchangeBooktype1.Text = string.Empty;
                        this.Dispatcher.BeginInvoke(new Action(() => { dtTransaction.Focus(); }));
                    }
                    else if (lnOptType == 4)
                    {
                        this.cboExchBooktype1.ItemsSource = null; this.cboExchBooktype1.Text = string.Empty;
                        this.cboExchBooktype2.ItemsSource = null; this.cboExchBooktype2.Text = string.Empty;
                        this.Dispatcher.BeginInvoke(new Action(() => { dtTransaction.Focus(); }));
                    }
                    else
                    {
                        this.cboExchangeBooktype.ItemsSource = null;
                        this.cboExchangeBooktype.Text = string.Empty;
                    }
                    EnableButtons(false);
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Destination list for mode 4. The first container becomes _listSettlementEntity1 and the
        /// destination lookup's source. Rows with the same group codes as the source are
        /// preselected, and both lookup texts are refreshed. An empty list leaves the destination
        /// lookup as it was.
        /// </summary>
        void mMainrepo_getTransactionDetailsCompleted(object sender, getTransactionDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            mMainrepo.getTransactionDetailsCompleted -= new EventHandler<getTransactionDetailsCompletedEventArgs>(mMainrepo_getTransactionDetailsCompleted);
            try
            {
                List<ListContainer> _ListContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _ListContainer))
                {
                    _listSettlementEntity1 = DeCompressor.Execute<List<getSettlementMaster>>(_ListContainer[0].ListItem);
                    if (_listSettlementEntity1 != null && _listSettlementEntity1.Count > 0)
                    {
                        cboExchBooktype2.ItemsSource = _listSettlementEntity1;
                        foreach (getSettlementMaster _SettlmentMaster in _listSettlementEntity1)
                        {
                            if (_SettlmentMaster.GROUPCODE == "NM" || _SettlmentMaster.GROUPCODE == "C"

      || _SettlmentMaster.GROUPCODE == "NN" || _SettlmentMaster.GROUPCODE == "NW"

      || _SettlmentMaster.GROUPCODE == "RN"

      || _SettlmentMaster.GROUPCODE == "TM" || _SettlmentMaster.GROUPCODE == "O"

      || _SettlmentMaster.GROUPCODE == "TN" || _SettlmentMaster.GROUPCODE == "TW")

                                _SettlmentMaster.NSelect = true;
                        }
                        FormatComboString11();
                    }
                }
         }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Result for CallSettlementDetailsLoad. Unlike the other handler it checks e.Error
        /// directly and has no PageLoad gate. Every row is selected, and the list goes to the main
        /// lookup. FormatComboString rebuilds the filters even when the list is empty.
        /// </summary>
        void objQuanevo_getSettlementDetailsCompleted1(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted1);
            base.IsLoading = false;
            this.PageLoad = true;
            try
            {
                if (e.Error == null && DeCompressor.Execute(e.Result, out _listSettlementEntity))
                {
                    this.navcrud.EnableButton(ButtonType.Process, true);
                    this.navcrud.EnableButton(ButtonType.Refresh, true);
                    if (_listSettlementEntity.Count > 0)
                    {
                        foreach (getSettlementMaster _SettlmentMaster in _listSettlementEntity)
                            _SettlmentMaster.NSelect = true;
                       
                    }
                    this.cboExchangeBooktype.Visibility = Visibility.Visible;
                    if (lnOptType != 3)
                        this.cboExchangeBooktype1.Visibility = Visibility.Collapsed;
                    this.cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    SortingFlag = true;
                    FormatComboString();
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Auto book-type result. On an error the lookups, grids and criteria are reset first. On
        /// success the two file names are kept for SaveClick, Save and Info are enabled, and the
        /// detail and summary grids are filled. Exceptions go to the error log.
        /// </summary>
        void objQuanevo_getAutobooktypetransferCompleted(object sender, getAutobooktypetransferCompletedEventArgs e)
        {
            base.IsLoading = false;
            objQuanevo.getAutobooktypetransferCompleted -= new EventHandler<getAutobooktypetransferCompletedEventArgs>(objQuanevo_getAutobooktypetransferCompleted);
            try
            {
                EnableControls(true);
                List<ListContainer> _ListContainer = new List<ListContainer>();

                if (e.Error != null && !string.IsNullOrWhiteSpace(e.Error.Message))
                {
                    this.cboExchBooktype1.ItemsSource = null;
                    this.cboExchBooktype2.ItemsSource = null;
                    this.cboExchBooktype1.Text = "";
                    this.cboExchBooktype2.Text = "";
                    gridExchBook.ItemsSource = null;
                    gridExchBook2.ItemsSource = null;
                    // A fresh criteria object is rebound to LayoutRoot, so the date editors bound
                    // to it return to the current date.
                    objBrokTallyCriteria = new BrokTallyCriteria
                    {
                        TransactionDate = System.DateTime.Now,
                        InterSetDate = System.DateTime.Now,
                        DoDate = System.DateTime.Now,
                        EntireBranch = true,
                        tnAngleselection = 1,
                        tcCashfilter = "",
                        tcFofilter = "",
                        BillFilter = "",
                        LedgerFilter = "",
                        BranchFilter = ""
                    };
                    this.LayoutRoot.DataContext = objBrokTallyCriteria;
                }

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _ListContainer))
                {
                    // Names are trimmed and given an ".xml" suffix, e.g. "AB12  " becomes
                    // "AB12.xml".
                    lcAutoFileName1 = e.tcFileName1.Trim()+ ".xml";
                    lcAutoFileName2 = e.tcFileName2.Trim()+ ".xml";
                    this.navcrud.EnableButton(ButtonType.Save, true);
                    this.navcrud.EnableButton(ButtonType.Info, true);
                    
                    lstAutoBookType1 = DeCompressor.Execute<List<AutoBookTypeTransfer>>(_ListContainer[0].ListItem);
                    lstAutoBookType2 = DeCompressor.Execute<List<AutoBookTypeTransfer>>(_ListContainer[1].ListItem);
                    gridExchBook.ItemsSource = lstAutoBookType1;
                    // Summary rows with a final quantity of zero or less are dropped before
                    // display.
                    lstAutoBookType2 = lstAutoBookType2.Where(x => x.NFINALQTY > 0).ToList();
                    gridExchBook2.ItemsSource = lstAutoBookType2;
                  
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Tally result. Mode 1 expects four containers: detail rows, accrued versus realized,
        /// obligation difference and the exchange-trade rows. Other modes read only the first. Save
        /// and Refresh are enabled and the tabs rebuilt on success, or both disabled on failure.
        /// The criteria controls are re-enabled in either case.
        /// </summary>
        void objQuanevo_getBrokTallyCompleted(object sender, getBrokTallyCompletedEventArgs e)
        {
            base.IsLoading = false;
            objQuanevo.getBrokTallyCompleted -= new EventHandler<getBrokTallyCompletedEventArgs>(objQuanevo_getBrokTallyCompleted);
            try
            {
                EnableControls(true);
                if (lnOptType == 1 && DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _ListContainer))

                {
                    this._listBrokTallyEntity = DeCompressor.Execute<List<BrokTallyEntity>>(_ListContainer[0].ListItem);
                    this._listBrokTallyEntity2 = DeCompressor.Execute<List<BrokTallyEntity>>(_ListContainer[1].ListItem);
                    this._listBrokTallyEntity3 = DeCompressor.Execute<List<BrokTallyEntity>>(_ListContainer[2].ListItem);
                    this.gridExTrd.ItemsSource = DeCompressor.Execute<List<BrokTallyEntity>>(_ListContainer[3].ListItem);
                    this.navcrud.EnableButton(ButtonType.Save, true);
                    this.navcrud.EnableButton(ButtonType.Refresh, true);
                    CreateTab();
                }
                else if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _ListContainer))
                {
                    this._listBrokTallyEntity = DeCompressor.Execute<List<BrokTallyEntity>>(_ListContainer[0].ListItem);
                    this.navcrud.EnableButton(ButtonType.Save, true);
                    this.navcrud.EnableButton(ButtonType.Refresh, true);
                    CreateTab();
                }
                else
                {
                    this.navcrud.EnableButton(ButtonType.Save, false);
                    this.navcrud.EnableButton(ButtonType.Refresh, false);
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Branch list result. The first branch is preselected and its code written into the combo
        /// text. An empty list throws at index 0, and the catch writes that to the error log.
        /// </summary>
        void objQuanevo_getBranchDetailsCompleted(object sender, getBranchDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            objQuanevo.getBranchDetailsCompleted -= new EventHandler<getBranchDetailsCompletedEventArgs>(objQuanevo_getBranchDetailsCompleted);
            try
            {
                _listBranchMaster = new List<GetBranchMaster>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listBranchMaster))
                {
                    _listBranchMaster[0].NSelect = true;
                    this.cboBranchcode.ItemsSource = _listBranchMaster;
                    FormatBrach();
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Exchange list for mode 2. Codes serve as display and value members, and every exchange
        /// is selected so the first obligation refresh covers them all.
        /// </summary>
        void objQuanevo_getExchObligationDetailsCompleted(object sender, getExchObligationDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            objQuanevo.getExchObligationDetailsCompleted -= new EventHandler<getExchObligationDetailsCompletedEventArgs>(objQuanevo_getExchObligationDetailsCompleted);
            try
            {
                base.IsLoading = false;
                List<ListContainer> _ListContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _ListContainer))
                {
                    cbcExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(_ListContainer[0].ListItem);
                    this.cbcExchange.DisplayMember = "CODE";
                    this.cbcExchange.ValueMember = "CODE";
                    this.cbcExchange.SelectedIndex = 0;
                    cbcExchange.SelectAllItems();
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        
        /// <summary>
        /// Obligation data result. The last container lists one code per data container before it;
        /// the other containers each become a tab. Code "C" makes a cash grid, anything else a
        /// futures grid. The flipper started by ObgRefreshClick is stopped first, and a failed
        /// unpack shows a message instead.
        /// </summary>
        void objQuanevo_getExchObligationDataCompleted(object sender, getExchObligationDataCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            objQuanevo.getExchObligationDataCompleted -= new EventHandler<getExchObligationDataCompletedEventArgs>(objQuanevo_getExchObligationDataCompleted);
            base.IsLoading = false;
            List<ListContainer> _ListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _ListContainer))
            {
                if (_ListContainer.Count() > 0)
                {
                    // An empty code list means no data: a message is shown and the existing tabs
                    // stay in place.
                    List<string> _Desination = DeCompressor.Execute<List<string>>(_ListContainer[_ListContainer.Count() - 1].ListItem);
                    if (_Desination.Count == 0)
                    {
                        MessageHelper.Show("No Details Found", "Selection Error");
                        return;
                    }
                    // Tab 0 is removed, then the tab control is cleared and tabDict replaced, so
                    // only the new data tabs remain.
                    myTabControl.RemoveTabItem(0);
                    this.navcrud.EnableButton(ButtonType.Save, true);
                    this.navcrud.EnableButton(ButtonType.Refresh, true);
                    this.myTabControl.Items.Clear();
                    tabDict = new Dictionary<GridControl, DXTabItem>();
                    // The last container holds the codes, so the loop stops one earlier; e.g.
                    // three containers give two tabs, read against codes 0 and 1.
                    for (int i = 0; i <= _ListContainer.Count - 2; i++)
                    {
                        DXTabItem refTreeItem = new DXTabItem();
                        refTreeItem.Header = string.Format("{0}", Convert.ToString("Exchange Name 1"));
                        refTreeItem.Name = string.Format("{0}{1}", "tab", i);
                        GridControl gridFind = new GridControl();
                        gridFind.Name = refTreeItem.Name.Replace("tab", "grid");
                        gridFind.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                        gridFind.VerticalAlignment = System.Windows.VerticalAlignment.Stretch;
                        EvraNex dgView = new EvraNex();
                        dgView.ShowTotalSummary = true;
                        dgView.ShowGroupPanel = false;
                        gridFind.View = dgView;
                        if (_Desination[i] == "C")
                        {
                            List<ExchObligation> lstExchS1= new List<ExchObligation>();
                            try
                            {
                                var test = DeCompressor.Execute<List<clsZipFile>>(_ListContainer[i].ListItem);
                                lstExchS1 = new List<ExchObligation>();
                                if (test != null)
                                {
                                    lstExchS1 = DeCompressor.DeSerializeLarge<ExchObligation>(test);
                                }
                                // Cash tables named BSEM or NSEM, compared in upper case, get the
                                // 14 extra client columns; other cash tables get the 32 base
                                // columns. The tab header becomes the first row's table name.
                                if (lstExchS1[0].TABLENAME.ToString().ToUpper() == "BSEM" | lstExchS1[0].TABLENAME.ToString().ToUpper() == "NSEM")
                                    OblgCashGridColumnGenerator(gridFind, "B", "M");
                                else
                                    OblgCashGridColumnGenerator(gridFind);
                                gridFind.ItemsSource = lstExchS1;
                                gridFind.RefreshData();
                                refTreeItem.Content = gridFind;
                                refTreeItem.Header = lstExchS1[0].TABLENAME.ToString().ToUpper();
                                this.myTabControl.Items.Add(refTreeItem);
                                tabDict.Add(gridFind, refTreeItem);
                            }
                            catch (Exception ex)
                            {
                                System.Windows.MessageBox.Show(ex.Message);
                            }
                        }
                        else
                        {
                            // Futures rows are deserialized into a 55-column grid. Errors inside
                            // the try show a message box, and the tab is still added below.
                            List<ExchFutObligation> lstExchF1= new List<ExchFutObligation>();
                            try
                            {
                                var test = DeCompressor.Execute<List<clsZipFile>>(_ListContainer[i].ListItem);
                                OblgFutGridColumnGenerator(gridFind);
                                if (test != null)
                                    lstExchF1 = DeCompressor.DeSerializeLarge<ExchFutObligation>(test);
                                gridFind.ItemsSource = lstExchF1;
                                gridFind.RefreshData();
                            }
                            catch (Exception ex)
                            {
                                System.Windows.MessageBox.Show(ex.Message);
                            }
                            refTreeItem.Content = gridFind;
                            // These columns are looked up by field name, so they must stay in the
                            // field list of OblgFutGridColumnGenerator for this to work.
                            gridFind.Columns["OPERATION"].Visible = false; gridFind.Columns["TEAMLEADER"].Visible =
                            gridFind.Columns["FAMILY"].Visible = gridFind.Columns["DEALERCODE"].Visible = gridFind.Columns["INTRODUCERCODE"].Visible =
                            gridFind.Columns["RELATIONSHIPCODE"].Visible = gridFind.Columns["SUBFAMILY"].Visible = gridFind.Columns["BASEUNIT"].Visible =
                            gridFind.Columns["UNITOFTRADING"].Visible = gridFind.Columns["UNITOFMEASUREMENT"].Visible = gridFind.Columns["GENERALNUMERATOR"].Visible =
                            gridFind.Columns["GENERALDENOMINATOR"].Visible = gridFind.Columns["PRICENUMERATOR"].Visible = gridFind.Columns["PRICEDENOMINATOR"].Visible =
                            gridFind.Columns["TRADEABLELOT"].Visible = false;
                            refTreeItem.Header = lstExchF1[0].TABLENAME.ToString().ToUpper();
                            // Option type and strike price cells use the control's
                            // OpnTypColumnTemplate2 and OpnTypColumnTemplate1 resources.
                            gridFind.Columns["OPTIONTYPE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate2"] as ControlTemplate;
                            gridFind.Columns["STRIKEPRICE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                            this.myTabControl.Items.Add(refTreeItem);
                            tabDict.Add(gridFind, refTreeItem);
                        }
                    }
                }
            }
            else
            {
                MessageHelper.Show("Out ot Memory - Date Range Selected it to Big", "Selection Error");
                return;
            }
        }

        /// <summary>
        /// Save result. The handler detaches itself, re-enables the criteria controls and clears
        /// loading, then shows either the error or a success message.
        /// </summary>
        void objQuanevo_SaveAutobooktypetransferCompleted(object sender, SaveAutobooktypetransferCompletedEventArgs e)
        {
            objQuanevo.SaveAutobooktypetransferCompleted-= new EventHandler<SaveAutobooktypetransferCompletedEventArgs>(objQuanevo_SaveAutobooktypetransferCompleted);
            EnableControls(true);
            base.IsLoading = false;
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                return;
            }
            MessageHelper.Show("Data Saved Sucessfully");
        }
        #region Check Role
        /// <summary>
        /// Asks the role service about IMPORTMUTUALTRADES; its handler sets lOptionEnable and the
        /// Process button.
        /// </summary>
        private void CheckRole()
        {
            if (mOptionHistory == null)
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("IMPORTMUTUALTRADES", "", "");
        }

        /// <summary>
        /// The first result element is converted to a boolean and used both to store lOptionEnable
        /// and to enable Process. An error is shown instead, and an empty result changes nothing.
        /// </summary>
        void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {

            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                lOptionEnable = Convert.ToBoolean(e.Result[0]);
                navcrud.EnableButton(ButtonType.Process, Convert.ToBoolean(e.Result[0]));
            }
        }
        #endregion

        #endregion

        #region  IBaseControl Public Methods
        /// <summary>
        /// Returns the navigation title for the mode, and also renames the first tab of TabControl
        /// to the same text followed by " - Main Window". Other modes return an empty string.
        /// </summary>
        public string GetTitle()
        {
            string navTitle = string.Empty;
            if (lnOptType == 1)
            {
                navTitle = "Brokerage Tally";
                ((DXTabItem)TabControl.Items[0]).Header = "Brokerage Tally - Main Window";
            }
            else if (lnOptType == 2)
            {
                navTitle = "Exchange Obligation";
                ((DXTabItem)TabControl.Items[0]).Header = "Exchange Obligation - Main Window";
            }
            else if (lnOptType == 3)
            {
                navTitle = "Mutual Trades Upload Details";
                ((DXTabItem)TabControl.Items[0]).Header = "Mutual Trades Upload Details - Main Window";
            }
            else if (lnOptType == 4)
            {
                navTitle = "Auto Booktype Transfer";
                ((DXTabItem)TabControl.Items[0]).Header = "Auto Booktype Transfer - Main Window";
            }
            return navTitle;
        }

        /// <summary>
        /// Mode 3 starts focus on the transaction date; every other mode starts on the Entire
        /// Branch check.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                if (lnOptType == 3)
                {
                    return dtTransaction;
                }
                else
                {
                    return chkEntireBranch;
                }
            }

        }
        #endregion

        #region Events

        /// <summary>
        /// Checking "all exchanges" locks the combo and selects every item; unchecking unlocks it
        /// and keeps the current selection.
        /// </summary>
        private void chkExchange_Checked(object sender, RoutedEventArgs e)
        {
            cbcExchange.IsEnabled = false;
            cbcExchange.SelectAllItems();
        }

        private void chkExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcExchange.IsEnabled = true;
        }
        /// <summary>
        /// Attached to the date editor's Validate event. The settlement list is reloaded when
        /// validation comes from the DataContext update source; other update sources are ignored.
        /// </summary>
        private void dtTransaction_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DataContext)
            {
                CallSettlementDetails();
            }
        }

        /// <summary>
        /// Filters are rebuilt when the lookup closes with a value; a null EditValue leaves them as
        /// they were.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
                FormatComboString();
        }

        /// <summary>
        /// Either mode 4 lookup closing with a value refreshes both lookup texts through
        /// FormatComboString11.
        /// </summary>
        void cboExchBooktype1_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
                FormatComboString11();
        }

        void cboExchBooktype2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
                FormatComboString11();
        }

        /// <summary>
        /// Entire Branch checked disables the branch combo, and RefreshClick then sends an empty
        /// branch filter.
        /// </summary>
        private void chkEntireBranch_Checked(object sender, RoutedEventArgs e)
        {
            cboBranchcode.IsEnabled = false;
        }

        private void chkEntireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            cboBranchcode.IsEnabled = true;
        }
        /// <summary>
        /// Closing the branch combo with a value rewrites its text from the selected branches.
        /// </summary>
        private void cboBranchcode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
                FormatBrach();
        }

        /// <summary>
        /// In mode 1 a double click on a summary row selects the tab whose Name equals "tab" plus
        /// exchange, book type code and settlement, e.g. "tabX1-G1-5". No tab changes when none
        /// matches.
        /// </summary>
        private void dgvExchBook_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            if (lnOptType == 1)
            {
                BrokTallyEntity _findRow = (BrokTallyEntity)gridExchBook.SelectedItem;
                string controlName = string.Format("{0}{1}-{2}-{3}", "tab", Convert.ToString(_findRow.ExchangeName), Convert.ToString(_findRow.BookTypeCode), Convert.ToString(_findRow.Settlement));
                foreach (KeyValuePair<GridControl, DXTabItem> tab in tabDict)
                {
                    DXTabItem refTreeItem = tab.Value;
                    if (refTreeItem.Name == controlName)
                        this.myTabControl.SelectedItem = refTreeItem;
                }
            }
        }
        #endregion

        #region ExchangeObligation
        /// <summary>
        /// Mode 2 start-up: shows the custodian option, sets both dates to today and requests the
        /// exchange list.
        /// </summary>
        private void FillExchObligationDetails()
        {
            lytIncludeCustodian.Visibility = Visibility.Visible;
            // Today's short date string is parsed as dd/MM/yyyy, so this works only where the
            // current culture prints short dates in that form; otherwise ParseExact throws.
            ddpdtStart.EditValue = DateTime.ParseExact(DateTime.Now.ToShortDateString(), "dd/MM/yyyy", new CultureInfo("en-GB"));
            ddpdtEndTo.EditValue = DateTime.ParseExact(DateTime.Now.ToShortDateString(), "dd/MM/yyyy", new CultureInfo("en-GB"));
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            objQuanevo.getExchObligationDetailsCompleted += new EventHandler<getExchObligationDetailsCompletedEventArgs>(objQuanevo_getExchObligationDetailsCompleted);
            objQuanevo.getExchObligationDetailsAsync(null);
        }

        /// <summary>
        /// Requests obligation data for the selected exchanges and the date range; with nothing
        /// selected it stops with a message. The four lists are parallel, one entry per selected
        /// exchange, and the flipper runs until the result handler stops it.
        /// </summary>
        private void ObgRefreshClick()
        {
            if (cbcExchange.SelectedItems.Count == 0)
            {
                MessageHelper.Show("No Exchange Selected", "Selection Error");
                return;
            }

            List<string> _Exchange = new List<string>();
            List<string> _Segment = new List<string>();
            List<string> _Operation = new List<string>();
            List<string> _WapEnable = new List<string>();
            System.Collections.IList _SelectedItems = cbcExchange.SelectedItems;
            for (int i = 0; i <= (_SelectedItems.Count - 1); i++)
            {
                getExchangemaster _SelectedItem = (getExchangemaster)_SelectedItems[i];
                // Codes are padded to four characters and operations to two, e.g. "BSE" becomes
                // "BSE " and "N" becomes "N "; segment and WAP values are sent as their text.
                _Exchange.Add(_SelectedItem.CODE.ToString().PadRight(4));
                _Segment.Add(_SelectedItem.CSEGMENTPERMITTED.ToString());
                _Operation.Add(_SelectedItem.OPERATION.ToString().PadRight(2));
                _WapEnable.Add(_SelectedItem.WAPOPERATION.ToString());
            }
            base.IsLoading = true;
            myFlipper.StartTimer();
            // The custodian flag sent is 1 when chkIncludeCustodian is checked and 0 otherwise.
            int chkdata = chkIncludeCustodian.IsChecked == true ? 1 : 0;
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            objQuanevo.getExchObligationDataCompleted += new EventHandler<getExchObligationDataCompletedEventArgs>(objQuanevo_getExchObligationDataCompleted);
            objQuanevo.getExchObligationDataAsync(_Exchange, _Segment, _Operation, ddpdtStart.DateTime, ddpdtEndTo.DateTime, chkdata, _WapEnable,null);
        }
        /// <summary>
        /// Requests branches for the current mode; objQuanevo_getBranchDetailsCompleted fills the
        /// branch combo.
        /// </summary>
        private void FillDetails()
        {

            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            objQuanevo.getBranchDetailsCompleted += new EventHandler<getBranchDetailsCompletedEventArgs>(objQuanevo_getBranchDetailsCompleted);
            objQuanevo.getBranchDetailsAsync(lnOptType);
        }

        /// <summary>
        /// Builds the cash obligation columns: 32 base columns, or 46 when Operation is "B" and
        /// WapEnable is "M". That pair adds 14 client columns, of which Family, Sub Family, Dealer
        /// Code, Teamleader, Introducer Code and Relationship Code are hidden. Every string gains
        /// its extension under the same test, so the six lists stay equal in length.
        /// </summary>
        private void OblgCashGridColumnGenerator(GridControl grid1, string Operation="", string WapEnable="")
        {
            string strCaption = string.Empty;

            strCaption = strCaption + "Exchange|";
            strCaption = strCaption + "Book Type|";
            strCaption = strCaption + "Settlement|";
            strCaption = strCaption + "Scrip Code|";
            strCaption = strCaption + "Scrip Name|";
            strCaption = strCaption + "Transaction Date|";
            strCaption = strCaption + "Dr. Quantity|";
            strCaption = strCaption + "Dr. Value|";
            strCaption = strCaption + "Final Dr Value|";
            strCaption = strCaption + "Cr. Quantity|";
            strCaption = strCaption + "Cr. Value|";
            strCaption = strCaption + "Final Cr. Value|";
            strCaption = strCaption + "O/s Qty.|";
            strCaption = strCaption + "Havala Rate|";
            strCaption = strCaption + "Net Value At STD Rate|";
            strCaption = strCaption + "Balance Qty.|";
            strCaption = strCaption + "Our HdDr Qty|";
            strCaption = strCaption + "Our CustDr Qty|";
            strCaption = strCaption + "Our HdCr Qty|";
            strCaption = strCaption + "Our CustCr Qty|";
            strCaption = strCaption + "Ex HdDr Qty|";
            strCaption = strCaption + "Ex CustDr Qty|";
            strCaption = strCaption + "Ex HdCr Qty|";
            strCaption = strCaption + "Ex CustCr Qty|";
            strCaption = strCaption + "Qty Error|";
            strCaption = strCaption + "Net Value|";
            strCaption = strCaption + "Final Value|";
            strCaption = strCaption + "Standard Diff.|";
            strCaption = strCaption + "Net Pay Rec|";
            strCaption = strCaption + "Final Net Pay Rec|";
            strCaption = strCaption + "Exch Obligation|";
            strCaption = strCaption + "Error Record";
            // The six extensions are each added under the same condition, so adding a column in
            // one of them means adding a matching entry in the other five.
            if (Operation == "B" && WapEnable == "M")
                strCaption = strCaption + "|Client Code|Client Name|Family|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Client Purchase|Client Sales|Ex Purchase|Ex Sales|Difference";


            string strFieldnames = string.Empty;
            strFieldnames = strFieldnames + "EXCHCODE|";
            strFieldnames = strFieldnames + "BOOKTYPE|";
            strFieldnames = strFieldnames + "SETTLEMENT|";
            strFieldnames = strFieldnames + "SCRIPCODE|";
            strFieldnames = strFieldnames + "SCRIPNAME|";
            strFieldnames = strFieldnames + "TRANSACTIONDATE|";
            strFieldnames = strFieldnames + "DRQUANTITY|";
            strFieldnames = strFieldnames + "DRVALUE|";
            strFieldnames = strFieldnames + "FINALDRVALUE|";
            strFieldnames = strFieldnames + "CRQUANTITY|";
            strFieldnames = strFieldnames + "CRVALUE|";
            strFieldnames = strFieldnames + "FINALCRVALUE|";
            strFieldnames = strFieldnames + "OUTSTANDINGQTY|";
            strFieldnames = strFieldnames + "HAVALARATE|";
            strFieldnames = strFieldnames + "NETVALUE_AT_STDRATE|";
            strFieldnames = strFieldnames + "BALANCEQTY|";
            strFieldnames = strFieldnames + "NOURHDDRQTY|";
            strFieldnames = strFieldnames + "NOURCUSTDRQTY|";
            strFieldnames = strFieldnames + "NOURHDCRQTY|";
            strFieldnames = strFieldnames + "NOURCUSTCRQTY|";
            strFieldnames = strFieldnames + "NEXHDDRQTY|";
            strFieldnames = strFieldnames + "NEXCUSTDRQTY|";
            strFieldnames = strFieldnames + "NEXHDCRQTY|";
            strFieldnames = strFieldnames + "NEXCUSTCRQTY|";
            strFieldnames = strFieldnames + "NQTYERROR|";
            strFieldnames = strFieldnames + "NETVALUE|";
            strFieldnames = strFieldnames + "FINALNETVALUE|";
            strFieldnames = strFieldnames + "STANDARDDIFF|";
            strFieldnames = strFieldnames + "NETPAYREC|";
            strFieldnames = strFieldnames + "FINALNETPAYREC|";
            strFieldnames = strFieldnames + "EXOBLIGATION|";
            strFieldnames = strFieldnames + "ERROR";
            if (Operation == "B" && WapEnable == "M")
                strFieldnames = strFieldnames + "|CCLIENTCODE|CCLIENTNAME|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NCLIENTPURCHASE|NCLIENTSALESVALUE|NEXPURCHASE|NEXSALES|NDIFFERENCE";

            string strVisibility = string.Empty;
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y";
            if (Operation == "B" && WapEnable == "M")
                strVisibility = strVisibility + "|Y|Y|N|Y|N|N|N|N|N|Y|Y|Y|Y|Y";

            string strAlignment = string.Empty;
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "110|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "150|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "80";
            if (Operation == "B" && WapEnable == "M")
                strAlignment = strAlignment + "|100|200|100|100|100|100|100|100|100|100|100|100|100|100";

            string strDataAlignment = string.Empty;
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "N|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "D|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2";
            if (Operation == "B" && WapEnable == "M")
                strDataAlignment = strDataAlignment + "|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";


            string strReadOnly = string.Empty;
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y";
            if (Operation == "B" && WapEnable == "M")
                strReadOnly = strReadOnly + "|N|N|N|N|N|N|N|N|N|N|N|N|N|N";


            // SearchBox is disposed after building the columns; the column chooser is turned off
            // for the grid.
            using (SearchBox mySearch = new SearchBox())
            {
                mySearch.Generate(strCaption, strFieldnames, strVisibility, strAlignment, strDataAlignment, strReadOnly, grid1);
                mySearch.ShowColumnChooser(false);
            }
        }

        /// <summary>
        /// Builds 55 futures obligation columns, each with our value next to the exchange value.
        /// Quantity and value columns are read-only. The obligation handler hides 15 of them by
        /// field name afterwards, and sets templates on OPTIONTYPE and STRIKEPRICE.
        /// </summary>
        private void OblgFutGridColumnGenerator(GridControl grid1)
        {
            string strCaption = string.Empty;
            strCaption = strCaption + "Exchange|";
            strCaption = strCaption + "BookType|";
            strCaption = strCaption + "Settlement|";
            strCaption = strCaption + "Tran. Date|";
            strCaption = strCaption + "Client Code|";
            strCaption = strCaption + "Client Name|";
            strCaption = strCaption + "Operation|";
            strCaption = strCaption + "Branch|";
            strCaption = strCaption + "TermCode|";
            strCaption = strCaption + "TeamLeader|";
            strCaption = strCaption + "Family|";
            strCaption = strCaption + "Dealer|";
            strCaption = strCaption + "Introducer|";
            strCaption = strCaption + "RelationShip|";
            strCaption = strCaption + "SubGroup|";
            strCaption = strCaption + "Scrip Code|";
            strCaption = strCaption + "Scrip Name|";
            strCaption = strCaption + "/ Price|";
            strCaption = strCaption + "OT|";
            strCaption = strCaption + "Symbol|";
            strCaption = strCaption + "Base Unit|";
            strCaption = strCaption + "Unit Of Trading|";
            strCaption = strCaption + "Unit of Measurement|";
            strCaption = strCaption + "General Numerator|";
            strCaption = strCaption + "General Denominator|";
            strCaption = strCaption + "Price Numerator|";
            strCaption = strCaption + "Price Denominator|";
            strCaption = strCaption + "Tradeble Lot|";
            strCaption = strCaption + "B/f Long Qty.|";
            strCaption = strCaption + "Ex. B/f Long Qty.|";
            strCaption = strCaption + "B/F Long Value|";
            strCaption = strCaption + "Ex. B/f Long Value|";
            strCaption = strCaption + "B/f Short Qty.|";
            strCaption = strCaption + "Ex. B/f Short Qty.|";
            strCaption = strCaption + "B/f Short Value|";
            strCaption = strCaption + "Ex. B/f Short Value|";
            strCaption = strCaption + "Day Long Qty.|";
            strCaption = strCaption + "Ex. Day Long Qty.|";
            strCaption = strCaption + "Day Long Value|";
            strCaption = strCaption + "Ex. Day Long Value|";
            strCaption = strCaption + "Day Short Qty.|";
            strCaption = strCaption + "Ex. Day Short Qty.|";
            strCaption = strCaption + "Day Short Value|";
            strCaption = strCaption + "Ex. Day Short Value|";
            strCaption = strCaption + "Exercised Qty.|";
            strCaption = strCaption + "Ex. Exercised Qty.|";
            strCaption = strCaption + "Assigned Qty.|";
            strCaption = strCaption + "Ex. Assigned Qty.|";
            strCaption = strCaption + "Net Premium|";
            strCaption = strCaption + "Ex. Net Premium|";
            strCaption = strCaption + "Premium Diff.|";
            strCaption = strCaption + "Day MTM|";
            strCaption = strCaption + "Ex. Day MTM|";
            strCaption = strCaption + "MTM Diff.|";
            strCaption = strCaption + "Error Record";

            string strFieldnames = string.Empty;
            strFieldnames = strFieldnames + "EXCHCODE|";
            strFieldnames = strFieldnames + "BOOKTYPE|";
            strFieldnames = strFieldnames + "SETTLEMENT|";
            strFieldnames = strFieldnames + "TRANSACTIONDATE|";
            strFieldnames = strFieldnames + "CLIENTCODE|";
            strFieldnames = strFieldnames + "CLIENTNAME|";
            strFieldnames = strFieldnames + "OPERATION|";
            strFieldnames = strFieldnames + "BRANCHCODE|";
            strFieldnames = strFieldnames + "TERMCODE|";
            strFieldnames = strFieldnames + "TEAMLEADER|";
            strFieldnames = strFieldnames + "FAMILY|";
            strFieldnames = strFieldnames + "DEALERCODE|";
            strFieldnames = strFieldnames + "INTRODUCERCODE|";
            strFieldnames = strFieldnames + "RELATIONSHIPCODE|";
            strFieldnames = strFieldnames + "SUBFAMILY|";
            strFieldnames = strFieldnames + "SCRIPCODE|";
            strFieldnames = strFieldnames + "SCRIPNAME|";
            strFieldnames = strFieldnames + "STRIKEPRICE|";
            strFieldnames = strFieldnames + "OPTIONTYPE|";
            strFieldnames = strFieldnames + "SYMBOL|";
            strFieldnames = strFieldnames + "BASEUNIT|";
            strFieldnames = strFieldnames + "UNITOFTRADING|";
            strFieldnames = strFieldnames + "UNITOFMEASUREMENT|";
            strFieldnames = strFieldnames + "GENERALNUMERATOR|";
            strFieldnames = strFieldnames + "GENERALDENOMINATOR|";
            strFieldnames = strFieldnames + "PRICENUMERATOR|";
            strFieldnames = strFieldnames + "PRICEDENOMINATOR|";
            strFieldnames = strFieldnames + "TRADEABLELOT|";
            strFieldnames = strFieldnames + "BFLONGQTY|";
            strFieldnames = strFieldnames + "EXBFLONGQTY|";
            strFieldnames = strFieldnames + "BFLONGVALUE|";
            strFieldnames = strFieldnames + "EXBFLONGVALUE|";
            strFieldnames = strFieldnames + "BFSHORTQTY|";
            strFieldnames = strFieldnames + "EXBFSHORTQTY|";
            strFieldnames = strFieldnames + "BFSHORTVALUE|";
            strFieldnames = strFieldnames + "EXBFSHORTVALUE|";
            strFieldnames = strFieldnames + "DAYLONGQTY|";
            strFieldnames = strFieldnames + "EXDAYLONGQTY|";
            strFieldnames = strFieldnames + "DAYLONGVALUE|";
            strFieldnames = strFieldnames + "EXDAYLONGVALUE|";
            strFieldnames = strFieldnames + "DAYSHORTQTY|";
            strFieldnames = strFieldnames + "EXDAYSHORTQTY|";
            strFieldnames = strFieldnames + "DAYSHORTVALUE|";
            strFieldnames = strFieldnames + "EXDAYSHORTVALUE|";
            strFieldnames = strFieldnames + "EXCERCISEDQTY|";
            strFieldnames = strFieldnames + "EX_EXCERCISEDQTY|";
            strFieldnames = strFieldnames + "ASSIGNEDQTY|";
            strFieldnames = strFieldnames + "EX_ASSIGNEDQTY|";
            strFieldnames = strFieldnames + "NNETPREMIUM|";
            strFieldnames = strFieldnames + "NEXNETPREMIUM|";
            strFieldnames = strFieldnames + "NPREMDIFF|";
            strFieldnames = strFieldnames + "NDAYMTM|";
            strFieldnames = strFieldnames + "NEXDAYMTM|";
            strFieldnames = strFieldnames + "NMTMDIFF|";
            strFieldnames = strFieldnames + "ERRORRECORD";

            string strVisibility = string.Empty;
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y";

            string strAlignment = string.Empty;
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "110|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "200|";
            strAlignment = strAlignment + "50|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "150|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "50|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "80|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "50";


            string strDataAlignment = string.Empty;
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "D|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "N4|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "NN|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "N2|";
            strDataAlignment = strDataAlignment + "NN";


            string strReadOnly = string.Empty;
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "Y";


            using (SearchBox mySearch = new SearchBox())
            {
                mySearch.Generate(strCaption, strFieldnames, strVisibility, strAlignment, strDataAlignment, strReadOnly, grid1);
                mySearch.ShowColumnChooser(false);

            }
        }
        /// <summary>
        /// Builds 27 columns for the auto book-type detail grid. BookType Code, Transaction, Sub
        /// Trans, Call Code and Demat are hidden, and only Trans.Qty is read-only.
        /// </summary>
        private void GridAuto1ColumnGenerator(GridControl grid1)
        {
            string strCaption = string.Empty;
            strCaption = strCaption + "Exch.|";
            strCaption = strCaption + "BookType Code|";
            strCaption = strCaption + "BookType|";
            strCaption = strCaption + "Settlement|";
            strCaption = strCaption + "Transaction|";
            strCaption = strCaption + "Sub Trans|";
            strCaption = strCaption + "Tran.Date|";
            strCaption = strCaption + "Scrip Code|";
            strCaption = strCaption + "Scrip Name|";
            strCaption = strCaption + "To Client Code|";
            strCaption = strCaption + "To Client Name|";
            strCaption = strCaption + "From Client Code|";
            strCaption = strCaption + "From Client Name|";
            strCaption = strCaption + "ISIN|";
            strCaption = strCaption + "Trans.Qty|";
            strCaption = strCaption + "DpCode|";
            strCaption = strCaption + "DpId|";
            strCaption = strCaption + "Chq.No.|";
            strCaption = strCaption + "Tran. No.|";
            strCaption = strCaption + "Transfer Flag|";
            strCaption = strCaption + "Transfer Dt.|";
            strCaption = strCaption + "Give Depo|";
            strCaption = strCaption + "Rec Depo|";
            strCaption = strCaption + "Call Code|";
            strCaption = strCaption + "Demat|";
            strCaption = strCaption + "Clock Record|";
            strCaption = strCaption + "Branch";


            string strFieldnames = string.Empty;
            strFieldnames = strFieldnames + "CEXCHCODE|";
            strFieldnames = strFieldnames + "CBOOKTYPECODE|";
            strFieldnames = strFieldnames + "CBOOKTYPE|";
            strFieldnames = strFieldnames + "NSETTLEMENT|";
            strFieldnames = strFieldnames + "NTRANSACTION|";
            strFieldnames = strFieldnames + "NSUBTRANS|";
            strFieldnames = strFieldnames + "DTRANDATE|";
            strFieldnames = strFieldnames + "CSCRIPCODE|";
            strFieldnames = strFieldnames + "CSCRIPNAME|";
            strFieldnames = strFieldnames + "CTOCLIENTCODE|";
            strFieldnames = strFieldnames + "CTOCLIENTNAME|";
            strFieldnames = strFieldnames + "CFROMCLIENTCODE|";
            strFieldnames = strFieldnames + "CFROMCLIENTNAME|";
            strFieldnames = strFieldnames + "CISINCODE|";
            strFieldnames = strFieldnames + "NTRANSFERQTY|";
            strFieldnames = strFieldnames + "CDPCODE|";
            strFieldnames = strFieldnames + "CDPID|";
            strFieldnames = strFieldnames + "NCHEQUENO|";
            strFieldnames = strFieldnames + "NTRANSACTNO|";
            strFieldnames = strFieldnames + "CTRANSFERFLAG|";
            strFieldnames = strFieldnames + "DTRANSFERDATE|";
            strFieldnames = strFieldnames + "CGIVDEPOSITORY|";
            strFieldnames = strFieldnames + "CRECDEPOSITORY|";
            strFieldnames = strFieldnames + "CALLOCCODE|";
            strFieldnames = strFieldnames + "CDEMAT|";
            strFieldnames = strFieldnames + "CLOCKRECORD|";
            strFieldnames = strFieldnames + "CBRANCHCODE";


            string strVisibility = string.Empty;
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "N|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "N|";
            strVisibility = strVisibility + "N|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "N|";
            strVisibility = strVisibility + "N|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y";

            string strAlignment = string.Empty;
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "110|";
            strAlignment = strAlignment + "110|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "150|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "240|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "120|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90";

            string strDataAlignment = string.Empty;
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "N|";
            strDataAlignment = strDataAlignment + "N|";
            strDataAlignment = strDataAlignment + "N|";
            strDataAlignment = strDataAlignment + "D|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "N|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "N|";
            strDataAlignment = strDataAlignment + "N|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "D|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C";


            string strReadOnly = string.Empty;
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "Y|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N";


            using (SearchBox mySearch = new SearchBox())
            {
                mySearch.Generate(strCaption, strFieldnames, strVisibility, strAlignment, strDataAlignment, strReadOnly, grid1);
                mySearch.ShowColumnChooser(false);

            }
        }
        /// <summary>
        /// Builds the 10 columns of the auto book-type summary grid. Each row shows a scrip's
        /// receiving and giving exchange, book type and settlement, and its final quantity; rows at
        /// zero or below are dropped before display.
        /// </summary>
        private void GridAuto2ColumnGenerator(GridControl grid1)
        {
            string strCaption = string.Empty;
            strCaption = strCaption + "Scrip Code|";
            strCaption = strCaption + "Rec. From|";
            strCaption = strCaption + "Rec. Exch|";
            strCaption = strCaption + "Rec. BookType|";
            strCaption = strCaption + "Rec. Settlement|";
            strCaption = strCaption + "Given To|";
            strCaption = strCaption + "Given Exch|";
            strCaption = strCaption + "Give BookType|";
            strCaption = strCaption + "Given Settlement|";
            strCaption = strCaption + "Final Qty";


            string strFieldnames = string.Empty;
            strFieldnames = strFieldnames + "CSCRIPCODE|";
            strFieldnames = strFieldnames + "CRECFROM|";
            strFieldnames = strFieldnames + "CRECEXCHCODE|";
            strFieldnames = strFieldnames + "CRECBOOKTYPE|";
            strFieldnames = strFieldnames + "NRECSETTLEMENT|";
            strFieldnames = strFieldnames + "CGIVENTO|";
            strFieldnames = strFieldnames + "CGIVEXCHCODE|";
            strFieldnames = strFieldnames + "CGIVBOOKTYPE|";
            strFieldnames = strFieldnames + "NGIVSETTLEMENT|";
            strFieldnames = strFieldnames + "NFINALQTY";


            string strVisibility = string.Empty;
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y|";
            strVisibility = strVisibility + "Y";

            string strAlignment = string.Empty;
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "90|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100|";
            strAlignment = strAlignment + "100";

            string strDataAlignment = string.Empty;
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "N|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "C|";
            strDataAlignment = strDataAlignment + "N|";
            strDataAlignment = strDataAlignment + "N";


            string strReadOnly = string.Empty;
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N|";
            strReadOnly = strReadOnly + "N";

            using (SearchBox mySearch = new SearchBox())
            {
                mySearch.Generate(strCaption, strFieldnames, strVisibility, strAlignment, strDataAlignment, strReadOnly, grid1);
                mySearch.ShowColumnChooser(false);
            }
        }
        #endregion

        #region  Dispose

        /// <summary>
        /// Releases the control. Each service client is aborted and its completion handlers
        /// detached, the lists are cleared and dropped, event handlers are removed, and the fields
        /// holding named controls and grids are set to null. Nothing here checks whether requests
        /// are still running, so a late reply has no handler left to update these controls.
        /// </summary>
        public void Dispose()
        {
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }
            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                // Both settlement handlers are removed because either may still be attached to the
                // current client.
                objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo.getExchObligationDetailsCompleted -= new EventHandler<getExchObligationDetailsCompletedEventArgs>(objQuanevo_getExchObligationDetailsCompleted);
                objQuanevo.getExchObligationDataCompleted -= new EventHandler<getExchObligationDataCompletedEventArgs>(objQuanevo_getExchObligationDataCompleted);
                objQuanevo.getBranchDetailsCompleted -= new EventHandler<getBranchDetailsCompletedEventArgs>(objQuanevo_getBranchDetailsCompleted);
                objQuanevo.SaveAutobooktypetransferCompleted -= new EventHandler<SaveAutobooktypetransferCompletedEventArgs>(objQuanevo_SaveAutobooktypetransferCompleted);
                objQuanevo.getAutobooktypetransferCompleted -= new EventHandler<getAutobooktypetransferCompletedEventArgs>(objQuanevo_getAutobooktypetransferCompleted);
                objQuanevo.getBrokTallyCompleted -= new EventHandler<getBrokTallyCompletedEventArgs>(objQuanevo_getBrokTallyCompleted);
                objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted1);
                objQuanevo = null;
            }
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getMutualTradesCompleted -= new EventHandler<getMutualTradesCompletedEventArgs>(mClient_getMutualTradesCompleted);
                mClient = null;
            }
            // lcAutoFileName1 starts as an empty string, so this test passes unless it has already
            // been set to null, and all four names are dropped together.
            if (lcAutoFileName1 != null)
            {
                this.lcAutoFileName1
                = this.lcAutoFileName2 
                = this.FileNameMutual 
                = this.FileNameRed = null;
            }
            if (_listSettlementEntity != null)
            {
                _listSettlementEntity.Clear();
                _listSettlementEntity = null;
            }
            if (_listSettlementEntity1 != null)
            {
                _listSettlementEntity1.Clear();
                _listSettlementEntity1 = null;
            }
            if (_listBranchMaster != null)
            {
                _listBranchMaster.Clear();
                _listBranchMaster = null;
            }
            if (_listBrokTallyEntity != null)
            {
                _listBrokTallyEntity.Clear();
                _listBrokTallyEntity = null;
            }
            if (_listBrokTallyEntitySummary != null)
            {
                _listBrokTallyEntitySummary.Clear();
                _listBrokTallyEntitySummary = null;
            }
            if (_listMutualTradesSummary != null)
            {
                _listMutualTradesSummary.Clear();
                _listMutualTradesSummary = null;
            }
            if (_listMutualTradesEntity != null)
            {
                _listMutualTradesEntity.Clear();
                _listMutualTradesEntity = null;
            }
            if (lstAutoBookType1 != null)
            {
                lstAutoBookType1.Clear();
                lstAutoBookType1 = null;
            }
            if (lstAutoBookType2 != null)
            {
                lstAutoBookType2.Clear();
                lstAutoBookType2 = null;
            }
            objBrokTallyCriteria = null;
            // tabDict is cleared before being dropped; the tab items themselves stay in the tab
            // control.
            if (tabDict != null)
                tabDict.Clear();
            if (tabDict != null)
                tabDict = null;
            if (mMainrepo != null)
            {
                mMainrepo.Abort();
                mMainrepo.getTransactionDetailsCompleted -= new EventHandler<getTransactionDetailsCompletedEventArgs>(mMainrepo_getTransactionDetailsCompleted);
                mMainrepo = null;
            }
            UploadRed = null;
            UploadMut= null;
            _listContainer.Clear();
            _listContainer = null;
            // The print dialog's Opened handler is removed before the dialog is disposed, so the
            // dialog no longer calls back into this control.
            if (objShortageDeliveryFile != null)
            {
                objShortageDeliveryFile.Opened -= new EventHandler(objShortageDeliveryFile_Opened);
                objShortageDeliveryFile.Dispose();
                objShortageDeliveryFile = null;
            }
            if (_ListFilled != null)
            {
                _ListFilled.Clear();
                _ListFilled = null;
            }
            if (_ListContainer != null)
            {
                _ListContainer.Clear();
                _ListContainer = null;
            }

            #region EventDetach

            // The event handlers of the checkbox, date editor, lookups, branch combo and grid view
            // are removed, so those controls no longer refer back to this instance.
            this.chkExchange.Checked -= new RoutedEventHandler(chkExchange_Checked);
            this.chkExchange.Unchecked -= new RoutedEventHandler(chkExchange_Unchecked);
            this.dtTransaction.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTransaction_LostFocus);
            this.cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
            this.cboExchBooktype1.PopupClosed -= new ClosePopupEventHandler(cboExchBooktype1_PopupClosed);
            this.cboExchBooktype2.PopupClosed -= new ClosePopupEventHandler(cboExchBooktype2_PopupClosed);
            this.chkEntireBranch.Checked -= new RoutedEventHandler(chkEntireBranch_Checked);
            this.chkEntireBranch.Unchecked -= new RoutedEventHandler(chkEntireBranch_Unchecked);
            this.cboBranchcode.PopupClosed -= new ClosePopupEventHandler(cboBranchcode_PopupClosed);
            this.dgvExchBook.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(dgvExchBook_RowDoubleClick);
            #endregion

            #region ControlNullObject 

            // Fields holding the date editors are set to null after the handlers are removed;
            // later use of these fields would throw NullReferenceException.
            dtTranDate
            = dtTransaction
            = ddpdtStart
            = ddpdtEndTo
            = InterSetDate
            = dtDODate = null;
            if (cboExchBooktype1 != null)
            {
                cboExchBooktype1.DataContext = null;
                cboExchBooktype1.ItemsSource = null;
                cboExchBooktype1.DisplayMember = null;
                cboExchBooktype1.ValueMember = null;
                cboExchBooktype1 = null;
            }
            if (cboExchBooktype2 != null)
            {
                cboExchBooktype2.DataContext = null;
                cboExchBooktype2.ItemsSource = null;
                cboExchBooktype2.DisplayMember = null;
                cboExchBooktype2.ValueMember = null;
                cboExchBooktype2 = null;
            }
            if (cboBranchcode != null)
            {
                cboBranchcode.DataContext = null;
                cboBranchcode.ItemsSource = null;
                cboBranchcode.DisplayMember = null;
                cboBranchcode.ValueMember = null;
                cboBranchcode = null;
            }
            if (cboExchangeBooktype != null)
            {
                cboExchangeBooktype.DataContext = null;
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.DisplayMember = null;
                cboExchangeBooktype.ValueMember = null;
                cboExchangeBooktype = null;
            }
            if (cboExchangeBooktype1 != null)
            {
                cboExchangeBooktype1.DataContext = null;
                cboExchangeBooktype1.ItemsSource = null;
                cboExchangeBooktype1.DisplayMember = null;
                cboExchangeBooktype1.ValueMember = null;
                cboExchangeBooktype1 = null;
            }
            chkProvisionalTrade = chkExchange = null;
            myFlipper = null;
            // Each grid loses its summaries, data and columns before its field and its view's
            // field are set to null.
            if (gridExchBook != null)
            {
                gridExchBook.DataContext = null;
                gridExchBook.TotalSummary.Clear();
                gridExchBook.ItemsSource = null;
                gridExchBook.Columns.Clear();
                gridExchBook = null; dgvExchBook = null;
            }
            if (gridExTrd != null)
            {
                gridExTrd.DataContext = null;
                gridExTrd.TotalSummary.Clear();
                gridExTrd.ItemsSource = null;
                gridExTrd.Columns.Clear();
                gridExTrd = null; dgvExTrd = null;
            }
            if (gridExchBook2 != null)
            {
                gridExchBook2.DataContext = null;
                gridExchBook2.TotalSummary.Clear();
                gridExchBook2.ItemsSource = null;
                gridExchBook2.Columns.Clear();
                gridExchBook2 = null; dgvExchBook2 = null;
            }
            if (gridExchBook3 != null)
            {
                gridExchBook3.DataContext = null;
                gridExchBook3.TotalSummary.Clear();
                gridExchBook3.ItemsSource = null;
                gridExchBook3.Columns.Clear();
                gridExchBook3 = null; dgvExchBook3 = null;
            }
            // Tab contents are detached before the tab fields are dropped, so the default tabs no
            // longer hold the grids.
            this.tabDefault2.Content = null;
            this.tabDefault2 = null;
            this.tabDefault.Content = null;
            this.tabDefault = null;
            this.tabDefault3.Content = null;
            this.tabDefault3 = null;
            this.myTabControl = null;
            this.lytTranDate.HeaderTemplate = null;
            this.lytIncludeCustodian.Label 
            = this.lblDtTo.Label 
            = this.lblDtFrom.Label 
            = this.lblExchange.Label 
            = null;
            this.lblExchangeBookType1.Label 
            = this.lblProvisional.Label 
            = this.lblExchangeBookType.Label 
            = this.lblTransactionDate.Label 
            = this.lblBranch.Label 
            = null;
            this.lblEntireBranch.Label 
            = this.lblDODate.Label 
            = this.lblInterSetDate.Label 
            = this.lblExchBookType2.Label 
            = this.lblExchBookType.Label 
            = this.lblTranDate.Label 
            = null;
            this.lblTranDate 
            = this.lblExchBookType 
            = this.lblExchBookType2 
            = this.lblInterSetDate 
            = this.lblDODate 
            = this.lblEntireBranch 
            = this.lblDtFrom 
            = this.lblDtTo 
            = this.lytIncludeCustodian 
            = this.lblBranch 
            = this.lblTransactionDate 
            = this.lblExchangeBookType 
            = this.lblProvisional 
            = this.lblExchangeBookType1 
            = null;
            tabDict = null;
            strReoprtHeader = null;
            this.DataContext = null;
            this._listBrokTallyEntity2 = null;
            this._listBrokTallyEntity3 = null;
            // LayoutRoot's DataContext is cleared, which releases the criteria binding before the
            // field itself is dropped.
            this.LayoutRoot.DataContext = null;
            this.LayoutRoot = null;

            #endregion
        }
        #endregion
    }
}
