/*
 * Lets a user choose a transaction date, an exchange and book-type settlement, and optional client
 * and scrip filters. It then loads the matching transactions into a grid, lets the user mark rows
 * for deletion, and submits the marked rows. The constructor builds the combos and grid columns
 * and requests the settlement list for today. Closing the exchange lookup runs ExchDetail, which
 * fills the settlement, exchange, book-type, Cash and FO strings that Refresh and both search
 * windows read. Refresh calls GetTranasactionDataAsync. Delete serializes and compresses the
 * marked rows, uploads them as a zip, and calls SetDeleteTransactionAsync with that file name once
 * the upload completes.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Interactivity;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core.ServerMode;
using DevExpress.Xpf.Grid;
using FenraTo.DayToDayProxy;
using FenraTo.MainReportProxy;
using FenraTo.LDErrorWriter;
using Model;
using AppControls;
using System.Windows.Controls;
using System.Data;
using System.Windows.Threading;
using FenraTo.DayToDay.DematShInOutward;


namespace FenraTo.DayToDay.DailyPurchaseSale
{
    public partial class TransactionDeletion : BaseControl, IBaseControl
    {
        #region Call Upload
        /// <summary>
        /// A new Uploader is created for each delete submission; its two handlers are attached in
        /// fnSaveClick and detached again by the callbacks and by Dispose.
        /// </summary>
        Uploader objUploader;
        #endregion
        #region General
        /// <summary>
        /// ExchDetail fills tcTempSettlement, and fnRefreshClick refuses to query while it is null
        /// or empty. CashString and FoString come from the same call and are passed to every
        /// service query, including both search windows.
        /// </summary>
        string tcTempSettlement = null, CashString = null, FoString = null;
        /// <summary>
        /// lcXmlFileName keeps the upload name between fnSaveClick and the upload-completed
        /// handler, which passes it to the delete call. CurrCRUDState is written by the CRUD button
        /// lambdas.
        /// </summary>
        string tcExchangecode = string.Empty, tcBooktypecode = string.Empty, lcXmlFileName = string.Empty, CurrCRUDState = string.Empty, lcFilter = string.Empty;
        /// <summary>
        /// tnAnglSelectionExch is set to 9 just before each settlement query and passed as that
        /// query's first argument.
        /// </summary>
        int tnVallan = 0, tnAnglSelectionExch = 0;
        /// <summary>
        /// Stays true until the first settlement-master response has been handled; the callback
        /// uses it to decide whether a service error is shown.
        /// </summary>
        bool bPageLoad = true;
        /// <summary>
        /// The date for which the exchange lookup was last loaded; the LostFocus handler reloads
        /// only when the picker differs from it. It starts at today, matching the date CrudCall
        /// puts in the picker.
        /// </summary>
        DateTime dtTempDate = System.DateTime.Today;
        /// <summary>
        /// Settlement rows decoded from the settlement-master response and bound to the exchange
        /// lookup.
        /// </summary>
        List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        /// <summary>
        /// Reset to an empty list on every client or scrip list response.
        /// </summary>
        List<Clientlist> ClientlistDetails = null;
        List<Clientlist> lstTempClientlist = new List<Clientlist>();
        bool SortingFlag = false;
        bool SortingFlagClient = false;
        /// <summary>
        /// Recreated each time the client search is opened, so its handlers belong to the current
        /// instance only.
        /// </summary>
        LDSearchWindow frmSearch = null;
        #endregion

        #region WEB Instatiation
        /// <summary>
        /// A new client is created per settlement query and stored here, so Dispose can detach and
        /// abort only the most recent one.
        /// </summary>
        MainReportsServiceClient _loWebServer = null;
        /// <summary>
        /// Shared by the transaction, client-list, scrip-list and delete calls. Each call creates a
        /// fresh client and overwrites this field.
        /// </summary>
        DayToDayServiceClient loWebSrv = null;
        #endregion
        /// <summary>
        /// Used as the items source for both combos; it is reassigned between them so each combo
        /// keeps its own two-item list.
        /// </summary>
        List<tblld> _lotblld = new List<tblld>();

        /// <summary>
        /// Unlike frmSearch, the scrip search window is a single instance that is hidden and
        /// reopened rather than recreated.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        SearchBox mBrowseBox = new SearchBox();
        List<Scriplistcheck> ScripDetails = new List<Scriplistcheck>();
        List<ListContainer> lo = new List<ListContainer>();
        /// <summary>
        /// Holds the last client list loaded into the client search window; its NSelect flags
        /// decide which codes frmSearch_SearchDone writes into the client filter.
        /// </summary>
        List<Clientlist> lstClientlist = new List<Clientlist>();
        public TransactionDeletion()
        {
            // InitializeComponent must run first because every later call touches named controls.
            // CrudCall also starts the asynchronous settlement load for today's date.
            InitializeComponent();
            _CurrActionControl = this.crud;
            fnFillAllCombo();
            CrudCall();
            RolesFlipInitalized();
        }

        #region Fill All Combo

        /// <summary>
        /// Fills the Mark/Unmark combo and the transaction-type combo. Str1 is the value read back
        /// in code and Str2 is the displayed text; both hold the same words here.
        /// </summary>
        private void fnFillAllCombo()
        {
            _lotblld.Add(new tblld() { Str1 = "Mark All", Str2 = "Mark All" });
            _lotblld.Add(new tblld() { Str1 = "Unmark All", Str2 = "Unmark All" });
            cboDelStatus.ItemsSource = _lotblld;
            // Index 1 is "Unmark All", so nothing starts marked.
            cboDelStatus.SelectedIndex = 1;
            cboDelStatus.ValueMember = "Str1";
            cboDelStatus.DisplayMember = "Str2";

            // A fresh list is needed here; adding to the old one would also change the items
            // already bound to cboDelStatus.
            _lotblld = new List<tblld>();
            _lotblld.Add(new tblld() { Str1 = "Normal", Str2 = "Normal" });
            _lotblld.Add(new tblld() { Str1 = "Custodian", Str2 = "Custodian" });
            cboTransType.ItemsSource = _lotblld;
            // "Normal" is the default; fnRefreshClick sends the selected Str1 to the service as
            // the transaction type.
            cboTransType.SelectedIndex = 0;
            cboTransType.ValueMember = "Str1";
            cboTransType.DisplayMember = "Str2";

        }
        #endregion

        #region CrudCall
        /// <summary>
        /// Builds the grid columns, sets the date to today, requests the exchange list and binds
        /// the CRUD buttons. The lambdas return true at once because the real work finishes later
        /// in asynchronous callbacks.
        /// </summary>
        void CrudCall()
        {
            GridColumnGenerator();
            this.dtTransDt.EditValue = System.DateTime.Today;
            this.leExchBookTypeLoad();
            this.AllowMultipleInstance = false;
            //Refresh Button
            crud.RefreshFunc = () =>
            {
                CurrCRUDState = "Refresh";
                fnRefreshClick();
                return true;
            };
            //Delete Button
            crud.DeleteDataFunc = () =>
            {
                // The toolbar delete action goes through fnSaveClick, which confirms and then
                // uploads the marked rows.
                CurrCRUDState = "Save";
                fnSaveClick();
                return true;
            };
            //INfo
            crud.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };
            // Both buttons stay disabled until the settlement list arrives; that callback enables
            // Refresh.
            BtnEnableDissable(false, false);
        }
        #endregion

        #region Roles Flip Initalized
        void RolesFlipInitalized()
        {
            //Short cut
            this.ShortCutBind();
        }
        #endregion

        #region Short Cut Key
        /// <summary>
        /// Fills the shortcut help grid with the Refresh and Delete key bindings that InfoClick
        /// shows. The Delete row also carries a fourth value in STr4.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lcTagList = new List<tbllds>();
            lcTagList.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lcTagList.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + D", STr3 = "Delete Data", STr4 = "SAUDADELETE" });
            this.ShortcutKeyInfo.FillGrid(lcTagList, true);
        }
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        #endregion

        #region Control Events Call

        private void leExchBookType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            this.ExchDetail();
        }
        /// <summary>
        /// Reloads only when the date really changed, so moving focus off an unchanged date issues
        /// no service call.
        /// </summary>
        private void dtTransDt_LostFocus(object sender, RoutedEventArgs e)
        {
            if (this.dtTempDate != this.dtTransDt.DateTime)
            {
                this.dtTempDate = this.dtTransDt.DateTime;
                this.leExchBookTypeLoad();

            }
        }
        /// <summary>
        /// leExchBookTypeLoad queries only while the lookup's ItemsSource is null. Clearing it here
        /// when the date changed lets the reload in the LostFocus handler go through. The client
        /// and scrip filters are also cleared because they were chosen for the old date.
        /// </summary>
        private void dtTransDt_LostKeyboardFocus(object sender, System.Windows.Input.KeyboardFocusChangedEventArgs e)
        {
            if (this.dtTempDate != this.dtTransDt.DateTime)
            {
                this.leExchBookType.ItemsSource = null;
                this.leExchBookType.Text = "";
                this.leClAccount.Text = string.Empty;
                this.leClAccount.Text = "";

                this.leScrip.Text = "";
            }
        }

        #endregion
        #region fnSaveClick
        /// <summary>
        /// Asks for confirmation, then collects the rows whose CDELETEFLAG is "Y" and RowState is
        /// "U". It serializes and compresses them and uploads them under a GUID-based zip name. The
        /// deletion itself runs in objUploader_FileUploadCompleted; answering No clears the grid
        /// and unlocks the filter controls.
        /// </summary>
        private void fnSaveClick()
        {
            try
            {
                ErrorWindow.Result loRes = MessageHelper.Show("Do you want to Delete Transaction?", "Delete Transaction", MsgBoxBtnType.YESNO);
                if (loRes == ErrorWindow.Result.YES)
                {
                    // Rows reach the "Y"/"U" state only through the Space toggle or Mark All, so
                    // unmarked rows are never sent.
                    List<ModTransactionDeletion> tempList = (from ModTransactionDeletion row in (List<ModTransactionDeletion>)this.grdTransDel.ItemsSource where row.CDELETEFLAG == "Y" & row.RowState == "U" select row).ToList<ModTransactionDeletion>();
                    if (tempList != null & tempList.Count > 0)
                    {
                        // IsLoading stays on until the upload fails or the delete call returns.
                        IsLoading = true;
                        // The GUID makes each submission's file name unique, so two deletions do
                        // not share an upload name.
                        lcXmlFileName = "DeleteTransaction" + Guid.NewGuid().ToString() + ".zip";
                        byte[] lcBytearray = ServerSerialization.Client.Serialize(tempList);
                        byte[] lc = DeCompressor.GetCompressedByteArray(lcBytearray);
                        objUploader = new Uploader(lcXmlFileName, lc);
                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                    else
                        MessageHelper.Show("No Records Selected to be Deleted");
                }
                else if (loRes == ErrorWindow.Result.NO)
                {
                    // The No path discards the fetched rows and re-enables Refresh with Save off,
                    // returning the form to its state before the fetch.
                    this.grdTransDel.ItemsSource = null;
                    BtnEnableDissable(true, false);
                    ReadonlyRecords(false);
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region KeyDown Event
        /// <summary>
        /// Space toggles every row that shares the current row's NTRANSACTION, so all lines of one
        /// transaction are marked together. For example, if two rows carry transaction 42, pressing
        /// Space on either flips both. Each row flips from its own state: "U" becomes "A" with a
        /// blank flag, and anything else becomes "U" with flag "Y".
        /// </summary>
        private void vwTransDel_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                if (grdTransDel.ItemsSource != null)
                {
                    if (e.Key == System.Windows.Input.Key.Space)
                    {
                        List<ModTransactionDeletion> loSource, loRows;
                        loSource = new List<ModTransactionDeletion>();
                        loSource = grdTransDel.ItemsSource as List<ModTransactionDeletion>;
                        ModTransactionDeletion loRow = this.grdTransDel.CurrentItem as ModTransactionDeletion;
                        if (loRow == null) return;
                        loRows = (from x in loSource where x.NTRANSACTION == loRow.NTRANSACTION select x).ToList<ModTransactionDeletion>();
                        if (loRows != null)
                        {
                            foreach (ModTransactionDeletion row in loRows)
                            {
                                if (row.RowState == "U")
                                {
                                    row.RowState = "A";
                                    row.CDELETEFLAG = " ";
                                }
                                else
                                {
                                    row.RowState = "U";
                                    row.CDELETEFLAG = "Y";
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Mark Unmark  ComboBox
        /// <summary>
        /// Changing the combo applies the chosen mark or unmark to every loaded row.
        /// </summary>
        private void cboDelStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            MarkunMarkAll();
        }
        #endregion

        #region Load Combo
        private void leScrip_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
        }
        #endregion

        #region Grid Column Generator
        /// <summary>
        /// The six pipe-delimited strings are matched by position and each has 44 entries. For
        /// example, the 34th entry pairs "Tran.No" with NTRANSACTION, width 70, type N, hidden.
        /// Adding or removing a column means editing every string at the same position, or the
        /// columns shift.
        /// </summary>
        private void GridColumnGenerator()
        {
            SearchBox loSearchBox = new SearchBox();
            string lcDisplayCol = string.Empty, lcColumnNames = string.Empty, lcWidth = string.Empty, lcDataType = string.Empty, lcIsReadOnly = string.Empty, lcIsVisible = string.Empty;

            lcDisplayCol = "Trans. Date|Exch.|BookType Code|Book Type|Settlement.|Operation|Order #|Order Time|Trade #|Trade Time|Terminal #|Source|Scrip Code|Scrip Name|/Price|OT|Client Code|Client Name|Br. Code|Inst Type|Base Unit|Unit of Trading|Unit of Measurement|Gen. Numerator|Gen. Denominator|Price Numerator|Price Denominator|Tradeable Lot|Multiplier|Quantity|B/s|Mkt. Rate|Net Rate|Tran.No|Family Code|Terminal Code|Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub-Family|Brok. P. Contract|Product Code|Product Description";
            lcColumnNames = "DSAUDADATE|CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|COPERATION|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|CORIGNALTERMINAL|cSourcetype|CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|COPTIONTYPE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CINSTRUTYP|NBASEUNIT|CUNITOFTRADING|CUNITOFMEASUREMENT|NGENERALNUMERATOR|NGENERALDENOMINATOR|NPRICENUMERATOR|NPRICEDENOMINATOR|NTRADEABLELOT|NMULTIPLIER|NQUANTITY|CBUYSELL|NMARKETRATE|NFINAL_RAT1|NTRANSACTION|CFAMILYCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|NBROKPERCONTRACT|NPRODUCTCODE|CPRODUCTDESCRIPTION";
            lcWidth = "80|60|80|95|100|80|150|100|150|80|100|90|100|190|80|40|100|210|80|80|70|70|70|70|70|70|70|70|70|70|40|100|100|70|80|80|80|80|80|80|80|80|80|100";
            lcDataType = "DT|C|C|C|N|C|C|C|C|C|C|C|C|C|N4|C|C|C|C|C|N|C|C|N|N|N|N|N|N|N3|C|N4|N4|N|C|C|C|C|C|C|C|N|N|C";


            lcIsVisible = "N|Y|N|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N";
            lcIsReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            // The option-type template can only be assigned after Generate, because the column is
            // looked up by its field name and must already exist.
            loSearchBox.Generate(lcDisplayCol, lcColumnNames, lcIsVisible, lcWidth, lcDataType, lcIsReadOnly, grdTransDel);
            ((GridColumn)this.grdTransDel.Columns["COPTIONTYPE"]).DisplayTemplate = (this.Resources["OpnTypColumnTemplate1"] as ControlTemplate);
        }
        #endregion

        #region leExchBookTypeLoad
        /// <summary>
        /// Parses the company's start and end dates as dd/MM/yyyy, locks the exchange lookup and
        /// disables both buttons. If the lookup has no items, it checks that the entered date lies
        /// within the company period and is not after today, and only then requests the settlement
        /// master for that date. When a check fails, a message is shown and the lookup and buttons
        /// stay disabled until a valid date triggers a reload.
        /// </summary>
        private void leExchBookTypeLoad()
        {
            try
            {
                DateTime transDt = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                DateTime transDt1 = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                tnAnglSelectionExch = 9;
                BtnEnableDissable(false, false);
                this.leExchBookType.IsReadOnly = true;
                this.leExchBookType.IsEnabled = false;
                if ((this.dtTransDt.DisplayText != null) & (this.leExchBookType.ItemsSource == null))
                {
                    DateTime transDt2 = DateTime.ParseExact(Helper.year4Dig(this.dtTransDt.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                    if (transDt2 < transDt)
                    {
                        MessageHelper.Show("Transaction Date is Less than the opening date", "Transaction Date Problem");
                    }
                    else if (transDt2 > transDt1)
                    {
                        MessageHelper.Show("Transaction Date is Greater than the Closing  date", "Transaction Date Problem");
                    }
                    else if (transDt2 > System.DateTime.Today)
                    {
                        MessageHelper.Show("Transaction Date cannot be greater then Today", "Transaction Date Problem");
                    }
                    else
                    {
                        // IsLoading is cleared in the settlement callback.
                        IsLoading = true;
                        _loWebServer = ServiceFactory.CreateMainReportsClient();
                        _loWebServer.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                        _loWebServer.getSettlementmasterAsync(tnAnglSelectionExch, "", "", 0, transDt2, null);
                    }
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Form Reset
        /// <summary>
        /// Clears the grid and the lookup text, then lets Helper work out the settlement string,
        /// exchange code, book type and the Cash and FO strings from the lookup. Every later query
        /// depends on these fields.
        /// </summary>
        private void ExchDetail()
        {
            this.grdTransDel.ItemsSource = null;
            this.leExchBookType.Text = string.Empty;
            tcTempSettlement = Helper.ExchBookSettleSepCashFO(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnVallan, out CashString, out FoString);
        }
        #endregion

        #region Refresh Click
        /// <summary>
        /// Needs a settlement from ExchDetail, otherwise it unlocks the filters and shows a
        /// message. It locks the filter controls and turns ';' into ',' in the client and scrip
        /// filters, so "A1;A2" becomes "A1,A2". It also derives the export names from the Cash and
        /// FO strings before calling GetTranasactionDataAsync.
        /// </summary>
        private void fnRefreshClick()
        {
            try
            {
                if (tcTempSettlement != null && tcTempSettlement != string.Empty)
                {
                    IsLoading = true;
                    ReadonlyRecords(true);
                    string lcFilter = "", lcScripFilter = "", CashExport = string.Empty, FOExport = string.Empty;
                    lcFilter = this.leClAccount.Text.Replace(";", ",");
                    lcScripFilter = this.leScrip.Text.Replace(";", ",");
                    int optAttrTrans = -1;
                    // Reads the transaction type straight from the combo's selected item, which
                    // relies on one always being selected; fnFillAllCombo selects "Normal".
                    String LookupTransType = ((tblld)(this.cboTransType.SelectedItem)).Str1;
                    // Every "Sauda" in CashString becomes "ExSauda", and every "FoSauda" in
                    // FoString becomes "FoexSauda".
                    CashExport = CashString.Replace("Sauda", "ExSauda");
                    FOExport = FoString.Replace("FoSauda", "FoexSauda");
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.GetTranasactionDataCompleted += new EventHandler<GetTranasactionDataCompletedEventArgs>(loWebSrv_GetTranasactionDataCompleted);
                    loWebSrv.GetTranasactionDataAsync(CashString, FoString, this.dtTransDt.DateTime, lcFilter, lcScripFilter, optAttrTrans, LookupTransType, CashExport, FOExport, tcTempSettlement, cboTradeSorce.Text, null);
                }
                else
                {
                    ReadonlyRecords(false);
                    MessageHelper.Show("Exchange & Settlement Details not Selected");
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Records To ReadOnly Mode
        /// <summary>
        /// Locks or unlocks the date, exchange, scrip, client and transaction-type filters
        /// together. They stay locked while fetched rows are shown, so the grid always matches the
        /// criteria that produced it. The exchange lookup is also disabled, not just made
        /// read-only.
        /// </summary>
        private void ReadonlyRecords(bool Readonly)
        {
            this.dtTransDt.IsReadOnly = Readonly;
            this.leExchBookType.IsReadOnly = Readonly;
            this.leExchBookType.IsEnabled = !Readonly;
            this.leScrip.IsReadOnly = Readonly;
            this.leClAccount.IsReadOnly = Readonly;
            this.cboTransType.IsReadOnly = Readonly;
        }
        #endregion

        #region objUploader_UploadError
        /// <summary>
        /// Detaches itself, shows the upload error and clears the busy state; the marked rows stay
        /// in the grid, so the user can try again.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }
        #endregion

        #region Button Enable Dissable
        /// <summary>
        /// Toggles only the Refresh and Save toolbar buttons; callers use it to allow either
        /// fetching or submitting, not both.
        /// </summary>
        private void BtnEnableDissable(bool Refresh, bool Save)
        {
            crud.EnableButton(ButtonType.RefreshData, Refresh);
            crud.EnableButton(ButtonType.Save, Save);
        }
        #endregion

        #region Mark UnMark
        /// <summary>
        /// Sets every row to the same values the Space toggle uses: "U" with flag "Y" for Mark All,
        /// and "A" with a blank flag otherwise. It does nothing while the grid is empty.
        /// </summary>
        private void MarkunMarkAll()
        {
            try
            {
                List<ModTransactionDeletion> loSource = new List<ModTransactionDeletion>();
                loSource = grdTransDel.ItemsSource as List<ModTransactionDeletion>;

                if (this.grdTransDel.ItemsSource != null)
                {
                    String Lsstatus = ((tblld)(this.cboDelStatus.SelectedItem)).Str1;
                    if (Lsstatus == "Mark All")
                    {
                        foreach (ModTransactionDeletion row in loSource)
                        {
                            row.RowState = "U";
                            row.CDELETEFLAG = "Y";
                        }
                    }
                    else
                    {
                        foreach (ModTransactionDeletion row in loSource)
                        {
                            row.RowState = "A";
                            row.CDELETEFLAG = " ";
                        }
                    }
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Search For Client

        private void ClientCodeLoad_Click(object sender, RoutedEventArgs e)
        {
            LoadSearchWin();
        }
        /// <summary>
        /// Space on the client button opens the search, the same as a click.
        /// </summary>
        private void ClientCodeLoad_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                LoadSearchWin();
            }
        }
        /// <summary>
        /// Creates a new client search window for each open, subscribes its events, builds its
        /// columns and shows it.
        /// </summary>
        private void LoadSearchWin()
        {
            frmSearch = new LDSearchWindow();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            this.GridSearchColumnGenerator();
            frmSearch.Show();

        }
        /// <summary>
        /// Builds 12 search columns matched by position. The first column has type K and is bound
        /// to NSelect, which frmSearch_SearchDone reads to collect the chosen client codes.
        /// </summary>
        void GridSearchColumnGenerator()
        {
            string[] lcColumns = null;
            string lcColWidth = string.Empty;
            string lcStrKeys = string.Empty;
            string lcIsVisible = string.Empty;
            string lcIsReadOnly = string.Empty;
            string lcDataType = string.Empty;
            SearchBox loSearch = new SearchBox();
            frmSearch.Columns.Clear();
            frmSearch.Title = "Daily Transaction Deletion - Search Window";
            lcColumns = new string[] { "Select", "Client Code", "Client Name", "Br. Code", "Terminal Code", "Family", "Sub-Family", "Remisser Code", "Dealer Code", "Introducer Code", "Teamleader Code", "Relationship Code" };
            lcStrKeys = "NSelect|CLIENTCODE|CLIENTNAME|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE";
            lcColWidth = "70|150|200|100|100|100|100|100|100|100|100|100";
            lcDataType = "K|C|C|C|C|C|C|C|C|C|C|C";
            lcIsVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lcIsReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N";
            loSearch.Generate(string.Join("|", lcColumns), lcStrKeys, lcIsVisible, lcColWidth, lcDataType, lcIsReadOnly, frmSearch.GridControl);
        }
        void frmSearch_Closed(object sender, EventArgs e)
        {
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
        }
        /// <summary>
        /// Joins the trimmed codes of the ticked clients with commas into the client filter, so
        /// ticking " C1 " and "C2" gives "C1,C2". The window is then hidden and its radio handler
        /// detached.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    var cnct = string.Join(",", (from x in lstClientlist where x.NSelect == true select x.CLIENTCODE.Trim()));
                    this.leClAccount.Text = cnct;
                    frmSearch.Hide();
                    completedWork = false;
                    frmSearch.DataContext = null;
                    frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Turns the clicked caption into a filter: "All" becomes "Refresh", "0-9" stays as it is,
        /// and a letter such as "B" becomes "B%". The list is requested only when a Cash or FO
        /// string exists. "ClientCall" is passed as the user state so the shared callback routes
        /// the result to this window.
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                lcFilter = ((ContentControl)(sender)).Content.ToString();
                if (lcFilter == "All")
                    lcFilter = "Refresh";
                else if (lcFilter == "0-9")
                    lcFilter = "0-9";
                else
                    lcFilter = lcFilter + "%";
                if (CashString != string.Empty || FoString != string.Empty)
                {
                    frmSearch.GridControl.ShowLoadingPanel = true;
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.GetCllistTableCompleted += new EventHandler<GetCllistTableCompletedEventArgs>(loWebSrv_GetCllistTableCompleted);
                    loWebSrv.GetCllistTableAsync(CashString, FoString, "ClientCall", lcFilter, "ClientCall");
                }
            }
            catch (Exception Ex)
            {
                frmSearch.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void LoadClientList(string lcFilter)
        {
            try
            {
                if (lcFilter.Trim() == string.Empty)
                {
                }
                else if (lcFilter.Trim() == "0-9")
                {
                    lstTempClientlist = ClientlistDetails.Where(x => !char.IsLetter(x.CLIENTNAME.ToArray()[0])).ToList<Clientlist>();
                }
                else if (lcFilter.Trim() != string.Empty)
                {
                    lstTempClientlist = ClientlistDetails.Where(x => x.CLIENTNAME.StartsWith(lcFilter)).ToList<Clientlist>();
                }
                frmSearch.GridControl.ItemsSource = lstTempClientlist.Distinct(new ClientlistComparer()).OrderBy(p => p.CLIENTNAME).ThenBy(p => p.CLIENTCODE).ToList<Clientlist>();
                lstTempClientlist = null;
                lstTempClientlist = ClientlistDetails;
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region web Methods
        /// <summary>
        /// Detaches the handler first so this client does not fire it twice. It binds the decoded
        /// settlements with all rows preselected, recomputes the exchange details and enables
        /// Refresh.
        /// </summary>
        void _loWebServer_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs Se)
        {
            _loWebServer.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
            IsLoading = false;
            try
            {
                // Because & binds tighter than |, this reads as "not the first load, or the first
                // load without an error". On the first load an error is therefore skipped
                // silently, and later errors reach the message below.
                if (!bPageLoad | bPageLoad & Se.Error == null)
                {
                    if (Se.Error == null)
                    {
                        if (DeCompressor.Execute<List<getSettlementMaster>>(Se.Result, out lstStlemntMstr))
                        {
                            // Preselects every settlement row, so ExchDetail starts with the full
                            // list.
                            if (lstStlemntMstr.Count > 0)
                            {
                                foreach (var loParentRow in lstStlemntMstr)
                                    loParentRow.NSelect = true;
                            }
                            this.leExchBookType.ItemsSource = lstStlemntMstr;
                            // Clearing the old settlement before ExchDetail means a stale value
                            // cannot survive when the new list yields none.
                            tcTempSettlement = string.Empty;
                            ExchDetail();
                            BtnEnableDissable(true, false);
                            leExchBookType.IsReadOnly = false;
                            leExchBookType.IsEnabled = true;
                            IsLoading = false;
                            // Queued on the dispatcher so focus moves after this handler has
                            // finished and the lookup is enabled.
                            this.Dispatcher.BeginInvoke(new Action(() => { leExchBookType.Focus(); }));
                        }
                    }
                    else
                    {
                        MessageHelper.Show(Se.Error.Message, "Error",dtTransDt);
                    }
                }
                // From this point errors are always shown, whatever the first response was.
                bPageLoad = false;
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Clearing ItemsSource before assigning the new list forces the grid to rebind even when
        /// the list type is unchanged. With rows loaded, Save is enabled, Refresh is disabled and
        /// the filters stay locked. An empty result or an error unlocks the filters.
        /// </summary>
        void loWebSrv_GetTranasactionDataCompleted(object sender, GetTranasactionDataCompletedEventArgs e)
        {
            loWebSrv.GetTranasactionDataCompleted -= new EventHandler<GetTranasactionDataCompletedEventArgs>(loWebSrv_GetTranasactionDataCompleted);
            IsLoading = false;
            try
            {
                List<ModTransactionDeletion> tmpSource = new List<ModTransactionDeletion>();
                // Execute runs only when ErrorHandle accepts the error value, because && stops at
                // the first false.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModTransactionDeletion>>(e.Result, out tmpSource))
                {
                    if (tmpSource != null && tmpSource.Count > 0)
                    {
                        this.grdTransDel.ItemsSource = null;
                        this.grdTransDel.ItemsSource = tmpSource;
                        BtnEnableDissable(false, true);
                        cboDelStatus.IsEnabled = true;
                        this.Dispatcher.BeginInvoke(new Action(() => { grdTransDel.Focus(); }));
                    }
                    else
                    {
                        ReadonlyRecords(false);
                        MessageHelper.Show("No Details Exists for the Criteria Selected", "Daily Transaction Deletion", leExchBookType);
                    }
                }
                else
                {
                    ReadonlyRecords(false);
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles both the client and the scrip list; the user state "ClientCall" routes the
        /// result to frmSearch, and anything else to mSearchBox. Only the first container is
        /// decoded. An empty list shows a message and clears that window.
        /// </summary>
        void loWebSrv_GetCllistTableCompleted(object sender, GetCllistTableCompletedEventArgs e)
        {
            loWebSrv.GetCllistTableCompleted -= new EventHandler<GetCllistTableCompletedEventArgs>(loWebSrv_GetCllistTableCompleted);
            IsLoading = false;
            try
            {
                if (Convert.ToString(e.UserState) == "ClientCall")
                    frmSearch.GridControl.ShowLoadingPanel = false;
                else
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                List<ListContainer> lo = new List<ListContainer>();
                // Both detail lists are reset before decoding, so a failed response leaves
                // ScripDetails empty rather than stale.
                ClientlistDetails = new List<Clientlist>();
                ScripDetails = new List<Scriplistcheck>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lo))
                {
                    if (lo != null)
                    {
                        if (Convert.ToString(e.UserState) == "ClientCall")
                        {
                            lstClientlist = DeCompressor.Execute<List<Clientlist>>(lo[0].ListItem);
                            if (lstClientlist.Count == 0)
                            {
                                MessageHelper.Show("No data found for selection");
                                frmSearch.ItemsSource = null;
                                return;
                            }
                            frmSearch.ItemsSource = (from x in lstClientlist orderby x.CLIENTNAME select x);
                        }
                        else
                        {
                            ScripDetails = DeCompressor.Execute<List<Scriplistcheck>>(lo[0].ListItem);
                            if (ScripDetails.Count == 0)
                            {
                                MessageHelper.Show("No data found for selection");
                                mSearchBox.ItemsSource = null;
                                return;
                            }
                            mSearchBox.ItemsSource = (from x in ScripDetails orderby x.CSCRIPNAME select x);
                        }
                    }
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Acts only when the upload reports the state "Uploaded". It then asks the service to
        /// delete the uploaded rows. A result of "True" resets the form: grid cleared, filters
        /// unlocked, client filter emptied, Refresh enabled.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    // A fresh client is created for every deletion, so this lambda is attached
                    // once per submission.
                    loWebSrv.SetDeleteTransactionCompleted += (src, we) =>
                        {
                            IsLoading = false;
                            if (DeCompressor.ErrorHandle(we.Error))
                            {
                                if ((we.Result == "True"))
                                {
                                    MessageHelper.Show("Selected Transaction Deleted Successfully");
                                    BtnEnableDissable(true, false);
                                    ReadonlyRecords(false);
                                    this.leClAccount.Text = string.Empty;
                                    this.grdTransDel.ItemsSource = null;
                                    this.Dispatcher.BeginInvoke(new Action(() => { leExchBookType.Focus(); }));
                                }
                                else
                                {
                                    MessageHelper.Show("Selected Transaction has not been Deleted");
                                }
                            }
                        };
                    loWebSrv.SetDeleteTransactionAsync(lcXmlFileName.Replace(".txt", ".xml"), null);
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        #region IBase
        public string GetTitle()
        {
            return "Daily Transaction Deletion";
        }
        /// <summary>
        /// The date picker receives focus by default, since everything else depends on the date.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.dtTransDt; }
        }
        /// <summary>
        /// Detaches every handler, aborts the latest service clients, closes the client search
        /// window and drops references so the control can be released. Only clients still held in
        /// the fields are reached.
        /// </summary>
        public void Dispose()
        {
            //Cancel Webserver
            if (_loWebServer != null)
            {
                _loWebServer.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                _loWebServer.Abort();
            }
            if (loWebSrv != null)
            {
                loWebSrv.GetTranasactionDataCompleted -= new EventHandler<GetTranasactionDataCompletedEventArgs>(loWebSrv_GetTranasactionDataCompleted);
                loWebSrv.GetCllistTableCompleted -= new EventHandler<GetCllistTableCompletedEventArgs>(loWebSrv_GetCllistTableCompleted);
                loWebSrv.Abort();
            }

            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            }
            if (frmSearch != null)
            {
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.Close();
            }
            // These control handlers are removed explicitly so the named controls stop calling
            // into this instance.
            this.btnUDS.Click -= new RoutedEventHandler(btnUDS_Click);
            this.dtTransDt.LostFocus -= new RoutedEventHandler(dtTransDt_LostFocus);
            this.dtTransDt.LostKeyboardFocus -= new System.Windows.Input.KeyboardFocusChangedEventHandler(dtTransDt_LostKeyboardFocus);
            cboDelStatus.SelectedIndexChanged -= new RoutedEventHandler(cboDelStatus_SelectedIndexChanged);
            this.leExchBookType.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leExchBookType_PopupClosed);
            this.vwTransDel.KeyDown -= new System.Windows.Input.KeyEventHandler(vwTransDel_KeyDown);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
            // Dropping the remaining references lets lists and windows be released with the
            // control.
            mBrowseBox = null;
            objUploader = null;
            tcTempSettlement = null;
            CashString = null;
            FoString = null;
            tcExchangecode = null;
            tcBooktypecode = null;
            lcXmlFileName = null;
            CurrCRUDState = null;
            lcFilter = null;
            lstStlemntMstr = null;
            ClientlistDetails = null;
            lstTempClientlist = null;
            ScripDetails = null;
            frmSearch = null;
            _loWebServer = null;
            loWebSrv = null;
            mSearchBox = null;
            LayoutRoot = null;
            this.DataContext = null;
        }
        #endregion
        #region Scrim UDS
        /// <summary>
        /// btnUDS.Click Event
        /// </summary>
        void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            this.ScripUDS();
        }
        /// <summary>
        /// Builds the three scrip search columns: a K-type selection bound to NSelect, followed by
        /// code and name.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";

                string lcDisplayCol = "Select|Company Code|Company Name";
                string lcShowAll = "NSelect|CSCRIPCODE|CSCRIPNAME";

                string lcIsVisible = "Y|Y|Y";
                string lcWidth = "70|100|250";
                string lcDataType = "K|C|C";
                string lcIsReadOnly = "N|N|N";

                mBrowseBox.Generate(lcDisplayCol, lcShowAll, lcIsVisible, lcWidth, lcDataType, lcIsReadOnly, mSearchBox.GridControl);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds the columns, clears old results, subscribes the window events and opens the
        /// scrip search as a modal dialog. The title set here replaces the one ScripColumnGenerator
        /// wrote.
        /// </summary>
        private void ScripUDS()
        {
            this.ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }
        /// <summary>
        /// Ignores the "Refresh" and "Confirm" captions. "All" sends no filter. "0-9" sends a
        /// condition for a first character outside ASCII 65–90, the capital letters. A letter such
        /// as "A" sends " and Company.fibsacct like 'A%' ", with any quote doubled. "ScripCall"
        /// routes the response to this window.
        /// </summary>
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string lcBySearchStr = string.Empty;
                string lcRadioButtonContent = ((ContentControl)(sender)).Content.ToString();
                if (lcRadioButtonContent != "Refresh" && lcRadioButtonContent != "Confirm")
                {
                    if (lcRadioButtonContent == "All")
                        lcBySearchStr = string.Empty;
                    else if (lcRadioButtonContent == "0-9")
                        lcBySearchStr = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                    else
                        lcBySearchStr = " and Company.fibsacct like '" + lcRadioButtonContent.Replace("'", "''") + "%' ";

                    if (CashString != string.Empty || FoString != string.Empty)
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        loWebSrv = ServiceFactory.CreateDayToDayClient();
                        loWebSrv.GetCllistTableCompleted += new EventHandler<GetCllistTableCompletedEventArgs>(loWebSrv_GetCllistTableCompleted);
                        loWebSrv.GetCllistTableAsync(CashString, FoString, "ScripCall", lcBySearchStr, "ScripCall");
                    }
                }
            }
            catch (Exception Ex)
            {
                mSearchBox.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Joins the trimmed codes of the ticked scrips with commas into the scrip filter, then
        /// hides the window and detaches its radio handler.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    var cnct = string.Join(",", (from x in ScripDetails where x.NSelect == true select x.CSCRIPCODE.Trim()));
                    leScrip.Text = cnct;
                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.DataContext = null;
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Hides instead of closing so the single scrip window can be opened again. It detaches the
        /// radio and Closed handlers, which ScripUDS attaches again on the next open.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
        }
        #endregion
    }
}
