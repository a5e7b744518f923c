/*
 * Shows one of two grid screens, chosen by the option string passed to the constructor: a client
 * buy/sell report filtered by start, end and ledger-balance dates, or, for the update-lot option,
 * a fixed-column transaction list with refresh and save. Every load, refresh and save goes through
 * getBuySellAsync on a newly created MIS reports client. The single handler
 * mClient_getBuySellCompleted uses Option and the returned user state to decide which grid to
 * fill, or whether to report a save. The action bar's delegates are wired in ActionControls, so
 * Option must be set before it runs. Excel export first logs an option-history entry through the
 * addon client, and Dispose aborts both clients and detaches their handlers.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.MISReports.StatisticalInformation
{
    public partial class SimplyBuySell : BaseControl, IBaseControl
    {
        #region Private Member
        /// <summary>
        /// Recreated on every refresh, reload and save, so it holds only the most recent client;
        /// that is the one Dispose aborts.
        /// </summary>
        MISReportsServiceClient mClient = null;
        /// <summary>
        /// Addon service client shared by the role check and the Excel option-history logging; each
        /// use replaces the previous instance.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        DXWindow dxZoom = null;
        /// <summary>
        /// Rows for the update-lot grid; lstBuySell below holds the rows for the buy/sell grid.
        /// </summary>
        List<UpdateloTrans> lstUpdateloTran = null;
        List<tbllds> lstShortcutInfo = null;
        List<ClientLedger> lstBuySell = null;
        GridControl dgrid;
        string lcfilename = string.Empty;
        string header = string.Empty;
        string lcStr = string.Empty;
        SearchBox grColumnGen = null;
        string Option = string.Empty;
        /// <summary>
        /// Pipe-delimited column definitions filled by GridcolumnGenerator; their entries line up
        /// by position across all six strings.
        /// </summary>
        string lcFileHeader = string.Empty;
        string lcFieldNames = string.Empty;
        string lnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcVisible = string.Empty;
        string lcColSumm = string.Empty;
        #endregion

        #region Constructor
        /// <summary>
        /// Option is stored first because ActionControls, ShortCutBind and the role check all
        /// branch on it, and InitializeComponent must run before any named control is used. The
        /// date editors receive dd/MMM/yyyy strings: the start date comes from the company start
        /// date, and the end and ledger dates are today.
        /// </summary>
        public SimplyBuySell(string OptionName)
        {
            Option = OptionName;
            InitializeComponent();
            _CurrActionControl = ActionControl;
            ActionControls();
            ShortCutBind();
            deStartDate.EditValue = Convert.ToDateTime(CurrentCompany.Startdate).ToString("dd/MMM/yyyy");
            deEndDate.EditValue = DateTime.Today.ToString("dd/MMM/yyyy");
            deLedgerDate.EditValue = DateTime.Today.ToString("dd/MMM/yyyy");
            // Only the update-lot screen checks rights, and the Save button's state waits for the
            // asynchronous reply.
            if (Option == "braddon32804") 
                CheckRole();
        }
        #endregion

        #region Authorization check
        /// <summary>
        /// Requests the user's rights for the UPDATELOTINTRANS role; the answer arrives in
        /// mOptionHistory_GetRolesDetailsCompleted.
        /// </summary>
        private void CheckRole()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("UPDATELOTINTRANS", string.Empty, string.Empty, null);
        }        
        /// <summary>
        /// Detaches itself first, so each CheckRole call is answered once. If ErrorHandle reports
        /// an error, the handler returns before touching Save, so the button keeps its current
        /// state. Otherwise the first result element, converted to bool, enables or disables Save,
        /// and a false value also shows a no-rights message.
        /// </summary>
        void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (!DeCompressor.ErrorHandle(e.Error))
                return;
            ActionControl.EnableButton(ButtonType.Save, (Convert.ToBoolean(e.Result[0])));
            if (!Convert.ToBoolean(e.Result[0]))
            {
                MessageHelper.Show("You do not have rights to access this option");
                return;
            }
        }
        #endregion
        #region Action Control
        /// <summary>
        /// Switches the layout between the two screens. The update-lot branch hides the buy/sell
        /// grid and the date layout items, builds the update grid's columns, shows Save and routes
        /// Refresh to CommandRefresh. The other branch routes Refresh to the date-checked
        /// Refresh_Click. Export and Info are wired the same way for both screens.
        /// </summary>
        public void ActionControls()
        {
            if (Option == "braddon32804")
            {
                grConSimplyBuySell.Visibility = Visibility.Hidden;
                grdupdate.Visibility = Visibility.Visible;
                GridcolumnGenerator(grdupdate);
                TabHeader = "Update lot in Transaction";
                ((DXTabItem)TabControl.Items[0]).Header = "Update lot in Transaction";
                lygGrp.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
                lytEntDate.Visibility = lytstDate.Visibility = lytLedBal.Visibility = Visibility.Hidden;
                ActionControl.ShowSave = true;
                ActionControl.SaveFunc = new Func<bool>(SaveClick);
                ActionControl.RefreshFunc = new Func<bool>(CommandRefresh);
            }
            else
                ActionControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActionControl.ExportToExcelFunc = new Func<bool>(Export_Click);
            ActionControl.InfoFunc = new Func<bool>(Info_Click);
        }
        /// <summary>
        /// Defines the update grid's twenty columns from parallel strings. Adding or removing a
        /// column means editing the same position in every string; otherwise headers, widths and
        /// types shift against the field names. Any exception is only logged, which leaves the grid
        /// with no columns.
        /// </summary>
        private void GridcolumnGenerator(GridControl grd)
        {
            try
            {
                #region Column Name
                grd.Columns.Clear();
                grColumnGen = new SearchBox();
                lcFieldNames = "NTRANSACTIONNO|NSUBTRANSNO|CEXCHCODE|DTRANSACTIONDATE|CSCRIPCODE|NMULTIPLIER|CINSTRUTYP|NBASEUNIT|CUNITOFMEASUREMENT|CUNITOFTRADING|NTRADEABLELOT|NPRICENUMERATOR|NPRICEDENOMINATOR|NGENERALNUMERATOR|NGENERALDENOMINATOR|EXPIRYDATE|COPERATION|NQUANTITY|NLOTQUANTITY|NTRADE";
                lcFileHeader = "Trans.No.|Sub Trans.No|Exchange|Trans.Date|Scrip Code|Multiplier|Instr.Type|BaseUnit|Unit of Measurement|Unit of Trading|Tradeable Lot|Price Numerator|Price Denominator|General Numerator|General Denominator|Exp.Date|Operation|Quantity|Lot Quantity|Trade";
                lcDataType = "N|N|C|D|C|N|C|N|C|C|N|N2|N2|N2|N2|D|C|N2|N2|N";
                lnWidth = "100|100|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grd, "", false, "", "");
                #endregion
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Reloads the update-lot list. This option uses no dates, so DateTime.Now fills all three.
        /// The option name with Refresh appended is the action string, and Refresh is the user
        /// state.
        /// </summary>
        private bool CommandRefresh()
        {            
            IsLoading=true;            
            mClient = ServiceFactory.CreateMISReportsClient();
            mClient.getBuySellCompleted += new EventHandler<getBuySellCompletedEventArgs>(mClient_getBuySellCompleted);
            mClient.getBuySellAsync(DateTime.Now, DateTime.Now, DateTime.Now, Option + "Refresh", "Refresh");
            return true;
        }
        /// <summary>
        /// Asks for confirmation. On Yes it sends the Save action with user state Save, which the
        /// completed handler turns into a success message instead of reloading the grid. It returns
        /// true even when the user declines.
        /// </summary>
        bool SaveClick()
        {
            AppControls.ErrorWindow.Result msgResult = MessageHelper.Show("Would you like to Save Data ?", "Save Data", MsgBoxBtnType.BtnYesNo);
            if (msgResult == ErrorWindow.Result.Yes)
            {
                IsLoading=true;
                mClient = ServiceFactory.CreateMISReportsClient();
                mClient.getBuySellCompleted += new EventHandler<getBuySellCompletedEventArgs>(mClient_getBuySellCompleted);
                mClient.getBuySellAsync(DateTime.Now, DateTime.Now, DateTime.Now, Option+"Save", "Save");
            }
            return true;
        }      
        /// <summary>
        /// Shows the shortcut list built in ShortCutBind.
        /// </summary>
        bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }
        #endregion
        #region Short Cut Key
        /// <summary>
        /// Builds the shortcut help rows for the current option: Refresh and Excel always, Row
        /// Double Click only for the buy/sell report, and Save only for update-lot. The Save row
        /// also carries the UPDATELOTINTRANS role in STr4.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            if (Option != "braddon32804")
                lstShortcutInfo.Add(new tbllds() { STr1 = "Row Double Click", STr2 = "", STr3 = "Zoom to Financial Details" });
            if (Option =="braddon32804")
                lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save to Database", STr4 = "UPDATELOTINTRANS" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }
        #endregion
        /// <summary>
        /// Validates the three date editors in order and stops at the first failure: start in the
        /// future, then start after end, then ledger date outside the start-to-end range (both
        /// bounds inclusive). Only when all checks pass does it set IsLoading and request data; it
        /// returns true either way.
        /// </summary>
        public bool Refresh_Click()
        {
            int iCompDate = DateTime.Compare(deStartDate.DateTime, deEndDate.DateTime);
            // TimeSpan.Days truncates toward zero, so a start date is rejected only when it is at
            // least a full day past the current moment. For example, at 10:00 a start of tomorrow
            // 00:00 is 14 hours ahead, Days is 0, and it passes.
            if ((deStartDate.DateTime - DateTime.Now).Days > 0)
            {
                MessageHelper.Show("Start Transaction date cannot be greater than Today's date", "Transaction Date problem", deStartDate);
                deEndDate.Focus();
            }
            else if (iCompDate > 0)
            {
                MessageHelper.Show("Start Transaction date has to be Less than End Date", "Transaction Date problem", deEndDate);
                deStartDate.Focus();
            } 
            else if(deStartDate.DateTime > deLedgerDate.DateTime || deEndDate.DateTime < deLedgerDate.DateTime)
            {
                MessageHelper.Show("Ledger Balance Upto Date should fall Within the dates Specified in Setup", "Transaction Date problem", deStartDate);
                deStartDate.Focus();
            }
            else
            {
                IsLoading=true;                
                // Each date is cut to its date part by formatting it with the current culture,
                // taking the first ten characters and parsing them as dd/MM/yyyy. This relies on
                // the current culture putting a dd/MM/yyyy date first; otherwise ParseExact throws
                // FormatException.
                DateTime StartDate = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0,10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime EndDate = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime LedgerDate = DateTime.ParseExact(Convert.ToString(deLedgerDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                mClient = ServiceFactory.CreateMISReportsClient();
                mClient.getBuySellCompleted += new EventHandler<getBuySellCompletedEventArgs>(mClient_getBuySellCompleted);
                // The bare option name is the action and the user state is null, so the completed
                // handler fills the buy/sell grid.
                mClient.getBuySellAsync(StartDate, EndDate,LedgerDate, Option, null);
            }

            iCompDate = 0;
            return true;
        }
        #region Excel Click

        /// <summary>
        /// Exports only when the current screen's grid has an ItemsSource, after first sending an
        /// option-history entry with that screen's description and number. The buy/sell export
        /// names the file with today's date as ddMMyyyy, puts the date range in the header, and
        /// shows any non-blank string returned by ExportDataGrid. The update-lot export uses a
        /// fixed file name and shows nothing afterwards.
        /// </summary>
        private bool Export_Click()
        {
            if (Option == "braddon32804")
            {
                if (grdupdate.ItemsSource != null)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("General Utility", "Addon Utility III - Update lot in Transaction - Excel Click", 32804, null);
                    header = "Update lot in Transaction for Finantial Year " + CurrentCompany.FinancialYear;
                    TalteTra.ExportToExcel.ExportDataGrid(grdupdate, "UpdatlotTran", "UpdatlotTran", header, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                }
                else
                    AppControls.MessageHelper.Show("No data Exists for Excel");
            }
            else
            {
                if (grConSimplyBuySell.ItemsSource != null)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("MISReports", "Client Statistical Information - Simply Buy Sell - Excel Click", 1360, null);
                    dgrid = grConSimplyBuySell;
                    lcfilename = "SimplyBuySell" + System.DateTime.Today.ToString("ddMMyyyy");
                    header = "Simply Buy-Sell Activities for Finantial Year " + CurrentCompany.FinancialYear + " |For Date Range From : " + deStartDate.DateTime.ToString("dd/MM/yyyy") + "   To : " + deEndDate.DateTime.ToString("dd/MM/yyyy");
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(dgrid, lcfilename, "SimplyBuySell", header, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(lcStr))
                        AppControls.MessageHelper.Show(lcStr, "Export done", "");
                }
                else
                {
                    AppControls.MessageHelper.Show("No data Exists");
                    return true;
                }    
            }

            return true;
        }

        /// <summary>
        /// Only detaches itself, because the logging reply carries nothing the screen uses.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        #endregion

        #region Service Details
        /// <summary>
        /// Single reply handler for load, refresh and save. IsLoading is cleared first, so the busy
        /// state ends even when the call failed. On the update-lot screen, a successful reply with
        /// user state Save only shows a success message and leaves the grid alone. Any other reply
        /// clears the update grid and refills it only when the result decodes to a non-empty list.
        /// On the buy/sell screen, every failure path (an error, a failed decode or an empty list)
        /// leaves the grid with no source.
        /// </summary>
        void mClient_getBuySellCompleted(object sender, getBuySellCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                lstBuySell = new List<ClientLedger>();
                lstUpdateloTran = new List<UpdateloTrans>();
                if (Option == "braddon32804")
                {
                    // A failed save does not return here; it falls through to the reload branch
                    // below, where the same error check leaves the update grid cleared.
                    if (DeCompressor.ErrorHandle(e.Error) && !string.IsNullOrWhiteSpace(Convert.ToString(e.UserState)) && Convert.ToString(e.UserState) == "Save")
                    {
                        MessageHelper.Show("Record Saved Successfully");
                        return;
                    }
                    grdupdate.ItemsSource = null;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstUpdateloTran))
                    {
                        if (lstUpdateloTran != null && lstUpdateloTran.Count > 0)
                        {
                            grdupdate.ItemsSource = null;
                            grdupdate.ItemsSource = lstUpdateloTran;
                            grdupdate.RefreshData();
                            vwSimplyUpdate.CustomReportHeader = "Update lot in Transaction for Finantial Year: " + CurrentCompany.FinancialYear;
                        }
                        else
                        {
                            grdupdate.ItemsSource = null;
                        }
                    }
                }
                else
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        if (DeCompressor.Execute(e.Result, out lstBuySell))
                        {
                            if (lstBuySell.Count > 0)
                            {
                                grConSimplyBuySell.ItemsSource = null;
                                grConSimplyBuySell.ItemsSource = lstBuySell;
                                grConSimplyBuySell.RefreshData();
                                // The report header takes the date range from the editors as they
                                // stand when the reply arrives, which can differ from the dates
                                // sent with the request.
                                vwSimplyBuySell.CustomReportHeader = "Simply Buy-Sell Activities for Finantial Year " + CurrentCompany.FinancialYear + " |For Date Range From : " + deStartDate.DateTime.ToString("dd/MM/yyyy") + " To : " + deEndDate.DateTime.ToString("dd/MM/yyyy");
                            }
                            else
                            {
                                grConSimplyBuySell.ItemsSource = null;

                            }
                        }
                        else
                        {
                            grConSimplyBuySell.ItemsSource = null;
                        }
                    }
                    else
                    {
                        grConSimplyBuySell.ItemsSource = null;
                    } 
                } 
                 lstBuySell = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region GetTitle
        /// <summary>
        /// The tab title follows the option and matches the header set in ActionControls.
        /// </summary>
        public string GetTitle()
        {
            if (Option == "braddon32804")
                
                return "Update lot in Transaction";
                
            else
                return "Client Buying-Selling Activities";
        }

        #endregion
        #region Base methods

        /// <summary>
        /// The start-date editor receives the initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            { return deStartDate; }
        }

        #endregion
        #region Dispose
        /// <summary>
        /// Aborts whichever clients are still held, detaches the handlers this class attaches to
        /// them, and drops references to fields, named controls and layout items. After this runs,
        /// any call that touches these fields meets null.
        /// </summary>
        public void Dispose()
        {
            

            if (mClient != null)
            {
                mClient.Abort();
                mClient.getBuySellCompleted -= new EventHandler<getBuySellCompletedEventArgs>(mClient_getBuySellCompleted);
                mClient = null;
            }
             
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }
            
            lstShortcutInfo = null;
            lstBuySell = null;
            lcfilename = null;
            header = null;
            lcStr = null;
            if (dxZoom != null) dxZoom.Closed -= new EventHandler(dxZoom_Closed);
            dxZoom = null;
            _CurrActionControl = null;
            this.Content = null;
            this.DataContext = null;
            MainLayout = null;
            deStartDate = null;
            deEndDate = null;
            deLedgerDate = null;
            ActionControl = null;
            grConSimplyBuySell = null;
            gcClientCode = null;
            gcClientName = null;
            gcTermCode = null;
            gcFamilyCode = null;
            gcDealerCode = null;
            gcTeamLeader = null;
            gcIntroducer = null;
            gcBranchCode = null;
            gcCurrentBalance = null;
            gcCRELATIONSHIPCODE = null;
            gcCSUBFAMILY = null;
            gcCBRANCHNAME = null;
            gcCROCODE = null;
            gcCRONAME = null;
            gcCZOCODE = null;
            gcCZONAME = null;
            vwSimplyBuySell = null;
            grConSimplyBuySell =null;
            dgrid = null;
            grColumnGen = null;
            grdupdate = null;
            vwSimplyUpdate = null;
            Option = null;
            lnWidth = null;
            lcVisible = null;
            lcFileHeader = null;
            lcFieldNames =null;
            lcDataType =null;
            lcColSumm = null;
            lstUpdateloTran = null;
            lygGrp = null;
            lytstDate = null;
            lytLedBal = null;
            lytEntDate = null;
            lytActCtrl = null;
        }
        #endregion
        #region Row Double Click

        /// <summary>
        /// Opens the selected client's financial statement in a new tab. The filter runs from the
        /// financial-year start in CurrentCompany.FinStartdate through the ledger-balance date,
        /// with the client code as OOWNCODE and the client name as FIBSACCT. Both dates must parse
        /// as dd/MM/yyyy, or ParseExact throws. Most other filter fields are fixed literals, such
        /// as OnlyClient 1, IgnoreExchange 1, AngleSelection 32 and sorting by FIBSACCT.
        /// </summary>
        private void vwSimplyBuySell_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            int NumberOfDays = 0;
            string BookCode = string.Empty;
            string Nomination = string.Empty;
            string DB = string.Empty;
            string Firm = CurrentCompany.Firmnumber;
            int PerticularBranch = 0;
            string FinancialString = string.Empty;
            string PreStr = string.Empty;
            int OpenBalanceTransactions = 0;
            int BuySell = 1;
            int fromEDPR = 0;
            ClientLedger grid = (ClientLedger)grConSimplyBuySell.SelectedItem;
            int AngleSelection = 32;
            string FormName = "brclistats1360";
            string AccCode = grid.CCLIENTCODE;
            string AccName = grid.CCLIENTNAME;
            int iDataSessionID = 0;
            DateTime Fromdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime Todate = DateTime.ParseExact(Helper.year4Dig(deLedgerDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            FenraTo.MainReports.FinanceScreen objFinScreen = new FenraTo.MainReports.FinanceScreen(true, (List<Model.GetSetupParameters>)null);
            Model.FinancialGridFilter objsModel = new Model.FinancialGridFilter()
            {
                OOWNCODE = grid.CCLIENTCODE,
                FIBSACCT = grid.CCLIENTNAME,
                StartDate = Fromdate ,
                EndDate = Todate,
                IgnoreFirmNumber = NumberOfDays,
                AngleSelection = AngleSelection,
                DataSessionID = iDataSessionID,
                strBackEnd = CurrentCompany.BackEnd,
                strDbFalias = DB,
                strMain = FinancialString,
                strSub = string.Empty,
                ExchangeName = BookCode,
                BranchCode = Nomination,
                FirmCodes = Firm,
                IgnoreStartDate = OpenBalanceTransactions,
                IgnoreExchange = BuySell,
                PerticularExchange = fromEDPR,
                PerticularBranch = PerticularBranch,
                OnlyClient = 1,
                SortingBy = "FIBSACCT"
            };

            // The same filter object is also set as DataContext of the account-details layout, so
            // that section binds to what objFilterOfGrid holds.
            objFinScreen.objFilterOfGrid = objsModel;
            objFinScreen.dtFrom.Text = Fromdate.ToString("dd/MM/yyyy");
            objFinScreen.laySelectCri.Visibility = Visibility.Hidden;
            objFinScreen.txtAccCode.IsReadOnly = true;
            objFinScreen.layoutItem10.Visibility = Visibility.Hidden;
            objFinScreen.dtTo.Text = Todate.ToString("dd/MM/yyyy");
            objFinScreen.layAccDetails.DataContext = objsModel;
            // The plain account-code box is swapped for the zoom box, which shows the selected
            // client code read-only; the selection criteria are hidden before FillGridData and
            // AddTabItem.
            objFinScreen.txtAccCode.Visibility = Visibility.Hidden;
            objFinScreen.txtAccCodeZoom.Visibility = Visibility.Visible;
            objFinScreen.txtAccCodeZoom.Text = grid.CCLIENTCODE;
            objFinScreen.txtAccCodeZoom.IsReadOnly = true;
            objFinScreen.FillGridData();
            AddTabItem(objFinScreen, "Financial Statement Details");

            // The locals are reset after the tab is added; nothing from here on changes the opened
            // screen.
            NumberOfDays = 0;
            BookCode = null;
            Nomination = null;
            DB = null;
            Firm = null;
            PerticularBranch = 0;
            FinancialString = null;
            PreStr = null;
            OpenBalanceTransactions = 0;
            BuySell = 0;
            fromEDPR = 0;
            grid = null;
            AngleSelection = 0;
            FormName = null; 
            AccCode = null;
            AccName = null;
         
            iDataSessionID = 0;
            objFinScreen = null;
            objsModel = null;
        }

        #endregion

        /// <summary>
        /// Clears the zoom window's content and closes it; Dispose detaches this handler when
        /// dxZoom is set.
        /// </summary>
        void dxZoom_Closed(object sender, EventArgs e)
        {
            dxZoom.Content = null;
            dxZoom.Close();
        }
    }
}
