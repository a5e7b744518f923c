/*
 * Lets the user set special brokerage rates for one client, or for all clients, and one scrip. The
 * rates cover the main brokerage and up to four sub-brokers, and apply to each exchange, book type
 * and settlement row chosen in a lookup. Picking a transaction date requests settlement-master
 * rows; they fill the lookup and are all ticked. Refresh turns the ticked rows into an OR-joined
 * filter clause, loads the existing terms into the grid, and binds a sub-broker header record to
 * layHeader. Save validates the form, builds one parameter object per ticked row from the
 * on-screen rates, sends them in one update call and then reloads. Every service call is
 * asynchronous: it creates a fresh proxy in a shared field, attaches a completion handler that
 * detaches itself, and sets IsLoading until the reply arrives, while one search window serves both
 * client and scrip lookups.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Reflection;
using System.ComponentModel;
using DevExpress.Xpf.Bars;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using System.Globalization;
using FenraTo.MainReportProxy;
using System.ServiceModel;
using System.Collections.ObjectModel;
using System.Windows.Data;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Grid;

namespace FenraTo.Master.BrokerageMaster
{
    public partial class SpecialTermsConditionBrokerage : BaseControl, IBaseControl
    {
        /// <summary>
        /// Copy of the picked transaction date, taken in the date editor's Validate handler just
        /// before the settlement rows are requested again; it starts as today.
        /// </summary>
        DateTime dtTempDate = DateTime.Today;
        /// <summary>
        /// Holds the text returned by Helper.ExchBookSettle for the current lookup state;
        /// ExchDetail refreshes it after settlement rows arrive and each time the lookup popup
        /// closes.
        /// </summary>
        string tcTempSettlement = null;
        /// <summary>
        /// tnAnglSelectionExch is set to 9 just before each settlement-master request and sent as
        /// that request's first argument; tcExchangecode and tcBooktypecode receive out values in
        /// ExchDetail.
        /// </summary>
        int tnAnglSelectionExch = 0; string tcExchangecode = string.Empty; string tcBooktypecode = string.Empty;
        /// <summary>
        /// AddEditBtn records which lookup the shared search window is serving: 1 means client
        /// accounts, 2 means scrips. The radio-button, reply and selection handlers branch on it,
        /// and every value other than 1 takes the scrip path.
        /// </summary>
        int tnVallan = 0; int AddEditBtn = 0; int lnCnt = 0; string FieldHeader = string.Empty;
        /// <summary>
        /// FieldHeader through ColumnSummary are scratch strings; a column generator fills all six
        /// right before passing them to mSearchBox.Generate.
        /// </summary>
        string FieldName = string.Empty; string ColumnVisible = string.Empty; string ColumnWidth = string.Empty;
        string DataType = string.Empty; string ColumnSummary = string.Empty; string lcClienCode = string.Empty;
        /// <summary>
        /// lcMainString holds the parenthesised OR-joined exchange/book-type/settlement clause
        /// passed as the filter argument of the details request, and lcClienCode the client code
        /// sent with it.
        /// </summary>
        string lcScripFilter = string.Empty; string lcMainString = string.Empty; string tcExchcode = string.Empty;
        /// <summary>
        /// tcClientcode and tcScripcode, with tcExchcode and tcBooktypecode, hold the key of the
        /// grid row being deleted in deleteRowItem_ItemClick.
        /// </summary>
        string tcClientcode = string.Empty; string tcScripcode = string.Empty;

        /// <summary>
        /// True until the first settlement-master reply has been handled; while it is true, a
        /// failed reply is dropped with no message and the lookup is left untouched.
        /// </summary>
        bool bPageLoad = true;

        #region Set default value to N for all check boxes
        /// <summary>
        /// These references are captured by the chkSB*_Loaded handlers. The details reply handler
        /// sets IsChecked on them, so that handler expects each Loaded event to have fired already.
        /// </summary>
        private DevExpress.Xpf.Editors.CheckEdit chkSB1 = null, chkSB2 = null, chkSB3 = null, chkSB4 = null;
        #endregion

        /// <summary>
        /// Created hidden in the constructor and reused for both the client and the scrip search;
        /// after a pick it is hidden, not closed, so its Closed and SearchDone wiring stays in
        /// place.
        /// </summary>
        private LDSearchWindow mClientSearch = null;
        ObservableCollection<Model.GetTerminalBrokerageDetails> loBrowse22 = new ObservableCollection<Model.GetTerminalBrokerageDetails>();
        private SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Delete entry that the constructor adds to the grid's row cell menu; its ItemClick
        /// handler is attached only once a details reply has filled the grid.
        /// </summary>
        private BarButtonItem deleteRowItem = new BarButtonItem { Content = "Delete", Name = "deleteRowItem" };

        #region LDMain Proxy
        // Master Service Proxy
        MasterServiceClient mClient = null;
        /// <summary>
        /// Each service call creates a new proxy and stores it here, replacing the previous one;
        /// Dispose aborts and unhooks whichever instance is held last.
        /// </summary>
        AddonServiceClient mAddon = null;
        MainReportsServiceClient _loWebServer = null;
        #endregion

        /// <summary>
        /// Product chosen in cbProductCategory, read by Assign; its NPRODUCTCODE goes into every
        /// parameter object built for a save.
        /// </summary>
        Model.GetProductMaster ProductSC;
        /// <summary>
        /// Rows of the exchange lookup, reassigned from its ItemsSource by Refresh, Save and
        /// validation; most of those paths then narrow it to the rows whose NSelect is true.
        /// </summary>
        List<Model.getSettlementMaster> ExchBookSettSC;
        List<Model.SpecialTermsConditionBrokParam> loSpecialTermsCondBrokParam;
        #region Variables defined to avoid null reference exception during Grid Row deletion
        /// <summary>
        /// Containers filled by DeCompressor.Execute hold a reply as a list whose ListItem entries
        /// are deserialized one by one. In the details reply, entry 0 holds the terms rows and
        /// entry 1 the sub-broker header record.
        /// </summary>
        Model.SpecialTermsConditionBrokParam loDummyParam; List<Model.ListContainer> mListContainer; List<Model.GetClientScripName> loClientScripName;
        List<Model.ListContainer> mContainer; List<Model.GetSpecialTermsBrokDetails> loSpecialTermsBrok; List<Model.GetSpecialTermsSubBrokers> loSpecialBrokers; List<Model.ListContainer> mList;
        List<Model.getSettlementMaster> lstStlemntMstr = new List<Model.getSettlementMaster>();
        List<tbllds> lstShortcutInfo = null;
        #endregion

        /// <summary>
        /// Wraps layHeader.DataContext. It holds the sub-broker header record whose RATETYPE,
        /// DSTYPE, FUTYPE and OPTYPE flags, and their 1 to 3 variants, decide the Rs. or % unit of
        /// each sub-broker rate in Assign.
        /// </summary>
        public Model.GetSpecialTermsSubBrokers _GetSpecialTermsSubBrokers
        {
            get { return layHeader.DataContext as Model.GetSpecialTermsSubBrokers; }
            set { layHeader.DataContext = value; }
        }

        /// <summary>
        /// Builds the rows of the shortcut-key help grid, listing Refresh and Save with their Alt
        /// key combinations; InfoClick later asks the base control to show that help.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SPECIALBROKERAGE" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        /// <summary>
        /// The blank sub-broker record is bound before any save can read its flags. The search
        /// window is created hidden with its Closed and SearchDone handlers attached. The Info
        /// button starts disabled until a details reply enables it. FillBasicDetails then requests
        /// the product list, which arrives later in mClient_getSpecialBrokOtherDtlsCompleted.
        /// </summary>
        public SpecialTermsConditionBrokerage()
        {
            InitializeComponent();
            ShortCutBind();
            this._CurrActionControl = navCrud;
            #region Handle NPE during grid cell focus and row deletion
            this._GetSpecialTermsSubBrokers = new Model.GetSpecialTermsSubBrokers();
            #endregion
            mClientSearch = new LDSearchWindow();
            mClientSearch.Hide();
            mClientSearch.Closed += mClientSearch_Closed;
            mClientSearch.SearchDone += mClientSearch_SearchDone;
            dtTxnDt.Focus();

            this.navCrud.EnableButton(AppControls.ButtonType.Info, false);
            // Formatting now as dd/MM/yyyy and parsing it back gives today's date at midnight; for
            // example, an afternoon time becomes 00:00 of the same day.
            this.dtTxnDt.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            this.grVwSpecialBrok.RowCellMenuCustomizations.Add(deleteRowItem);
            this.ButtonFuncCall();
            this.FillBasicDetails();
        }
        #region Save Refresh
        /// <summary>
        /// Reloads the grid after a successful save, using the current client code. The filter is
        /// built from every row in the lookup's ItemsSource, with no NSelect check in this path.
        /// </summary>
        void SaveRefresh()
        {
            lcClienCode = ctxtClientCode.Text;
            lcScripFilter = " and tblSpecialBrokerage.cScripCode = '" + ctxtScripCode.Text + "'";
            lcMainString = " and (( ";
            ExchBookSettSC = leExchBookType.ItemsSource as List<Model.getSettlementMaster>;
            if (ExchBookSettSC != null && ExchBookSettSC.Count > 0)
            {
                for (int lnCnt = 0; lnCnt <= ExchBookSettSC.Count() - 1; lnCnt++)
                {
                    // Each row adds one parenthesised AND group followed by " ) or ( ". With two
                    // rows the string reads " and ((  A-group ) or (  B-group ) or ( ", where A
                    // and B stand for the exchange, book type and settlement values.
                    lcMainString = lcMainString + " tblSpecialBrokerage.cExchcode = '" + ExchBookSettSC[lnCnt].EXCHCODE + "' and tblSpecialBrokerage.cBookTypeCode = '" + ExchBookSettSC[lnCnt].GROUPCODE + "' and tblSpecialBrokerage.nSettlement = " + ExchBookSettSC[lnCnt].VALLAN + " ) or ( ";
                }
            }
            if (lcMainString.Trim() != string.Empty)
            {
                base.IsLoading = true;
                // Dropping the last six characters removes the trailing " or ( ", and appending
                // ")" closes the outer group, so the two-row example ends as " and ((  A-group )
                // or (  B-group ))".
                lcMainString = lcMainString.Substring(0, lcMainString.Length - 6) + ")";
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetSpecialTermsBrokDetailsCompleted += new EventHandler<GetSpecialTermsBrokDetailsCompletedEventArgs>(mClient_GetSpecialTermsBrokDetailsCompleted);
                // The reply is handled by mClient_GetSpecialTermsBrokDetailsCompleted, which
                // detaches this handler, clears IsLoading and rebinds the grid and the sub-broker
                // header.
                mClient.GetSpecialTermsBrokDetailsAsync(lcClienCode, lcMainString, "", "");
            }
        }
        #endregion
        #region SearchBox
        /// <summary>
        /// Sets the shared search window up for scrip lookups. It clears the old columns and any
        /// filter, then lets mSearchBox build three columns for code, name and demat.
        /// </summary>
        public void ScripGridColumnGenerator()
        {
            try
            {
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;
                // The six strings are parallel and pipe-separated: the nth entry of each describes
                // the same column, giving its caption, bound field, visibility, width, data type
                // and summary flag.
                FieldHeader = "Scrip Code|Scrip Name|Demat"; FieldName = "OOWNCODE|FIBSACCT|DEMAT"; ColumnVisible = "Y|Y|Y";
                ColumnWidth = "100|250|100"; DataType = "C|C|C"; ColumnSummary = "N|N|N";
                mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mClientSearch.GridControl);
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Sets the shared search window up for client account lookups, with ten columns built by
        /// mSearchBox after any old columns and filter are cleared.
        /// </summary>
        public void ClientGridColumnGenerator()
        {
            try
            {
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;
                // Each literal is split in two only for length; once joined, all six strings list
                // the same ten columns in the same order.
                FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code|Family|SubFamily|" + "Dealer|TeamLeader|Introducer|RelationShip";
                FieldName = "OOWNCODE|FIBSACCT|CTERMCODE|BRCODE|FAMILY|SUBFAMILY|" + "DEALERCODE|TEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|" + "Y|Y|Y|Y";
                ColumnWidth = "100|250|100|100|100|100|" + "100|100|100|100";
                DataType = "C|C|C|C|C|C|" + "C|C|C|C";
                ColumnSummary = "N|N|N|N|N|N|" + "N|N|N|N";
                mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mClientSearch.GridControl);
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion SearchBox

        #region Enable / Disabale Brokerage Applicable
        /// <summary>
        /// Turns off the %/Rs. unit check boxes of the main brokerage section and of all four
        /// sub-broker sections; the rate text boxes are not touched.
        /// </summary>
        private void EnableDisable(bool tcEnable)
        {
            this.chkJobbingBrokRs.IsEnabled = false;
            this.chkDailySqOffBrokRs.IsEnabled = false;
            this.chkSettlementBrokRs.IsEnabled = false;
            this.chkOpenPositionBrokRs.IsEnabled = false;
            this.chkDeliveryBrokRs.IsEnabled = false;

            this.chkSB1JobbingBrokRs.IsEnabled = false;
            this.chkSB1DeliveryBrokRs.IsEnabled = false;
            this.chkSB1FuturesBrokRs.IsEnabled = false;
            this.chkSB1OptionsBrokRs.IsEnabled = false;

            this.chkSB2JobbingBrokRs.IsEnabled = false;
            this.chkSB2DeliveryBrokRs.IsEnabled = false;
            this.chkSB2FuturesBrokRs.IsEnabled = false;
            this.chkSB2OptionsBrokRs.IsEnabled = false;

            this.chkSB3JobbingBrokRs.IsEnabled = false;
            this.chkSB3DeliveryBrokRs.IsEnabled = false;
            this.chkSB3FuturesBrokRs.IsEnabled = false;
            this.chkSB3OptionsBrokRs.IsEnabled = false;

            this.chkSB4JobbingBrokRs.IsEnabled = false;
            this.chkSB4DeliveryBrokRs.IsEnabled = false;
            this.chkSB4FuturesBrokRs.IsEnabled = false;
            this.chkSB4OptionsBrokRs.IsEnabled = false;
        }
        #endregion
        #region Exchange / Book Settlement
        /// <summary>
        /// Reads the lookup's current state through Helper.ExchBookSettle, which hands back the
        /// exchange code, book type code and settlement number through out parameters. Any
        /// exception is logged rather than thrown.
        /// </summary>
        void ExchDetail()
        {
            try
            {
                tcTempSettlement = Helper.ExchBookSettle(leExchBookType, out tcExchangecode,
                                                     out tcBooktypecode, out tnVallan, "");
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Asks for the settlement-master rows that apply to the chosen transaction date, but only
        /// when the date lies inside the company's financial year. The reply fills the exchange
        /// lookup in _loWebServer_getSettlementmasterCompleted.
        /// </summary>
        void leExchBookTypeLoad()
        {
            try
            {
                // The company's year bounds are stored as dd/MM/yyyy text and parsed with the
                // en-GB culture; a string in any other shape throws and is logged by the catch
                // below.
                var fromDate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                var toDate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                tnAnglSelectionExch = 9;
                if (dtTxnDt.DisplayText != string.Empty)
                {
                    // Helper.year4Dig is applied to the displayed text before it is parsed as
                    // dd/MM/yyyy. If parsing fails, the catch clears IsLoading and logs the error.
                    DateTime loTransDt = DateTime.ParseExact(Helper.year4Dig(this.dtTxnDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // A date outside the range shows a message and returns before any request, so
                    // the lookup keeps whatever rows it had.
                    if (loTransDt < fromDate)
                    {
                        MessageHelper.Show("Transaction Date is Less than the opening date", "Transaction Date Problem");
                        return;
                    }
                    if (loTransDt > toDate)
                    {
                        MessageHelper.Show("Transaction Date is Greater than the Closing  date",
                                      "Transaction Date Problem");
                        return;
                    }
                    base.IsLoading = true;
                    _loWebServer = ServiceFactory.CreateMainReportsClient();
                    _loWebServer.getSettlementmasterCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                    // Passes selection code 9, empty strings, 0 and the parsed date. IsLoading
                    // stays set until the reply handler clears it.
                    _loWebServer.getSettlementmasterAsync(tnAnglSelectionExch, "", "", 0, loTransDt);
                }
            }
            catch (Exception loEx)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Builds the list sent by Save: one parameter object per ticked
        /// exchange/book-type/settlement row. It expects a product to be selected and the lookup to
        /// have rows, which ValidateControls checks first.
        /// </summary>
        List<Model.SpecialTermsConditionBrokParam> Assign()
        {
            ProductSC = (Model.GetProductMaster)cbProductCategory.SelectedItem;

            ExchBookSettSC = leExchBookType.ItemsSource as List<Model.getSettlementMaster>;
            // Only ticked rows become parameters. With three ticked rows the method returns three
            // objects that share every rate and unit and differ only in exchange, book type and
            // settlement.
            ExchBookSettSC = ExchBookSettSC.Where(item => item.NSelect).ToList();

            string tcexchcode, tcbookcode, tcclcode, tcscripcode, tcbrokrs, tcexitbrokrs, tcdsqrs, tcvsqrs, tcdbrokrs, tcratetype, tcdeltype, tcfutype, tcoptype, tcratetype1, tcdeltype1, tcfuty1, tcopty1, tcratetype2, tcdtype2, tcfuty2, tcopty2, tcratetype3, tcdtype3, tcfuty3, tcopty3;

            double lnVallan, lnprodcode, lnbrokrate, lnsrate, lndrate, lnfrate, lnorate, lnsrate1, lndrate1, lnfrate1, lnorate1, lnsrate2, lndrate2, lnfrate2, lnorate2, lnsrate3, lndrate3, lnfrate3, lnorate3;
            double lndsqr, lnvsqr, lnopbrok, lndelbrok;

            loSpecialTermsCondBrokParam = new List<Model.SpecialTermsConditionBrokParam>();
            for (int lnCnt = 0; lnCnt <= ExchBookSettSC.Count() - 1; lnCnt++)
            {
                tcexchcode = ExchBookSettSC[lnCnt].EXCHCODE;
                tcbookcode = ExchBookSettSC[lnCnt].GROUPCODE;
                lnVallan = ExchBookSettSC[lnCnt].VALLAN;
                tcclcode = ctxtClientCode.Text;
                tcscripcode = ctxtScripCode.Text;
                // Client and scrip codes come straight from the text boxes; with Entire Clients
                // ticked, the client code may be empty and is sent as it stands.
                lnprodcode = ProductSC.NPRODUCTCODE;
                lnbrokrate = Convert.ToDouble(ntxtJobbingBrok.Text == string.Empty ? "0" : ntxtJobbingBrok.Text);
                // Main-section units come from the check boxes: checked gives "%", and unchecked
                // or null gives "Rs.". For example, an empty jobbing box with its box unchecked
                // yields rate 0 in "Rs.".
                tcbrokrs = Convert.ToBoolean(chkJobbingBrokRs.IsChecked) ? "%" : "Rs.";
                lndsqr = Convert.ToDouble(ntxtDailySquareOff.Text == string.Empty ? "0" : ntxtDailySquareOff.Text);
                tcdsqrs = Convert.ToBoolean(chkDailySqOffBrokRs.IsChecked) ? "%" : "Rs.";
                lnvsqr = Convert.ToDouble(ntxtSettlementSqOff.Text == string.Empty ? "0" : ntxtSettlementSqOff.Text);
                tcvsqrs = Convert.ToBoolean(chkSettlementBrokRs.IsChecked) ? "%" : "Rs.";
                lnopbrok = Convert.ToDouble(ntxtOpenPosition.Text == string.Empty ? "0" : ntxtOpenPosition.Text);
                tcexitbrokrs = Convert.ToBoolean(chkOpenPositionBrokRs.IsChecked) ? "%" : "Rs.";
                lndelbrok = Convert.ToDouble(ntxtDeliveryBrok.Text == string.Empty ? "0" : ntxtDeliveryBrok.Text);
                tcdbrokrs = Convert.ToBoolean(chkDeliveryBrokRs.IsChecked) ? "%" : "Rs.";
                lnsrate = Convert.ToDouble(ntxtSB1JobbingBrok.Text == string.Empty ? "0" : ntxtSB1JobbingBrok.Text);
                // Sub-broker units come from the bound header record's flags rather than from the
                // check boxes: false gives "Rs." and true gives "%". The SB1 to SB4 sections map
                // to the unsuffixed flags and then suffixes 1, 2 and 3.
                tcratetype = this._GetSpecialTermsSubBrokers.RATETYPE == false ? "Rs." : "%";
                lndrate = Convert.ToDouble(ntxtSB1DeliveryBrok.Text == string.Empty ? "0" : ntxtSB1DeliveryBrok.Text);
                tcdeltype = this._GetSpecialTermsSubBrokers.DSTYPE == false ? "Rs." : "%";
                lnfrate = Convert.ToDouble(ntxtSB1FuturesBrok.Text == string.Empty ? "0" : ntxtSB1FuturesBrok.Text);
                tcfutype = this._GetSpecialTermsSubBrokers.FUTYPE == false ? "Rs." : "%";
                lnorate = Convert.ToDouble(ntxtSB1OptionsBrok.Text == string.Empty ? "0" : ntxtSB1OptionsBrok.Text);
                tcoptype = this._GetSpecialTermsSubBrokers.OPTYPE == false ? "Rs." : "%";
                lnsrate1 = Convert.ToDouble(ntxtSB2JobbingBrok.Text == string.Empty ? "0" : ntxtSB2JobbingBrok.Text);
                tcratetype1 = this._GetSpecialTermsSubBrokers.RATETYPE1 == false ? "Rs." : "%";
                lndrate1 = Convert.ToDouble(ntxtSB2DeliveryBrok.Text == string.Empty ? "0" : ntxtSB2DeliveryBrok.Text);
                tcdeltype1 = this._GetSpecialTermsSubBrokers.DSTYPE1 == false ? "Rs." : "%";
                lnfrate1 = Convert.ToDouble(ntxtSB2FuturesBrok.Text == string.Empty ? "0" : ntxtSB2FuturesBrok.Text);
                tcfuty1 = this._GetSpecialTermsSubBrokers.FUTYPE1 == false ? "Rs." : "%";
                lnorate1 = Convert.ToDouble(ntxtSB2OptionsBrok.Text == string.Empty ? "0" : ntxtSB2OptionsBrok.Text);
                tcopty1 = this._GetSpecialTermsSubBrokers.OPTYPE1 == false ? "Rs." : "%";
                lnsrate2 = Convert.ToDouble(ntxtSB3JobbingBrok.Text == string.Empty ? "0" : ntxtSB3JobbingBrok.Text);
                tcratetype2 = this._GetSpecialTermsSubBrokers.RATETYPE2 == false ? "Rs." : "%";
                lndrate2 = Convert.ToDouble(ntxtSB3DeliveryBrok.Text == string.Empty ? "0" : ntxtSB3DeliveryBrok.Text);
                tcdtype2 = this._GetSpecialTermsSubBrokers.DSTYPE2 == false ? "Rs." : "%";
                lnfrate2 = Convert.ToDouble(ntxtSB3FuturesBrok.Text == string.Empty ? "0" : ntxtSB3FuturesBrok.Text);
                tcfuty2 = this._GetSpecialTermsSubBrokers.FUTYPE2 == false ? "Rs." : "%";
                lnorate2 = Convert.ToDouble(ntxtSB3OptionsBrok.Text == string.Empty ? "0" : ntxtSB3OptionsBrok.Text);
                tcopty2 = this._GetSpecialTermsSubBrokers.OPTYPE2 == false ? "Rs." : "%";
                lnsrate3 = Convert.ToDouble(ntxtSB4JobbingBrok.Text == string.Empty ? "0" : ntxtSB4JobbingBrok.Text);
                tcratetype3 = this._GetSpecialTermsSubBrokers.RATETYPE3 == false ? "Rs." : "%";
                lndrate3 = Convert.ToDouble(ntxtSB4DeliveryBrok.Text == string.Empty ? "0" : ntxtSB4DeliveryBrok.Text);
                tcdtype3 = this._GetSpecialTermsSubBrokers.DSTYPE3 == false ? "Rs." : "%";
                lnfrate3 = Convert.ToDouble(ntxtSB4FuturesBrok.Text == string.Empty ? "0" : ntxtSB4FuturesBrok.Text);
                tcfuty3 = this._GetSpecialTermsSubBrokers.FUTYPE3 == false ? "Rs." : "%";
                lnorate3 = Convert.ToDouble(ntxtSB4OptionsBrok.Text == string.Empty ? "0" : ntxtSB4OptionsBrok.Text);
                tcopty3 = this._GetSpecialTermsSubBrokers.OPTYPE3 == false ? "Rs." : "%";
                // Entire Clients is sent as a number: 1 when ticked, 0 when unticked or null.
                double lnEntireClients = chkEntireClients.IsChecked == true ? 1 : 0;
                // loDummyParam is replaced on each pass; the list keeps every object that was
                // built, so earlier rows are not overwritten.
                loDummyParam = new Model.SpecialTermsConditionBrokParam
                {
                    icfirmnumber = CurrentCompany.Firmnumber,
                    icexchcode = tcexchcode,
                    icbooktypecode = tcbookcode,
                    insettlement = lnVallan,
                    icclientcode = tcclcode,
                    icscripcode = tcscripcode,
                    inproductcode = lnprodcode,
                    inbrokrate = lnbrokrate,
                    icbrokrs = tcbrokrs,
                    indsquare = lndsqr,
                    icdsqrs = tcdsqrs,
                    invsquare = lnvsqr,
                    icvsqaurers = tcvsqrs,
                    inopenpos = lnopbrok,
                    icopposrs = tcexitbrokrs,
                    indbrokrate = lndelbrok,
                    icdbrokrs = tcdbrokrs,
                    insubrate = lnsrate,
                    icratetype = tcratetype,
                    indelrate = lndrate,
                    icdeltype = tcdeltype.ToString(),
                    infuturesrate = lnfrate,
                    icfuturestype = tcfutype,
                    inoptionrate = lnorate,
                    icoptiontype = tcoptype,
                    insubrate1 = lnsrate1,
                    icratetype1 = tcratetype1,
                    indelrate1 = lndrate1,
                    icdeltype1 = tcdeltype1.ToString(),
                    infuturesrate1 = lnfrate1,
                    icfuturestype1 = tcfuty1,
                    inoptionrate1 = lnorate1,
                    icoptiontype1 = tcopty1,
                    insubrate2 = lnsrate2,
                    icratetype2 = tcratetype2,
                    indelrate2 = lndrate2,
                    icdeltype2 = tcdtype2.ToString(),
                    infuturesrate2 = lnfrate2,
                    icfuturestype2 = tcfuty2,
                    inoptionrate2 = lnorate2,
                    icoptiontype2 = tcopty2,
                    insubrate3 = lnsrate3,
                    icratetype3 = tcratetype3,
                    indelrate3 = lndrate3,
                    icdeltype3 = tcdtype3,
                    infuturesrate3 = lnfrate3,
                    icfuturestype3 = tcfuty3,
                    inoptionrate3 = lnorate3,
                    icoptiontype3 = tcopty3,
                    inentireclients = lnEntireClients
                };
                loSpecialTermsCondBrokParam.Add(loDummyParam);
            }
            return loSpecialTermsCondBrokParam;
        }
        // Basic Details
        void FillBasicDetails()
        {
            // IsLoading stays on until the product reply arrives; the reply handler clears it only
            // inside its success branch.
            base.IsLoading = true;
            this.mClient = ServiceFactory.CreateMasterClient();
            this.mClient.getSpecialBrokOtherDtlsCompleted += new EventHandler<getSpecialBrokOtherDtlsCompletedEventArgs>(mClient_getSpecialBrokOtherDtlsCompleted);
            this.mClient.getSpecialBrokOtherDtlsAsync(null);
        }
        /// <summary>
        /// Connects the nav bar's Refresh, Save and Info actions to this screen's handlers. Each
        /// delegate returns true whatever the handler did, including when validation stopped it.
        /// </summary>
        void ButtonFuncCall()
        {
            this.navCrud.RefreshFunc = () =>
            {
                this.btnRfrsh_Click();
                return true;
            };
            this.navCrud.SaveFunc = () =>
            {
                this.btnSave_Click();
                return true;
            };
            this.navCrud.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };
        }
        void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Checks the form in a fixed order: date, scrip code, resolved scrip name, ticked lookup
        /// rows, client code unless Entire Clients is ticked, then product. It stops at the first
        /// failure with a message and returns false.
        /// </summary>
        public bool ValidateControls()
        {
            #region Show blank inputs as a standard control level error
            if (dtTxnDt.Text.ToString().Trim() == string.Empty)
            {
                var result = MessageHelper.Show("Transaction Date cannot be Left Empty", "Transaction Date Problem");
                // The focus change is queued through the dispatcher so it runs after the current
                // input handling and the message have finished, instead of being taken back
                // straight away.
                Dispatcher.BeginInvoke(() =>
                {
                    dtTxnDt.Focus();
                });
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtScripCode.Text))
            {
                var result = MessageHelper.Show("Scrip Code Cannot be Left Empty", "Scrip Code Problem");
                Dispatcher.BeginInvoke(() =>
                {
                    ctxtScripCode.Focus();
                });
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtScripName.Text.ToString().Trim()) && !string.IsNullOrWhiteSpace(ctxtScripCode.Text.ToString().Trim()))
            {
                var result = MessageHelper.Show("Scrip Code Not Found In Master", "Scrip Code Problem");
                Dispatcher.BeginInvoke(() =>
                {
                    ctxtScripCode.Focus();
                });
                return false;
            }
            ExchBookSettSC = leExchBookType.ItemsSource as List<Model.getSettlementMaster>;
            // A lookup with no ItemsSource is treated as an empty list, so it fails the selection
            // check below instead of throwing.
            ExchBookSettSC = ExchBookSettSC == null ? new List<Model.getSettlementMaster>() : ExchBookSettSC.Where(item => item.NSelect).ToList();
            if (ExchBookSettSC.Count <= 0)
            {
                var result = MessageHelper.Show("No Exchange / BookType / Settlement Selected", "Exchange / BookType / Settlement Problem");
                Dispatcher.BeginInvoke(() =>
                {
                    leExchBookType.Focus();
                });
                return false;
            }
            
            // The client code is required only when Entire Clients is exactly false; an
            // indeterminate (null) state also skips the check, because null never equals false.
            if (chkEntireClients.IsChecked == false)
            {
                if (ctxtClientCode.Text.Trim() == string.Empty)
                {
                    var result = MessageHelper.Show("Client Code cannot be Left Empty", "Client Code Problem");
                    Dispatcher.BeginInvoke(() =>
                    {
                        ctxtClientCode.Focus();
                    });
                    return false;
                }
            }
            if (ctxtScripCode.Text.Trim() == string.Empty)
            {
                var result = MessageHelper.Show("Scrip Code cannot be Left Empty", "Scrip Code Problem");
                Dispatcher.BeginInvoke(() =>
                {
                    ctxtScripCode.Focus();
                });
                return false;
            }
            else if (cbProductCategory.Text.Trim() == string.Empty)
            {
                var result = MessageHelper.Show("Product not Selected", "Product Problem");
                Dispatcher.BeginInvoke(() =>
                {
                    cbProductCategory.Focus();
                });
                return false;
            }
            #endregion
            else
                return true;
        }

        #region EnableBrokApplicable
        /// <summary>
        /// Makes the main brokerage rate boxes and their unit boxes editable again before a
        /// refresh. It also does this for the SB2 futures and options boxes; other sub-broker
        /// sections are set from the reply.
        /// </summary>
        private void EnableBrokApplicable()
        {
            ntxtJobbingBrok.IsEnabled = true;
            chkJobbingBrokRs.IsEnabled = true;
            ntxtSettlementSqOff.IsEnabled = true;
            chkSettlementBrokRs.IsEnabled = true;
            ntxtDeliveryBrok.IsEnabled = true;
            chkDailySqOffBrokRs.IsEnabled = true;
            ntxtDailySquareOff.IsEnabled = true;
            chkDailySqOffBrokRs.IsEnabled = true;
            ntxtOpenPosition.IsEnabled = true;
            chkOpenPositionBrokRs.IsEnabled = true;
            ntxtSB2FuturesBrok.IsEnabled = true;
            ntxtSB2OptionsBrok.IsEnabled = true;

            ntxtJobbingBrok.IsReadOnly = false;
            ntxtSettlementSqOff.IsReadOnly = false;
            ntxtDeliveryBrok.IsReadOnly = false;
            ntxtDailySquareOff.IsReadOnly = false;
            ntxtOpenPosition.IsReadOnly = false;
            ntxtSB2FuturesBrok.IsReadOnly = false;
            ntxtSB2OptionsBrok.IsReadOnly = false;
        }
        #endregion EnableBrokApplicable

        #region Service Events

        /// <summary>
        /// Handles the name lookup for the typed client code: it shows the first match's
        /// SEARCHNAME, or blanks the name when the reply has no rows.
        /// </summary>
        private void mClient_GetClientNameCompleted(object sender, GetClientScripnNameCompletedEventArgs e)
        {
            mClient.GetClientScripnNameCompleted -= new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetClientNameCompleted);
            mListContainer = null;
            base.IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;

            // The && short-circuits, so Execute runs only when ErrorHandle accepts the reply's
            // error state, and mListContainer[0] is read only after a successful unpack.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                loClientScripName = DeCompressor.Execute<List<Model.GetClientScripName>>(mListContainer[0].ListItem);
                if (loClientScripName.Count() > 0)
                    ctxtClientName.Text = loClientScripName[0].SEARCHNAME;
                else 
                {
                    ctxtClientName.Text = "";
                }
            }
        }
        /// <summary>
        /// Handles the name lookup for the typed scrip code. No match blanks the name and sends
        /// focus back to the code box; ValidateControls later rejects a code whose name is blank.
        /// </summary>
        private void mClient_GetScripNameCompleted(object sender, GetClientScripnNameCompletedEventArgs e)
        {
            mClient.GetClientScripnNameCompleted -= new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetScripNameCompleted);
            mListContainer = null;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                loClientScripName = DeCompressor.Execute<List<Model.GetClientScripName>>(mListContainer[0].ListItem);
                if (loClientScripName.Count() > 0)
                    ctxtScripName.Text = loClientScripName[0].SEARCHNAME;
                else
                {
                    ctxtScripName.Text = "";
                    Dispatcher.BeginInvoke(() =>
                    {
                        ctxtScripCode.Focus();
                    });
                }
            }
        }
        /// <summary>
        /// Handles the account list requested by the search window's radio buttons. It acts only on
        /// replies tagged "Button", the user state passed by mClientSearch_RadioButtonChecked.
        /// </summary>
        private void mClient_getClientlisttableCompleted(object sender, FenraTo.AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                mContainer = null;
                // AddEditBtn decides the row type: 1 reads client accounts, and any other value
                // reads scrip rows and rebuilds the scrip columns first.
                if (AddEditBtn == 1)
                {
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                    {
                        var loBrowse = DeCompressor.Execute<List<Model.getClientlisttable>>(mContainer[0].ListItem);
                        if (Convert.ToString(e.UserState) == "Button")
                        {
                            if (loBrowse != null)
                            {
                                // Duplicates are removed with Distinct and the rows are sorted by
                                // FIBSACCT. An empty list is still bound, which clears the grid,
                                // and the "No data found" message follows.
                                if (loBrowse.Count > 0)
                                    mClientSearch.ItemsSource = loBrowse.Distinct().OrderBy
                                        (x => x.FIBSACCT).ToList();
                                else
                                {
                                    mClientSearch.ItemsSource = loBrowse.Distinct().OrderBy
                                        (x => x.FIBSACCT).ToList();
                                    MessageHelper.Show("No data found", "Data");
                                }
                            }
                            else
                            {
                                // A null list is bound as it stands, which empties the search
                                // grid, and the same message is shown.
                                mClientSearch.ItemsSource = loBrowse;
                                MessageHelper.Show("No data found", "Data");
                            }
                            mClientSearch.GridControl.ShowLoadingPanel = false;
                        }
                    }
                }
                else
                {
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                    {
                        var loBrowse21 = DeCompressor.Execute<List<Model.GetClientScripCompany>>(mContainer[0].ListItem);
                        if (Convert.ToString(e.UserState) == "Button")
                        {
                            mClientSearch.Columns.Clear();
                            this.ScripGridColumnGenerator();
                            if (loBrowse21.Count > 0)
                                mClientSearch.ItemsSource = loBrowse21.Distinct().OrderBy
                                    (x => x.FIBSACCT).ToList();
                            else
                            {
                                mClientSearch.ItemsSource = loBrowse21.Distinct().OrderBy
                                    (x => x.FIBSACCT).ToList();
                                MessageHelper.Show("No data found", "Data");
                            }
                            mClientSearch.GridControl.ShowLoadingPanel = false;
                        }
                    }
                }
            }
            catch (Exception loEx)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles scrip rows requested by the search window. It rebuilds the scrip columns, binds
        /// the distinct rows sorted by FIBSACCT and hides the loading panel, again only for replies
        /// tagged "Button".
        /// </summary>
        private void mClient_getClientScripCompanyCompleted(object sender, getClientScripCompanyCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    var loBrowse21 = DeCompressor.Execute<List<Model.GetClientScripCompany>>(mContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "Button")
                    {
                        mClientSearch.Columns.Clear();
                        this.ScripGridColumnGenerator();
                        if (loBrowse21.Count > 0)
                            mClientSearch.ItemsSource = loBrowse21.Distinct().OrderBy
                                (x => x.FIBSACCT).ToList();
                        else
                        {
                            mClientSearch.ItemsSource = loBrowse21.Distinct().OrderBy
                                (x => x.FIBSACCT).ToList();
                            MessageHelper.Show("No data found", "Data");
                        }
                        mClientSearch.GridControl.ShowLoadingPanel = false;
                    }
                }
            }
            catch (Exception loEx)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// After the save reply, a failure shows the error. Success reloads the grid through
        /// SaveRefresh, disables Info until that reload re-enables it, and confirms the save.
        /// </summary>
        private void mClient_GetSpecialTermCondBrokerageUpdateCompleted(object sender, GetSpecialTermCondBrokerageUpdateCompletedEventArgs e)
        {
            mClient.GetSpecialTermCondBrokerageUpdateCompleted -= new EventHandler<GetSpecialTermCondBrokerageUpdateCompletedEventArgs>(mClient_GetSpecialTermCondBrokerageUpdateCompleted);
            base.IsLoading = false;
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            }
            else
            {
                SaveRefresh();
                this.navCrud.EnableButton(ButtonType.Info, false);
                MessageHelper.Show("Special Terms and Conditions Edited by you Saved Sucessfully");
            }
        }

        /// <summary>
        /// Binds a details reply. The terms rows go to the grid and the first sub-broker record
        /// becomes the header DataContext, which drives the sub-broker codes, names and the units
        /// Assign reads. Each sub-broker section is then enabled or disabled depending on whether
        /// its code is blank.
        /// </summary>
        private void mClient_GetSpecialTermsBrokDetailsCompleted(object sender, GetSpecialTermsBrokDetailsCompletedEventArgs e)
        {
            mClient.GetSpecialTermsBrokDetailsCompleted -= new EventHandler<GetSpecialTermsBrokDetailsCompletedEventArgs>(mClient_GetSpecialTermsBrokDetailsCompleted);
            base.IsLoading = false;
            mListContainer = null;
            base.IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                loSpecialTermsBrok = DeCompressor.Execute<List<Model.GetSpecialTermsBrokDetails>>(mListContainer[0].ListItem);
                loSpecialBrokers = DeCompressor.Execute<List<Model.GetSpecialTermsSubBrokers>>(mListContainer[1].ListItem);
                #region Handle NPE during grid cell focus and row deletion
                // The header record is replaced only when the reply has at least one sub-broker
                // row; otherwise the previous record, or the blank one from the constructor, stays
                // bound.
                if (loSpecialBrokers != null && loSpecialBrokers.Count > 0)
                    _GetSpecialTermsSubBrokers = loSpecialBrokers[0];
                #endregion

                if (loSpecialTermsBrok != null && loSpecialTermsBrok.Count() > 0)
                {
                    this.GrConSpecialBrok.ItemsSource = loSpecialTermsBrok;
                    // Removing before adding keeps exactly one Delete click subscription however
                    // many refreshes run, because this is the only place it is attached.
                    this.deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                    this.deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
                } else this.GrConSpecialBrok.ItemsSource = null;

                // Sections are driven by SCODE through SCODE3 of the first record. SB1 and SB3 are
                // only switched on when their code is filled; SB2 and SB4 are also switched off
                // when their code is blank.
                if (loSpecialBrokers.Count() > 0)
                {
                    if (loSpecialBrokers[0].SCODE.Trim() != string.Empty)
                    {
                        ctxtSB1.Text = loSpecialBrokers[0].SCODE;
                        ctxtSB1Name.Text = loSpecialBrokers[0].SNAME;
                        chkSB1.IsChecked = true;

                        ntxtSB1JobbingBrok.IsReadOnly = false;
                        ntxtSB1DeliveryBrok.IsReadOnly = false;
                        ntxtSB1JobbingBrok.IsEnabled = true;
                        chkSB1JobbingBrokRs.IsEnabled = true;
                        ntxtSB1DeliveryBrok.IsEnabled = true;
                        chkSB1DeliveryBrokRs.IsEnabled = true;
                        ntxtSB1FuturesBrok.IsReadOnly = false;
                        ntxtSB1OptionsBrok.IsReadOnly = false;

                        ntxtSB1FuturesBrok.IsEnabled = true;
                        chkSB1FuturesBrokRs.IsEnabled = true;
                        ntxtSB1OptionsBrok.IsEnabled = true;
                        chkSB1OptionsBrokRs.IsEnabled = true;
                    }
                    if (loSpecialBrokers[0].SCODE1.Trim() != string.Empty)
                    {
                        ctxtSB2.Text = loSpecialBrokers[0].SCODE1;
                        ctxtSB2Name.Text = loSpecialBrokers[0].SNAME1;
                        chkSB2.IsChecked = true;

                        ntxtSB2JobbingBrok.IsReadOnly = false;
                        ntxtSB2DeliveryBrok.IsReadOnly = false;
                        ntxtSB2JobbingBrok.IsEnabled = true;
                        chkSB2JobbingBrokRs.IsEnabled = true;
                        ntxtSB2DeliveryBrok.IsEnabled = true;
                        chkSB2DeliveryBrokRs.IsEnabled = true;
                        ntxtSB2FuturesBrok.IsReadOnly = false;
                        ntxtSB2OptionsBrok.IsReadOnly = false;

                        ntxtSB2FuturesBrok.IsEnabled = true;
                        chkSB2FuturesBrokRs.IsEnabled = true;
                        ntxtSB2OptionsBrok.IsEnabled = true;
                        chkSB2OptionsBrokRs.IsEnabled = true;
                    }
                    else
                    {
                        // A blank second sub-broker code disables the whole SB2 section, including
                        // its selector and name, so its rates stay as loaded but cannot be edited.
                        chkSB2.IsChecked = false;
                        chkSB2.IsEnabled = false;
                        ctxtSB2.IsEnabled = false;
                        ctxtSB2Name.IsEnabled = false;
                        ntxtSB2JobbingBrok.IsEnabled = false;
                        ntxtSB2DeliveryBrok.IsEnabled = false;
                        ntxtSB2FuturesBrok.IsEnabled = false;
                        ntxtSB2OptionsBrok.IsEnabled = false;
                        chkSB2JobbingBrokRs.IsEnabled = false;
                        chkSB2DeliveryBrokRs.IsEnabled = false;
                        chkSB2FuturesBrokRs.IsEnabled = false;
                        chkSB2OptionsBrokRs.IsEnabled = false;
                    }
                    if (loSpecialBrokers[0].SCODE2.Trim() != string.Empty)
                    {
                        ctxtSB3.Text = loSpecialBrokers[0].SCODE2;
                        ctxtSB3Name.Text = loSpecialBrokers[0].SNAME2;
                        chkSB3.IsChecked = true;

                        ntxtSB3JobbingBrok.IsReadOnly = false;
                        ntxtSB3DeliveryBrok.IsReadOnly = false;
                        ntxtSB3JobbingBrok.IsEnabled = true;
                        chkSB3JobbingBrokRs.IsEnabled = true;
                        ntxtSB3DeliveryBrok.IsEnabled = true;
                        chkSB3DeliveryBrokRs.IsEnabled = true;
                        ntxtSB3FuturesBrok.IsReadOnly = false;
                        ntxtSB3OptionsBrok.IsReadOnly = false;

                        ntxtSB3FuturesBrok.IsEnabled = true;
                        chkSB3FuturesBrokRs.IsEnabled = true;
                        ntxtSB3OptionsBrok.IsEnabled = true;
                        chkSB3OptionsBrokRs.IsEnabled = true;
                    }
                    if (loSpecialBrokers[0].SCODE3.Trim() != string.Empty)
                    {
                        ctxtSB4.Text = loSpecialBrokers[0].SCODE3;
                        ctxtSB4Name.Text = loSpecialBrokers[0].SNAME3;
                        chkSB4.IsChecked = true;

                        ntxtSB4JobbingBrok.IsReadOnly = false;
                        ntxtSB4DeliveryBrok.IsReadOnly = false;
                        ntxtSB4JobbingBrok.IsEnabled = true;
                        chkSB4JobbingBrokRs.IsEnabled = true;
                        ntxtSB4DeliveryBrok.IsEnabled = true;
                        chkSB4DeliveryBrokRs.IsEnabled = true;
                        ntxtSB4FuturesBrok.IsReadOnly = false;
                        ntxtSB4OptionsBrok.IsReadOnly = false;

                        ntxtSB4FuturesBrok.IsEnabled = true;
                        chkSB4FuturesBrokRs.IsEnabled = true;
                        ntxtSB4OptionsBrok.IsEnabled = true;
                        chkSB4OptionsBrokRs.IsEnabled = true;
                    }
                    else
                    {
                        chkSB4.IsChecked = false;
                        chkSB4.IsEnabled = false;
                        ctxtSB4.IsEnabled = false;
                        ctxtSB4Name.IsEnabled = false;
                        ntxtSB4JobbingBrok.IsEnabled = false;
                        ntxtSB4DeliveryBrok.IsEnabled = false;
                        ntxtSB4FuturesBrok.IsEnabled = false;
                        ntxtSB4OptionsBrok.IsEnabled = false;
                        chkSB4JobbingBrokRs.IsEnabled = false;
                        chkSB4DeliveryBrokRs.IsEnabled = false;
                        chkSB4FuturesBrokRs.IsEnabled = false;
                        chkSB4OptionsBrokRs.IsEnabled = false;
                    }
                    // Info becomes available only after a reply with at least one sub-broker
                    // record; the save and refresh flows rely on this to re-enable it.
                    this.navCrud.EnableButton(ButtonType.Info, true);
                }
            }
        }
        /// <summary>
        /// Fills the product combo from the first list in the reply, sorted by NPRODUCTCODE, and
        /// selects the first entry. It shows NPRODUCTCODE's description text while keeping the code
        /// as the value.
        /// </summary>
        private void mClient_getSpecialBrokOtherDtlsCompleted(object sender, getSpecialBrokOtherDtlsCompletedEventArgs e)
        {
            mList = null;
            mClient.getSpecialBrokOtherDtlsCompleted -= new EventHandler<getSpecialBrokOtherDtlsCompletedEventArgs>(mClient_getSpecialBrokOtherDtlsCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mList))
            {
                this.cbProductCategory.ItemsSource = DeCompressor.Execute<List<Model.GetProductMaster>>(mList[0].ListItem).OrderBy(x => x.NPRODUCTCODE);
                this.cbProductCategory.DisplayMember = "CPRODUCTDESCRIPTION";
                this.cbProductCategory.ValueMember = "NPRODUCTCODE";
                this.cbProductCategory.SelectedIndex = 0;
                base.IsLoading = false;
                dtTxnDt.Focus();
            }
        }
        /// <summary>
        /// Handles the settlement-master reply. Rows are bound to the exchange lookup with every
        /// NSelect set to true, so all of them start ticked, and ExchDetail then reads the lookup's
        /// state.
        /// </summary>
        private void _loWebServer_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            _loWebServer.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
            base.IsLoading = false;
            lstStlemntMstr = new List<Model.getSettlementMaster>();
            // Cases traced: on first load a clean reply binds the rows, and a failed one is
            // skipped silently. After first load a clean reply binds, and a failed one clears the
            // lookup and shows the error.
            if (!bPageLoad || (bPageLoad & e.Error == null))
            {
                if (e.Error == null)
                {
                    #region Serialization
                    if (DeCompressor.Execute(e.Result, out lstStlemntMstr))
                    {
                        if (lstStlemntMstr.Count > 0)
                        {
                            foreach (Model.getSettlementMaster loTemp in lstStlemntMstr)
                                loTemp.NSelect = true;
                        }
                        leExchBookType.ItemsSource = lstStlemntMstr;
                        ExchDetail();
                        base.IsLoading = false;
                    }
                    #endregion
                }
                else
                {
                    // This branch runs only after first load. It returns before bPageLoad is set,
                    // which does not matter because the flag is already false by then.
                    leExchBookType.ItemsSource = null;
                    leExchBookType.Text = string.Empty;
                    var result = MessageHelper.Show(e.Error.Message, "Error");
                    return;
                }
            }
            bPageLoad = false;
        }
        #endregion
        /// <summary>
        /// When the server delete succeeds, the row currently focused in the grid view is removed;
        /// the grid is not reloaded.
        /// </summary>
        private void mClient_SpecialBrokDeleCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error))
            {
                base.IsLoading = false;
                grVwSpecialBrok.DeleteRow(grVwSpecialBrok.FocusedRowHandle);
            }
        }
        #region Button Click
        /// <summary>
        /// Reloads the grid for the chosen client, scrip and ticked lookup rows after checking
        /// date, lookup rows, client code and scrip code. Unlike SaveRefresh, only ticked rows
        /// enter the filter, and the main rate boxes are made editable first.
        /// </summary>
        private void btnRfrsh_Click()
        {
            if (dtTxnDt.Text.ToString().Trim() == string.Empty)
            {
                var result = MessageHelper.Show("Transaction Date cannot be Left Empty", "Transaction Date Problem");
                Dispatcher.BeginInvoke(() =>
                {
                    dtTxnDt.Focus();
                });
            }
            else 
            {
                #region Validation on Scrip
                // A lookup with no ItemsSource and one with no ticked rows show the same message;
                // the null case is checked separately so the NSelect filter never runs on null.
                ExchBookSettSC = leExchBookType.ItemsSource as List<Model.getSettlementMaster>;
                if (ExchBookSettSC == null)
                {
                    var result = MessageHelper.Show("No Exchange / BookType / Settlement Selected", "Exchange / BookType / Settlement Problem");
                    Dispatcher.BeginInvoke(() =>
                    {
                        leExchBookType.Focus();
                    });
                }
                else
                {
                    ExchBookSettSC = ExchBookSettSC.Where(item => item.NSelect).ToList();
                    if (ExchBookSettSC.Count <= 0)
                    {
                        var result = MessageHelper.Show("No Exchange / BookType / Settlement Selected", "Exchange / BookType / Settlement Problem");
                        Dispatcher.BeginInvoke(() =>
                        {
                            leExchBookType.Focus();
                        });
                    }
                    else
                    {
                        if (chkEntireClients.IsChecked == false)
                        {
                            if (ctxtClientCode.Text.ToString().Trim() == string.Empty)
                            {
                                var result = MessageHelper.Show("Client Code Cannot be Left Empty", "Client Code Problem");
                                Dispatcher.BeginInvoke(() =>
                                {
                                    ctxtClientCode.Focus();
                                });
                                return;
                            }
                        }
                        if (ctxtScripCode.Text.ToString().Trim() == string.Empty)
                        {
                            var result = MessageHelper.Show("Scrip Code Cannot be Left Empty", "Scrip Code Problem");
                            Dispatcher.BeginInvoke(() =>
                            {
                                ctxtScripCode.Focus();
                            });
                        }
                        #endregion
                        else
                        {
                            lcClienCode = ctxtClientCode.Text;
                            lcScripFilter = " and tblSpecialBrokerage.cScripCode = '" + ctxtScripCode.Text + "'";
                            lcMainString = " and (( ";
                            if (ExchBookSettSC.Count > 0)
                            {
                                for (int lnCnt = 0; lnCnt <= ExchBookSettSC.Count() - 1; lnCnt++)
                                {
                                    if(ExchBookSettSC[lnCnt].NSelect)
                                    {
                                        // Same clause shape as in SaveRefresh: each ticked row
                                        // adds " group ) or ( ", and the last six characters are
                                        // later replaced by ")".
                                        lcMainString = lcMainString + " tblSpecialBrokerage.cExchcode = '" + ExchBookSettSC[lnCnt].EXCHCODE + "' and tblSpecialBrokerage.cBookTypeCode = '" + ExchBookSettSC[lnCnt].GROUPCODE + "' and tblSpecialBrokerage.nSettlement = " + ExchBookSettSC[lnCnt].VALLAN + " ) or ( ";
                                    }
                                }
                            }
                            if (lcMainString.Trim() != string.Empty)
                            {
                                this.EnableBrokApplicable();
                                base.IsLoading = true;
                                lcMainString = lcMainString.Substring(0, lcMainString.Length - 6) + ")";
                                mClient = ServiceFactory.CreateMasterClient();
                                mClient.GetSpecialTermsBrokDetailsCompleted += new EventHandler<GetSpecialTermsBrokDetailsCompletedEventArgs>(mClient_GetSpecialTermsBrokDetailsCompleted);
                                mClient.GetSpecialTermsBrokDetailsAsync(lcClienCode, lcMainString, "", "");
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Asks for confirmation, then sends every parameter object from Assign in one update call
        /// tagged "Save". The reply is handled by
        /// mClient_GetSpecialTermCondBrokerageUpdateCompleted, and focus returns to the date
        /// editor.
        /// </summary>
        private void btnSave_Click()
        {
            if (this.ValidateControls())
            {
                var result = MessageHelper.Show("Do you want to Save the Details", "Save Details", MsgBoxBtnType.YesNo);

                #region Yes/No
                // if Save Data 
                if (result == ErrorWindow.Result.Ok)
                {
                    this.IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    this.mClient.GetSpecialTermCondBrokerageUpdateCompleted += new EventHandler<GetSpecialTermCondBrokerageUpdateCompletedEventArgs>(mClient_GetSpecialTermCondBrokerageUpdateCompleted);
                    // Assign runs while the arguments are evaluated, before the request goes out,
                    // so its exceptions (a bad number, for example) happen here with IsLoading
                    // already set.
                    this.mClient.GetSpecialTermCondBrokerageUpdateAsync(this.Assign(), "Save");
                    #region Put focus
                    Dispatcher.BeginInvoke(() =>
                    {
                        dtTxnDt.Focus();
                    });
                    #endregion
                }
                #endregion Yes/No
            }
        }
        #endregion

        #region Control Event
        /// <summary>
        /// Leaving the date editor clears the exchange lookup and moves focus to it, so rows from a
        /// previous date are not kept.
        /// </summary>
        private void dtTxnDt_LostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            leExchBookType.ItemsSource = null;
            leExchBookType.Text = "";
            leExchBookType.Focus();
        }
        /// <summary>
        /// Attached to the date editor's Validate event. Only when UpdateSource equals the enum
        /// value 5 does it store the date and request settlement rows for it.
        /// </summary>
        private void dtTxnDt_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == (DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource)5)
            {
                dtTempDate = dtTxnDt.DateTime;
                leExchBookTypeLoad();
            }
        }
        /// <summary>
        /// Each focus loss starts a fresh "CLIENT" name lookup for the typed code on a new proxy,
        /// which replaces mClient.
        /// </summary>
        private void ctxtClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetClientScripnNameCompleted += new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetClientNameCompleted);
            mClient.GetClientScripnNameAsync("CLIENT", ctxtClientCode.Text);
        }
        /// <summary>
        /// Same as the client lookup but with "SCRIP", so mClient_GetScripNameCompleted fills or
        /// blanks the scrip name.
        /// </summary>
        private void ctxtScripCode_LostFocus(object sender, RoutedEventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetClientScripnNameCompleted += new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetScripNameCompleted);
            mClient.GetClientScripnNameAsync("SCRIP", ctxtScripCode.Text);
        }
        /// <summary>
        /// Closing the lookup popup re-reads its state after the user may have changed the ticks.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            ExchDetail();
        }
        /// <summary>
        /// Opens the shared search window modally for client accounts, with the grid emptied and
        /// client columns built. The radio handler is attached on each opening;
        /// mClientSearch_Closed detaches it.
        /// </summary>
        private void ctxtClientCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            AddEditBtn = 1;
            mClientSearch.RadioButtonChecked += new System.EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.ItemsSource = null;
            this.ClientGridColumnGenerator();
            mClientSearch.GridControl.FilterString = string.Empty;
            mClientSearch.Title = "Account Search";
            mClientSearch.ShowDialog();
        }
        /// <summary>
        /// Same as the client search but with AddEditBtn = 2 and scrip columns, so replies and the
        /// chosen row are read as scrip rows.
        /// </summary>
        private void ctxtScripCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            AddEditBtn = 2;
            mClientSearch.RadioButtonChecked += new System.EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.ItemsSource = null;
            this.ScripGridColumnGenerator();
            mClientSearch.GridControl.FilterString = string.Empty;
            mClientSearch.Title = "Account Search";
            mClientSearch.ShowDialog();
        }
        #endregion
        /// <summary>
        /// Requests the list for the radio button just picked in the search window. Client lookups
        /// go through the addon service and scrip lookups through the current mClient. "Refresh"
        /// requests without a letter filter, and "Confirm" requests nothing.
        /// </summary>
        private void mClientSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            mAddon = ServiceFactory.CreateAddonServiceClient();
            Int32 tn_Firmnumber = 58;
            Int32 lnRecord = 0;
            if (AddEditBtn == 1)
            {
                this.ClientGridColumnGenerator();
            }
            else
            {
                this.ScripGridColumnGenerator();
            }
            string lcfilter = "";
            string RadioName = "";
            // A radio button with no content is treated as "All", which sends an empty filter.
            if (((ContentControl)sender).Content != null)
                RadioName = ((ContentControl)sender).Content.ToString();
            else
                RadioName = "All";
            if (AddEditBtn == 1)
            {
                if ((RadioName != "Refresh") && (RadioName != "Confirm"))
                {
                    if (RadioName == "All")
                        lcfilter = "";
                    else
                        if (RadioName == "0-9")
                            lcfilter = "And (ascii(substr(Ldfibs.fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.fibsacct, 1,1)) > 90)";
                        else
                            lcfilter = "And Ldfibs.fibsacct like '" + RadioName + "%' ";

                    mAddon.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    // Client lookups always add the Ldfibs.code LIKE 'In%' clause after the letter
                    // filter and tag the request "Button", which the reply handler requires.
                    mAddon.getClientlisttableAsync(tn_Firmnumber, lnRecord, "Ldfibs", "Fibsacct1", lcfilter + " and Ldfibs.code like 'In%' ", "", "Oracle", "Button");
                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
                if (RadioName == "Refresh")
                {
                    if (RadioName == "All")
                        lcfilter = "";
                    mAddon.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    // The Refresh request sends the filter as it stands, empty here, and omits the
                    // Ldfibs.code clause.
                    mAddon.getClientlisttableAsync(tn_Firmnumber, lnRecord, "Ldfibs", "Fibsacct1", lcfilter, "", "Oracle", "Button");
                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
            }
            else
            {
                if ((RadioName != "Refresh") && (RadioName != "Confirm"))
                {
                    if (RadioName == "All")
                        lcfilter = "";
                    else
                        if (RadioName == "0-9")
                            lcfilter = "And (ascii(substr(Company.fibsacct, 1,1)) < 65 or ascii(substr(Company.fibsacct, 1,1)) > 90)";
                        else
                            lcfilter = "And Company.fibsacct like '" + RadioName + "%' ";

                    // Scrip lookups reuse the mClient proxy already held instead of creating a new
                    // one, so they depend on an earlier call having set it.
                    mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                    mClient.getClientScripCompanyAsync(lcfilter, "", "Button");
                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
                if (RadioName == "Refresh")
                {
                    if (RadioName == "All")
                        lcfilter = "";
                    mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                    mClient.getClientScripCompanyAsync(lcfilter, "", "Button");
                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
            }
        }
        /// <summary>
        /// The space key toggles the product combo's popup: it opens it when closed and closes it
        /// when open.
        /// </summary>
        private void cbProductCategory_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (cbProductCategory.IsPopupOpen)
                        cbProductCategory.ClosePopup();
                    else
                        cbProductCategory.ShowPopup();
                }
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// After the window closes, the radio handler is detached so the next opening can attach it
        /// again. SearchDone is removed and re-added, which leaves one subscription when it held at
        /// most one before.
        /// </summary>
        private void mClientSearch_Closed(object sender, EventArgs e)
        {
            mClientSearch.SearchDone -= mClientSearch_SearchDone;
            mClientSearch.RadioButtonChecked -= mClientSearch_RadioButtonChecked;
            mClientSearch.SearchDone += mClientSearch_SearchDone;
            mClientSearch.ItemsSource = string.Empty;
        }
        /// <summary>
        /// A completed pick copies OOWNCODE and FIBSACCT from the selected row into the client or
        /// scrip code and name boxes, as chosen by AddEditBtn. A selection of another row type
        /// leaves the boxes unchanged.
        /// </summary>
        private void mClientSearch_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                if (AddEditBtn == 1)
                {
                    var mSelectedRow = mClientSearch.TableView.DataControl.SelectedItem as Model.getClientlisttable;
                    if (mSelectedRow != null)
                    {
                        ctxtClientCode.Text = mSelectedRow.OOWNCODE;
                        ctxtClientName.Text = mSelectedRow.FIBSACCT;
                    }
                }
                else
                {
                    var mSelectedRow = mClientSearch.TableView.DataControl.SelectedItem as Model.GetClientScripCompany;
                    if (mSelectedRow != null)
                    {
                        ctxtScripCode.Text = mSelectedRow.OOWNCODE;
                        ctxtScripName.Text = mSelectedRow.FIBSACCT;
                    }
                }
                #region Closing the Popup once Selected(Double-Clicked) from the Dropdown
                // Hiding instead of closing keeps the window for the next search; clearing its
                // DataContext drops the last bound data.
                mClientSearch.Hide();
                mClientSearch.DataContext = null;
                completedWork = false;
                #endregion
            }
        }

        #region Set default value to N for all check boxes
        /// <summary>
        /// Captures the SB1 check box into its field, starts it unchecked and detaches itself so
        /// later Loaded events do not reset a box that a reply has since ticked.
        /// </summary>
        private void chkSB1_Loaded(object sender, RoutedEventArgs e)
        {
            this.chkSB1 = (DevExpress.Xpf.Editors.CheckEdit)sender;
            this.chkSB1.IsChecked = false;
            this.chkSB1.Loaded -= new RoutedEventHandler(chkSB1_Loaded);
        }
        private void chkSB2_Loaded(object sender, RoutedEventArgs e)
        {
            this.chkSB2 = (DevExpress.Xpf.Editors.CheckEdit)sender;
            this.chkSB2.IsChecked = false;
            this.chkSB2.Loaded -= new RoutedEventHandler(chkSB2_Loaded);
        }
        private void chkSB3_Loaded(object sender, RoutedEventArgs e)
        {
            this.chkSB3 = (DevExpress.Xpf.Editors.CheckEdit)sender;
            this.chkSB3.IsChecked = false;
            this.chkSB3.Loaded -= new RoutedEventHandler(chkSB3_Loaded);
        }
        private void chkSB4_Loaded(object sender, RoutedEventArgs e)
        {
            this.chkSB4 = (DevExpress.Xpf.Editors.CheckEdit)sender;
            this.chkSB4.IsChecked = false;
            this.chkSB4.Loaded -= new RoutedEventHandler(chkSB4_Loaded);
        }
        #endregion

        /// <summary>
        /// Deletes the focused grid row on the server, keyed by its exchange, book type,
        /// settlement, client, scrip and product code cells. The row leaves the grid in
        /// mClient_SpecialBrokDeleCompleted once the server succeeds.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            #region Check Grid Row is not empty
            // With no rows bound there is nothing focused to delete, so the click does nothing.
            if (GrConSpecialBrok.ItemsSource != null) 
            {
            #endregion
                tcExchcode = Convert.ToString(GrConSpecialBrok.GetFocusedRowCellValue("EXCHANGE")); 
                tcBooktypecode = Convert.ToString(GrConSpecialBrok.GetFocusedRowCellValue("GROUPCODE"));
                // Settlement and product code cells go through Convert.ToInt32, so a missing cell
                // (null) becomes 0 and non-numeric text throws.
                var tnSettlement = Convert.ToInt32(GrConSpecialBrok.GetFocusedRowCellValue("SETTLEMENT"));
                tcClientcode = Convert.ToString(GrConSpecialBrok.GetFocusedRowCellValue("CLIENTCODE"));
                tcScripcode = Convert.ToString(GrConSpecialBrok.GetFocusedRowCellValue("SCRIPCODE"));
                int tnproductcode = Convert.ToInt32(GrConSpecialBrok.GetFocusedRowCellValue("NPRODUCTCODE"));

                this.IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SpecialBrokDeleAsync(tcExchcode, tcBooktypecode, tnSettlement,
                                          tcClientcode, tcScripcode, tnproductcode);
                // The completion handler is attached right after the call starts, on the same new
                // proxy that carries the request.
                mClient.SpecialBrokDeleCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mClient_SpecialBrokDeleCompleted);
            #region Check Grid Row is not empty
            }
            #endregion
        }
        /// <summary>
        /// The date editor is the control that receives focus when the screen is shown, matching
        /// the constructor's first focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtTxnDt; }
        }
        /// <summary>
        /// Caption the host shows for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Special Terms and Conditions";
        }
        /// <summary>
        /// Tears the screen down in order: proxies are aborted and unhooked first, then control
        /// events, cached lists and strings, the search window, and finally every named control and
        /// grid column. Replies and events are thus cut off before the objects they touch are
        /// released.
        /// </summary>
        public void Dispose()
        {
            #region Handle Client And Master Proxy
            // Only the last proxy stored in each field is aborted and unhooked; handlers detached
            // here that were never attached are simply ignored by -=.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getSpecialBrokOtherDtlsCompleted -= new EventHandler<getSpecialBrokOtherDtlsCompletedEventArgs>(mClient_getSpecialBrokOtherDtlsCompleted);
                mClient.GetSpecialTermCondBrokerageUpdateCompleted -= new EventHandler<GetSpecialTermCondBrokerageUpdateCompletedEventArgs>(mClient_GetSpecialTermCondBrokerageUpdateCompleted);
                mClient.getClientScripCompanyCompleted -= new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.GetSpecialTermsBrokDetailsCompleted -= new EventHandler<GetSpecialTermsBrokDetailsCompletedEventArgs>(mClient_GetSpecialTermsBrokDetailsCompleted);
                mClient.GetClientScripnNameCompleted -= new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetClientNameCompleted);
                mClient.GetClientScripnNameCompleted -= new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetScripNameCompleted);
                mClient.SpecialBrokDeleCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mClient_SpecialBrokDeleCompleted);
                mClient = null;
            }
            if (mAddon != null)
            {
                mAddon.Abort();
                mAddon.getClientlisttableCompleted -= new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                mAddon = null;
            }
            if (_loWebServer != null)
            {
                _loWebServer.Abort();
                _loWebServer.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                _loWebServer = null;
            }
            #endregion

            #region Event Clean up
            // Removes the control event handlers attached in markup or in code so the controls no
            // longer point back at this instance.
            dtTxnDt.LostKeyboardFocus -= dtTxnDt_LostKeyboardFocus;
            dtTxnDt.Validate -= dtTxnDt_LostFocus;
            ctxtClientCode.LostFocus -= ctxtClientCode_LostFocus;
            ctxtScripCode.LostFocus -= ctxtScripCode_LostFocus;
            leExchBookType.PopupClosed -= leExchBookType_PopupClosed;
            this.csClientCode.Click -= ctxtClientCode_DefaultButtonClick;
            leExchBookType.PopupClosed -= ctxtClientCode_DefaultButtonClick;
            this.ctxtScripCode.DefaultButtonClick -= ctxtScripCode_DefaultButtonClick;
            this.mClientSearch.RadioButtonChecked -= mClientSearch_RadioButtonChecked;
            this.cbProductCategory.KeyDown -= cbProductCategory_KeyDown;
            this.mClientSearch.Closed -= mClientSearch_Closed;
            this.mClientSearch.SearchDone -= mClientSearch_SearchDone;
            this.deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
            this.chkSB1.Loaded -= new RoutedEventHandler(chkSB1_Loaded);
            this.chkSB2.Loaded -= new RoutedEventHandler(chkSB2_Loaded);
            this.chkSB3.Loaded -= new RoutedEventHandler(chkSB3_Loaded);
            this.chkSB4.Loaded -= new RoutedEventHandler(chkSB4_Loaded);
            #endregion

            #region Handle Global variable
            #region Handle Model LIST Objects
            // Each cached list is emptied before its field is nulled, which also empties any
            // control still bound to the same list instance.
            if (loBrowse22 != null) loBrowse22.Clear();
            loBrowse22 = null;
            if (ExchBookSettSC != null) ExchBookSettSC.Clear();
            ExchBookSettSC = null;
            if (loSpecialTermsCondBrokParam != null) loSpecialTermsCondBrokParam.Clear();
            loSpecialTermsCondBrokParam = null;
            if (mListContainer != null) mListContainer.Clear();
            mListContainer = null;
            if (loClientScripName != null) loClientScripName.Clear();
            loClientScripName = null;
            if (mContainer != null) mContainer.Clear();
            mContainer = null;
            if (loSpecialTermsBrok != null) loSpecialTermsBrok.Clear();
            loSpecialTermsBrok = null;
            if (loSpecialBrokers != null) loSpecialBrokers.Clear();
            loSpecialBrokers = null;
            if (mList != null) mList.Clear();
            mList = null;
            if (lstStlemntMstr != null) lstStlemntMstr.Clear();
            lstStlemntMstr = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            #endregion
            // A chained assignment resets every scratch and filter string to null in one
            // statement.
            tcScripcode = tcClientcode = tcExchcode = lcMainString = lcScripFilter = lcClienCode = ColumnSummary = DataType = ColumnWidth = ColumnVisible = FieldName = FieldHeader = tcBooktypecode = tcExchangecode = tcTempSettlement = null;
            if (ProductSC != null) ProductSC.Dispose();
            ProductSC = null;
            #region Set default value to N for all check boxes
            this.chkSB1 = this.chkSB2 = this.chkSB3 = this.chkSB4 = null;
            #endregion
            #region Handle LDSearchWindow - Scrip Code and Client Code Search
            // The search window outlives this screen's controls, so its handlers are removed and
            // its grid columns, items and DataContext are cleared before the field is dropped.
            if (mClientSearch != null)
            {
                mClientSearch.RadioButtonChecked -= mClientSearch_RadioButtonChecked;
                mClientSearch.SearchDone -= mClientSearch_SearchDone;
                mClientSearch.Closed -= mClientSearch_Closed;
                mClientSearch.GridControl.Columns.Clear();
                mClientSearch.GridControl.ItemsSource = null;
                mClientSearch.DataContext = null;
            }
            mClientSearch = null;
            #endregion
            #region Handle Global variable and Assignment
            if (mSearchBox != null)
            {
                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.DataContext = null;
            }
            mSearchBox = null;
            deleteRowItem = null;
            _GetSpecialTermsSubBrokers = null;
            #endregion
            #region Handle Control & UI Cleanup
            // Each layout group is emptied and its header released before its field is nulled,
            // working through the main, search and action groups and then the brokerage and
            // sub-broker sections.
            this.layHeader.Children.Clear(); this.layHeader.Header = null; this.layHeader = null;
            navCrud.Dispose(); navCrud = null;
            this.grpMainTab.Children.Clear(); this.grpMainTab.Header = null; this.grpMainTab = null;
            this.grpAction.Children.Clear(); this.grpAction.Header = null; this.grpAction = null;
            this.grpSrchCrtra.Children.Clear(); this.grpSrchCrtra.Header = null; this.grpSrchCrtra = null;
            if (leExchBookType != null && leExchBookType.GetGridControl() != null)
            {
                leExchBookType.ItemsSource = null; leExchBookType.PopupContentTemplate = null; leExchBookType.DisplayMember = null;
                leExchBookType.ValueMember = null; leExchBookType.GetGridControl().Columns.Clear();
            }
            leExchBookType = null;
            dtTxnDt = null;
            if (ctxtClientCode != null) ctxtClientCode.Buttons.Clear(); ctxtClientCode = null;
            if (csClientCode != null) csClientCode.ToolTip = null; csClientCode = null;
            ctxtClientName.Mask = null; ctxtClientName = null;
            if (ctxtScripCode != null) ctxtScripCode.Buttons.Clear(); ctxtScripCode = null;
            if (csScripCode != null) csScripCode.ToolTip = null; csScripCode = null;
            if (cbProductCategory != null) { cbProductCategory.ItemTemplate = null; cbProductCategory.StyleSettings = null; cbProductCategory.DataContext = null; cbProductCategory.ItemsSource = null; cbProductCategory.DisplayMember = null; cbProductCategory.ValueMember = null; }
            cbProductCategory = null;
            ctxtScripName.Mask = null; ctxtScripName = null;
            chkEntireClients = null;
            this.grpBrokDetails.Children.Clear(); this.grpBrokDetails.Header = null; this.grpBrokDetails = null;
            this.grpBrokAplc.Children.Clear(); this.grpBrokAplc.HeaderTemplate = null; this.grpBrokAplc.Header = null; this.grpBrokAplc = null;
            this.grp36.Children.Clear(); this.grp36.Header = null; this.grp36 = null;
            this.grp35.Children.Clear(); this.grp35.Header = null; this.grp35 = null;
            if (ntxtJobbingBrok != null) ntxtJobbingBrok.ToolTip = null; ntxtJobbingBrok = null;
            if (chkJobbingBrokRs != null) chkJobbingBrokRs.Template = null; chkJobbingBrokRs = null;
            this.grp34.Children.Clear(); this.grp34.Header = null; this.grp34 = null;
            if (ntxtDailySquareOff != null) ntxtDailySquareOff.ToolTip = null; ntxtDailySquareOff = null;
            if (chkDailySqOffBrokRs != null) chkDailySqOffBrokRs.Template = null; chkDailySqOffBrokRs = null;
            this.grp33.Children.Clear(); this.grp33.Header = null; this.grp33 = null;
            this.grp32.Children.Clear(); this.grp32.Header = null; this.grp32 = null;
            if (ntxtSettlementSqOff != null) ntxtSettlementSqOff.ToolTip = null; ntxtSettlementSqOff = null;
            if (chkSettlementBrokRs != null) chkSettlementBrokRs.Template = null; chkSettlementBrokRs = null;
            this.grp37.Children.Clear(); this.grp37.Header = null; this.grp37 = null;
            if (ntxtOpenPosition != null) ntxtOpenPosition.ToolTip = null; ntxtOpenPosition = null;
            if (chkOpenPositionBrokRs != null) chkOpenPositionBrokRs.Template = null; chkOpenPositionBrokRs = null;
            this.grp30.Children.Clear(); this.grp30.Header = null; this.grp30 = null;
            this.grp31.Children.Clear(); this.grp31.Header = null; this.grp31 = null;
            if (ntxtDeliveryBrok != null) ntxtDeliveryBrok.ToolTip = null; ntxtDeliveryBrok = null;
            if (chkDeliveryBrokRs != null) chkDeliveryBrokRs.Template = null; chkDeliveryBrokRs = null;
            this.grp29.Children.Clear(); this.grp29.Header = null; this.grp29 = null;
            this.grpSubBrok1.Children.Clear(); this.grpSubBrok1.HeaderTemplate = null; this.grpSubBrok1.Header = null; this.grpSubBrok1 = null;
            this.ngrp28.Children.Clear(); this.ngrp28.Header = null; this.ngrp28 = null;
            // Sub-broker boxes have their Text bindings cleared before they are released, so they
            // no longer keep the header record bound through layHeader.
            if (ctxtSB1 != null) BindingOperations.ClearBinding(ctxtSB1, DevExpress.Xpf.Editors.TextEdit.TextProperty); ctxtSB1 = null;
            if (ctxtSB1Name != null) BindingOperations.ClearBinding(ctxtSB1Name, DevExpress.Xpf.Editors.TextEdit.TextProperty); ctxtSB1Name = null;
            this.grp27.Children.Clear(); this.grp27.Header = null; this.grp27 = null;
            this.grp25.Children.Clear(); this.grp25.Header = null; this.grp25 = null;
            this.grp26.Children.Clear(); this.grp26.Header = null; this.grp26 = null;
            if (ntxtSB1JobbingBrok != null) BindingOperations.ClearBinding(ntxtSB1JobbingBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB1JobbingBrok = null;
            if (chkSB1JobbingBrokRs != null) { chkSB1JobbingBrokRs.Template = null; BindingOperations.ClearBinding(chkSB1JobbingBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB1JobbingBrokRs = null;
            this.grp24.Children.Clear(); this.grp24.Header = null; this.grp24 = null;
            if (ntxtSB1DeliveryBrok != null) BindingOperations.ClearBinding(ntxtSB1DeliveryBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB1DeliveryBrok = null;
            if (chkSB1DeliveryBrokRs != null) { chkSB1DeliveryBrokRs.Template = null; BindingOperations.ClearBinding(chkSB1DeliveryBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB1DeliveryBrokRs = null;
            this.grp23.Children.Clear(); this.grp23.Header = null; this.grp23 = null;
            this.grp22.Children.Clear(); this.grp22.Header = null; this.grp22 = null;
            if (ntxtSB1FuturesBrok != null) BindingOperations.ClearBinding(ntxtSB1FuturesBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB1FuturesBrok = null;
            if (chkSB1FuturesBrokRs != null) { chkSB1FuturesBrokRs.Template = null; BindingOperations.ClearBinding(chkSB1FuturesBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB1FuturesBrokRs = null;
            this.grp21.Children.Clear(); this.grp21.Header = null; this.grp21 = null;
            if (ntxtSB1OptionsBrok != null) BindingOperations.ClearBinding(ntxtSB1OptionsBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB1OptionsBrok = null;
            if (chkSB1OptionsBrokRs != null) { chkSB1OptionsBrokRs.Template = null; BindingOperations.ClearBinding(chkSB1OptionsBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB1OptionsBrokRs = null;
            this.grp20.Children.Clear(); this.grp20.Header = null; this.grp20 = null;
            this.grpSubBrok2.Children.Clear(); this.grpSubBrok2.HeaderTemplate = null; this.grpSubBrok2.Header = null; this.grpSubBrok2 = null;
            this.grp19.Children.Clear(); this.grp19.Header = null; this.grp19 = null;
            if (ctxtSB2 != null) BindingOperations.ClearBinding(ctxtSB2, DevExpress.Xpf.Editors.TextEdit.TextProperty); ctxtSB2 = null;
            if (ctxtSB2Name != null) BindingOperations.ClearBinding(ctxtSB2Name, DevExpress.Xpf.Editors.TextEdit.TextProperty); ctxtSB2Name = null;
            this.grpJobBrok.Children.Clear(); this.grpJobBrok.Header = null; this.grpJobBrok = null;
            this.grp18.Children.Clear(); this.grp18.Header = null; this.grp18 = null;
            if (ntxtSB2JobbingBrok != null) BindingOperations.ClearBinding(ntxtSB2JobbingBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB2JobbingBrok = null;
            if (chkSB2JobbingBrokRs != null) { chkSB2JobbingBrokRs.Template = null; BindingOperations.ClearBinding(chkSB2JobbingBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB2JobbingBrokRs = null;
            this.grp17.Children.Clear(); this.grp17.Header = null; this.grp17 = null;
            if (ntxtSB2DeliveryBrok != null) BindingOperations.ClearBinding(ntxtSB2DeliveryBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB2DeliveryBrok = null;
            if (chkSB2DeliveryBrokRs != null) { chkSB2DeliveryBrokRs.Template = null; BindingOperations.ClearBinding(chkSB2DeliveryBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB2DeliveryBrokRs = null;
            this.grp16.Children.Clear(); this.grp16.Header = null; this.grp16 = null;
            this.grp15.Children.Clear(); this.grp15.Header = null; this.grp15 = null;
            if (ntxtSB2FuturesBrok != null) BindingOperations.ClearBinding(ntxtSB2FuturesBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB2FuturesBrok = null;
            if (chkSB2FuturesBrokRs != null) { chkSB2FuturesBrokRs.Template = null; BindingOperations.ClearBinding(chkSB2FuturesBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB2FuturesBrokRs = null;
            this.grp14.Children.Clear(); this.grp14.Header = null; this.grp14 = null;
            if (ntxtSB2OptionsBrok != null) BindingOperations.ClearBinding(ntxtSB2OptionsBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB2OptionsBrok = null;
            if (chkSB2OptionsBrokRs != null) { chkSB2OptionsBrokRs.Template = null; BindingOperations.ClearBinding(chkSB2OptionsBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB2OptionsBrokRs = null;
            this.grp13.Children.Clear(); this.grp13.Header = null; this.grp13 = null;
            this.grpSubGrokDetl3.Children.Clear(); this.grpSubGrokDetl3.HeaderTemplate = null; this.grpSubGrokDetl3.Header = null; this.grpSubGrokDetl3 = null;
            this.grp12.Children.Clear(); this.grp12.Header = null; this.grp12 = null;
            if (ctxtSB3 != null) BindingOperations.ClearBinding(ctxtSB3, DevExpress.Xpf.Editors.TextEdit.TextProperty); ctxtSB3 = null;
            if (ctxtSB3Name != null) BindingOperations.ClearBinding(ctxtSB3Name, DevExpress.Xpf.Editors.TextEdit.TextProperty); ctxtSB3Name = null;
            this.grp11.Children.Clear(); this.grp11.Header = null; this.grp11 = null;
            this.grp9.Children.Clear(); this.grp9.Header = null; this.grp9 = null;
            this.grp10.Children.Clear(); this.grp10.Header = null; this.grp10 = null;
            if (ntxtSB3JobbingBrok != null) BindingOperations.ClearBinding(ntxtSB3JobbingBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB3JobbingBrok = null;
            if (chkSB3JobbingBrokRs != null) BindingOperations.ClearBinding(chkSB3JobbingBrokRs, DevExpress.Xpf.Editors.TextEdit.TextProperty); chkSB3JobbingBrokRs = null;
            this.grp8.Children.Clear(); this.grp8.Header = null; this.grp8 = null;
            if (ntxtSB3DeliveryBrok != null) BindingOperations.ClearBinding(ntxtSB3DeliveryBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB3DeliveryBrok = null;
            if (chkSB3DeliveryBrokRs != null) { chkSB3DeliveryBrokRs.Template = null; BindingOperations.ClearBinding(chkSB3DeliveryBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB3DeliveryBrokRs = null;
            this.grp6.Children.Clear(); this.grp6.Header = null; this.grp6 = null;
            this.grp7.Children.Clear(); this.grp7.Header = null; this.grp7 = null;
            if (ntxtSB3FuturesBrok != null) BindingOperations.ClearBinding(ntxtSB3FuturesBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB3FuturesBrok = null;
            if (chkSB3FuturesBrokRs != null) { chkSB3FuturesBrokRs.Template = null; BindingOperations.ClearBinding(chkSB3FuturesBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB3FuturesBrokRs = null;
            this.grp5.Children.Clear(); this.grp5.Header = null; this.grp5 = null;
            if (ntxtSB3OptionsBrok != null) BindingOperations.ClearBinding(ntxtSB3OptionsBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB3OptionsBrok = null;
            if (chkSB3OptionsBrokRs != null) { chkSB3OptionsBrokRs.Template = null; BindingOperations.ClearBinding(chkSB3OptionsBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB3OptionsBrokRs = null;
            this.grpSubBrok3.Children.Clear(); this.grpSubBrok3.HeaderTemplate = null; this.grpSubBrok3.Header = null; this.grpSubBrok3 = null;
            this.grp4.Children.Clear(); this.grp4.Header = null; this.grp4 = null;
            if (ctxtSB4Name != null) BindingOperations.ClearBinding(ctxtSB4Name, DevExpress.Xpf.Editors.TextEdit.TextProperty); ctxtSB4Name = null;
            if (ctxtSB4 != null) BindingOperations.ClearBinding(ctxtSB4, DevExpress.Xpf.Editors.TextEdit.TextProperty); ctxtSB4 = null;
            this.grpMain2.Children.Clear(); this.grpMain2.Header = null; this.grpMain2 = null;
            this.grpMain1.Children.Clear(); this.grpMain1.Header = null; this.grpMain1 = null;
            this.grp3.Children.Clear(); this.grp3.Header = null; this.grp3 = null;
            if (ntxtSB4JobbingBrok != null) BindingOperations.ClearBinding(ntxtSB4JobbingBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB4JobbingBrok = null;
            if (chkSB4JobbingBrokRs != null) { chkSB4JobbingBrokRs.Template = null; BindingOperations.ClearBinding(chkSB4JobbingBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB4JobbingBrokRs = null;
            this.grp2.Children.Clear(); this.grp2.Header = null; this.grp2 = null;
            if (ntxtSB4DeliveryBrok != null) BindingOperations.ClearBinding(ntxtSB4DeliveryBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB4DeliveryBrok = null;
            if (chkSB4DeliveryBrokRs != null) { chkSB4DeliveryBrokRs.Template = null; BindingOperations.ClearBinding(chkSB4DeliveryBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB4DeliveryBrokRs = null;
            this.grp1.Children.Clear(); this.grp1.Header = null; this.grp1 = null;
            this.grpFutBrok.Children.Clear(); this.grpFutBrok.Header = null; this.grpFutBrok = null;
            if (ntxtSB4FuturesBrok != null) BindingOperations.ClearBinding(ntxtSB4FuturesBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB4FuturesBrok = null;
            if (chkSB4FuturesBrokRs != null) { chkSB4FuturesBrokRs.Template = null; BindingOperations.ClearBinding(chkSB4FuturesBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB4FuturesBrokRs = null;
            this.grpOpnBrok.Children.Clear(); this.grpOpnBrok.Header = null; this.grpOpnBrok = null;
            if (ntxtSB4OptionsBrok != null) BindingOperations.ClearBinding(ntxtSB4OptionsBrok, DevExpress.Xpf.Editors.TextEdit.TextProperty); ntxtSB4OptionsBrok = null;
            if (chkSB4OptionsBrokRs != null) { chkSB4OptionsBrokRs.Template = null; BindingOperations.ClearBinding(chkSB4OptionsBrokRs, System.Windows.Controls.Primitives.ToggleButton.IsCheckedProperty); }
            chkSB4OptionsBrokRs = null;
            this.grpSpclBrok.Children.Clear(); this.grpSpclBrok.Header = null; this.grpSpclBrok = null;
            // Grid columns lose their editor settings and are released, after which the grid's
            // summaries, items and columns are cleared.
            colBrokRate.EditSettings = null; colDsqre.EditSettings = null; colVsqre.EditSettings = null; colOpBrok.EditSettings = null; colDelBrok.EditSettings = null; colJobbng.EditSettings = null; colDlvry.EditSettings = null; colFuture.EditSettings = null; colOption.EditSettings = null; colSubRt.EditSettings = null; colDelRt1.EditSettings = null; colFutRt1.EditSettings = null; colOpnRt1.EditSettings = null; colSbRt2.EditSettings = null; colDelRt2.EditSettings = null; colFutRt2.EditSettings = null; colOpnRt2.EditSettings = null; colSubRt3.EditSettings = null; colDelRt3.EditSettings = null; colFutRt3.EditSettings = null; colOpnRt3.EditSettings = null; 
            colBrokRate = null; colDsqre = null; colVsqre = null; colOpBrok = null; colDelBrok = null; colJobbng = null; colDlvry = null; colFuture = null; colOption = null; colSubRt = null; colDelRt1 = null; colFutRt1 = null; colOpnRt1 = null; colSbRt2 = null; colDelRt2 = null; colFutRt2 = null; colOpnRt2 = null; colSubRt3 = null; colDelRt3 = null; colFutRt3 = null; colOpnRt3 = null;
            if (GrConSpecialBrok != null)
            {
                GrConSpecialBrok.DataContext = null; GrConSpecialBrok.TotalSummary.Clear(); GrConSpecialBrok.GroupSummary.Clear(); GrConSpecialBrok.ItemsSource = null;
                GrConSpecialBrok.Columns.Clear();
            }
            grVwSpecialBrok = null;
            GrConSpecialBrok = null;
            #endregion

            #region Brokerage charge resources
            // The check-box template and border brush entries are set to null in this control's
            // resources so the templated unit boxes no longer reference them.
            Resources["IPhone_Border_Brush"] = null;
            Resources["Iphone_CheckBoxControlTemplate"] = null;
            #endregion
            #endregion
            // Last of all, the root layout, DataContext and content are cleared and the CRUD
            // control reference is dropped.
            LayoutRoot.Children.Clear();
            LayoutRoot.DataContext = null;
            _CurrCRUDControl = null; this.DataContext = null; this.Content = null;
        }
    }
}
