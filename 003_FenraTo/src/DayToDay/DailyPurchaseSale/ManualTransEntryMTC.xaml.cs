/*
 * Lets a user key manual trade rows into a grid against an exchange/book-type settlement and save
 * them, in an MTC mode or a CTC mode (which adds sold-client columns) chosen by the option name.
 * Loading settlements for the transaction date fills leExchBookType. Picking one copies its codes
 * into fields and checks the lock, and Refresh fetches scrips, sets the editable columns and seeds
 * a row. Client and scrip edits are checked by service calls, and a valid client triggers a
 * net-rate request that fills the rate cells. Save validates, uploads all rows as a compressed
 * file, then asks the service to import it.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using System.Windows.Data;
using System.Collections.ObjectModel;
using System.IO;
using System.Collections.Generic;
using System.Windows.Threading;
using System.Reflection;
using AppControls;
using System.Linq;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Bars;
using DevExpress.Utils;
using Forms = System.Windows.Forms;
using DevExpress.Xpf.Grid.ServerMode;
using System.ServiceModel;
using System.Globalization;
using Model;

namespace FenraTo.DayToDay.DailyPurchaseSale
{
    public partial class ManualTransEntryMTC : BaseControl, IBaseControl
    {
        #region Variables

        //Filter String
        private string _filter = string.Empty;
        /// <summary>
        /// Filled together by ExchDetail from Helper.ExchBookSettle: this field receives the
        /// returned value, and the next three fields receive its out parameters.
        /// </summary>
        private string tcTempSettlement = string.Empty;
        private string tcExchangecode = string.Empty;
        private string tcBooktypecode = string.Empty;
        private string tcSettlementfilter = string.Empty;
        private int tnVallan = 0;
        //Variable for Print
        private string tcExchcode = string.Empty;
        /// <summary>
        /// Set only in SetExchangeBookType from the selected settlement's OPERATION, the same value
        /// tcOperation gets there; it is sent to the net-rate and save service calls.
        /// </summary>
        private string tcExchangeOperation = string.Empty;
        private string tcBooktype = string.Empty;
        /// <summary>
        /// Group code of the selected settlement (for example "FU", "NA", "C "). Refresh, row
        /// seeding, column editability, validation and the service calls all branch on it.
        /// </summary>
        private string tcBooktypeCode = string.Empty;
        /// <summary>
        /// VALLAN of the selected settlement; passed to the lock-status check and to the save call.
        /// </summary>
        private int tnSettlement = 0;
        /// <summary>
        /// Product code read from ccboProdCat on Refresh and stamped into NPRODUCTCODE when a
        /// client is accepted.
        /// </summary>
        private int tnProductCode = 0;
        /// <summary>
        /// Code of the client last looked up or picked in search; CalculateNetRate only asks for
        /// rates while it is non-empty, and RefreshData and CreateRow blank it for each new row.
        /// </summary>
        private string tcClientCode = string.Empty;
        private string tcClientName = string.Empty;
        private string tcBrCode = string.Empty;
        private string tcInternalClientCode = string.Empty;
        private string tcScripCode = string.Empty;
        /// <summary>
        /// "B" or "S" derived from the sign of the quantity in CalculateNetRate, overridden in CTC
        /// mode by which client column triggered the call.
        /// </summary>
        private string tcBuysellType = string.Empty;
        private double tnMarketRate = 0;
        private double tnStrikePrice = 0;
        private string tcInstrumentType = string.Empty;
        /// <summary>
        /// Last quantity typed in NDISPLAYQTY. CalculateNetRate, the odd-lot check and the AO/PO
        /// editor check read it, and RefreshData resets it to zero.
        /// </summary>
        private double tnQuantity = 0;
        /// <summary>
        /// SEGMENTPERMITTED of the selected settlement; "C" locks the brokerage columns on Refresh
        /// and disables the transaction-type combo.
        /// </summary>
        private string tcSegPermitted = string.Empty;
        /// <summary>
        /// OPERATION of the selected settlement; CalculateNetRate picks its quantity conversion by
        /// this code.
        /// </summary>
        private string tcOperation = string.Empty;
        /// <summary>
        /// Unit fields copied from the scrip record when a scrip code is accepted; CalculateNetRate
        /// uses them to convert the typed quantity before asking for rates.
        /// </summary>
        private string tcUnitofTrading = string.Empty;
        private string tcUnitofMeasurement = string.Empty;
        private double tnBaseunit = 0;
        private double tnTradeablelot = 0;
        private double tnGeneralnumerator = 0;
        private double tnGeneraldenominator = 0;
        private double tnPricedenominator = 0;
        private double tnPricenumerator = 0;
        private string tcTransactionCode = string.Empty;
        private string tcOptionType = string.Empty;
        private double tnNetRate = 0;
        private double tnBrokCont = 0;
        /// <summary>
        /// Client status: cleared to "" when a client code is typed, "Y" after a successful lookup,
        /// "N" when the service reports the client inactive or the details say so; "N" blocks
        /// validation.
        /// </summary>
        private string tcActive = string.Empty;
        private string tcContractBrokerage = string.Empty;
        /// <summary>
        /// PARENT flag from the client details; "Y" makes a net rate below market rate fail
        /// validation.
        /// </summary>
        private string tcParent = string.Empty;
        /// <summary>
        /// Market lot of the accepted scrip; zero turns off the odd-lot check.
        /// </summary>
        private int tnMarkLot = 0;
        /// <summary>
        /// Today at construction; leaving the date box with any other date clears the settlement
        /// list so it reloads for the new date.
        /// </summary>
        private DateTime tdStartDate = DateTime.Today;
        private DateTime tdTransactionDate;
        /// <summary>
        /// Expiry of the accepted scrip; for the option book types a transaction date after it
        /// rejects the scrip.
        /// </summary>
        private DateTime? tdExpirydate;
        private string OptionName = string.Empty;
        private bool lError = true;

        //Datatable for Search
        private string lcSql = string.Empty;

        //Variables for Export
        private string fileName = string.Empty;
        private string FieldHeader = string.Empty;
        private string FieldName = string.Empty;
        private string ColumnVisible = string.Empty;
        private string ColumnWidth = string.Empty;
        private string DataType = string.Empty;
        private string ColumnSummary = string.Empty;
        private string[] lcArrVal;
        private string tcNetBrokRate = string.Empty;
        private string tcFilepath = string.Empty;
        private int tnConvertqtystring = 0;
        private string searchFilter = string.Empty;
        private string lcOrderTime = string.Empty;
        private string lcTradeTime = string.Empty;
        private int tnAoPoFlag = 0;
        //ServiceReference
        private List<ProductDetails> _getProduct = null;
        private List<ModClientMTC> _getClient = null;
        private List<ModClDetails> _getClDtls = null;
        private List<ModScripMTC> _getScrips = null;
        private List<getSettlementMaster> _listSettlementEntity = new List<getSettlementMaster>();
        private List<ModTransType> _getTransType = new List<ModTransType>();
        private List<GetExcWiseSetupParam> _getExchParam = null;
        /// <summary>
        /// Rows bound to the grid. RefreshData clears it to one seed row, CreateRow appends, and
        /// SaveData serialises the whole collection.
        /// </summary>
        private ObservableCollection<ManualTransEntryMTCParam> loMTCData = new ObservableCollection<ManualTransEntryMTCParam>();

        /// <summary>
        /// Reassigned with a fresh client before each DayToDay call; each completion handler
        /// detaches itself through this field, so it holds the client of the latest request.
        /// </summary>
        private DayToDayProxy.DayToDayServiceClient loService = null;
        private MainReportProxy.MainReportsServiceClient loWebSrv = null;

        //Declaring object of Uploader for Uploader of data with File
        private Uploader objUploader = null;

        //List for ShortKey information header
        private List<tbllds> lstShortcutInfo = null;

        //Search Window
        private LDSearchWindow frmSearch = new LDSearchWindow();
        private SearchBox generateCol = new SearchBox();
        /// <summary>
        /// True from the moment a client search request is sent until its results arrive;
        /// getClientDetail sends the client-details query instead of the validation query while it
        /// is set.
        /// </summary>
        private bool lSearchOpen = false;
        /// <summary>
        /// Set by the lock-status callback when the service returns 0; while true, Refresh refuses
        /// to open the grid.
        /// </summary>
        private bool lSettleLock = false;
        private List<getSettlementMaster> _ListFilled = null;
        /// <summary>
        /// Set by ShowingEditor to true for the bought client column and false for the sold one, so
        /// a search pick fills the column the user came from.
        /// </summary>
        bool BougtClientFocus = true;

        //Set GridLine Focused
        private string GridCol = "Client";

        /// <summary>
        /// Created by RefreshData before the Search button is enabled, so SearchClick can log
        /// through it; also recreated on upload completion.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;

        #endregion

        #region Constructor

        public ManualTransEntryMTC(string OptionName)
        {
            try
            {
                // Controls must exist before any of the setup below touches the combos, grid or
                // columns.
                this.InitializeComponent();
                //Get Dynamic Values from Settings
                this.OptionName = OptionName;
                // Fills the combos first, so RefreshData can rely on a selected transaction type.
                FillCombo();
                ShortCutBind();
                _CurrActionControl = navCrud;
                //Declaring Object with required Details For Search Window
                frmSearch = new LDSearchWindow();
                frmSearch.Closed += frmSearch_Closed;
                frmSearch.SearchDone += frmSearch_SearchDone;
                ButtonFuncCall();
                // Only Refresh starts enabled; Search and Save wait until the grid has been
                // opened.
                BtnEnableDissable(true, false, false);
                // Must run before rows exist, because in MTC mode it removes the sold-client
                // columns from the grid.
                ControlVisibility();
                //Filling Controls
                FillControls();
                //KeyDown EventHandler
                grvwMTCEntry.KeyDown += grvwMTCEntry_KeyDown;
                grvwMTCEntry.ShowingEditor += grvwMTCEntry_ShowingEditor;

                leExchBookType.PopupClosed += leExchBookType_PopupClosed;

                // At construction the list is empty, so this always reaches CallExchBookTypeLoad.
                LoadExchangeBookType();
                grdMTCEntry.IsEnabled = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

       /// <summary>
       /// Reloads the settlement list only when it is empty or has no NM, NN or RN group opening on
       /// the transaction date. A non-null list with zero entries is left as is.
       /// </summary>
       public void LoadExchangeBookType()
        {
            try
            {   
                IsLoading = true;
                if (leExchBookType.ItemsSource != null)
                {
                    _ListFilled = (List<getSettlementMaster>)leExchBookType.ItemsSource;
                    if (_ListFilled.Count > 0)
                    {
                        // Counts settlements whose OP_DATE equals the chosen date and whose group
                        // is NM, NN or RN; zero means the list belongs to another date.
                        int lcount = _ListFilled.Where(p => ((p.OP_DATE).Equals(dtxtTransactionDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN"))).Count();
                        if (lcount == 0) //if not found in settlement-master
                        {
                            CallExchBookTypeLoad();
                        }
                    }
                }
                else   //first call to this function
                {
                    CallExchBookTypeLoad();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region FillCombo

        /// <summary>
        /// Transaction codes keep their exact text (including the trailing space in "N "), because
        /// the code is copied verbatim into CSAUDATYPE.
        /// </summary>
        private void FillCombo()
        {
            _getTransType.Add(new ModTransType { TransactionType = "Normal", TransactionCode = "N " });
            _getTransType.Add(new ModTransType { TransactionType = "Excercised", TransactionCode = "EX" });
            _getTransType.Add(new ModTransType { TransactionType = "Assigned", TransactionCode = "AS" });

            ccboTransactionType.DisplayMember = "TransactionType";
            ccboTransactionType.ValueMember = "TransactionCode";
            ccboTransactionType.ItemsSource = _getTransType;
            ccboTransactionType.SelectedIndex = 0;

            //Bind MarRiskMonitor with required Details
            List<GetMarRiskMonitor> toSaudaDet = new List<GetMarRiskMonitor>();
            // These four captions are matched with Contains in RefreshData to decide which
            // order/trade columns become editable.
            toSaudaDet.Add(new GetMarRiskMonitor { Criteria = "Order #" });
            toSaudaDet.Add(new GetMarRiskMonitor { Criteria = "Order Time" });
            toSaudaDet.Add(new GetMarRiskMonitor { Criteria = "Trade #" });
            toSaudaDet.Add(new GetMarRiskMonitor { Criteria = "Trade Time" });

            ccboSelectCriteria.DisplayMember = "Criteria";
            ccboSelectCriteria.ValueMember = "Criteria";
            ccboSelectCriteria.ItemsSource = toSaudaDet;
        }

        #endregion
 
        #region ButtonCall
        /// <summary>
        /// Wires the navigation bar; every function returns true, so the bar treats each action as
        /// handled whatever happened inside.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () =>
            {
                RefreshData();
                return true;
            };
            navCrud.SaveFunc = () =>
            {
                SaveData();
                return true;
            };
            navCrud.SearchFunc = () =>
            {
                //For Editing Search Window
                CreateSearchWindow();
                // Removing before adding keeps one subscription no matter how often the search
                // window is opened.
                frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
                frmSearch.RadioButtonChecked += frmSearch_RadioButtonChecked;
                frmSearch.ShowDialog();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        //Show Short Key
        private void InfoClick()
        {
            //Set Show Short Key to true
            ShowShortcutKeyInfo = true;
        }

        //shortkey Info binding
        private void ShortCutBind()
        {
            //Adding Field Header Name for Header in Short Cut Control
            lstShortcutInfo = new List<tbllds>();
            // Only the first entry carries the module key in STr4.
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "MANUALTRANSACTIONMTC" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + C", STr3 = "Search" });

            //Set Shortcutkeyinfo Grid for showing all Shortcut key according to Module
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region EnableDissable

        //Function to Enable and Disable Buttons
        private void BtnEnableDissable(bool Refresh, bool Search, bool Save)
        {
            // The Browse button is driven by the Refresh flag.
            navCrud.EnableButton(ButtonType.Browse, Refresh);
            navCrud.EnableButton(ButtonType.Search, Search);
            navCrud.EnableButton(ButtonType.Save, Save);
        }

        //Function to Enable and Disable Controls
        private void ControlsEnableDissable(bool TransDate, bool ExchBookType, bool TransType, bool Product, bool Selection)
        {
            // The transaction-type combo keeps whatever enabled state SetExchangeBookType gave it
            // from the segment; the other four controls take the passed flags.
            dtxtTransactionDate.IsEnabled = TransDate;
            leExchBookType.IsEnabled = ExchBookType;
            if (ccboTransactionType.IsEnabled == false)
            {
                ccboTransactionType.IsEnabled = false;
            }
            else
            {
                ccboTransactionType.IsEnabled = true;
            }
            ccboProdCat.IsEnabled = Product;
            ccboSelectCriteria.IsEnabled = Selection;
        }
        #endregion 

        #region RefreshData
        /// <summary>
        /// Opens the grid for entry: requires a chosen settlement that is not locked, freezes the
        /// header controls, starts the scrip fetch, sets which columns are editable from book type,
        /// segment, exchange and selection criteria, and seeds one blank row with the cursor on the
        /// first editable column.
        /// </summary>
        private void RefreshData()
        {
            try
            {
                if (leExchBookType.Text != string.Empty && (lSettleLock == false))
                {
                    // Clears the state of the previous row so the first net-rate call is not made
                    // for an old client or quantity.
                    tnQuantity = 0;
                    tcClientCode = string.Empty;
                    tcClientName = string.Empty;
                    BtnEnableDissable(false, true, true);
                    ControlsEnableDissable(false, false, false, false, false);

                    //Each Time Grid is filled Enabled is false to develop double Binding Problem
                    grdMTCEntry.IsEnabled = false;

                    // With no product selected, the previous product code is kept.
                    if (ccboProdCat.SelectedItem != null)
                        tnProductCode = Convert.ToInt32((ccboProdCat.SelectedItem as ProductDetails).productCode);

                    // year4Dig normalises the displayed text to a four-digit year so it parses as
                    // dd/MM/yyyy with the en-GB culture.
                    tdTransactionDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactionDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    tcTransactionCode = (ccboTransactionType.SelectedItem as ModTransType).TransactionCode;

                    //Bind Data to Grid According to Option
                    loService = ServiceFactory.CreateDayToDayClient();
                    loService.CompanyForExchange_BooktypeCompleted += new EventHandler<DayToDayProxy.CompanyForExchange_BooktypeCompletedEventArgs>(loService_CompanyForExchange_BooktypeCompleted);
                    // The "getMaster" user state makes the callback only cache the scrips in
                    // _getScrips; a later scrip code edit is looked up there.
                    loService.CompanyForExchange_BooktypeAsync(tcExchcode, tcBooktypeCode, 0, "Sqlresult", 2, 0, " ", 1, "getMaster");

                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();

                    // brDailyPurch84 is the CTC mode and logs under 84; anything else is logged as
                    // MTC under 83.
                    if (OptionName == "brDailyPurch84")
                    {
                        mOptionHistory.OptionHistoryAsync("DaytoDay", "DAILY PURCHASES/SALES MENU - Manual sauda Entry (CTC) - Refresh Click Exchange: " + Convert.ToString(tcExchcode), 84, null);
                    }
                    else
                    {
                        mOptionHistory.OptionHistoryAsync("DaytoDay", "DAILY PURCHASES/SALES MENU - Manual sauda Entry (MTC) - Refresh Click Exchange: " + Convert.ToString(tcExchcode), 83, null);
                    }

                    // These are set to editable here, but the criteria checks further down
                    // overwrite the four order/trade flags.
                    colOrderNo.AllowEditing = colOrderTime.AllowEditing = colTradeNo.AllowEditing = colTradeTime.AllowEditing = colScripCode.AllowEditing = DefaultBoolean.True;
                    colScripName.AllowEditing = DefaultBoolean.False;

                    // FU, FA, YF and FB are the book types treated as option books here and in
                    // validation; only they allow option type and strike price.
                    if (tcBooktypeCode == "FU" || tcBooktypeCode == "FA" || tcBooktypeCode == "YF" || tcBooktypeCode == "FB")
                    {
                        colOptionType.AllowEditing = colStrikePrice.AllowEditing = DefaultBoolean.True;
                    }
                    else
                    {
                        colOptionType.AllowEditing = colStrikePrice.AllowEditing = DefaultBoolean.False;
                    }

                    colTerminalNo.AllowEditing = colCTCLTerminalId.AllowEditing = colMarketRate.AllowEditing = colQuantity.AllowEditing = colClientCode.AllowEditing = colSoldClientCode.AllowEditing = colSoldNetRate.AllowEditing = DefaultBoolean.True;
                    colClientName.AllowEditing = colBranchCode.AllowEditing = DefaultBoolean.False;

                    // For these book types quantity takes decimals: three places in MTC mode when
                    // the settlement WAPOPERATION is "M", otherwise two.
                    if (tcBooktypeCode == "BF" || tcBooktypeCode == "B3" || tcBooktypeCode == "M2" || tcBooktypeCode == "M3" || tcBooktypeCode == "E6" || tcBooktypeCode == "F1" || tcBooktypeCode == "F3" || tcBooktypeCode == "F5" || tcBooktypeCode == "F7" || tcBooktypeCode == "L1" || tcBooktypeCode == "ML" || tcBooktypeCode == "LL" || tcBooktypeCode == "EL" || tcBooktypeCode == "MU" || tcBooktypeCode == "L0")
                    {
                        TextEditSettings lTextEdit = new TextEditSettings();
                        lTextEdit.MaskType = MaskType.Numeric;
                        lTextEdit.DisplayFormat = "n2";
                        if (OptionName == "brDailyPurch83")
                        {
                            if ((leExchBookType.SelectedItem as getSettlementMaster).WAPOPERATION.Trim() == "M")
                            {
                                lTextEdit.Mask = "##,##,###,##0.000";
                                lTextEdit.DisplayFormat = "n3";
                            }
                            else
                                lTextEdit.Mask = "##,##,###,##0.00";
                        }
                        else
                            lTextEdit.Mask = "##,##,###,##0.00;";
                        colQuantity.EditSettings = lTextEdit;
                    }
                    else
                    {
                        // All other book types use a whole-number quantity mask.
                        TextEditSettings lTextEdit = new TextEditSettings();
                        lTextEdit.MaskType = MaskType.Numeric;
                        if (OptionName == "brDailyPurch83")
                            lTextEdit.Mask = "#,##,##,##,###,###";
                        else
                            lTextEdit.Mask = "#,##,##,##,###,###;";
                        lTextEdit.DisplayFormat = "n";
                        colQuantity.EditSettings = lTextEdit;
                    }

                    colNetRate.AllowEditing = DefaultBoolean.True;
                    // Segment "C" lets the service-filled brokerage stand; other segments allow
                    // editing it.
                    if (tcSegPermitted == "C")
                    {
                        colBrokCont.AllowEditing = colSoldBrokCont.AllowEditing = DefaultBoolean.False;
                    }
                    else
                    {
                        colBrokCont.AllowEditing = colSoldBrokCont.AllowEditing = DefaultBoolean.True;
                    }

                    // AO/PO flag is editable only for BSE, and trading member code only for FU.
                    if (tcExchcode == "BSE")
                        colAOPOFlag.AllowEditing = DefaultBoolean.True;
                    else
                        colAOPOFlag.AllowEditing = DefaultBoolean.False;

                    if (tcBooktypeCode == "FU")
                        colTradeMemCode.AllowEditing = DefaultBoolean.True;
                    else
                        colTradeMemCode.AllowEditing = DefaultBoolean.False;

                    // Each criterion picked in ccboSelectCriteria unlocks its column; for example
                    // choosing "Trade #" only leaves CTRADENUMBER editable among the four.
                    if (ccboSelectCriteria.Text.Contains("Order #"))
                        colOrderNo.AllowEditing = DefaultBoolean.True;
                    else
                        colOrderNo.AllowEditing = DefaultBoolean.False;

                    if (ccboSelectCriteria.Text.Contains("Order Time"))
                        colOrderTime.AllowEditing = DefaultBoolean.True;
                    else
                        colOrderTime.AllowEditing = DefaultBoolean.False;

                    if (ccboSelectCriteria.Text.Contains("Trade #"))
                        colTradeNo.AllowEditing = DefaultBoolean.True;
                    else
                        colTradeNo.AllowEditing = DefaultBoolean.False;

                    if (ccboSelectCriteria.Text.Contains("Trade Time"))
                        colTradeTime.AllowEditing = DefaultBoolean.True;
                    else
                        colTradeTime.AllowEditing = DefaultBoolean.False;

                    // A refresh discards any unsaved rows and starts with a single seed row.
                    loMTCData.Clear();

                    // The seed rows differ only in the default order and trade times: "00:00:00"
                    // for book type NA under any licence value other than the one tested,
                    // "00:00:01" otherwise.
                    if (tcBooktypeCode == "NA" && ((App)App.Current).lcLicVal != "IND-000001")
                    {
                        loMTCData.Add(new ManualTransEntryMTCParam
                        {
                            CSCRIPCODE = " ",
                            NQUANTITY = 0,
                            NDISPLAYQTY = 0,
                            CCLIENTCODE = " ",
                            CORDERNUMBER = " ",
                            CTRADENUMBER = " ",
                            CORDERTIME = "00:00:00",
                            CTRADETIME = "00:00:00",
                            COLDCLIENTID = " ",
                            CSAUDATYPE = " ",
                            NMARKETRATE = 0,
                            NFINALRATE = 0,
                            CTERMINAL = " ",
                            NSTRIKEPRICE = 0,
                            COPTIONTYPE = " ",
                            CBRCODE = " ",
                            NPRODUCTCODE = 0,
                            CTRADINGMEMBERCODE = " ",
                            NAOPOFLAG = 0,
                            CCTCLTERMINALID = " ",
                            CSOLDCLIENTCODE = " ",
                            CSOLDCLIENTNAME = " ",
                            NSOLDFINALRATE = 0,
                            NSOLDBROKPERCONTRACT = 0,
                        });
                    }
                    else
                    {
                        loMTCData.Add(new ManualTransEntryMTCParam
                        {
                            CSCRIPCODE = " ",
                            NQUANTITY = 0,
                            NDISPLAYQTY = 0,
                            CCLIENTCODE = " ",
                            CORDERNUMBER = " ",
                            CTRADENUMBER = " ",
                            CORDERTIME = "00:00:01",
                            CTRADETIME = "00:00:01",
                            COLDCLIENTID = " ",
                            CSAUDATYPE = " ",
                            NMARKETRATE = 0,
                            NFINALRATE = 0,
                            CTERMINAL = " ",
                            NSTRIKEPRICE = 0,
                            COPTIONTYPE = " ",
                            CBRCODE = " ",
                            NPRODUCTCODE = 0,
                            CTRADINGMEMBERCODE = " ",
                            NAOPOFLAG = 0,
                            CCTCLTERMINALID = " ",
                            CSOLDCLIENTCODE = " ",
                            CSOLDCLIENTNAME = " ",
                            NSOLDFINALRATE = 0,
                            NSOLDBROKPERCONTRACT = 0,
                        });
                    }

                    // Clearing before reassigning forces the grid to rebind to the same
                    // collection.
                    grdMTCEntry.ItemsSource = null;
                    grdMTCEntry.ItemsSource = loMTCData;
                    BtnEnableDissable(false, true, true);
                    grdMTCEntry.IsEnabled = true;

                    // Puts the cursor on the first editable criterion column, or on the scrip code
                    // when none is; BeginInvoke defers this until the grid has processed the new
                    // source.
                    if (colOrderNo.AllowEditing == DefaultBoolean.True)
                    {
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            grvwMTCEntry.ShowEditor("CORDERNUMBER");
                        });
                    }
                    else if (colOrderTime.AllowEditing == DefaultBoolean.True)
                    {
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            grvwMTCEntry.ShowEditor("CORDERTIME");
                        });
                    }
                    else if (colTradeNo.AllowEditing == DefaultBoolean.True)
                    {
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            grvwMTCEntry.ShowEditor("CTRADENUMBER");
                        });
                    }
                    else if (colTradeTime.AllowEditing == DefaultBoolean.True)
                    {
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            grvwMTCEntry.ShowEditor("CTRADETIME");
                        });
                    }
                    else
                    {
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            this.grvwMTCEntry.Focus();
                        });
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            grvwMTCEntry.ShowEditor("CSCRIPCODE");
                        });
                        // Makes the search button open the scrip search while the cursor sits on
                        // the scrip code.
                        GridCol = "Scrip";
                    }
                }
                else
                {
                    // Keeps Refresh available so the user can retry after choosing a settlement or
                    // after the lock is cleared.
                    BtnEnableDissable(true, false, false);
                    if (lSettleLock)
                        MessageHelper.Show("File has been Locked by System Administrator");
                    else
                        MessageHelper.Show("Exchange / Booktype cannot be left empty");
                    return;
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Save

        // It Checks the Save(Entry) Date is in Settlement Date or not
        bool CheckEntryDate()
        {
            // Finds the settlement whose EXCHGRPVal matches the displayed text and requires the
            // entry date to fall within its OP_DATE..CL_DATE inclusive. For example, with OP_DATE
            // 01/04 and CL_DATE 05/04, an entry date of 05/04 passes and 06/04 fails; no matching
            // settlement also fails.
            List<getSettlementMaster> _SettleFilled = null;
            var lcstr = leExchBookType.DisplayText;
            _ListFilled = (List<getSettlementMaster>)leExchBookType.ItemsSource;

            _SettleFilled = _ListFilled.Where(p => p.EXCHGRPVal.Equals(lcstr)).ToList();
            if (_SettleFilled.Count() > 0)
            {
                if (_SettleFilled[0].OP_DATE > dtEntrydate.DateTime.Date || _SettleFilled[0].CL_DATE < dtEntrydate.DateTime.Date)
                    return false;
                else
                    return true;
            }
            else
                return false;
        }

        //  Save the Data
        private void SaveData()
        {
            // Save proceeds in order: entry-date check, confirmation, committing the open editor,
            // validating the focused row, then upload; the database save itself runs in the
            // upload-completed callback.
            try
            {
                {
                    if (CheckEntryDate())
                    {
                        //confirmation message to confirm saving
                        var result = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                        if (result == ErrorWindow.Result.Yes)
                        {
                            // Pushes the value still in the active editor into the row, so
                            // validation and the serialised data see it.
                            grvwMTCEntry.CommitEditing();
                            // Only the focused row is validated here; other rows were validated as
                            // each was completed.
                            if (CheckValidation(grvwMTCEntry.FocusedRowHandle))
                            {
                                IsLoading = true;
                                if (loMTCData.Count > 0)
                                {
                                    // COLDCLIENTID is blanked on every row before the rows are
                                    // serialised.
                                    loMTCData.ToList<ManualTransEntryMTCParam>().ForEach(x => x.COLDCLIENTID = " ");
                                    byte[] loUploadData = DeCompressor.ExecuteCompressInByte(loMTCData.ToList<ManualTransEntryMTCParam>());

                                    // A GUID in the name keeps concurrent uploads from overwriting
                                    // each other's file.
                                    fileName = "MTCEntry_" + System.Guid.NewGuid().ToString() + ".txt";

                                    //instantiate Uploaders instance to Uploading data to Addon Folder of MTC
                                    objUploader = new Uploader(fileName, loUploadData);
                                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                                    // Progress continues in objUploader_FileUploadCompleted or
                                    // objUploader_UploadError.
                                    objUploader.StartUpload();
                                }
                                else
                                {
                                    MessageHelper.Show("Select atleast record to Save");
                                    IsLoading = false;
                                }
                            }
                        }
                        else if (result == ErrorWindow.Result.No)
                        {
                            // Answering No abandons the entry: controls are unlocked, the grid is
                            // unbound and the dates and masters are reloaded.
                            BtnEnableDissable(true, true, false);
                            ControlsEnableDissable(true, true, true, true, true);
                            grdMTCEntry.ItemsSource = null;
                            FillControls();
                        }
                    }
                    else
                    {
                        // Settle and entry date mismatch blocks the save before any confirmation
                        // is asked.
                        MessageHelper.Show("Entry Date not match with Settlement date");
                        IsLoading = false;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ends a failed upload: detaches the handler, clears the busy state and shows the
        /// uploader's message; the grid keeps its rows so the user can retry.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        #endregion

        #region ControlVisibility


        //Function for  Controls Visibility Controlling
        private void ControlVisibility()
        {
            // CTC mode shows the sold-client columns and relabels the main ones as the bought
            // side; MTC mode shows AO/PO and trading member and removes the sold columns from the
            // grid.
            if (OptionName == "brDailyPurch84")
            {
                colSoldClientCode.Visible = colSoldClientName.Visible = colSoldBranchCode.Visible = colSoldNetRate.Visible = colSoldBrokCont.Visible = true;
                colClientCode.Header = "Bought From";
                colClientName.Header = "Bought Name";
                colBranchCode.Header = "Bought Br Code";
                colNetRate.Header = "Bought Net Rate";
                colBrokCont.Header = "Bought Brok_Cont.";
            } 
            else
            {
                colAOPOFlag.Visible = colTradeMemCode.Visible = true;
                grdMTCEntry.Columns.Remove(colSoldClientCode);
                grdMTCEntry.Columns.Remove(colSoldClientName);
                grdMTCEntry.Columns.Remove(colSoldBranchCode);
                grdMTCEntry.Columns.Remove(colSoldNetRate);
                grdMTCEntry.Columns.Remove(colSoldBrokCont);
            }
        }

        #endregion

        #region FillControls

        //Function to fill Controls
        private void FillControls()
        {
            try
            {
                // Round-tripping today's date through text yields today at midnight for both date
                // boxes.
                dtxtTransactionDate.EditValue = dtEntrydate.EditValue = DateTime.ParseExact(System.DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                grdMTCEntry.IsEnabled = false;
                //Binding dynamic layout
                LayoutRoot.DataContext = null;
                // A fresh parameter object becomes the layout's binding source, dropping values
                // from the previous entry.
                LayoutRoot.DataContext = new ManualTransEntryMTCParam();

                //Filling Masters
                loService = ServiceFactory.CreateDayToDayClient();
                loService.getMasterDtlsCompleted += new EventHandler<DayToDayProxy.getMasterDtlsCompletedEventArgs>(loService_getMasterDtlsCompleted);
                // The callback takes products from the first list and exchange parameters from the
                // third list of the reply.
                loService.getMasterDtlsAsync(null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region leExchangeBooktype LOAD

        //Load the List into itemsource of leExchBookType
        private void leExchBookTypeLoad()
        {
            try
            {
                // Stops quietly when Helper.DateCheck rejects the date against the company's
                // period.
                if (!Helper.DateCheck(dtxtTransactionDate, dtxtTransactionDate, CurrentCompany.Startdate, CurrentCompany.Enddate, null))
                    return;

                int lnMode = 9; //for including unsold option
                // The explicit range checks below report whether the date is before the opening or
                // after the closing date; the settlement request is only sent inside the range.
                DateTime ldDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactionDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                if (ldDate < Convert.ToDateTime(CurrentCompany.Startdate))
                {
                    MessageHelper.Show("Transaction Date is Less than the Opening Date", "Transaction Date Problem", dtxtTransactionDate);
                }
                else if (ldDate > Convert.ToDateTime(CurrentCompany.Enddate))
                {
                    MessageHelper.Show("Transaction Date is Greater than the Closing Date", "Transaction Date Problem", dtxtTransactionDate);
                }
                else
                {
                    IsLoading = true;
                    //bind ExcgBookType Combo
                    loWebSrv = ServiceFactory.CreateMainReportsClient();
                    loWebSrv.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
                    loWebSrv.getSettlementmasterAsync(lnMode, "", "", 0, ldDate);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

       /// <summary>
       /// Same request as leExchBookTypeLoad without the period checks, with an extra false
       /// argument and a different callback.
       /// </summary>
       private void CallExchBookTypeLoad()
        {
            try
            {
                int lnMode = 9; //for including unsold option
                DateTime ldDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactionDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                IsLoading = true;
                //bind Combo with Data
                loWebSrv = ServiceFactory.CreateMainReportsClient();
                loWebSrv.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted1);
                loWebSrv.getSettlementmasterAsync(lnMode, string.Empty, string.Empty, 0, ldDate, false);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Exchange BookType and Refresh

        //Function to Download the Data From Excel Sheet
        private void DownloadData()
        {
            // Fetches the exchange details only when a settlement is shown and the list is loaded.
            try
            {
                IsLoading = true;
                if (leExchBookType.Text != string.Empty)
                {
                    if (leExchBookType.ItemsSource != null)
                    {
                        ExchDetail();
                    }
                    else
                    {
                        MessageHelper.Show("Exchange / Book Type is not Selected", "Exchange / Book Type", leExchBookType);
                    }
                }
                else
                {
                    MessageHelper.Show("Exchange / Book Type is not Selected", "Exchange / Book Type", leExchBookType);
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        //Function to fetch Exchange details
        private void ExchDetail()
        {
            try
            {
                // Splits the selected settlement into exchange code, book-type code and settlement
                // number through Helper.ExchBookSettle.
                tcTempSettlement = Helper.ExchBookSettle(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnVallan, "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Search

        //Function to Search on the basis of Radio Button Pressed by User 
        private void SearchClick(string tcSearchFilter)
        {
            try
            {
                // Builds the client filter from the radio button text, then queries either scrips
                // or clients depending on GridCol; an empty text only hides the loading panel.
                if (tcSearchFilter != string.Empty)
                {
                    if (OptionName == "brDailyPurch84")
                        mOptionHistory.OptionHistoryAsync("DaytoDay", "DAILY PURCHASES/SALES MENU - Manual sauda Entry (CTC) - Search Click Exchange: " + Convert.ToString(tcExchcode), 84, null);
                    else
                        mOptionHistory.OptionHistoryAsync("DaytoDay", "DAILY PURCHASES/SALES MENU - Manual sauda Entry (MTC) - Search Click Exchange: " + Convert.ToString(tcExchcode), 83, null);

                    CreateSearchWindow();
                    lcSql = string.Empty;
                    frmSearch.ItemsSource = string.Empty;
                    frmSearch.GridControl.ShowLoadingPanel = true;

                    if (tcSearchFilter == "All")
                    {
                        // "All" restricts only by code prefix; "0-9" keeps accounts whose first
                        // character is outside ASCII 65..90, so "7ABC" is kept and "ABC" is not;
                        // any other text is a name prefix, so "A" matches accounts starting with
                        // A.
                        lcSql += " and Substr(Ldfibs.Code,1,2)='In' ";
                    }
                    else if (tcSearchFilter == "0-9")
                    {
                        lcSql += " and Substr(Ldfibs.Code,1,2)='In' and (ascii(substr(Ldfibs.fibsacct,1,1)) < 65 or ascii(substr(Ldfibs.fibsacct,1,1)) > 90) ";
                    }
                    else
                        lcSql = lcSql + " and Substr(Ldfibs.Code,1,2)='In' and Ldfibs.Fibsacct like '" + (tcSearchFilter ?? string.Empty).Replace("'", "''") + "%' ";

                    if (GridCol == "Scrip")
                    {
                        loService = ServiceFactory.CreateDayToDayClient();
                        loService.CompanyForExchange_BooktypeCompleted += new EventHandler<DayToDayProxy.CompanyForExchange_BooktypeCompletedEventArgs>(loService_CompanyForExchange_BooktypeCompleted);
                        // The scrip list ignores lcSql; the "Search" user state makes the callback
                        // also fill the search grid.
                        loService.CompanyForExchange_BooktypeAsync(tcExchcode, tcBooktypeCode, 0, "Sqlresult", 2, 0, " ", 1, "Search");
                    }
                    else
                    {
                        loService = ServiceFactory.CreateDayToDayClient();
                        lSearchOpen = true;
                        loService.getMTCClientListCompleted += new EventHandler<DayToDayProxy.getMTCClientListCompletedEventArgs>(loService_getMTCClientListCompleted);
                        // "SearchClient" matches neither client-validation prefix, so the callback
                        // fills the search window.
                        loService.getMTCClientListAsync(lcSql, "Client", "SearchClient");
                    }
                }
                else
                    frmSearch.GridControl.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                if (frmSearch != null)
                    frmSearch.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        //Function to Create Search Window
        private void CreateSearchWindow()
        {
            try
            {
                // Rebuilds the columns for the current GridCol; each pipe-separated list holds one
                // entry per column in the same order, ten for scrips and four for accounts.
                frmSearch.ItemsSource = null;
                frmSearch.Columns.Clear();
                if (GridCol == "Scrip")
                {
                    frmSearch.Title = "Scrip Search";
                    FieldHeader = "Scrip Code|Scrip Name|Stk Code|Symbol|Series|Brok Short|Demat|Category|Mark Lot|Expiry Date";
                    FieldName = "CSCRIPCODE|SCRIPNAME|STKCODE|SYMBOL|SERIES|BROKSHORT|DEMAT|CATEGORY|MARK_LOT|EXPIRYDATE";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|200|100|100|100|100|100|100|100|100";
                    DataType = "C|C|C|C|C|C|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    frmSearch.Title = "Account Search";
                    FieldHeader = "Client Code|Client Name|Branch Code|Terminal Code";
                    FieldName = "AccountCode|AccountName|BranchCode|TerminalCode";
                    ColumnVisible = "Y|Y|Y|Y";
                    ColumnWidth = "100|400|100|100";
                    DataType = "C|C|C|C";
                    ColumnSummary = "N|N|N|N";
                }
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Add Row

        //Function to Add Empty Row
        private void CreateRow()
        {

            try
            {
                // Clears the per-row state so the new row starts without the previous client or
                // rates.
                tcClientCode = string.Empty;
                tnNetRate = 0;
                tnBrokCont = 0;

                // Same seed values as in RefreshData, with the same default time rule; this branch
                // also zeroes NBROKPERCONTRACT.
                if (tcBooktypeCode == "NA" && ((App)App.Current).lcLicVal != "IND-000001")
                {
                    loMTCData.Add(new ManualTransEntryMTCParam
                     {
                         CSCRIPCODE = " ",
                         NQUANTITY = 0,
                         NDISPLAYQTY = 0,
                         CCLIENTCODE = " ",
                         CORDERNUMBER = " ",
                         CTRADENUMBER = " ",
                         CORDERTIME = "00:00:00",
                         CTRADETIME = "00:00:00",
                         COLDCLIENTID = " ",
                         CSAUDATYPE = " ",
                         NMARKETRATE = 0,
                         NFINALRATE = 0,
                         CTERMINAL = " ",
                         NSTRIKEPRICE = 0,
                         COPTIONTYPE = " ",
                         CBRCODE = " ",
                         NPRODUCTCODE = 0,
                         CTRADINGMEMBERCODE = " ",
                         NAOPOFLAG = 0,
                         CCTCLTERMINALID = " ",
                         CSOLDCLIENTCODE = " ",
                         CSOLDCLIENTNAME = " ",
                         NSOLDFINALRATE = 0,
                         NSOLDBROKPERCONTRACT = 0,
                     });
                }
                else
                {
                    loMTCData.Add(new ManualTransEntryMTCParam
                    {
                        CSCRIPCODE = " ",
                        NQUANTITY = 0,
                        NDISPLAYQTY = 0,
                        CCLIENTCODE = " ",
                        CORDERNUMBER = " ",
                        CTRADENUMBER = " ",
                        CORDERTIME = "00:00:01",
                        CTRADETIME = "00:00:01",
                        COLDCLIENTID = " ",
                        CSAUDATYPE = " ",
                        NMARKETRATE = 0,
                        NFINALRATE = 0,
                        CTERMINAL = " ",
                        NSTRIKEPRICE = 0,
                        COPTIONTYPE = " ",
                        CBRCODE = " ",
                        NBROKPERCONTRACT = 0,
                        NPRODUCTCODE = 0,
                        CTRADINGMEMBERCODE = " ",
                        NAOPOFLAG = 0,
                        CCTCLTERMINALID = " ",
                        CSOLDCLIENTCODE = " ",
                        CSOLDCLIENTNAME = " ",
                        NSOLDFINALRATE = 0,
                        NSOLDBROKPERCONTRACT = 0,
                    });
                }

                grdMTCEntry.ItemsSource = loMTCData;
                //For better focus on the Last Row and edit 
                grdMTCEntry.View.CommitEditing();
                grvwMTCEntry.MoveLastRow();
                grdMTCEntry.View.FocusedRowHandle = loMTCData.Count - 1;
                grdMTCEntry.SelectedItem = grdMTCEntry.GetRow((loMTCData.Count - 1));

                // Same focus order as in RefreshData: first editable order/trade column, else
                // scrip code.
                if (colOrderNo.AllowEditing == DefaultBoolean.True)
                {
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        grvwMTCEntry.ShowEditor("CORDERNUMBER");
                    });
                }
                else if (colOrderTime.AllowEditing == DefaultBoolean.True)
                {
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        grvwMTCEntry.ShowEditor("CORDERTIME");
                    });
                }
                else if (colTradeNo.AllowEditing == DefaultBoolean.True)
                {
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        grvwMTCEntry.ShowEditor("CTRADENUMBER");
                    });
                }
                else if (colTradeTime.AllowEditing == DefaultBoolean.True)
                {
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        grvwMTCEntry.ShowEditor("CTRADETIME");
                    });
                }
                else
                {
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        grvwMTCEntry.ShowEditor("CSCRIPCODE");
                    });
                    GridCol = "Scrip";
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Check Validation

        //Sauda Entry Validation for Each Row Client Side
        private bool CheckValidation(Int32 lnFocusRowHandle)
        {
            // Checks one row in a fixed order and stops at the first failure, showing a message on
            // the failing column: CTC sold-client checks, client, scrip and expiry, market rate,
            // quantity, odd lot, then net rate/brokerage.
            string scalevel = string.Empty;
            if (OptionName == "brDailyPurch84")
            {
                // In CTC mode messages about the main client are prefixed "Bought ".
                scalevel = "Bought ";
                //Check Sold Client Code Can not Empty
                if (string.IsNullOrEmpty(Convert.ToString(grdMTCEntry.GetCellValue(lnFocusRowHandle, "CSOLDCLIENTCODE"))))
                {
                    MessageHelper.Show("Sold Client Code Cannot be Empty", "Client Code Problem", true, grdMTCEntry, grdMTCEntry.Columns["CSOLDCLIENTCODE"]);
                    return false;
                }

                // A sold row needs either a net rate or a brokerage per contract; both zero fails.
                if (Convert.ToDouble(grdMTCEntry.GetCellValue(lnFocusRowHandle, "NSOLDFINALRATE")) == 0 && Convert.ToDouble(grdMTCEntry.GetCellValue(lnFocusRowHandle, "NSOLDBROKPERCONTRACT")) == 0)
                {
                    MessageHelper.Show("Sold Net Rate / Brok_Cont cannot be Equal to Zero", "Net Rate / Brok_Cont  Problem", true, grdMTCEntry, grdMTCEntry.Columns["NSOLDFINALRATE"]);
                    return false;
                }

                if (Convert.ToString(grdMTCEntry.GetCellValue(lnFocusRowHandle, "CSOLDCLIENTCODE")) == Convert.ToString(grdMTCEntry.GetCellValue(lnFocusRowHandle, "CCLIENTCODE")))
                {
                    MessageHelper.Show("Bought and Sold Client Code Cannot be same", "Client Code Problem", true, grdMTCEntry, grdMTCEntry.Columns["CSOLDCLIENTCODE"]);
                    return false;
                }

            }

            //Check Client Code Can not Empty

            if (string.IsNullOrEmpty(Convert.ToString(grdMTCEntry.GetCellValue(lnFocusRowHandle, "CCLIENTCODE"))))
            {
                MessageHelper.Show(scalevel + "Client Code Cannot be Empty", "Client Code Problem", true, grdMTCEntry, colClientCode);
                return false;
            }
            else if (tcActive == "N")
            {
                MessageHelper.Show(scalevel + "Client Code has been marked as inactive", "Client Code Problem", true, grdMTCEntry, colClientCode);
                return false;
            }

            if (string.IsNullOrEmpty(Convert.ToString(grdMTCEntry.GetCellValue(lnFocusRowHandle, "CSCRIPCODE"))))
            {
                MessageHelper.Show("Scrip Code Cannot be Empty", "Scrip Code Problem", true, grdMTCEntry, colScripCode);
                return false;
            }
            else
            {
                if (tcBooktypeCode == "FU" || tcBooktypeCode == "FA" || tcBooktypeCode == "YF" || tcBooktypeCode == "FB")
                {
                    // Uses the transaction date from Refresh and the expiry of the scrip last
                    // accepted.
                    if (tdTransactionDate > tdExpirydate)
                    {
                        MessageHelper.Show("Scrip selected has already expired", "Scrip Expiry Problem", true, grdMTCEntry, colScripCode);
                        return false;
                    }
                }
                //Check For  Null Market Rate
                if (Convert.ToDouble(grdMTCEntry.GetCellValue(lnFocusRowHandle, "NMARKETRATE")) == 0)
                {
                    MessageHelper.Show(scalevel + "Market Rate cannot be Less than or Equal to Zero", "Market Rate Problem", true, grdMTCEntry, colMarketRate);
                    return false;
                }

                //Check For Null Quantity
                else if (Convert.ToDouble(grdMTCEntry.GetCellValue(lnFocusRowHandle, "NDISPLAYQTY")) == 0)
                {
                    MessageHelper.Show("Quantity cannot be Less than or Equal to Zero", "Quantity Problem", true, grdMTCEntry, colQuantity);
                    return false;
                }
                //Check for odd Lot Quantity
                else
                {
                    if (tcBooktypeCode != "C " && (leExchBookType.SelectedItem as getSettlementMaster).WAPOPERATION.Trim() != "M" && (tcBooktypeCode != "FU" || tcBooktypeCode != "FA" || tcBooktypeCode != "YF" || tcBooktypeCode != "FB") && tnMarkLot != 0)
                    {
                        // IEEERemainder rounds the quotient to the nearest integer, so a
                        // non-multiple gives a non-zero result. For example, 150 with lot 100
                        // gives -50 (odd lot) and 200 gives 0.
                        var llrem = Math.IEEERemainder(Convert.ToDouble(tnQuantity), Convert.ToDouble(tnMarkLot));
                        if (llrem != 0)
                        {
                            MessageHelper.Show("Quantity Specified is Odd Lot Quantity", "Quantity Problem", true, grdMTCEntry, colQuantity);
                            return false;
                        }
                    }
                    // Zero net rate is allowed only with a non-zero brokerage per contract; with a
                    // net rate set, a parent client may not have a net rate below market rate.
                    if (Convert.ToDouble(grdMTCEntry.GetCellValue(lnFocusRowHandle, "NFINALRATE")) == 0)
                    {
                        if (Convert.ToDouble(grdMTCEntry.GetCellValue(lnFocusRowHandle, "NBROKPERCONTRACT")) == 0)
                        {
                            MessageHelper.Show(scalevel + "Net Rate / Brok_Cont cannot be Equal to Zero", "Net Rate / Brok_Cont  Problem", true, grdMTCEntry, colNetRate);
                            return false;
                        }
                    }
                    else
                    {
                        if (Convert.ToDouble(grdMTCEntry.GetCellValue(lnFocusRowHandle, "NFINALRATE")) < Convert.ToDouble(grdMTCEntry.GetCellValue(lnFocusRowHandle, "NMARKETRATE")) && tcParent == "Y")
                        {
                            MessageHelper.Show("Net Rate will result in Negative Brokerage. Accept the Rate.", "Negative Brokerage", true, grdMTCEntry, colNetRate);
                            return false;
                        }
                    }
                    return true;
                }
            }
        }
        #endregion

        #region Others Functions

        /*              Validation Checking When Client Code is not Valid or Valid
         *              Valid Client Code   Blank   Checkout  Active     Clear Code
         *              True                True    True       True       False 
         *              False               True    False/True True       True  
         *              False               False   True/False False      True  
         *              True                True    True       True       False 
        */
        private void ClearClientDetails(int lnRowhandle)
        {
            // Writes the cached name, branch and client code back into the row and zeroes product
            // and rates; CTC sold columns get the same cached name and branch.
            grdMTCEntry.SetCellValue(lnRowhandle, grdMTCEntry.Columns["CCLIENTNAME"], tcClientName);
            grdMTCEntry.SetCellValue(lnRowhandle, grdMTCEntry.Columns["CBRCODE"], tcBrCode);
            grdMTCEntry.SetCellValue(lnRowhandle, grdMTCEntry.Columns["COLDCLIENTID"], tcClientCode);
            grdMTCEntry.SetCellValue(lnRowhandle, grdMTCEntry.Columns["CSAUDATYPE"], string.Empty);
            grdMTCEntry.SetCellValue(lnRowhandle, grdMTCEntry.Columns["NPRODUCTCODE"], 0);
            grdMTCEntry.SetCellValue(lnRowhandle, grdMTCEntry.Columns["NFINALRATE"], 0);
            grdMTCEntry.SetCellValue(lnRowhandle, grdMTCEntry.Columns["NBROKPERCONTRACT"], 0);

            grdMTCEntry.SetCellValue(lnRowhandle, grdMTCEntry.Columns["CSOLDCLIENTNAME"], tcClientName);
            grdMTCEntry.SetCellValue(lnRowhandle, grdMTCEntry.Columns["CSOLDBRCODE"], tcBrCode);
            grvwMTCEntry.CommitEditing();
        }

        //Function to calculate Net Rate
        private void CalculateNetRate(double tnQuantity, int tnRowHandle, string CalledFrom)
        {
            // Sends the rate request only for a non-zero quantity and a known client. The
            // parameter hides the field of the same name, so the converted quantity stays local to
            // this call.
            try
            {
                if (tnQuantity != 0)
                {
                    // Positive quantities are buys and negative ones sells; for example -50 gives
                    // "S".
                    if (tnQuantity > 0)
                        tcBuysellType = "B";
                    else
                        tcBuysellType = "S";

                    ManualTransEntryMTCParam mainEntry = grdMTCEntry.CurrentItem as ManualTransEntryMTCParam;

                    if (tcOperation == "X" || tcOperation == "XC" || tcOperation == "E" || tcOperation == "UC" || tcOperation == "M " || tcOperation == "MC" || tcOperation == "MS" || tcOperation == "MG" || tcOperation == "U " || tcOperation == "UC" || tcOperation == "FX" || tcOperation == "FC" || tcOperation == "XO" || tcOperation == "UT")
                    {
                        // For these operations the lot quantity is the absolute display quantity;
                        // otherwise it is zero.
                        mainEntry.nLotquantity = Math.Abs(mainEntry.NDISPLAYQTY);
                        if (tcOperation == "X" || tcOperation == "XC" || tcOperation == "E" || tcOperation == "UC" || tcOperation == "FX" || tcOperation == "FC" || tcOperation == "XO")
                        {
                            // Converts the typed quantity by the scrip's unit pair with the fixed
                            // factors shown; unmatched pairs divide by the base unit, so 10 with
                            // base unit 5 becomes 2.
                            if (tcUnitofTrading == "MT" && tcUnitofMeasurement == "Kgs.")
                                tnQuantity = ((tnQuantity * 1000) / tnBaseunit);
                            else if (tcUnitofTrading == "Bales" && tcUnitofMeasurement == "\'Qntl")
                                tnQuantity = ((tnQuantity * 1.7) / tnBaseunit);
                            else if (tcUnitofTrading == "MT" && tcUnitofMeasurement == "Qntl")
                                tnQuantity = ((tnQuantity * 10) / tnBaseunit);
                            else if (tcUnitofTrading == "Kgs." && tcUnitofMeasurement == "Gms.")
                                tnQuantity = ((tnQuantity * 1000) / tnBaseunit);
                            else if (tcUnitofTrading == "Bales" && tcUnitofMeasurement == "Bags")
                                tnQuantity = ((tnQuantity * 500) / tnBaseunit);
                            else if (tcUnitofTrading == "Bales" && tcUnitofMeasurement == "Maund")
                                tnQuantity = ((tnQuantity * 170) / 37.3242);
                            else if (tcUnitofTrading == "Bales" && tcUnitofMeasurement == "Candy")
                                tnQuantity = ((tnQuantity * 170) / 355.62);
                            else if (tcUnitofTrading == "Gallons" && tcUnitofMeasurement == "Gallons")
                                tnQuantity = tnQuantity * 4200;
                            else if (tcUnitofTrading == "Curr-ency" && tcUnitofMeasurement == "Currency")
                                tnQuantity = tnQuantity * tnBaseunit;
                            else
                                tnQuantity = tnQuantity / tnBaseunit;
                        }
                        else if (tcOperation == "M " || tcOperation == "MC" || tcOperation == "MS" || tcOperation == "MG")
                            tnQuantity = (tnQuantity * tnTradeablelot * tnGeneralnumerator) / tnGeneraldenominator;
                        else if (tcOperation == "U " || tcOperation == "UT")
                            tnQuantity = (tnQuantity * tnTradeablelot * tnGeneralnumerator * tnPricenumerator) / (tnGeneraldenominator * tnPricedenominator);
                    }
                    else
                        if (mainEntry != null)
                            mainEntry.nLotquantity = 0;

                    // In CTC mode the direction comes from the triggering column instead of the
                    // sign: calls tagged ValidClientCCLIENTCODE are sent as "S", all others as
                    // "B".
                    if (OptionName == "brDailyPurch84")
                    {
                        if (CalledFrom == "ValidClientCCLIENTCODE")
                            tcBuysellType = "S"; //For Sold Client Sell quantity will be '-'
                        else
                            tcBuysellType = "B"; //For Bought Client Buy quantity will be '+'
                    }

                    // NQUANTITY stores the converted quantity, while NDISPLAYQTY keeps what was
                    // typed.
                    grdMTCEntry.SetCellValue(tnRowHandle, grdMTCEntry.Columns["NQUANTITY"], tnQuantity);
                    if (tcClientCode != "")
                    {
                        // Calling function to fetch the Net Rate and Brokerage         
                        loService = ServiceFactory.CreateDayToDayClient();
                        loService.ClientNetRateDtlsCompleted += new EventHandler<DayToDayProxy.ClientNetRateDtlsCompletedEventArgs>(loService_ClientNetRateDtlsCompleted);
                        // CalledFrom travels as the user state, so the callback knows whether to
                        // fill the bought or the sold rate columns.
                        loService.ClientNetRateDtlsAsync(tcExchcode, tcExchangeOperation, tcBooktypeCode, tnProductCode, tcClientCode, tcInternalClientCode, tcScripCode, tdTransactionDate, tcBuysellType, tnMarketRate, tnStrikePrice, tcInstrumentType, tnQuantity, CalledFrom);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region WCFCallBacks

        //Service Call Back for Mtc Exp Master Details
        private void loService_getMasterDtlsCompleted(object sender, DayToDayProxy.getMasterDtlsCompletedEventArgs e)
        {
            // Detaches itself and clears the busy flag before reading the reply.
            loService.getMasterDtlsCompleted -= new EventHandler<DayToDayProxy.getMasterDtlsCompletedEventArgs>(loService_getMasterDtlsCompleted);
            IsLoading = false;
            try
            {
                List<ListContainer> loEx = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out loEx, true, "", ""))
                {
                    //For Bind ProductCombo 
                    ccboProdCat.ItemsSource = _getProduct = DeCompressor.Execute<List<ProductDetails>>(loEx[0].ListItem, "");
                    if (_getProduct != null && _getProduct.Count > 0)
                    {
                        var loProduct = (List<ProductDetails>)ccboProdCat.ItemsSource;
                        // Selects the product whose code is "0" as the default; if several match,
                        // the last one wins.
                        for (int i = 0; i <= _getProduct.Count - 1; i++)
                        {
                            if (loProduct[i].productCode.ToString() == "0")
                                ccboProdCat.SelectedIndex = i;
                        }
                    }
                    //For getExchParam
                    _getExchParam = DeCompressor.Execute<List<GetExcWiseSetupParam>>(loEx[2].ListItem, "");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Replaces the settlement list only when the reply has entries; a failed reply empties it,
        /// while an empty successful reply leaves the old list in place.
        /// </summary>
        private void loWebSrv_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs Se)
        {
            loWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            this.IsLoading = false;

            try
            {
                if (DeCompressor.ErrorHandle(Se.Error, "", null, "") && DeCompressor.Execute(Se.Result, out _listSettlementEntity, true, "", ""))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        leExchBookType.ItemsSource = _listSettlementEntity;
                        SetExchangeBookType();                    
                    }
                }
                else
                {
                    leExchBookType.ItemsSource = null;
                 }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same as the handler above but checks Se.Error directly and passes false to
        /// DeCompressor.Execute.
        /// </summary>
        void loWebSrv_getSettlementmasterCompleted1(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs Se)
        {
            loWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted1);
            this.IsLoading = false;

            try
            {
                if (Se.Error == null && DeCompressor.ErrorHandle(Se.Error, "", null, "") && DeCompressor.Execute(Se.Result, out _listSettlementEntity, false, "", ""))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        leExchBookType.ItemsSource = _listSettlementEntity;
                        SetExchangeBookType();
                    }
                }
                else
                {
                    leExchBookType.ItemsSource = null;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void loService_CompanyForExchange_BooktypeCompleted(object sender, DayToDayProxy.CompanyForExchange_BooktypeCompletedEventArgs e)
        {
            // Hides the search loading panel whatever the outcome, since this reply may answer a
            // search.
            frmSearch.GridControl.ShowLoadingPanel = false;
            loService.CompanyForExchange_BooktypeCompleted -= new EventHandler<DayToDayProxy.CompanyForExchange_BooktypeCompletedEventArgs>(loService_CompanyForExchange_BooktypeCompleted);
            try
            {
                // _getScrips is the list that scrip code edits are validated against.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _getScrips, true, "", ""))
                {
                    colScripCode.AllowEditing = DefaultBoolean.True;

                    //search fill
                    if (e.UserState != null && Convert.ToString(e.UserState) == "Search")
                            frmSearch.ItemsSource = _getScrips;
                    
                    grvwMTCEntry.CommitEditing();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Parses a "rate|brokerage" reply, for example "101.5|0.25" gives net rate 101.5 and
        /// brokerage 0.25, and stores the rate as NORIGINALFINALRATE, the base for the 2.5% band
        /// check.
        /// </summary>
        void loService_ClientNetRateDtlsCompleted(object sender, DayToDayProxy.ClientNetRateDtlsCompletedEventArgs e)
        {
            loService.ClientNetRateDtlsCompleted -= new EventHandler<DayToDayProxy.ClientNetRateDtlsCompletedEventArgs>(loService_ClientNetRateDtlsCompleted);
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    tcNetBrokRate = string.Empty;
                    tcNetBrokRate = e.Result.ToString();

                    lcArrVal = tcNetBrokRate.Split(new string[] { "|" }, StringSplitOptions.None);

                    tnNetRate = Convert.ToDouble(lcArrVal[0]);
                    tnBrokCont = Convert.ToDouble(lcArrVal[1]);

                    grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["NORIGINALFINALRATE"], tnNetRate);
                    
                    // The bought columns are filled for ValidClientCCLIENTCODE and the sold
                    // columns otherwise; a non-zero rate moves the cursor and tab stop to the rate
                    // column, zero moves them to brokerage.
                    if (e.UserState.ToString() == "ValidClientCCLIENTCODE")
                    {
                        if (tnNetRate != 0)
                        {
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                grvwMTCEntry.ShowEditor("NFINALRATE");
                            });

                            grdMTCEntry.Columns["NFINALRATE"].TabStop = true;
                            grdMTCEntry.Columns["NBROKPERCONTRACT"].TabStop = false;
                        }
                        else
                        {
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                grvwMTCEntry.ShowEditor("NBROKPERCONTRACT");
                            });

                            grdMTCEntry.Columns["NFINALRATE"].TabStop = false;
                            grdMTCEntry.Columns["NBROKPERCONTRACT"].TabStop = true;
                        }
                        grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["NFINALRATE"], tnNetRate);
                        grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["NBROKPERCONTRACT"], tnBrokCont);
                    }
                    else
                    {
                        if (tnNetRate != 0)
                        {
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                grvwMTCEntry.ShowEditor("NSOLDFINALRATE");
                            });

                            grdMTCEntry.Columns["NSOLDFINALRATE"].TabStop = true;
                            grdMTCEntry.Columns["NSOLDBROKPERCONTRACT"].TabStop = false;
                        }
                        else
                        {
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                grvwMTCEntry.ShowEditor("NSOLDBROKPERCONTRACT");
                            });

                            grdMTCEntry.Columns["NSOLDFINALRATE"].TabStop = false;
                            grdMTCEntry.Columns["NSOLDBROKPERCONTRACT"].TabStop = true;
                        }

                        grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["NSOLDFINALRATE"], tnNetRate);
                        grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["NSOLDBROKPERCONTRACT"], tnBrokCont);
                    }
                    grvwMTCEntry.CommitEditing();
                }
                else
                {
                    // On a service error the cursor returns to the client code so it can be
                    // re-entered.
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        grvwMTCEntry.ShowEditor("CCLIENTCODE");
                    });
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Second stage of Save: with the file uploaded, asks the service to import it under the
        /// name the uploader reports, the current settlement and the entry date.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            IsLoading = true;
            try
            {
                tnConvertqtystring = 1;
                tcFilepath = string.Empty;

                loService = ServiceFactory.CreateDayToDayClient();
                loService.SaveManualTransEntryCompleted += new EventHandler<DayToDayProxy.SaveManualTransEntryCompletedEventArgs>(loService_SaveManualTransEntryCompleted);
                bool lChangeRate = false;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();

                if (OptionName == "brDailyPurch84")
                {
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "DAILY PURCHASES/SALES MENU - Manual sauda Entry (CTC) - Save Click", 84);
                    // lChangeRate is sent as true only in CTC mode.
                    lChangeRate = true;
                }
                else
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "DAILY PURCHASES/SALES MENU - Manual sauda Entry (MTC) - Save Click", 83);

                string fileName1 = string.Empty;
                DateTime Entrydate = DateTime.ParseExact(Helper.year4Dig(dtEntrydate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                //Service to Save the Data To WCF
                loService.SaveManualTransEntryAsync(tcExchcode, tcBooktypeCode, tnSettlement, e.ItemInfo.Name, tcExchangeOperation , Entrydate,  tcFilepath, tcBooktype, tnConvertqtystring, fileName1, lChangeRate);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On success unbinds the grid, unlocks the header and shows the service's result text; on
        /// error the grid keeps its rows.
        /// </summary>
        void loService_SaveManualTransEntryCompleted(object sender, DayToDayProxy.SaveManualTransEntryCompletedEventArgs e)
        {
            loService.SaveManualTransEntryCompleted -= new EventHandler<DayToDayProxy.SaveManualTransEntryCompletedEventArgs>(loService_SaveManualTransEntryCompleted);
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    grdMTCEntry.ItemsSource = null;
                    ControlsEnableDissable(true, true, true, true, true);
                    BtnEnableDissable(true, false, false);
                    MessageHelper.Show(e.Result, "", dtxtTransactionDate);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The checked radio button's caption is the filter, for example "A", "0-9" or "All".
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                searchFilter = string.Empty;
                searchFilter = (((System.Windows.Controls.ContentControl)sender).Content).ToString();
                this.SearchClick(searchFilter);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// One handler serves three requests, told apart by user state: "ValidClient"+column
        /// validates a typed client, "ClDetails"+column checks status and parent, and anything else
        /// is a search result.
        /// </summary>
        void loService_getMTCClientListCompleted(object sender, DayToDayProxy.getMTCClientListCompletedEventArgs e)
        {
            IsLoading = false;

            try
            {
                if (e.UserState.Equals("ValidClientCSOLDCLIENTCODE") || e.UserState.Equals("ValidClientCCLIENTCODE"))
                {
                    if (DeCompressor.ErrorHandle(e.Error, "Service Message", grvwMTCEntry, "") && DeCompressor.Execute(e.Result, out _getClient, false, "", ""))
                    {
                        lError = true;
                        if (_getClient.Count > 0)
                        {
                            // The first returned account is taken as the client.
                            tcClientCode = Convert.ToString(_getClient[0].AccountCode);
                            tcClientName = Convert.ToString(_getClient[0].AccountName);
                            tcBrCode = Convert.ToString(_getClient[0].BranchCode);
                            tcInternalClientCode = Convert.ToString(_getClient[0].Code);

                            grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CSAUDATYPE"], Convert.ToString(tcTransactionCode));
                            grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["NPRODUCTCODE"], tnProductCode);

                            // Scrip, market rate and option type are reread from the focused row,
                            // so the rate request uses the row's current values.
                            tcScripCode = System.Convert.ToString(grdMTCEntry.GetCellValue(grvwMTCEntry.FocusedRowHandle, "CSCRIPCODE"));
                            tnMarketRate = System.Convert.ToDouble(grdMTCEntry.GetCellValue(grvwMTCEntry.FocusedRowHandle, "NMARKETRATE"));
                            tcInstrumentType = System.Convert.ToString(grdMTCEntry.GetCellValue(grvwMTCEntry.FocusedRowHandle, "COPTIONTYPE"));
                            if (e.UserState.Equals("ValidClientCCLIENTCODE"))
                            {
                                grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CCLIENTNAME"], Convert.ToString(tcClientName));
                                grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CBRCODE"], Convert.ToString(tcBrCode));
                                grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["COLDCLIENTID"], Convert.ToString(tcClientCode));
                            }
                            else if (e.UserState.Equals("ValidClientCSOLDCLIENTCODE"))
                            {
                                grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CSOLDCLIENTNAME"], Convert.ToString(tcClientName));
                                grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CSOLDBRCODE"], Convert.ToString(tcBrCode));
                                grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["COLDCLIENTID"], Convert.ToString(tcClientCode));
                            }

                            grvwMTCEntry.CommitEditing();
                            // Continues the chain to the rate request, passing the user state so
                            // the reply lands in the matching columns.
                            CalculateNetRate(tnQuantity, grdMTCEntry.View.FocusedRowHandle, e.UserState.ToString());
                        }
                        else
                        {
                            MessageHelper.Show("Data does not exists for criteria specified", "Invalid Client Code", true, grdMTCEntry, colClientCode);
                        }
                        tcActive = "Y";
                    }
                    else
                    {
                        // An inactive client is reported through the error text; it marks tcActive
                        // "N" and reopens the client code editor so validation will block the row.
                        if (Convert.ToString(e.Error).ToLower().Contains("inactive"))
                        {
                            grdMTCEntry.CurrentColumn = grdMTCEntry.Columns["CCLIENTCODE"];
                            tcActive = "N";
                            grdMTCEntry.View.ShowEditor();
                        }
                        return;
                    }
                }
                else if (e.UserState.Equals("ClDetailsCSOLDCLIENTCODE") || e.UserState.Equals("ClDetailsCCLIENTCODE"))
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _getClDtls, false, "", ""))
                    {
                        tcActive = Convert.ToString(_getClDtls[0].ACTIVE);
                        tcContractBrokerage = Convert.ToString(_getClDtls[0].CCONTRACTBROKERAGE);
                        tcParent = Convert.ToString(_getClDtls[0].PARENT);
                        // The Active cell is set to "Y" before the status is checked.
                        grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, colActive, "Y");

                        if (tcActive == "N")
                        {
                            ClearClientDetails(grdMTCEntry.View.FocusedRowHandle);
                            MessageHelper.Show("Client code has been marked as inactive", "Client Code Problem", true, grdMTCEntry, colClientCode);
                            return;
                        }

                        // A parent client is rejected here; ClearClientDetails writes the cached
                        // client values back into the row.
                        if (tcParent == "Y")
                        {
                            ClearClientDetails(grdMTCEntry.View.FocusedRowHandle);
                            MessageHelper.Show("Parent Broker can be specified only at the beginning of transaction", "Parent Broker Problem", true, grdMTCEntry, colClientCode);
                            return;
                        }

                    }
                    
                }
                else
                {
                    //search fill
                    lSearchOpen =false;
                    // Search results rebuild the window columns for the current GridCol before
                    // binding.
                    frmSearch.Columns.Clear();
                    CreateSearchWindow();
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _getClient, false, "", ""))
                    {
                        //GridControl
                        frmSearch.ItemsSource = _getClient;
                    }
                    else
                    {
                        frmSearch.ItemsSource = null;
                        // The "No Data Found" message is skipped when the search was triggered by
                        // the window's refresh.
                        if (!frmSearch.IsRefreshClick)
                            MessageHelper.Show("No Data Found");
                    }
                    frmSearch.GridControl.ShowLoadingPanel = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void loService_getCheckLockStatusCompleted(object sender, DayToDayProxy.getCheckLockStatusCompletedEventArgs e)
        {
            loService.getCheckLockStatusCompleted -= new EventHandler<DayToDayProxy.getCheckLockStatusCompletedEventArgs>(loService_getCheckLockStatusCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    int lnLockStatus = Convert.ToInt32(e.Result);
                    // A result of 0 marks the settlement as locked; any other value unlocks it.
                    lSettleLock = (lnLockStatus == 0);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Events

         /// <summary>
         /// Loads settlements when the list is empty or has no NM, NN or RN group opening on the
         /// chosen date, and clears the selection because it may not exist in the new list.
         /// </summary>
         private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
         {
             try
             {
                if (leExchBookType.ItemsSource == null)
                {
                    leExchBookTypeLoad();
                    leExchBookType.EditValue = null;
                }
                else
                {
                    _ListFilled = (List<getSettlementMaster>)leExchBookType.ItemsSource;
                    int lcount = _ListFilled.Where(p => ((p.OP_DATE).Equals(dtxtTransactionDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN"))).Count();
                    if (lcount == 0) //if not found in settlement-master
                    {
                        leExchBookTypeLoad();
                        leExchBookType.EditValue = null;
                    }
                }
             }
             catch(Exception ex)
             {
                 IsLoading = false;
                 LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

             }
        }

        private void ccboTransactionType_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the drop-down so the combo can be used from the keyboard.
            if (e.Key == Key.Space)
            {
                ccboTransactionType.ShowPopup();
            }
        }

        private void ccboProdCat_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboProdCat.ShowPopup();
            }
        }

        /// <summary>
        /// MTC mode only: looks up the exchange/operation in the exchange parameters, and when the
        /// first match has CMainMember "N" disables every button; otherwise Refresh is enabled. No
        /// match leaves the buttons as they were.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (OptionName == "brDailyPurch83")
                {
                    if (!string.IsNullOrWhiteSpace(leExchBookType.Text) && leExchBookType.ItemsSource != null)
                    {
                        tcOperation = (leExchBookType.SelectedItem as getSettlementMaster).OPERATION.ToString();
                        tcExchcode = (leExchBookType.SelectedItem as getSettlementMaster).EXCHCODE.ToString();

                        if (_getExchParam!= null && _getExchParam.Count > 0)
                        {
                            var linqResult = _getExchParam.Where(o => o.CExchangeCode.Equals(tcExchcode) && o.COperation.Equals(tcOperation));
                            List<GetExcWiseSetupParam> llstResult = linqResult.ToList();
                            if (llstResult != null && llstResult.Count > 0)
                            {
                                if (llstResult[0].CMainMember == "N")
                                {
                                    BtnEnableDissable(false, false, false);
                                    MessageHelper.Show("You are not allow to insert in this module", "Main Member Issue", leExchBookType);
                                    return;
                                }
                                else
                                    BtnEnableDissable(true, false, false);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void leExchBookType_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                leExchBookType.ShowPopup();
            }
        }

        private void dtxtTransactionDate_LostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            // Picking any date other than today drops the settlement list, so the next date-button
            // click reloads it.
            if (tdStartDate != dtxtTransactionDate.DateTime)
            {
                leExchBookType.ItemsSource = null;
                leExchBookType.Text = string.Empty;

            }
        }

        private void grvwMTCEntry_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Enter commits the open cell, which raises CellValueChanged and its checks.
            if (e.Key == System.Windows.Input.Key.Return)
            {
                //Commiting editing
                this.grvwMTCEntry.CommitEditing();
            }
        }

        //Function to Validate if focus is on the end of the Grid Row
        private bool ShouldCreateNewRow(GridControl grid, TableView view, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                // Tab on the last visible column of the last row, or Enter on one of the last
                // four, counts as leaving the row; with 20 visible columns Enter qualifies from
                // visible index 16.
                if (e.Key == System.Windows.Input.Key.Tab)
                    return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1;
                else if (e.Key == System.Windows.Input.Key.Return)
                    return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex >= view.VisibleColumns.Count - 4;
                else
                    return false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        //Function to Validate if focus is not on the end of the Grid Row
        private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, System.Windows.Input.KeyEventArgs e)
        {
            //MTC Entry Should be linear, that is only Tab will cause the Row Change
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 && e.Key == System.Windows.Input.Key.Tab;
        }

        //Function to Add Empty Row
        private void AddNewRow_ItemClick(object sender, ItemClickEventArgs e)
        {
            //Error Handling is Done
            try
            {
                // A row is added only when the current one passes validation.
                if (CheckValidation(grvwMTCEntry.FocusedRowHandle))
                    CreateRow();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        private void DeleteRow_ItemClick(object sender, ItemClickEventArgs e)
        {
            // The grid always keeps at least one row.
            if (grvwMTCEntry.FocusedRowHandle == 0 && grdMTCEntry.VisibleRowCount == 1)
            {
                MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                return;
            }
            grvwMTCEntry.DeleteRow(grvwMTCEntry.FocusedRowHandle);
        }

        //Search Closed
        void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                // Re-attaching on every close means SearchDone can gain one more subscription each
                // time the window closes.
                frmSearch.SearchDone += frmSearch_SearchDone;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        //Setting Row to Search Focused Row
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                // Scrip search writes the code into the focused row and commits, which runs the
                // scrip check in CellValueChanged.
                if (completedWork && GridCol == "Scrip")
                {
                    ModScripMTC _dataItem = frmSearch.GridControl.SelectedItem as ModScripMTC;

                    if (_dataItem == null) 
                    {
                        System.Windows.MessageBox.Show("Scrip code does not selected");
                        return; 
                    }

                    grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, colScripCode, _dataItem.CSCRIPCODE);
                    grvwMTCEntry.CommitEditing();
                    frmSearch.Hide();
                }
                else if (completedWork)
                {
                    ModClientMTC _dataItem = frmSearch.GridControl.SelectedItem as ModClientMTC;

                    if (_dataItem != null)
                    {
                        // Client search fills the bought or sold columns by BougtClientFocus,
                        // stamps client id, transaction code and product, then moves the cursor to
                        // the quantity.
                        completedWork = false;
                        if (_dataItem.AccountCode == "")
                        {
                            MessageHelper.Show("No record has been selected.", "Invalid Data", true, grdMTCEntry, colClientCode);
                        }
                        else
                        {
                            tcClientCode = _dataItem.AccountCode;
                            tcInternalClientCode = _dataItem.Code;

                            //if search is called from bought client focus
                            if (BougtClientFocus)
                            {
                                grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CCLIENTCODE"], _dataItem.AccountCode);
                                grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CCLIENTNAME"], _dataItem.AccountName);
                                grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CBRCODE"], _dataItem.BranchCode);
                            }
                            //if client search is opened focused on sold client
                            else
                            {
                            grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CSOLDCLIENTCODE"], _dataItem.AccountCode);
                            grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CSOLDCLIENTNAME"], _dataItem.AccountName);
                            grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CSOLDBRCODE"], _dataItem.BranchCode);
                            }

                            grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["COLDCLIENTID"], _dataItem.AccountCode);
                            grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["CSAUDATYPE"], tcTransactionCode);
                            grdMTCEntry.SetCellValue(grdMTCEntry.View.FocusedRowHandle, grdMTCEntry.Columns["NPRODUCTCODE"], tnProductCode);

                            //Quantity Field Focus
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                grvwMTCEntry.ShowEditor("NDISPLAYQTY");
                            });
                            
                        }
                        grvwMTCEntry.CommitEditing();
                        frmSearch.Hide();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        //function call to get the client details
        private void getClientDetail(string tcClientCode,string OptName)
        {
            //bind GridColumn with client search query
            lcSql = string.Empty;
            loService = ServiceFactory.CreateDayToDayClient();
            // Outside a pending search the typed code is validated against the account list;
            // during one, the client-details query is sent instead. Both tag the request with the
            // column name so the reply knows its target.
            if (!lSearchOpen)
            {
                // Single quotes are doubled because the code goes into a quoted SQL literal.
                lcSql = " and Ldfibs.Oowncode = '" + (tcClientCode ?? string.Empty).Replace("'", "''") + "' ";
                lcSql += " and Substr(Ldfibs.Code,1,2)='In' ";
                IsLoading = true;
                loService.getMTCClientListCompleted += new EventHandler<DayToDayProxy.getMTCClientListCompletedEventArgs>(loService_getMTCClientListCompleted);
                loService.getMTCClientListAsync(lcSql, "Client", "ValidClient" + OptName);
            }
            else // with acccount entry
            {
                IsLoading = true;
                lcSql = " and Cldetail.Oowncode = '" + (tcClientCode ?? string.Empty).Replace("'", "''") + "' ";
                loService.getMTCClientListCompleted += new EventHandler<DayToDayProxy.getMTCClientListCompletedEventArgs>(loService_getMTCClientListCompleted);
                loService.getMTCClientListAsync(lcSql, "Valid", "ClDetails" + OptName);
            }
            
        }
        
        private void grvwMTCEntry_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                // Empty values skip every check below, including the rate band check.
                if (!string.IsNullOrEmpty(Convert.ToString(e.Value)))
                {
                    if (e.Column.FieldName == "CCLIENTCODE" || e.Column.FieldName == "CSOLDCLIENTCODE")
                    {
                        // Resets the status so an old "N" does not block the new client before its
                        // lookup returns.
                        tcActive = "";
                        tcClientCode = e.Value.ToString();
                        getClientDetail(tcClientCode, e.Column.FieldName);
                    }
                    else if (e.Column.FieldName == "CORDERNUMBER")
                    {
                        decimal lnOrderNo = Convert.ToDecimal(e.Value);
                        if (lnOrderNo <= 0)
                        {
                            MessageHelper.Show("Order Number cannot be Less than or equal to Zero", "Order Number Problem", true, grdMTCEntry, colOrderNo);
                            return;
                        }
                    }
                    else if (e.Column.FieldName == "CTRADETIME")
                    {
                        lcOrderTime = e.Value.ToString();
                        DateTime resultDateOrderTime;
                        // Time must be exactly HH:mm:ss in 24-hour form: "09:15:00" passes, "9:15"
                        // fails.
                        bool isValid = DateTime.TryParseExact(lcOrderTime, "HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out resultDateOrderTime);
                        if (!isValid)
                        {
                            MessageHelper.Show("Trade Time is Invalid, Please insert in HH:mm:ss format", "Trade Time Problem", true, grdMTCEntry, colTradeTime);
                            return;
                        }
                        
                    }
                    else if (e.Column.FieldName == "NMARKETRATE")
                    {
                        tnMarketRate = Convert.ToDouble(e.Value);
                        if (tnMarketRate <= 0)
                        {
                            MessageHelper.Show("Market Rate cannot be Less than or Equal to Zero", "Market Rate Problem", true, grdMTCEntry, colMarketRate);
                            return;
                        }
                        //Calling function to fetch the Net Rate
                        else
                        {
                            // A rate change re-prices only when the row already has a client code.
                            if (!(string.IsNullOrEmpty((grdMTCEntry.GetCellValue(e.RowHandle, "CCLIENTCODE") as string).Trim())))
                                CalculateNetRate(tnQuantity, e.RowHandle, "ValidClientCCLIENTCODE");
                        }
                    }
                    else if (e.Column.FieldName == "NDISPLAYQTY")
                    {
                        tnQuantity = Convert.ToDouble(e.Value);
                        //Calling function to fetch the Net Rate
                        CalculateNetRate(tnQuantity, e.RowHandle, "ValidClientCCLIENTCODE");
                    }
                    else if (e.Column.FieldName == "CSCRIPCODE")
                    {
                        if (!string.IsNullOrWhiteSpace(e.Value.ToString()))
                        {
                            tcScripCode = e.Value.ToString().Trim();
                            ManualTransEntryMTCParam mainEntry = grdMTCEntry.SelectedItem as ManualTransEntryMTCParam;
                            // Scrip codes are matched after trimming against the list fetched on
                            // Refresh.
                            ModScripMTC _dataitem = _getScrips.Where(p => p.SCRIPCODE.Trim() == tcScripCode).FirstOrDefault();

                            if (_dataitem == null)
                            {
                                MessageHelper.Show("Scrip code does not exist in Master", "Scrip Code Problem", true, grdMTCEntry, colScripCode);
                                return;
                            }
                            if (_dataitem != null)
                            {
                                if (mainEntry != null)
                                    mainEntry.CSCRIPNAME = _dataitem.SCRIPNAME;

                                // The scrip's lot, expiry and unit fields feed the odd-lot check,
                                // expiry checks and quantity conversion for the rows that follow.
                                tnMarkLot = _dataitem.MARK_LOT;
                                tdExpirydate = _dataitem.EXPIRYDATE;
                                tcUnitofTrading = _dataitem.CUNITOFTRADING;
                                tcUnitofMeasurement = _dataitem.CUNITOFMEASUREMENT;
                                tnBaseunit = _dataitem.NBASEUNIT;
                                tnTradeablelot = _dataitem.NTRADEABLELOT;
                                tnGeneralnumerator = _dataitem.NGENERALNUMERATOR;
                                tnGeneraldenominator = _dataitem.NGENERALDENOMINATOR;
                            }

                            if (tcBooktypeCode == "FU" || tcBooktypeCode == "FA" || tcBooktypeCode == "YF" || tcBooktypeCode == "FB")
                            {
                                if (tdTransactionDate > tdExpirydate)
                                {
                                    MessageHelper.Show("Scrip selected has already expired", "Scrip Expiry Problem", true, grdMTCEntry, colScripCode);
                                    return;
                                }
                                
                                colStrikePrice.TabStop = true;
                            }
                        }
                    }
                    else if (e.Column.FieldName == "NAOPOFLAG")
                    {
                        tnAoPoFlag = Convert.ToInt32(e.Value);
                        if (tnAoPoFlag != 0 && tnAoPoFlag != 1)
                        {
                            MessageHelper.Show("AP PO Flag can be either Zero or One", "AO/PO Problem", true, grdMTCEntry, colAOPOFlag);
                            return;
                        }

                    }

                    if (tcBooktypeCode == "FU" || tcBooktypeCode == "FA" || tcBooktypeCode == "YF" || tcBooktypeCode == "FB")
                    {
                        //Check for Null Strike price
                        if (e.Column.FieldName == "NSTRIKEPRICE")
                        {
                            // For option books other than FU, strike price must be positive; with
                            // a strike set and no option type chosen, the type defaults to "C".
                            if (tcBooktypeCode != "FU")
                            {
                                tnStrikePrice = Convert.ToDouble(e.Value);
                                if (tnStrikePrice <= 0)
                                {
                                    MessageHelper.Show("Strike Price cannot be Less than or equal to Zero", "Strike Price Problem", true, grdMTCEntry, colStrikePrice);
                                    return;
                                }
                                if (tnStrikePrice == 0 && (tcBooktypeCode == "FU" || tcBooktypeCode == "YA" || tcBooktypeCode == "YF" || tcBooktypeCode == "FB") && (ccboTransactionType.Text == "Excercised" || ccboTransactionType.Text == "Assigned"))
                                {
                                    MessageHelper.Show("Strike Price cannot be equal to Zero in case of EX/AS trades", "Strike Price Problem", true, grdMTCEntry, colStrikePrice);
                                    return;
                                }
                                ManualTransEntryMTCParam mainEntry = grdMTCEntry.SelectedItem as ManualTransEntryMTCParam;
                                if (tnStrikePrice == 0)
                                {
                                    mainEntry.COPTIONTYPE = " ";
                                }
                                else
                                {
                                    if (tcOptionType == " ")
                                    {
                                        mainEntry.COPTIONTYPE = "C";
                                    }
                                }
                            }
                        }



                        else if (e.Column.FieldName == "COPTIONTYPE")
                        {
                            tcOptionType = e.Value.ToString();
                            // Option type accepts only "C", "P" or a single space.
                            if (tcOptionType != "C" && tcOptionType != "P" && tcOptionType != " ")
                            {
                                MessageHelper.Show("Option Type can be either 'C' or 'P' or left Blank for Futures", "Option Type Problem", true, grdMTCEntry, colOptionType);
                                return;
                            }
                        }
                    }
                    if (e.Column.FieldName == "NFINALRATE" && e.Value != e.OldValue)
                    {
                        tnNetRate = Convert.ToDouble(e.Value);
                        ManualTransEntryMTCParam lloldvalue = grdMTCEntry.SelectedItem as ManualTransEntryMTCParam;

                        if (lloldvalue == null)
                            return;
                        // Band is 2.5% of the service rate. With a service rate of 100, a buy
                        // (positive quantity) warns above 102.5 and a sell warns below 97.5;
                        // Cancel restores the service rate and reopens the editor. A buy rate
                        // below market, or a sell rate above market, is reset at once.
                        double tnlimit = (lloldvalue.NORIGINALFINALRATE * 2.5) / 100;
                        double lnFinRate = Convert.ToDouble(string.Format("{0:n4}", e.Value));

                        if (lloldvalue.NQUANTITY < 0)
                        {
                            tnlimit = Convert.ToDouble(string.Format("{0:n4}", (lloldvalue.NORIGINALFINALRATE - tnlimit)));
                            if (lnFinRate > Convert.ToDouble(string.Format("{0:n4}", lloldvalue.NMARKETRATE)))
                            {
                                MessageHelper.Show("Net Rate cannot be greater then Market Rate");
                                lloldvalue.NFINALRATE = lloldvalue.NORIGINALFINALRATE;
                            }

                            if (lnFinRate < tnlimit)
                            {
                                var result = MessageHelper.Show("Brokerage Exceeds 2.5 %. Accept the Rate", "Net Rate Confirm", MsgBoxBtnType.OKCancel);
                                if (result == ErrorWindow.Result.Cancel)
                                {
                                    lloldvalue.NFINALRATE = lloldvalue.NORIGINALFINALRATE;
                                    grdMTCEntry.CurrentColumn = grdMTCEntry.Columns["NFINALRATE"];
                                    grdMTCEntry.View.ShowEditor();

                                }
                            }
                        }
                        else if (lloldvalue.NQUANTITY > 0)
                        {
                            tnlimit = Convert.ToDouble(string.Format("{0:n4}", (lloldvalue.NORIGINALFINALRATE + tnlimit)));
                            if (lnFinRate < Convert.ToDouble(string.Format("{0:n4}", lloldvalue.NMARKETRATE)))
                            {
                                MessageHelper.Show("Net Rate cannot be less then Market Rate");
                                lloldvalue.NFINALRATE = lloldvalue.NORIGINALFINALRATE;
                            }

                            if (lnFinRate > tnlimit)
                            {
                                var result = MessageHelper.Show("Brokerage Exceeds 2.5 %. Accept the Rate", "Net Rate Confirm", MsgBoxBtnType.OKCancel);
                                if (result == ErrorWindow.Result.Cancel)
                                {
                                    lloldvalue.NFINALRATE = lloldvalue.NORIGINALFINALRATE;
                                    grdMTCEntry.CurrentColumn = grdMTCEntry.Columns["NFINALRATE"];
                                    grdMTCEntry.View.ShowEditor();

                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void leExchBookType_LostFocus(object sender, RoutedEventArgs e)
        {
                SetExchangeBookType();
        }

        #region SetExchangeBookType
        /// <summary>
        /// Copies the selected settlement's segment, operation, exchange, group, group name and
        /// settlement number into fields, starts the lock-status check and sets the
        /// transaction-type combo from the segment.
        /// </summary>
        private void SetExchangeBookType()
        {
            try
            {
                if (leExchBookType.ItemsSource != null && leExchBookType.Text != string.Empty)
                {
                    tcSegPermitted = (leExchBookType.SelectedItem as getSettlementMaster).SEGMENTPERMITTED.ToString();
                    tcOperation = (leExchBookType.SelectedItem as getSettlementMaster).OPERATION.ToString();
                    tcExchcode = (leExchBookType.SelectedItem as getSettlementMaster).EXCHCODE.ToString();
                    tcExchangeOperation = (leExchBookType.SelectedItem as getSettlementMaster).OPERATION.ToString();
                    tcBooktypeCode = (leExchBookType.SelectedItem as getSettlementMaster).GROUPCODE.ToString();
                    tcBooktype = (leExchBookType.SelectedItem as getSettlementMaster).GROUPNAME.ToString();
                    tnSettlement = (leExchBookType.SelectedItem as getSettlementMaster).VALLAN;

                    loService = ServiceFactory.CreateDayToDayClient();
                    loService.getCheckLockStatusCompleted += new EventHandler<DayToDayProxy.getCheckLockStatusCompletedEventArgs>(loService_getCheckLockStatusCompleted);
                    // The lock result arrives asynchronously, so a Refresh made before it returns
                    // sees the previous lock state.
                    loService.getCheckLockStatusAsync("cSaudafile", tcExchcode, tcBooktypeCode, tnSettlement, "Lockstatus", tdTransactionDate, false);
                    if (tcSegPermitted == "C")
                        ccboTransactionType.IsEnabled = false;
                    else
                        ccboTransactionType.IsEnabled = true;
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        private void grvwMTCEntry_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            try
            {
                // Negative row handles are not data rows and are ignored.
                if (e.RowHandle < 0)
                    return;
                if (e.Column.FieldName == "CSCRIPCODE")
                {
                    GridCol = "Scrip";
                    e.Cancel= false;
                    // Entering the scrip code checks the trade time, and entering the trade number
                    // checks the order time; the message is shown but the editor still opens.
                    if (grdMTCEntry.GetFocusedRowCellValue("CTRADETIME") != null)
                    {
                        lcTradeTime = grdMTCEntry.GetFocusedRowCellValue("CTRADETIME").ToString();
                        DateTime resulttdateOrderTime;
                        bool isValid = DateTime.TryParseExact(lcTradeTime, "HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out resulttdateOrderTime);
                        if (!isValid)
                        {
                            MessageHelper.Show("Order Time is Invalid, Please insert in HH:mm:ss format", "Order Time Problem", true, grdMTCEntry, colTradeTime);
                            return;
                        }
                    }
                }
                if (e.Column.FieldName == "CTRADENUMBER")
                {
                    if (grdMTCEntry.GetFocusedRowCellValue("CORDERTIME") != null)
                    {
                        lcOrderTime = grdMTCEntry.GetFocusedRowCellValue("CORDERTIME").ToString();
                        DateTime resultdateOrderTime;
                        bool isValid = DateTime.TryParseExact(lcOrderTime, "HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out resultdateOrderTime);
                        if (!isValid)
                        {
                            MessageHelper.Show("Order Time is Invalid, Please insert in HH:mm:ss format", "Order Time Problem", true, grdMTCEntry, colOrderTime);
                            return;
                        }
                    }
                }

                if (e.Column.FieldName == "NAOPOFLAG")
                {
                    if (grdMTCEntry.GetFocusedRowCellValue("NFINALRATE") != null)
                    {
                        // Before the AO/PO flag is edited, a buy whose cached net rate is below
                        // the cached market rate is reported.
                        if (tnNetRate != 0)
                        {
                            if (tnQuantity > 0)
                            {
                                if (tnNetRate < tnMarketRate)
                                {
                                    MessageHelper.Show("Net Rate can not be less than Market Rate", "Net Rate Problem", true, grdMTCEntry, colNetRate);
                                    return;
                                }

                            }
                        }
                    }
                }

                // Remembers which client column is active so the search button and search result
                // target it.
                if (e.Column.FieldName == "CCLIENTCODE")
                {
                    GridCol = "Client";
                    BougtClientFocus = true;
                }
                else if (e.Column.FieldName == "CSOLDCLIENTCODE")
                {
                   BougtClientFocus = false;
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        private void grvwMTCEntry_KeyUp(object sender, KeyEventArgs e)
        {
            try
            {
                // Enter on any of these trailing columns commits the row, validates it and, if
                // valid, appends a new one.
                if (e.Key == Key.Return && ((sender as TableView).Grid.CurrentColumn.FieldName == "NAOPOFLAG" || (sender as TableView).Grid.CurrentColumn.FieldName == "CTRADINGMEMBERCODE" || (sender as TableView).Grid.CurrentColumn.FieldName == "NSOLDFINALRATE" || (sender as TableView).Grid.CurrentColumn.FieldName == "NSOLDBROKPERCONTRACT"))
                {
                    grvwMTCEntry.CommitEditing();
                    if (CheckValidation(grvwMTCEntry.FocusedRowHandle))
                        CreateRow();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl

        public string GetTitle()
        {
            // The MTC title is used only for brDailyPurch83; every other option is titled CTC.
            if (OptionName == "brDailyPurch83")
                return "Manual Transaction Entry (MTC)";
            else
                return "Manual Transaction Entry (CTC)";
        }

        public Control DefaultFocusableControl
        {
            get { return dtxtTransactionDate; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Detaches UI and service handlers, aborts the service clients and nulls fields and
        /// controls. Nothing in this control should run after it, since the grid, view and clients
        /// are gone.
        /// </summary>
        public void Dispose()
        {
            grvwMTCEntry.KeyDown -= new System.Windows.Input.KeyEventHandler(grvwMTCEntry_KeyDown);
            grvwMTCEntry.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(grvwMTCEntry_ShowingEditor);
            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);

            this.btntransdt.Click -= new MouseButtonEventHandler(DateSearchClick_Click);
            grdMTCEntry.CurrentColumnChanged -= new CurrentColumnChangedEventHandler(grdMTCEntry_CurrentColumnChanged);
            this.leExchBookType.KeyDown -= new KeyEventHandler(leExchBookType_KeyDown);
            this.leExchBookType.LostFocus -= new RoutedEventHandler(leExchBookType_LostFocus);
            this.ccboProdCat.KeyDown -= new KeyEventHandler(ccboProdCat_KeyDown);
            this.AddNewRow.ItemClick -= new ItemClickEventHandler(AddNewRow_ItemClick);
            this.DeleteRow.ItemClick -= new ItemClickEventHandler(DeleteRow_ItemClick);

            #region Dispose Variables
            if (_filter != null)
                _filter = null;
            if (tcTempSettlement != null)
                tcTempSettlement = null;
            if (tcExchangecode != null)
                tcExchangecode = null;
            if (tcBooktypecode != null)
                tcBooktypecode = null;
            if (tcSettlementfilter != null)
                tcSettlementfilter = null;
            if (tcExchcode != null)
                tcExchcode = null;
            if (tcExchangeOperation != null)
                tcExchangeOperation = null;
            if (tcBooktype != null)
                tcBooktype = null;
            if (tcBooktypeCode != null)
                tcBooktypeCode = null;
            if (tcClientCode != null)
                tcClientCode = null;
            if (tcClientName != null)
                tcClientName = null;
            if (tcBrCode != null)
                tcBrCode = null;
            if (tcInternalClientCode != null)
                tcInternalClientCode = null;
            if (tcScripCode != null)
                tcScripCode = null;
            if (tcBuysellType != null)
                tcBuysellType = null;
            if (tcInstrumentType != null)
                tcInstrumentType = null;
            if (tcSegPermitted != null)
                tcSegPermitted = null;
            if (tcOperation != null)
                tcOperation = null;
            if (tcUnitofTrading != null)
                tcUnitofTrading = null;
            if (tcUnitofMeasurement != null)
                tcUnitofMeasurement = null;
            if (tcTransactionCode != null)
                tcTransactionCode = null;
            if (tcOptionType != null)
                tcOptionType = null;
            if (tcActive != null)
                tcActive = null;
            if (tcContractBrokerage != null)
                tcContractBrokerage = null;
            if (tcParent != null)
                tcParent = null;
            if (_getProduct != null)
                _getProduct = null;
            if (_getClient != null)
                _getClient = null;
            if (_getClDtls != null)
                _getClDtls = null;
            if (_getScrips != null)
                _getScrips = null;
            if (_listSettlementEntity != null)
                _listSettlementEntity = null;
            if (_getTransType != null)
                _getTransType = null;
            loMTCData.Clear();
            loMTCData = null;
            lstShortcutInfo = null;
            #endregion


            #region Dispose Of Webservice Object
            if (loService != null)
            {
                // Aborting first ends pending calls before their completion handlers are removed.
                loService.Abort();
                loService.getMasterDtlsCompleted -= new EventHandler<DayToDayProxy.getMasterDtlsCompletedEventArgs>(loService_getMasterDtlsCompleted);
                loService.ClientNetRateDtlsCompleted -= new EventHandler<DayToDayProxy.ClientNetRateDtlsCompletedEventArgs>(loService_ClientNetRateDtlsCompleted);
                loService.getMTCClientListCompleted -= new EventHandler<DayToDayProxy.getMTCClientListCompletedEventArgs>(loService_getMTCClientListCompleted);
                loService.getCheckLockStatusCompleted -= new EventHandler<DayToDayProxy.getCheckLockStatusCompletedEventArgs>(loService_getCheckLockStatusCompleted);
                loService.CompanyForExchange_BooktypeCompleted -= new EventHandler<DayToDayProxy.CompanyForExchange_BooktypeCompletedEventArgs>(loService_CompanyForExchange_BooktypeCompleted);
                loService.SaveManualTransEntryCompleted -= new EventHandler<DayToDayProxy.SaveManualTransEntryCompletedEventArgs>(loService_SaveManualTransEntryCompleted);
            }

            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
                loWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted1);
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            loService = null;
            loWebSrv = null;
            #endregion

            #region Dispose Uploader object
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            }
            objUploader = null;

            #endregion

            #region Dispose Forms Search
            // The search window is released after its three event handlers are removed.
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch = null;
            grvwMTCEntry.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(grvwMTCEntry_ShowingEditor);
            grvwMTCEntry = null;
            #endregion


            #region DisposeGrid
            this.tnMarkLot = this.tnProductCode = this.tnSettlement = 0;
            this.tnBrokCont = this.tnNetRate = this.tnPricenumerator = this.tnPricedenominator = this.tnGeneraldenominator = this.tnGeneralnumerator = this.tnTradeablelot = this.tnBaseunit = this.tnQuantity = this.tnStrikePrice = this.tnMarketRate = 0;

            if (lcSql != null)
                lcSql = null;
            if (fileName != null)
                fileName = null;
            if (FieldHeader != null)
                FieldHeader = null;
            if (FieldName != null)
                FieldName = null;
            if (ColumnVisible != null)
                ColumnVisible = null;
            if (ColumnWidth != null)
                ColumnWidth = null;
            if (DataType != null)
                DataType = null;
            if (ColumnSummary != null)
                ColumnSummary = null;
            if (lcArrVal != null)
                lcArrVal = null;
            if (tcFilepath != null)
                tcFilepath = null;
            tnConvertqtystring = 0;
            if (searchFilter != null)
                searchFilter = null;
            if (lcOrderTime != null)
                lcOrderTime = null;
            if (lcTradeTime != null)
                lcTradeTime = null;
            if (generateCol != null)
                generateCol = null;
            if (_ListFilled != null)
                _ListFilled = null;
            grdMTCEntry.ItemsSource = null;
            grdMTCEntry = null;
            #endregion

            #region Remove ItemsSource
            leExchBookType.ItemsSource = null;
            ccboTransactionType.ItemsSource = null;
            ccboProdCat.ItemsSource = null;
            #endregion

            LayoutRoot = null;
            this.DataContext = null;
            Content = null;

        }
        #endregion


        /// <summary>
        /// Leaving the client column warns when the code is empty or the last lookup marked it
        /// inactive; the move itself is not blocked.
        /// </summary>
        private void grdMTCEntry_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
           if (grdMTCEntry.ItemsSource == null)
                return;
            if (e.OldColumn.FieldName == "CCLIENTCODE")
            {
                if (string.IsNullOrEmpty(Convert.ToString(grdMTCEntry.GetCellValue(grvwMTCEntry.FocusedRowHandle, "CCLIENTCODE"))))
                {
                    MessageHelper.Show("Client Code Cannot be Empty", "Client Code Problem", true, grdMTCEntry, colClientCode);
                }
                else if (tcActive == "N")
                {
                    MessageHelper.Show("Client Code has been marked as inactive", "Client Code Problem", true, grdMTCEntry, colClientCode);
                }
            }
        }

    }
}
