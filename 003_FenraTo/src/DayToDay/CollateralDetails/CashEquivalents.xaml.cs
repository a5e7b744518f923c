/*
 * Provides a collateral entry screen that runs in one of two modes chosen by the option name
 * passed to the constructor: Cash Equivalents (instrument details with a Client or Exchange
 * collateral type) or Demat Shares (scrip, quantity and haircut rows, with CSV import). On load it
 * fetches the exchange, book-type and product lists. Refresh first confirms the typed client
 * through a master lookup and then loads that client's rows into _Collfill, which backs the grid.
 * Rows are edited in place, checked when a cell changes, when the current row changes and on save,
 * and deleted by setting a flag. Save serializes _Collfill, compresses it, uploads it as a file
 * and then asks the day-to-day service to apply that file.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Printing;
using System.Reflection;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using Microsoft.Win32;
using DevExpress.Xpf.Controls;
using System.Diagnostics;
using System.IO;
using DevExpress.Xpf.Editors.Validation.Native;
using System.Windows.Threading;
using DevExpress.Xpf.Bars;

namespace FenraTo.DayToDay.CollateralDetails
{
    public partial class CashEquivalents : BaseControl, IBaseControl
    {
        /// <summary>
        /// Day-to-day service proxy. FillData, MarketRate, the import, the refresh grid load and
        /// the upload step each create a new one before their request, and Dispose aborts whichever
        /// instance the field holds last.
        /// </summary>
        DayToDayServiceClient mClient = null;
        /// <summary>
        /// Master service proxy for client lookups. The search window, the client code box, grid
        /// edits and the import each create a new one, while Refresh reuses the instance already
        /// held here.
        /// </summary>
        MasterServiceClient mClientDt = null;
        /// <summary>
        /// Used only to record Refresh clicks; its call has no completion handler, so nothing waits
        /// on it.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Exchange, book-type and product lists come from the single FillData response. _BookTyp
        /// holds every book type, and cboExch_SelectedIndexChanged filters it per exchange.
        /// </summary>
        List<getExchangemaster> _Exch = new List<getExchangemaster>();
        LDSearchWindow search = new LDSearchWindow();
        /// <summary>
        /// Client list from the most recent GetMainClient response. Every completion overwrites it,
        /// and the import matches each file row's client code against the copy it fetched itself.
        /// </summary>
        List<getClientlisttable> _MainClientDeatails = new List<getClientlisttable>();
        /// <summary>
        /// Working list of collateral rows. The grid is bound to it, or after an import to a sorted
        /// copy that holds the same row objects. Save serializes this list, so rows flagged "D" are
        /// sent with their flag rather than removed.
        /// </summary>
        List<CollateralDetailSC> _Collfill = new List<CollateralDetailSC>();
        /// <summary>
        /// Instrument type choices assigned to the cboInstTyp editor whenever Cash Equivalents rows
        /// are bound. loCollType holds the two collateral types offered in cboCollType.
        /// </summary>
        List<tblld> lolist = new List<tblld>();
        List<tblld> loCollType = new List<tblld>();
        /// <summary>
        /// Name of the compressed upload file. It is kept in a field because the upload completion
        /// passes it to UpdCashEquApprlAsync so the service can pick up the data.
        /// </summary>
        string lcXmlFileName = string.Empty; Uploader objUploader;
        List<Booktype> _BookTyp = new List<Booktype>();
        List<GetProductMaster> _Product = new List<GetProductMaster>();
        /// <summary>
        /// Builds the search window's grid columns from the pipe-separated definition strings in
        /// SearchGridColumnGenerator.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Set to "Refresh" by the Refresh button so that the client-lookup completion goes on to
        /// request the grid rows after confirming the client. Import and Save clear it.
        /// </summary>
        string CurrCRUDState = string.Empty;
        string OptionNam = string.Empty;
        /// <summary>
        /// Selects what the shared search window is used for: 1 for client accounts, 2 for scrips.
        /// It drives the column set, the query built from the radio buttons, and how a chosen row
        /// is applied.
        /// </summary>
        int Flagserach = 0;
        /// <summary>
        /// Switches row-leave checks in grdCashEquil_CurrentItemChanged on or off. Adding or
        /// restoring a row turns them on, and deleting turns them off so that leaving a deleted row
        /// raises no message.
        /// </summary>
        bool InsDelRow = false;
        /// <summary>
        /// Export is true while the grid holds imported Demat rows. It blocks manual row creation,
        /// lifts the header client-code requirement on Save, and makes client lookups write into
        /// the focused grid row instead of the header boxes. _Marketrt holds the latest scrip rows
        /// from getCompanyDetails and is overwritten by every such call.
        /// </summary>
        bool Export = false; List<MarketRateSC> _Marketrt = new List<MarketRateSC>();
        /// <summary>
        /// Fixed default expiry date for new rows and for import lines whose expiry column is
        /// blank. It is parsed once per instance, so the literal and the format string must stay in
        /// step or the constructor throws.
        /// </summary>
        private DateTime oDate = DateTime.ParseExact("2999-12-31 22:12 PM", "yyyy-MM-dd HH:mm tt", null);

        /// <summary>
        /// OptionName selects the mode. A value other than the two handled here leaves the columns
        /// as they are and makes GetTitle return an empty string.
        /// </summary>
        public CashEquivalents(string OptionName)
        {
            InitializeComponent();


            _CurrActionControl = btnBasic;

            OptionNam = OptionName;

            if (OptionNam == "brCollateral142")
            {
                // Cash Equivalents layout: shows the collateral type selector, hides the demat,
                // client and result columns and the Import button, makes the estimated value
                // read-only, and shows the instrument columns.
                lytCollType.Visibility = Visibility.Visible;
                gcDematHairCut.Visible = gcDematQty.Visible = gcDematReturnDate.Visible = gcDematScripCode.Visible = gcDematScripName.Visible = gcClientCode.Visible = gcClientName.Visible = gcDematSucces.Visible = btnBasic.ShowImport = false;
                gcEstValue.AllowEditing = DevExpress.Utils.DefaultBoolean.False; //estimationvalue
                gcColType.Visible = gcColValue.Visible = gcExpDate.Visible = gcInstrumenNo.Visible = gcInstrumTyp.Visible = gcissuDate.Visible = gcIssueBank.Visible = true;
                lolist.Add(new tblld() { Str1 = "Bank Guarantee" });
                lolist.Add(new tblld() { Str1 = "Fixed Deposit Receipts" });
                lolist.Add(new tblld() { Str1 = "T-Bills" });
                lolist.Add(new tblld() { Str1 = "Government Securities" });
                lolist.Add(new tblld() { Str1 = "Fixed Income Securities" });
                lolist.Add(new tblld() { Str1 = "Other Collateral" });
                // CreateRow maps a collateral type text containing "Client" to NCOLTYPE 0 and
                // anything else to 1. SelectedIndex 0 preselects Client.
                loCollType.Add(new tblld() { Str1 = "Client" });
                loCollType.Add(new tblld() { Str1 = "Exchange" });
                cboCollType.ShowCustomItems = false;
                cboCollType.DisplayMember = "Str1";
                cboCollType.ValueMember = "Str1";
                cboCollType.ItemsSource = loCollType;
                cboCollType.SelectedIndex = 0;

                Export = false;
            }
            else if (OptionNam == "brCollateral144")
            {
                // Demat Shares layout: shows the scrip, quantity, haircut and return-date columns,
                // enables Import, and lets the estimated value be edited. The client columns stay
                // hidden until an import shows them.
                gcDematHairCut.Visible = gcDematQty.Visible = gcDematReturnDate.Visible = gcDematScripCode.Visible = gcDematScripName.Visible = btnBasic.ShowImport = true;
                gcEstValue.AllowEditing = DevExpress.Utils.DefaultBoolean.True; //estimationvalue
                gcColValue.Visible = gcExpDate.Visible = gcInstrumenNo.Visible = gcInstrumTyp.Visible = gcissuDate.Visible = gcIssueBank.Visible = gcClientCode.Visible = gcClientName.Visible = false;
                gcDematSucces.Visible = false;
            }
            // FillData starts the asynchronous load of the combos. The search window is created
            // once, kept hidden, and reused for every client and scrip search. Its SearchDone
            // handler is attached here and re-attached by search_Closed.
            FillData();
            search.Hide();
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            CrudNavigation();
            ShortCutBind();
        }


        /// <summary>
        /// Each lambda returns true after calling its handler, so the toolbar sees success whatever
        /// the handler decided, including when the user declined the prompt.
        /// </summary>
        private void CrudNavigation()
        {
            btnBasic.RefreshFunc = () => { BtnBasic_RefreshClick(); return true; };
            btnBasic.SaveFunc = () => { BtnBasic_SaveClick(); return true; };
            btnBasic.ImportFunc = () => { BtnBasic_ImportClick(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        
        /// <summary>
        /// Builds the shortcut help grid shown by InfoClick. Only the Save entry carries the mode
        /// tag in STr4, and the Import entry is listed only in Demat mode, matching ShowImport in
        /// the constructor.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> kl = new List<tbllds>();

            string U = string.Empty;

            if (OptionNam == "brCollateral142")
                U = "COLLATERALEDIT";
            else if (OptionNam == "brCollateral144")
                U = "DEMATSHARES";

            kl.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = U });

            if (OptionNam == "brCollateral144")
            {
                kl.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
            }

            kl.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            ShortcutKeyInfo.FillGrid(kl, true);
        }
        /// <summary>
        /// Imports Demat rows from a CSV file after confirmation. It fetches all scrips and then
        /// all clients, parses the file line by line, checks each line against both lists, and
        /// binds the rows for review. Save remains the only enabled action after a clean import.
        /// </summary>
        private void BtnBasic_ImportClick()
        {
            CurrCRUDState = string.Empty;
            ctxtClientCode.Text = ctxtClientName.Text = string.Empty;

            // Only the OK and NO results are acted on; any other result leaves the screen
            // unchanged.
            ErrorWindow.Result objResult = MessageHelper.Show("Do you want to Import record ?", "Import Record ", MsgBoxBtnType.YesNo);

            if (objResult == ErrorWindow.Result.OK)
            {
                grdCashEquil.ItemsSource = null;

                var mOpenFileDialog = new OpenFileDialog { Filter = "(*.csv)|*.csv", Multiselect = false };

                // The loading indicator is raised before the file dialog, which is why a cancelled
                // dialog explicitly lowers it again.
                IsLoading = true;

                if (mOpenFileDialog.ShowDialog() == true)
                {
                    // Parsing needs two reference lists first: all scrips with market rates
                    // (getCompanyDetails with empty arguments) and then all clients (GetMainClient
                    // with an empty filter). The client request is made only when at least one
                    // scrip came back, and parsing starts only when clients came back.
                    mClient = ServiceFactory.CreateDayToDayClient();
                    mClient.getCompanyDetailsCompleted += (lsrc, le) =>
                    {
                        mClient.getCompanyDetailsCompleted -= mClient_getCompanyDetailsCompleted;

                        List<ListContainer> _List = null;

                        if (DeCompressor.ErrorHandle(le.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(le.Result, out _List, true, "", ""))
                        {
                            // Only the first container in the response is read; it holds the scrip
                            // rows.
                            _Marketrt = DeCompressor.Execute<List<MarketRateSC>>(_List[0].ListItem, "");

                            if (_Marketrt != null && _Marketrt.Count > 0)
                            {
                                mClientDt = ServiceFactory.CreateMasterClient();
                                mClientDt.GetMainClientCompleted += (src, e) =>
                                {
                                    List<ListContainer> _ListG = null;
                                    mClientDt.GetMainClientCompleted -= mClient_GetMainClientCompleted;

                                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _ListG, true, "", ""))
                                    {
                                        _MainClientDeatails = DeCompressor.Execute<List<getClientlisttable>>(_ListG[0].ListItem, "");

                                        if (_MainClientDeatails.Count > 0 && _MainClientDeatails != null)
                                        {
                                            // Switches to the import layout. The header selectors
                                            // are locked, Export is set, only Import is enabled
                                            // until parsing ends, the header client fields are
                                            // hidden, and the grid's client and result columns are
                                            // shown.
                                            TextVisible(false);
                                            Export = true;

                                            _Collfill.Clear(); BtnEnableDisable(false, false, true);
                                            this.grdCashEquil.ItemsSource = null;
                                            liccode.Visibility = System.Windows.Visibility.Collapsed;
                                            liccodebtn.Visibility = System.Windows.Visibility.Collapsed;
                                            licname.Visibility = System.Windows.Visibility.Collapsed;
                                            gcClientCode.Visible = gcClientName.Visible = gcDematSucces.Visible = true;

                                            // _Collfill is replaced with a fresh list, so rows
                                            // loaded earlier by Refresh are not mixed into the
                                            // import.
                                            string FilePath = string.Empty; _Collfill = new List<CollateralDetailSC>();
                                            this.IsLoading = true;
                                            StreamReader Reader = new StreamReader(mOpenFileDialog.OpenFile());
                                            int i = 1; string Message = string.Empty;

                                            try
                                            {
                                                while (!Reader.EndOfStream)
                                                {
                                                    string data = Reader.ReadLine();
                                                    if (i > 1)
                                                    {

                                                        if (data == null)
                                                            Message += "This is not a valid file";

                                                        if (data.IndexOf(",") < 0)
                                                            Message += "File Format incorrect";

                                                        // Expected columns per line: 0 receipt date, 1
                                                        // client code, 2 scrip code, 3 quantity, 4 haircut,
                                                        // 5 expiry (return) date, 6 remarks. string.Split
                                                        // treats every comma as a separator, so a comma
                                                        // inside a remark moves the later columns.
                                                        string[] fields = data.Split(',');
                                                        string clientField = fields.Length > 1 ? fields[1].Trim() : string.Empty;
                                                        string scripField = fields.Length > 2 ? fields[2].Trim() : string.Empty;

                                                        // These structural checks append to Message, so one
                                                        // line can collect several complaints; a blank
                                                        // client and a blank scrip give both texts joined.
                                                        // Any collected text stops the whole import.
                                                        if (string.IsNullOrWhiteSpace(clientField))
                                                            Message += "Client Code cannot be left Blank ";

                                                        if (clientField.Length > 10)
                                                            Message += "Client Code cannot be greater then 10 Character";

                                                        if (string.IsNullOrWhiteSpace(scripField))
                                                            Message += "Scrip Code cannot be left Blank ";

                                                        if (scripField.Length > 10)
                                                            Message += "Scrip Code cannot be greater then 10 Character";

                                                        // Returning here ends the callback with the grid
                                                        // still unbound. Save then reports that there is no
                                                        // data, even though _Collfill holds the rows parsed
                                                        // from earlier lines.
                                                        if (!string.IsNullOrEmpty(Message))
                                                        {
                                                            MessageHelper.Show(Message);
                                                            this.IsLoading = false;
                                                            return;
                                                        }

                                                        string[] itemRow = data.Split(',');

                                                        // Combines values from the line with the header
                                                        // selections: exchange text, book group (a single
                                                        // space when the group code is null) and product. A
                                                        // line with fewer than seven fields, or a
                                                        // non-numeric quantity or haircut, throws, and the
                                                        // catch below reports the line number. A blank
                                                        // receipt date becomes null and a blank expiry takes
                                                        // oDate.
                                                        var import = new CollateralDetailSC()
                                                        {
                                                            COOWNCODE = itemRow[1].ToString(),
                                                            FIBSACCT = "",
                                                            CEXCHCODE = cboExch.Text,
                                                            CEGROUP = ((Booktype)cboBookTyp.SelectedItem).GroupCode == null ? " " : ((Booktype)cboBookTyp.SelectedItem).GroupCode,
                                                            DCOLRECDATE = itemRow[0].ToString().Trim() == string.Empty ? (DateTime?)null : Convert.ToDateTime(itemRow[0]),
                                                            CSCRIPCODE = itemRow[2].ToString(),
                                                            CSCRIPNAME = "",
                                                            CINSTRUMENTTYPE = "Shares",
                                                            CCASHEQUIVAL = "CE",
                                                            NINSTNUMBER = string.Empty,
                                                            DINSTDATE = (DateTime?)null,
                                                            NCOLLVALUE = 0,
                                                            DEXPIRYDATE = itemRow[5].ToString().Trim() == string.Empty ? oDate : Convert.ToDateTime(itemRow[5]),
                                                            CISSUEBANK = string.Empty,
                                                            NESTVALUE = 0,
                                                            CCOLLATERALREMARKS = itemRow[6].ToString(),
                                                            NCOLTYPE = 1,
                                                            NQUANTITY = Convert.ToInt32(itemRow[3]),
                                                            NHAIRCUT = Convert.ToDouble(itemRow[4]),
                                                            NPRODUCTCODE = ((GetProductMaster)cboProdCode.SelectedItem).NPRODUCTCODE,

                                                        };

                                                        // Each rule throws, so the first failing line aborts
                                                        // the whole import with its message. The receipt
                                                        // date must equal DateTime.Today exactly, so a value
                                                        // that carries a time of day fails.
                                                        if (import.DCOLRECDATE == null)
                                                            throw new Exception("Receipt Date cannot be left Empty ");

                                                        if (import.DCOLRECDATE < DateTime.Today || import.DCOLRECDATE > DateTime.Today)
                                                            throw new Exception("Receipt Date Not Match With Today Date ");

                                                        if (import.DEXPIRYDATE == null)
                                                            throw new Exception("Expiry Date cannot be left Empty ");

                                                        if (import.DEXPIRYDATE < import.DCOLRECDATE)
                                                            throw new Exception("Expiry Date Cannot be Less than Receipt Date ");

                                                        if (string.IsNullOrWhiteSpace(import.COOWNCODE))
                                                            throw new Exception("Client Code cannot be left Empty ");

                                                        // Client codes are compared after trimming both
                                                        // sides. The matched client supplies FIBSACCT, which
                                                        // validated() later treats as proof that the client
                                                        // exists.
                                                        var Item = _MainClientDeatails.Where(x => x.OOWNCODE.Trim() == import.COOWNCODE.Trim()).FirstOrDefault();

                                                        if (Item == null)
                                                            throw new Exception("Client Code Does not exist in the Client Master ");

                                                        import.FIBSACCT = Item == null ? string.Empty : Item.FIBSACCT;

                                                        if (string.IsNullOrWhiteSpace(import.CSCRIPCODE))
                                                            throw new Exception("Client Code cannot be left Empty ");

                                                        // Looks the scrip up in the list fetched at the
                                                        // start of the import. The match supplies the scrip
                                                        // name and market rate, while the haircut stays as
                                                        // read from the file.
                                                        var MarketItem = _Marketrt.Where(x => x.CSCRIPCODE.Trim() == import.CSCRIPCODE.Trim()).FirstOrDefault();

                                                        if (MarketItem == null)
                                                            throw new Exception("Scrip Code Does not exist in the Company Master ");

                                                        import.CSCRIPNAME = MarketItem == null ? string.Empty : MarketItem.CSCRIPNAME;
                                                        import.NMARKETRATE = _Marketrt.Where(x => x.CSCRIPCODE.Trim() == import.CSCRIPCODE.Trim()).FirstOrDefault() == null ? 0 : _Marketrt.Where(x => x.CSCRIPCODE.Trim() == import.CSCRIPCODE.Trim()).FirstOrDefault().NMARKETRATE;
                                                        import.NESTVALUE = Math.Abs(import.NQUANTITY * import.NMARKETRATE * (import.NHAIRCUT - 100) / 100);

                                                        // The row is added before its result flag is set.
                                                        // The list holds the same object, so the flag still
                                                        // appears in the grid. The flag reads "UnSuccessful"
                                                        // only when the matched client's FIBSACCT or the
                                                        // scrip name is empty.
                                                        _Collfill.Add(import);

                                                        import.SUCSESSFLAG = string.IsNullOrEmpty(import.FIBSACCT) || string.IsNullOrEmpty(import.CSCRIPNAME) ? "UnSuccessful" : "Successful";
                                                    }

                                                    i += 1;
                                                }

                                                // The grid receives a copy sorted by scrip code,
                                                // while _Collfill keeps file order. Both hold the
                                                // same row objects, so edits made in the grid still
                                                // reach what Save sends.
                                                grdCashEquil.ItemsSource = _Collfill.OrderBy(c => c.CSCRIPCODE).ToList();
                                                this.IsLoading = false;
                                                MessageHelper.Show("file imported successfully", "File Import", (Control)grdCashEquil);
                                                // After a clean import only Save is enabled; the
                                                // rows must be saved or cleared before Refresh or
                                                // another import.
                                                BtnEnableDisable(false, true, false);
                                            }
                                            catch (Exception ex)
                                            {
                                                // Any exception thrown while reading or checking a
                                                // line lands here and is reported with the line
                                                // counter. Import stays enabled so that another file
                                                // can be tried, and the grid remains unbound.
                                                this.IsLoading = false;

                                                Message = "Failed";

                                                MessageHelper.Show(ex.Message + "\nFile not in proper format.\nError on line number:" + i, "Error in File", (Control)grdCashEquil);
                                                BtnEnableDisable(false, false, true);
                                            }
                                        }
                                        else
                                        {
                                            IsLoading = false;
                                            MessageHelper.Show("No Data in Client Master", "No Data");
                                        }
                                    }
                                };

                                mClientDt.GetMainClientAsync(string.Empty);
                            }
                        }
                    };

                    mClient.getCompanyDetailsAsync(string.Empty, string.Empty);

                }
                else
                    IsLoading = false;
            }

            // Declining the import returns the screen to manual entry: header selectors unlocked,
            // Export cleared, header client fields shown, and the result column hidden.
            if (objResult == ErrorWindow.Result.NO)
            {
                IsLoading = false;

                TextVisible(true);
                Export = false;

                BtnEnableDisable(true, false, true);

                this.grdCashEquil.ItemsSource = null;

                liccode.Visibility = System.Windows.Visibility.Visible;
                liccodebtn.Visibility = System.Windows.Visibility.Visible;
                licname.Visibility = System.Windows.Visibility.Visible;
                gcClientCode.Visible = gcClientName.Visible = true;
                gcDematSucces.Visible = false;

                cboExch.Focus();
            }
        }
        /// <summary>
        /// Saves the working rows. The OK result validates and uploads them, NO returns focus to
        /// the grid, and Yes discards the rows and resets the header without saving.
        /// </summary>
        private void BtnBasic_SaveClick()
        {
            ErrorWindow.Result objResult = MessageHelper.Show("Do you want to update record ?", "Update Record ", MsgBoxBtnType.YesNoCancel);

            if (objResult == ErrorWindow.Result.OK)
            {
                CurrCRUDState = string.Empty;

                // Manual entry needs a header client code because every new row copies it.
                // Imported rows carry their own codes, so this check is skipped when Export is
                // set.
                if (Export == false && string.IsNullOrEmpty(ctxtClientCode.Text))
                {
                    MessageHelper.Show("Client Code cannot be left Empty", "Client Code Problem", ctxtClientCode);
                    return;
                }

                // An unbound grid means nothing was loaded or the import failed, so there is
                // nothing to send.
                if (this.grdCashEquil.ItemsSource == null)
                {
                    MessageHelper.Show("No Data Found For Save", "No Data", ctxtClientCode);
                    return;
                }

                if (validated())
                {
                    // A GUID in the name gives each upload its own file. The name is kept in
                    // lcXmlFileName for the service call made after the upload finishes.
                    lcXmlFileName = "cashequl" + Guid.NewGuid().ToString() + ".txt";
                    // The whole _Collfill list is serialized and then compressed; rows flagged "D"
                    // are included, not filtered out.
                    byte[] serverStream0 = ServerSerialization.Client.Serialize(_Collfill);
                    byte[] receivedcompressStream0 = DeCompressor.GetCompressedByteArray(serverStream0);
                    objUploader = new Uploader(lcXmlFileName, receivedcompressStream0);

                    // The completion handler is attached before StartUpload so that the finished
                    // upload is always observed.
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();

                    IsLoading = true;

                }
            }

            if (objResult == ErrorWindow.Result.NO)
            {
                grdCashEquil.Focus();
            }

            // Clears the client, the grid and _Collfill, re-enables Refresh and Import, and
            // restores the manual-entry layout.
            if (objResult == ErrorWindow.Result.Yes)
            {
                ctxtClientCode.Text = ctxtClientName.Text = string.Empty;

                this.grdCashEquil.ItemsSource = null;
                _Collfill.Clear(); BtnEnableDisable(true, false, true);
                TextVisible(true); ctxtClientCode.Focus();
                TextVisible(true);
                Export = false;

                liccode.Visibility = System.Windows.Visibility.Visible;
                liccodebtn.Visibility = System.Windows.Visibility.Visible;
                licname.Visibility = System.Windows.Visibility.Visible;
                gcClientCode.Visible = gcClientName.Visible = true;
                gcDematSucces.Visible = false;

                cboExch.Focus();
            }
        }

        /// <summary>
        /// Sets the enabled state of the three toolbar buttons in one call. For example, (false,
        /// true, false) leaves only Save usable.
        /// </summary>
        private void BtnEnableDisable(bool Refresh, bool Save, bool Import)
        {
            btnBasic.EnableButton(ButtonType.Refresh, Refresh);
            btnBasic.EnableButton(ButtonType.Save, Save);
            btnBasic.EnableButton(ButtonType.Import, Import);
        }

        /// <summary>
        /// In Cash Equivalents mode, exactly one of the two collateral types must be selected: none
        /// or both are rejected before any service call.
        /// </summary>
        private void BtnBasic_RefreshClick()
        {
            CurrCRUDState = "Refresh";

            if (OptionNam == "brCollateral142")
            {
                if (cboCollType.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Collateral Type Not Selected", "Collateral Type Error", cboCollType);

                    return;
                }

                if (cboCollType.SelectedItems.Count == 2)
                {
                    MessageHelper.Show("Select Only One Option Client or Exchange", "Collateral Type Error", cboCollType);

                    return;
                }
            }

            // Refresh does not query rows directly. It re-confirms the client code through
            // GetMainClient with the "ClientLost" tag, and because CurrCRUDState is "Refresh", the
            // completion handler then requests the grid rows.
            if (string.IsNullOrEmpty(ctxtClientCode.Text) == false)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();

                if (OptionNam == "brCollateral142")
                    mOptionHistory.OptionHistoryAsync("Day-To-Day", "Collateral Details - Cash Equivalents - Refresh Click", 42);
                else
                    mOptionHistory.OptionHistoryAsync("Day-To-Day", "Collateral Details - Demat Shares - Refresh Click", 44);

                IsLoading = true;

                mClientDt.GetMainClientCompleted += new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                // Single quotes in the typed code are doubled before being placed inside the
                // quoted filter fragment; for example, AB'C becomes AB''C.
                mClientDt.GetMainClientAsync(" and oowncode='" + ctxtClientCode.Text.Trim().Replace("'", "''") + "' ", "ClientLost");
            }
            else
            {
                MessageHelper.Show("Client Code cannot be left Empty", "Client Code Problem", ctxtClientCode);
            }

        }

        /// <summary>
        /// Locks or unlocks the header selectors (exchange, book type, client code, search button,
        /// product) together, so rows loaded for one header cannot be paired with a different one.
        /// </summary>
        private void TextVisible(bool trufls)
        {
            cboExch.IsEnabled = cboBookTyp.IsEnabled = ctxtClientCode.IsEnabled = btnSearch.IsEnabled = cboProdCode.IsEnabled = trufls;
        }

        /// <summary>
        /// Loads the reference lists once at start-up, with Refresh and Import enabled and Save
        /// disabled until rows exist. The completion handler unpacks three lists from the single
        /// response.
        /// </summary>
        private void FillData()
        {
            BtnEnableDisable(true, false, true);

            mClient = ServiceFactory.CreateDayToDayClient();
            IsLoading = true;
            mClient.getColCashEquilanDetailsCompleted += new EventHandler<getColCashEquilanDetailsCompletedEventArgs>(mClient_getColCashEquilanDetailsCompleted);
            mClient.getColCashEquilanDetailsAsync(null);
        }

        /// <summary>
        /// Rebuilds the search window's columns for the current Flagserach. Each definition string
        /// lists one value per column in the same order: f1 captions, f2 the bound property names,
        /// and the rest passed through to SearchBox.Generate.
        /// </summary>
        private void SearchGridColumnGenerator()
        {
            search.Columns.Clear();
            search.GridControl.FilterString = string.Empty;

            string f1 = string.Empty;
            string f2 = string.Empty;
            string f3 = string.Empty;
            string f4 = string.Empty;
            string f5 = string.Empty;
            string f6 = string.Empty;

            search.Title = "Account Search";

            // Client columns bind to getClientlisttable properties and scrip columns to
            // MarketRateSC properties, matching the item types search_SearchDone casts the
            // selection to.
            if (Flagserach == 1)
            {
                f1 = "Client Code|Client Name|Branch Code|Terminal Code";
                f2 = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";
                f3 = "Y|Y|Y|Y";
                f4 = "150|320|100|100";
                f5 = "C|C|C|C";
                f6 = "N|N|N|N";
            }
            else if (Flagserach == 2)
            {
                f1 = "Scrip Code|Security Name|Hair Cut|Market Rate";
                f2 = "CSCRIPCODE|CSCRIPNAME|NHAIRCUT|NMARKETRATE";
                f3 = "Y|Y|Y|Y";
                f4 = "150|350|100|100";
                f5 = "C|C|N2|N2";
                f6 = "N|N|N|N";
            }

            mSearchBox.Generate(f1, f2, f3, f4, f5, f6, search.GridControl, "", false, "", "");
        }

        /// <summary>
        /// Appends a blank row for the current mode, but only when every existing row passes
        /// validated(). The row takes the header's exchange, client, book group and product, is
        /// marked "I", and is stamped with the current time as its receipt date.
        /// </summary>
        private void CreateRow()
        {
            if (validated() == false)
                return;

            // _import only shows whether the grid is already bound; the new row always goes into
            // _Collfill, never into the grid's list directly.
            List<CollateralDetailSC> _import = grdCashEquil.ItemsSource as List<CollateralDetailSC>;

            // The product selection is cast and read without a null check, so a product must be
            // selected before rows are added.
            Booktype _SelBook = (Booktype)cboBookTyp.SelectedItem;
            GetProductMaster _SelProductCode = (GetProductMaster)cboProdCode.SelectedItem;

            if (OptionNam == "brCollateral142")
            {
                if (_import != null)
                {
                    // Cash Equivalents defaults: Bank Guarantee as the instrument, zero values, no
                    // issue date and the oDate expiry. NCOLTYPE follows the collateral type
                    // selector.
                    _Collfill.Add(new CollateralDetailSC()
                    {
                        CEXCHCODE = cboExch.Text,
                        COOWNCODE = ctxtClientCode.Text,
                        CEGROUP = _SelBook == null ? " " : _SelBook.GroupCode,
                        NPRODUCTCODE = _SelProductCode.NPRODUCTCODE,
                        DCOLRECDATE = DateTime.Now,
                        CINSTRUMENTTYPE = "Bank Guarantee",
                        NINSTNUMBER = "",
                        DINSTDATE = null,
                        NCOLLVALUE = 0,
                        DEXPIRYDATE = oDate,
                        CISSUEBANK = "",
                        NESTVALUE = 0,
                        NCOLTYPE = cboCollType.Text.Contains("Client") ? 0 : 1,
                        CCOLLATERALREMARKS = "",
                        DeleteFlag = "I"
                    });

                    // Pending cell edits are committed before rebinding so that a value being
                    // typed is stored in its row and not lost.
                    grdCashEquil.View.CommitEditing();

                    // Setting the source to null first makes the grid rebind to the same list
                    // instance, so the appended row appears; assigning the same reference alone
                    // would not register as a change.
                    grdCashEquil.ItemsSource = null;
                    grdCashEquil.ItemsSource = _Collfill;

                    // Moves to the new last row and puts the cursor on the receipt date column so
                    // that entry can continue there.
                    tblCashEquil.MoveLastRow();
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["DCOLRECDATE"];
                    cboInstTyp.ItemsSource = lolist;
                }
                else
                {
                    _Collfill.Add(new CollateralDetailSC()
                    {
                        CEXCHCODE = cboExch.Text,
                        COOWNCODE = ctxtClientCode.Text,
                        CEGROUP = _SelBook == null ? " " : _SelBook.GroupCode,
                        NPRODUCTCODE = _SelProductCode.NPRODUCTCODE,
                        DCOLRECDATE = DateTime.Now,
                        CINSTRUMENTTYPE = "Bank Guarantee",
                        NINSTNUMBER = "",
                        DINSTDATE = null,
                        NCOLLVALUE = 0,
                        DEXPIRYDATE = oDate,
                        CISSUEBANK = "",
                        NESTVALUE = 0,
                        NCOLTYPE = cboCollType.Text.Contains("Client") ? 0 : 1,
                        CCOLLATERALREMARKS = "",
                        DeleteFlag = "I"
                    });

                    grdCashEquil.View.CommitEditing();

                    grdCashEquil.ItemsSource = _Collfill;

                    tblCashEquil.MoveLastRow();
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["DCOLRECDATE"];
                    cboInstTyp.ItemsSource = lolist;
                }
            }
            else if (OptionNam == "brCollateral144")
            {
                if (_import != null)
                {
                    // Demat defaults: blank scrip code and name, Shares as the instrument, a
                    // single-space instrument number, and NCOLTYPE fixed at 1.
                    _Collfill.Add(new CollateralDetailSC()
                    {
                        CEXCHCODE = cboExch.Text,
                        COOWNCODE = ctxtClientCode.Text,
                        CEGROUP = _SelBook == null ? " " : _SelBook.GroupCode,
                        CSCRIPCODE = "",
                        CSCRIPNAME = "",
                        NPRODUCTCODE = _SelProductCode.NPRODUCTCODE,
                        DCOLRECDATE = DateTime.Now,
                        CINSTRUMENTTYPE = "Shares",
                        NINSTNUMBER = " ",
                        DINSTDATE = null,
                        NCOLLVALUE = 0,
                        DEXPIRYDATE = oDate,
                        CISSUEBANK = "",
                        NESTVALUE = 0,
                        NCOLTYPE = 1,
                        CCOLLATERALREMARKS = "",
                        DeleteFlag = "I"
                    });

                    grdCashEquil.View.CommitEditing();

                    grdCashEquil.ItemsSource = null;
                    grdCashEquil.ItemsSource = _Collfill;

                    tblCashEquil.MoveLastRow();
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["DCOLRECDATE"];
                }
                else
                {
                    _Collfill.Add(new CollateralDetailSC()
                    {
                        CEXCHCODE = cboExch.Text,
                        COOWNCODE = ctxtClientCode.Text,
                        CEGROUP = _SelBook == null ? " " : _SelBook.GroupCode,
                        CSCRIPCODE = "",
                        CSCRIPNAME = "",
                        NPRODUCTCODE = _SelProductCode.NPRODUCTCODE,
                        DCOLRECDATE = DateTime.Now,
                        CINSTRUMENTTYPE = "Shares",
                        NINSTNUMBER = " ",
                        DINSTDATE = null,
                        NCOLLVALUE = 0,
                        DEXPIRYDATE = oDate,
                        CISSUEBANK = "",
                        NESTVALUE = 0,
                        NCOLTYPE = 1,
                        CCOLLATERALREMARKS = "",
                        DeleteFlag = "I"
                    });

                    grdCashEquil.View.CommitEditing();

                    grdCashEquil.ItemsSource = _Collfill;

                    // Focus and ShowEditor are queued on the dispatcher so that they run after the
                    // grid has processed the new source and row; called at once, they would act on
                    // the old layout.
                    Dispatcher.BeginInvoke(new Action(() =>
                    {
                        grdCashEquil.Focus();
                    }));

                    tblCashEquil.MoveLastRow();
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["DCOLRECDATE"];

                    Dispatcher.BeginInvoke(new Action(() =>
                    {
                        tblCashEquil.ShowEditor();
                    }));
                }
            }
        }

        /// <summary>
        /// Checks every row not flagged "D" against the mode's rules in a fixed order. The first
        /// rule with any failing row shows its message, moves the grid to the offending column, and
        /// returns false; true means all rules passed.
        /// </summary>
        private bool validated()
        {
            if (OptionNam == "brCollateral142")
            {
                List<CollateralDetailSC> InstDt = _Collfill.Where(row => row.DINSTDATE == null && row.DeleteFlag != "D").ToList();

                if (InstDt.Count > 0)
                {
                    MessageHelper.Show("Collateral Issue Date cannot be Left Empty", "Collateral Date Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["DINSTDATE"];
                    return false;
                }

                // Lifted comparisons on nullable dates are false when either side is null, so only
                // rows with both dates set can fail the date-order rules.
                List<CollateralDetailSC> InstDt1 = _Collfill.Where(row => row.DINSTDATE > row.DCOLRECDATE && row.DeleteFlag != "D").ToList();

                if (InstDt1.Count > 0)
                {
                    MessageHelper.Show("Collateral Issue Date cannot be greater than receipt date", "Collateral Date Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["DINSTDATE"];
                    return false;
                }

                List<CollateralDetailSC> ExpDt = _Collfill.Where(row => row.DEXPIRYDATE == null && row.DeleteFlag != "D").ToList();

                if (ExpDt.Count > 0)
                {
                    MessageHelper.Show("Collateral Expiry Date cannot be Left Empty", "Collateral Date Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["DEXPIRYDATE"];
                    return false;
                }

                List<CollateralDetailSC> ExpDt1 = _Collfill.Where(row => row.DEXPIRYDATE < row.DCOLRECDATE && row.DeleteFlag != "D").ToList();

                if (ExpDt1.Count > 0)
                {
                    MessageHelper.Show("Collateral Expiry Date cannot be greater than receipt date", "Collateral Date Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["DEXPIRYDATE"];
                    return false;
                }

                // Both the estimated value and the collateral value must be positive, and the
                // estimate may not exceed the collateral value. For example, collateral 1000 with
                // estimate 1200 fails the last rule.
                List<CollateralDetailSC> NEstimation = _Collfill.Where(row => row.NESTVALUE <= 0 && row.DeleteFlag != "D").ToList();

                if (NEstimation.Count > 0)
                {
                    MessageHelper.Show("Collateral Value cannot be Less than or Equal to Zero", "Collateral Value Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["NESTVALUE"];
                    return false;
                }

                List<CollateralDetailSC> CollValue = _Collfill.Where(row => row.NCOLLVALUE <= 0 && row.DeleteFlag != "D").ToList();

                if (CollValue.Count > 0)
                {
                    MessageHelper.Show("Estimation Value cannot be Less than or Equal to Zero", "Estimation Value Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["NESTVALUE"];
                    return false;
                }

                List<CollateralDetailSC> NEstValue = _Collfill.Where(row => row.NESTVALUE > row.NCOLLVALUE && row.DeleteFlag != "D").ToList();

                if (NEstValue.Count > 0)
                {
                    MessageHelper.Show("Estimation Value of Collateral can be less than Collateral value", "Estimation Value Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["NESTVALUE"];
                    return false;
                }
            }
            else if (OptionNam == "brCollateral144")
            {
                // Export is part of each client predicate, so the client rules apply only to
                // imported rows; manual rows copy their client from the header.
                List<CollateralDetailSC> ClientCode = _Collfill.Where(row => string.IsNullOrEmpty(row.COOWNCODE) && row.DeleteFlag != "D" && Export == true).ToList();

                if (ClientCode.Count > 0)
                {
                    MessageHelper.Show("Client Code cannot be Left Empty", "Client Code Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["COOWNCODE"];

                    return false;
                }

                // An empty FIBSACCT means no client-master match was found for the row, either
                // during import or in a grid lookup that cleared it.
                List<CollateralDetailSC> ClientCodeNegative = _Collfill.Where(row => string.IsNullOrEmpty(row.FIBSACCT) && row.DeleteFlag != "D" && Export == true).ToList();

                if (ClientCodeNegative.Count > 0)
                {
                    MessageHelper.Show("Client Code Does not exist in the Client Master", "Client Code Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["COOWNCODE"];

                    return false;
                }

                List<CollateralDetailSC> ScripCode = _Collfill.Where(row => string.IsNullOrEmpty(row.CSCRIPCODE) && row.DeleteFlag != "D").ToList();

                if (ScripCode.Count > 0)
                {
                    MessageHelper.Show("Scrip Code cannot be Left Empty", "Scrip Code Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["CSCRIPCODE"];
                    return false;
                }

                // An empty scrip name means the scrip lookup failed. The "LostF" branch of the
                // company-details handler clears the name when no scrip matches.
                List<CollateralDetailSC> ScripCodeNegative = _Collfill.Where(row => string.IsNullOrEmpty(row.CSCRIPNAME) && row.DeleteFlag != "D").ToList();

                if (ScripCodeNegative.Count > 0)
                {
                    MessageHelper.Show("Scrip Code Does not exist in the Company Master", "Scrip Code Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["CSCRIPCODE"];
                    return false;
                }

                List<CollateralDetailSC> _QuantityResultList = _Collfill.Where(row => row.NQUANTITY <= 0 && row.DeleteFlag != "D").ToList();

                if (_QuantityResultList.Count > 0)
                {
                    MessageHelper.Show("Collateral Quantity cannot be less than or Equal to Zero", "Quantity Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["NQUANTITY"];

                    return false;
                }

                List<CollateralDetailSC> ExpDt = _Collfill.Where(row => row.DEXPIRYDATE < row.DCOLRECDATE && row.DeleteFlag != "D").ToList();

                if (ExpDt.Count > 0)
                {
                    MessageHelper.Show("Collateral Return Date cannot be Less than receipt date", "Collateral Date Problem", grdCashEquil);
                    grdCashEquil.CurrentColumn = grdCashEquil.Columns["DEXPIRYDATE"];
                    return false;
                }
            }

            return true;

        }

        /// <summary>
        /// Adding rows by hand is blocked during an import. InsDelRow is still set, so row-leave
        /// checks apply to the imported rows.
        /// </summary>
        private void pAddRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            InsDelRow = true;

            if (Export == true)
                return;

            CreateRow();
        }

        /// <summary>
        /// Restoring a deleted row sets its flag back to "I", the same flag new rows carry, and
        /// turns row-leave checks on again.
        /// </summary>
        private void pRestoreItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            CollateralDetailSC Rsselectitem = grdCashEquil.SelectedItem as CollateralDetailSC;

            if (Rsselectitem == null)
                return;

            Rsselectitem.DeleteFlag = "I";
            InsDelRow = true;
        }

        /// <summary>
        /// Deletion only flags the row "D". It stays in the grid and in _Collfill, is skipped by
        /// every validation rule, and is still serialized on Save.
        /// </summary>
        private void pDeleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            CollateralDetailSC selectitem = grdCashEquil.SelectedItem as CollateralDetailSC;

            if (selectitem == null)
                return;

            selectitem.DeleteFlag = "D";

            InsDelRow = false;
        }

        /// <summary>
        /// In manual entry, Tab or Enter on the remarks column appends the next row, but only when
        /// every row passes validation, so rows can be keyed in one after another from the
        /// keyboard.
        /// </summary>
        private void grdCashEquil_PreviewKeyDown(object sender, KeyEventArgs e)
        {

            if (grdCashEquil.ItemsSource == null)
                return;

            if (Export == true)
                return;

            if (grdCashEquil.CurrentColumn == grdCashEquil.Columns["CCOLLATERALREMARKS"] && (e.Key == Key.Tab || e.Key == Key.Return))
            {
                if (validated())
                {
                    CreateRow();
                    InsDelRow = true;
                }
            }
        }

        /// <summary>
        /// SearchDone is removed and re-added so that exactly one subscription remains after each
        /// close. RadioButtonChecked, which each search button adds before opening, is removed here
        /// so that it does not pile up.
        /// </summary>
        void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ItemsSource = string.Empty;
        }

        /// <summary>
        /// Applies the row picked in the search window. Clients go to the header boxes, or to the
        /// focused grid row during an import. Scrips go to the focused grid row with their name,
        /// haircut and rate.
        /// </summary>
        void search_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // CellValueChanged is detached while cells are written from code, so that
                    // those writes do not start another lookup; it is re-attached after both
                    // branches.
                    tblCashEquil.CellValueChanged -= tblCashEquil_CellValueChanged;

                    if (Flagserach == 1)
                    {
                        getClientlisttable _cl = search.TableView.DataControl.SelectedItem as getClientlisttable;

                        if (_cl != null)
                        {
                            if (Export == true)
                            {
                                grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["COOWNCODE"], _cl.OOWNCODE);
                                grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["FIBSACCT"], _cl.FIBSACCT);
                                grdCashEquil.Focus();
                                grdCashEquil.CurrentItem = gcClientName;
                            }
                            else
                            {
                                ctxtClientCode.Text = _cl.OOWNCODE; ctxtClientName.Text = _cl.FIBSACCT;
                            }
                        }
                    }
                    else if (Flagserach == 2)
                    {
                        // Haircut and rate are written while the change handler is detached, so
                        // the estimate is not recalculated until the quantity editor, opened
                        // through the dispatcher, is changed.
                        MarketRateSC _Marketrt = search.TableView.DataControl.SelectedItem as MarketRateSC;

                        if (_Marketrt != null)
                        {
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["CSCRIPCODE"], _Marketrt.CSCRIPCODE);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["CSCRIPNAME"], _Marketrt.CSCRIPNAME);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["NHAIRCUT"], _Marketrt.NHAIRCUT);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["NMARKETRATE"], _Marketrt.NMARKETRATE);
                            grdCashEquil.Focus();
                            Dispatcher.BeginInvoke(new Action(() =>
                            {
                                tblCashEquil.ShowEditor("NQUANTITY");
                            }));
                        }
                    }

                    tblCashEquil.CellValueChanged += tblCashEquil_CellValueChanged;
                }

                // The window is hidden and cleared whether or not a row was chosen, and
                // RadioButtonChecked is removed, matching the subscription added when the window
                // was opened.
                search.Hide();
                search.ItemsSource = null;
                search.DataContext = null;
                completedWork = false;
                search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs a search for the radio button the user pressed. Its caption selects a filter
        /// fragment: "All" sends a blank filter, "0-9" matches FIBSACCT values whose first
        /// character falls outside ASCII 65–90 (A to Z), and a letter matches FIBSACCT values
        /// starting with it.
        /// </summary>
        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                search.DataContext = null;
                search.ItemsSource = null;
                string f1 = string.Empty;

                string criteria = ((ContentControl)sender).Content.ToString();

                mClientDt = ServiceFactory.CreateMasterClient();

                if (Flagserach == 1)
                {
                    // Client searches also exclude accounts whose Fibstype is Bank or Cash.
                    // "Confirm" starts no query in either search mode.
                    if (criteria != "Refresh" && criteria != "Confirm")
                    {
                        if (criteria == "All")
                            f1 = " ";
                        else if (criteria == "0-9")
                            f1 = " and (ascii(substr(FIBSACCT, 1,1)) < 65 or ascii(substr(FIBSACCT, 1,1)) > 90) and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash') ";
                        else
                            f1 = f1 + " and FIBSACCT like '" + criteria + "%' and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash') ";

                        mClientDt.GetMainClientCompleted += new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                        mClientDt.GetMainClientAsync(f1, "ClientSerch");
                        search.GridControl.ShowLoadingPanel = true;
                    }

                    // Inside this branch criteria is "Refresh", so f1 stays empty and the query
                    // reloads without a letter filter.
                    if (criteria == "Refresh")
                    {
                        if (criteria == "All")
                            f1 = " ";

                        mClientDt.GetMainClientCompleted += new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                        mClientDt.GetMainClientAsync(f1, "ClientSerch");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                }
                else if (Flagserach == 2)
                {
                    // Scrip searches build the same style of fragment without the Fibstype
                    // exclusion and send it to MarketRate with the "SearchWindow" tag, whose
                    // completion fills the search grid.
                    if (criteria != "Refresh" && criteria != "Confirm")
                    {
                        if (criteria == "All")
                            f1 = " ";
                        else if (criteria == "0-9")
                            f1 = " And (ascii(substr(FIBSACCT, 1,1)) < 65 or ascii(substr(FIBSACCT, 1,1)) > 90) ";
                        else
                            f1 = f1 + "And FIBSACCT like '" + criteria + "%' ";

                        MarketRate(f1, "SearchWindow");

                        search.GridControl.ShowLoadingPanel = true;
                    }
                    if (criteria == "Refresh")
                    {
                        if (criteria == "All")
                            f1 = " ";
                        MarketRate(f1, "SearchWindow");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Limits the book types to those whose Code equals the selected exchange's CODE, sorted by
        /// BookType, and selects the first. For this reason _BookTyp must be filled before an
        /// exchange is selected.
        /// </summary>
        private void cboExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboExch.SelectedItem != null)
                {
                    getExchangemaster ccboExchangeSelectedItem = (getExchangemaster)cboExch.SelectedItem;
                    List<Booktype> _bk = cboBookTyp.ItemsSource as List<Booktype>;
                    _bk = (_BookTyp.Where(obj => obj.Code == ccboExchangeSelectedItem.CODE).OrderBy(x => x.BookType)).ToList();
                    cboBookTyp.ItemsSource = _bk;
                    cboBookTyp.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Looks the client up only when the change came from typed input, so codes set from code,
        /// such as a search pick, do not trigger a second lookup. The "ClientLost" tag makes the
        /// completion fill in the client name.
        /// </summary>
        private void ctxtClientCode_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.TextInput)
                if (string.IsNullOrEmpty(ctxtClientCode.Text) == false)
                {
                    mClientDt = ServiceFactory.CreateMasterClient();

                    IsLoading = true;
                    mClientDt.GetMainClientCompleted += new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                    mClientDt.GetMainClientAsync(" and oowncode='" + ctxtClientCode.Text.Trim().Replace("'", "''") + "' ", "ClientLost");
                }
        }

        /// <summary>
        /// Clears the header client fields, switches the window to client search, and subscribes to
        /// the radio buttons for this session only. ShowDialog blocks until the window closes.
        /// </summary>
        private void btnSearch_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            Flagserach = 1;

            ctxtClientCode.Text = ctxtClientName.Text = string.Empty;

            SearchGridColumnGenerator();
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            search.ShowDialog();
        }

        /// <summary>
        /// Checks the edited row as soon as a cell changes. In Cash Equivalents mode it shows the
        /// first broken rule without reverting the value. In Demat mode it acts on the edited
        /// column's Name: it looks up scrips and clients and recalculates the estimate.
        /// </summary>
        private void tblCashEquil_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            CollateralDetailSC _row = e.Row as CollateralDetailSC;

            if (_row == null)
                return;

            if (OptionNam == "brCollateral142")
            {
                if (_row.DINSTDATE > _row.DCOLRECDATE)
                {
                    MessageHelper.Show("Collateral Issue Date cannot be greater than receipt date", "Collateral Date Problem", grdCashEquil, grdCashEquil.Columns["DINSTDATE"]);
                }
                else if (_row.DEXPIRYDATE < _row.DCOLRECDATE)
                {
                    MessageHelper.Show("Collateral Expiry Date cannot be greater than receipt date", "Collateral Date Problem", grdCashEquil, grdCashEquil.Columns["DEXPIRYDATE"]);
                }
                else if (_row.NESTVALUE > _row.NCOLLVALUE)
                {
                    MessageHelper.Show("Estimation Value of Collateral can be less than Collateral value", "Estimation Value Problem", grdCashEquil, grdCashEquil.Columns["NESTVALUE"]);
                }
            }
            else if (OptionNam == "brCollateral144")
            {
                if (e.Column == null)
                    return;

                // A cleared scrip code only raises a message; the name, haircut and rate already
                // in the row stay until another lookup replaces them.
                if (e.Column.Name == "gcDematScripCode" && string.IsNullOrWhiteSpace(_row.CSCRIPCODE))
                {
                    MessageHelper.Show("Scrip Code cannot be Left Empty", "Scrip Code Problem", grdCashEquil, grdCashEquil.Columns["CSCRIPCODE"]);
                    return;
                }

                // Asks getCompanyDetails for the typed scrip with the "LostF" tag. The completion
                // writes the name, haircut and rate back into the focused row, or clears them when
                // there is no match.
                if (e.Column.Name == "gcDematScripCode" && string.IsNullOrWhiteSpace(_row.CSCRIPCODE) == false)
                {
                    string U = " And oowncode='" + _row.CSCRIPCODE.Trim().Replace("'", "''") + "' ";
                    MarketRate(U, "LostF");
                    IsLoading = true;
                }

                // Client codes typed into the grid are checked only during an import; in manual
                // entry the grid's client column is not looked up here.
                if (e.Column.Name == "gcClientCode" && string.IsNullOrWhiteSpace(_row.COOWNCODE) == false && Export == true)
                {
                    mClientDt = ServiceFactory.CreateMasterClient();
                    IsLoading = true;
                    mClientDt.GetMainClientCompleted += new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                    mClientDt.GetMainClientAsync(" and oowncode='" + _row.COOWNCODE.Trim().Replace("'", "''") + "' ", "ClientLost");
                }

                if (e.Column.Name == "gcDematQty" && _row.NQUANTITY <= 0)
                {
                    MessageHelper.Show("Collateral Quantity cannot be less than or Equal to Zero", "Quantity Problem", grdCashEquil, grdCashEquil.Columns["NQUANTITY"]);
                    return;
                }

                // Recalculates the estimated value from quantity, rate and haircut whenever the
                // quantity or haircut changes. For example, 10 shares at rate 200 with haircut 30
                // give |10×200×(−70)/100| = 1400.
                if (e.Column.Name == "gcDematQty" && _row.NQUANTITY > 0)
                {
                    double d = _row.NQUANTITY * _row.NMARKETRATE * (_row.NHAIRCUT - 100) / 100;
                    _row.NESTVALUE = Math.Abs(d);
                }

                if (e.Column.Name == "gcDematHairCut")
                {
                    double d = _row.NQUANTITY * _row.NMARKETRATE * (_row.NHAIRCUT - 100) / 100;
                    _row.NESTVALUE = Math.Abs(d);
                }

                if (e.Column.Name == "gcDematReturnDate" && _row.DEXPIRYDATE < _row.DCOLRECDATE)
                {
                    MessageHelper.Show("Collateral Return Date cannot be less than receipt date", "Collateral Date Problem", grdCashEquil, grdCashEquil.Columns["DEXPIRYDATE"]);
                    return;
                }
            }

        }

        /// <summary>
        /// Checks the row being left, e.Item's predecessor OldItem, when InsDelRow is on. Each
        /// check only shows a message and does not stop the move. Rows flagged "D" are skipped.
        /// </summary>
        private void grdCashEquil_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            if (InsDelRow == false)
                return;

            CollateralDetailSC _row = e.OldItem as CollateralDetailSC;

            if (_row == null || _row.DeleteFlag == "D")
                return;

            if (OptionNam == "brCollateral142")
            {
                if (_row.DINSTDATE == null)
                {
                    MessageHelper.Show("Collateral Issue Date cannot be Left Empty", "Collateral Date Problem", grdCashEquil, grdCashEquil.Columns["DINSTDATE"]);
                }
                else if (_row.DINSTDATE > _row.DCOLRECDATE)
                {
                    MessageHelper.Show("Collateral Issue Date cannot be greater than receipt date", "Collateral Date Problem", grdCashEquil, grdCashEquil.Columns["DINSTDATE"]);
                }
                else if (_row.DEXPIRYDATE == null)
                {
                    MessageHelper.Show("Collateral Expiry Date cannot be Left Empty", "Collateral Date Problem", grdCashEquil, grdCashEquil.Columns["DEXPIRYDATE"]);
                }
                else if (_row.DEXPIRYDATE < _row.DCOLRECDATE)
                {
                    MessageHelper.Show("Collateral Expiry Date cannot be greater than receipt date", "Collateral Date Problem", grdCashEquil, grdCashEquil.Columns["DEXPIRYDATE"]);
                }
                else if (_row.NESTVALUE > _row.NCOLLVALUE)
                {
                    MessageHelper.Show("Estimation Value of Collateral can be less than Collateral value", "Estimation Value Problem", grdCashEquil, grdCashEquil.Columns["NESTVALUE"]);
                }
            }
            else if (OptionNam == "brCollateral144")
            {
                // In Demat mode the estimate is recalculated only in the final branch, that is,
                // when the scrip, client (for imports), quantity and return date all passed.
                if (string.IsNullOrWhiteSpace(_row.CSCRIPCODE))
                {
                    MessageHelper.Show("Scrip Code cannot be Left Empty", "Scrip Code Problem", grdCashEquil, grdCashEquil.Columns["CSCRIPCODE"]);
                }
                else if (string.IsNullOrWhiteSpace(_row.COOWNCODE) && Export == true)
                {
                    MessageHelper.Show("Client Code cannot be Left Empty", "Client Code Problem", grdCashEquil, grdCashEquil.Columns["COOWNCODE"]);
                }
                else if (_row.NQUANTITY <= 0)
                {
                    MessageHelper.Show("Collateral Quantity cannot be less than or Equal to Zero", "Quantity Problem", grdCashEquil, grdCashEquil.Columns["NQUANTITY"]);
                }
                else if (_row.DEXPIRYDATE < _row.DCOLRECDATE)
                {
                    MessageHelper.Show("Collateral Return Date cannot be less than receipt date", "Collateral Date Problem", grdCashEquil, grdCashEquil.Columns["DEXPIRYDATE"]);
                }
                else if (_row.NQUANTITY > 0)
                {
                    double d = _row.NQUANTITY * _row.NMARKETRATE * (_row.NHAIRCUT - 100) / 100;
                    _row.NESTVALUE = Math.Abs(d);
                }
            }
        }

        /// <summary>
        /// Opens the shared search window for scrips. The radio-button subscription added here is
        /// removed again when the search finishes or closes.
        /// </summary>
        private void ctxtScripCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            Flagserach = 2;

            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);


            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        /// <summary>
        /// Starts a getCompanyDetails request. The criteria string travels as the user state, so
        /// the completion knows whether to fill the search window ("SearchWindow") or the focused
        /// row ("LostF").
        /// </summary>
        private void MarketRate(string cScripCode, string criteria)
        {
            mClient = ServiceFactory.CreateDayToDayClient();
            IsLoading = true;
            mClient.getCompanyDetailsCompleted += new EventHandler<getCompanyDetailsCompletedEventArgs>(mClient_getCompanyDetailsCompleted);
            mClient.getCompanyDetailsAsync(cScripCode, criteria);
        }

        /// <summary>
        /// Handles every named getCompanyDetails completion. It unhooks itself, lowers both loading
        /// indicators, stores the scrips in _Marketrt, and routes the result by the user-state tag.
        /// </summary>
        void mClient_getCompanyDetailsCompleted(object sender, getCompanyDetailsCompletedEventArgs e)
        {
            try
            {
                mClient.getCompanyDetailsCompleted -= new EventHandler<getCompanyDetailsCompletedEventArgs>(mClient_getCompanyDetailsCompleted);

                List<ListContainer> _List = null;
                search.GridControl.ShowLoadingPanel = false;
                IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _List, true, "", ""))
                {
                    _Marketrt = DeCompressor.Execute<List<MarketRateSC>>(_List[0].ListItem, "");

                    // An empty result is still assigned to the search grid, so a previous list
                    // does not stay on screen under the "No data found" message.
                    if (e.UserState == "SearchWindow")
                    {
                        search.GridControl.ShowLoadingPanel = false;

                        if (_Marketrt.Count > 0)
                        {
                            search.ItemsSource = _Marketrt;
                        }
                        else
                        {
                            search.ItemsSource = _Marketrt;
                            MessageHelper.Show("No data found", "Data", search);
                        }
                    }
                    else if (e.UserState == "LostF")
                    {
                        if (_Marketrt.Count > 0)
                        {
                            // The change handler is detached because writing CSCRIPCODE would fire
                            // the scrip-code branch again and start another lookup for the same
                            // value.
                            tblCashEquil.CellValueChanged -= tblCashEquil_CellValueChanged;
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["CSCRIPCODE"], _Marketrt.FirstOrDefault().CSCRIPCODE);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["CSCRIPNAME"], _Marketrt.FirstOrDefault().CSCRIPNAME);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["NHAIRCUT"], _Marketrt.FirstOrDefault().NHAIRCUT);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["NMARKETRATE"], _Marketrt.FirstOrDefault().NMARKETRATE);
                            grdCashEquil.Focus();
                            grdCashEquil.CurrentColumn = grdCashEquil.Columns["CSCRIPNAME"];
                            tblCashEquil.CellValueChanged += tblCashEquil_CellValueChanged;
                        }
                        else
                        {
                            // No match clears the code, name, haircut and rate. The empty name
                            // then makes validated() refuse to save until a valid scrip is
                            // entered.
                            tblCashEquil.CellValueChanged -= tblCashEquil_CellValueChanged;
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["CSCRIPCODE"], string.Empty);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["CSCRIPNAME"], string.Empty);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["NHAIRCUT"], 0d);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["NMARKETRATE"], 0d);
                            MessageHelper.Show("Scrip Code does not exist in the Company Master", "Scrip Code Problem", grdCashEquil, grdCashEquil.Columns["CSCRIPCODE"]);
                            tblCashEquil.CellValueChanged += tblCashEquil_CellValueChanged;
                            return;
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                search.GridControl.ShowLoadingPanel = false;
                IsLoading = false;

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the client search like btnSearch_Click, but keeps the header client fields as they
        /// are.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            Flagserach = 1;
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);

            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        /// <summary>
        /// Starts the server-side apply only when the upload reports the "Uploaded" state. Any
        /// other state just lowers the loading indicator, with no message.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
                {
                    mClient = ServiceFactory.CreateDayToDayClient();

                    IsLoading = true;
                    mClient.UpdCashEquApprlCompleted += new EventHandler<UpdCashEquApprlCompletedEventArgs>(mClient_UpdCashEquApprlCompleted);
                    mClient.UpdCashEquApprlAsync(lcXmlFileName, OptionNam);
                }
                else
                {
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Finishes a save. Buttons and header selectors are restored before the result is checked,
        /// so they are usable whatever the outcome.
        /// </summary>
        void mClient_UpdCashEquApprlCompleted(object sender, UpdCashEquApprlCompletedEventArgs e)
        {
            try
            {
                mClient.UpdCashEquApprlCompleted -= new EventHandler<UpdCashEquApprlCompletedEventArgs>(mClient_UpdCashEquApprlCompleted);
                BtnEnableDisable(true, false, true);
                IsLoading = false;
                TextVisible(true);

                // On success the screen returns to manual entry with an empty grid and cleared
                // client fields; the grid's client columns are hidden again.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    Export = false;

                    _Collfill.Clear();
                    this.grdCashEquil.ItemsSource = null;

                    liccode.Visibility = System.Windows.Visibility.Visible;
                    liccodebtn.Visibility = System.Windows.Visibility.Visible;
                    licname.Visibility = System.Windows.Visibility.Visible;
                    gcClientCode.Visible = gcClientName.Visible = false;
                    gcDematSucces.Visible = false;

                    ctxtClientCode.Text = ctxtClientName.Text = string.Empty;

                    // The wording of the success message depends on the current company's firm
                    // number; both branches otherwise reset the screen the same way.
                    if (CurrentCompany.Firmnumber == "FOR-000001")
                    {
                        MessageHelper.Show("Collateral Details have been saved successfully", "Collateral Edition", ctxtClientCode);
                    }
                    else
                    {
                        MessageHelper.Show("Collateral Details Edited by you Save to Sql Server", "Collateral Edition", ctxtClientCode);
                    }
                    this.grdCashEquil.ItemsSource = null;
                }
            }
            catch (Exception ex)
            {
                // If processing the result throws during an import, the import layout is restored
                // with Save and Import enabled, but the rows are cleared from both _Collfill and
                // the grid.
                if (Export == true)
                {
                    _Collfill.Clear();

                    BtnEnableDisable(false, true, true);

                    this.grdCashEquil.ItemsSource = null;

                    liccode.Visibility = System.Windows.Visibility.Collapsed;
                    liccodebtn.Visibility = System.Windows.Visibility.Collapsed;
                    licname.Visibility = System.Windows.Visibility.Collapsed;
                    gcClientCode.Visible = gcClientName.Visible = true;
                    gcDematSucces.Visible = true;
                }

                IsLoading = false;

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles every named GetMainClient completion. It unhooks itself from the current
        /// mClientDt, stores the clients in _MainClientDeatails, and routes by tag: "ClientSerch"
        /// fills the search window, and "ClientLost" confirms a single typed code.
        /// </summary>
        void mClient_GetMainClientCompleted(object sender, GetMainClientCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> _List = null;
                search.GridControl.ShowLoadingPanel = false;
                mClientDt.GetMainClientCompleted -= new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _List, true, "", ""))
                {
                    _MainClientDeatails = DeCompressor.Execute<List<getClientlisttable>>(_List[0].ListItem, "");

                    if (e.UserState == "ClientSerch")
                    {
                        if (_MainClientDeatails.Count > 0 && _MainClientDeatails != null)
                        {
                            search.ItemsSource = _MainClientDeatails;
                        }
                        else
                        {
                            search.ItemsSource = _MainClientDeatails;
                            MessageHelper.Show("No data found", "No Data");
                        }
                    }
                    else if (e.UserState == "ClientLost")
                    {
                        // On a match, import mode writes the code and FIBSACCT into the focused
                        // grid row, while manual mode fills the header name and moves focus to the
                        // product combo through the dispatcher.
                        if (_MainClientDeatails.Count > 0 && _MainClientDeatails != null)
                        {
                            if (Export == true)
                            {
                                grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["COOWNCODE"], (_MainClientDeatails.FirstOrDefault()).OOWNCODE);
                                grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["FIBSACCT"], (_MainClientDeatails.FirstOrDefault()).FIBSACCT);
                                grdCashEquil.Focus();
                                grdCashEquil.CurrentItem = gcClientName;
                            }
                            else
                            {

                                ctxtClientName.Text = (_MainClientDeatails.FirstOrDefault()).FIBSACCT;

                                Dispatcher.BeginInvoke(new Action(() =>
                                {
                                    cboProdCode.Focus();
                                }));

                                // This is the second half of Refresh. Once the client is
                                // confirmed, the header is locked and the grid rows for client,
                                // exchange, book group (a single space when there is none),
                                // product and mode are requested.
                                if (CurrCRUDState == "Refresh")
                                {
                                    TextVisible(false);

                                    mClient = ServiceFactory.CreateDayToDayClient();
                                    Booktype _SelBook = (Booktype)cboBookTyp.SelectedItem;
                                    GetProductMaster _SelProductCode = (GetProductMaster)cboProdCode.SelectedItem;

                                    IsLoading = true;
                                    mClient.ColCashEquilanGridDetailsCompleted += new EventHandler<ColCashEquilanGridDetailsCompletedEventArgs>(mClient_ColCashEquilanGridDetailsCompleted);
                                    mClient.ColCashEquilanGridDetailsAsync(ctxtClientCode.Text.Trim(), cboExch.Text, _SelBook == null ? " " : _SelBook.GroupCode, _SelProductCode.NPRODUCTCODE, OptionNam);

                                    // The grid is unbound while the request runs; the completion
                                    // binds the returned rows or starts a blank one.
                                    this.grdCashEquil.ItemsSource = null;

                                    _SelBook = null; _SelProductCode = null;
                                }
                            }
                            // CurrCRUDState is cleared only after a match. When the code is not
                            // found, the return below leaves it as "Refresh", so a later
                            // successful lookup of a typed code also loads the grid.
                            CurrCRUDState = string.Empty;
                        }
                        else
                        {
                            // When no client matches, the import row's code and FIBSACCT are
                            // blanked, which makes validated() block the save, or the header name
                            // is cleared in manual entry.
                            if (Export == true)
                            {
                                grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["COOWNCODE"], string.Empty);
                                grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["FIBSACCT"], string.Empty);
                                MessageHelper.Show("Client Code not found", "No Data", grdCashEquil, gcClientName);
                            }
                            else
                            {
                                ctxtClientName.Text = string.Empty;
                                MessageHelper.Show("Client Code Does not exist in the Client Master", "Client Code Problem", ctxtClientCode);
                            }

                            return;
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the rows returned for the refreshed header. Save becomes the only enabled button,
        /// and _Collfill is replaced by the server list, so those rows are what Save sends.
        /// </summary>
        void mClient_ColCashEquilanGridDetailsCompleted(object sender, ColCashEquilanGridDetailsCompletedEventArgs e)
        {
            try
            {
                mClient.ColCashEquilanGridDetailsCompleted -= new EventHandler<ColCashEquilanGridDetailsCompletedEventArgs>(mClient_ColCashEquilanGridDetailsCompleted);

                IsLoading = false;

                List<ListContainer> _List = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _List, true, "", ""))
                {
                    BtnEnableDisable(false, true, false);
                    _Collfill = DeCompressor.Execute<List<CollateralDetailSC>>(_List[0].ListItem, "");

                    int CollType = cboCollType.Text.Contains("Client") ? 0 : 1;

                    // When the client has no rows yet, CreateRow starts a blank one so that entry
                    // can begin at once.
                    if (_Collfill != null && _Collfill.Count > 0)
                    {
                        grdCashEquil.ItemsSource = _Collfill;
                        cboInstTyp.ItemsSource = lolist;
                    }
                    else if (_Collfill.Count == 0)
                    {
                        CreateRow();
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unpacks the start-up lookups by position: 0 exchanges, 1 book types, 2 products. The
        /// positions must match the order in which the service packs them.
        /// </summary>
        void mClient_getColCashEquilanDetailsCompleted(object sender, getColCashEquilanDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;

                mClient.getColCashEquilanDetailsCompleted -= new EventHandler<getColCashEquilanDetailsCompletedEventArgs>(mClient_getColCashEquilanDetailsCompleted);

                List<ListContainer> _List = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _List, true, "", ""))
                {
                    _Exch = DeCompressor.Execute<List<getExchangemaster>>(_List[0].ListItem, "");
                    _BookTyp = DeCompressor.Execute<List<Booktype>>(_List[1].ListItem, "");
                    _Product = DeCompressor.Execute<List<GetProductMaster>>(_List[2].ListItem, "");

                    // _BookTyp is assigned before the exchange is selected, because selecting
                    // index 0 raises cboExch_SelectedIndexChanged, which filters the book types
                    // from that list.
                    cboExch.ItemsSource = _Exch;
                    cboExch.SelectedIndex = 0;

                    cboProdCode.ItemsSource = _Product;
                    cboProdCode.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns the screen title for the mode, or an empty string for an unrecognised option
        /// name.
        /// </summary>
        public string GetTitle()
        {
            string lcTitle = string.Empty;

            if (OptionNam == "brCollateral142")
                lcTitle = "Cash Equivalents";
            else if (OptionNam == "brCollateral144")
                lcTitle = "Demat Shares";

            return lcTitle;
        }

        public Control DefaultFocusableControl
        {
            get { return cboExch; }
        }

        /// <summary>
        /// Aborts any open service proxies and unhooks every handler attached in this class,
        /// including those wired in markup, so that pending callbacks and events cannot reach the
        /// disposed screen.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.UpdCashEquApprlCompleted -= new EventHandler<UpdCashEquApprlCompletedEventArgs>(mClient_UpdCashEquApprlCompleted);
                mClient.ColCashEquilanGridDetailsCompleted -= new EventHandler<ColCashEquilanGridDetailsCompletedEventArgs>(mClient_ColCashEquilanGridDetailsCompleted);
                mClient.getCompanyDetailsCompleted -= new EventHandler<getCompanyDetailsCompletedEventArgs>(mClient_getCompanyDetailsCompleted);
                mClient.getColCashEquilanDetailsCompleted -= new EventHandler<getColCashEquilanDetailsCompletedEventArgs>(mClient_getColCashEquilanDetailsCompleted);
                mClient = null;
            }

            if (mClientDt != null)
            {
                mClientDt.Abort();
                mClientDt.GetMainClientCompleted -= new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                mClientDt = null;
            }

            // These removals cover the handlers attached outside the constructor, such as in
            // markup, and must name the same methods to take effect.
            ctxtClientCode.Validate -= ctxtClientCode_LostFocus;
            ctxtScripCode.DefaultButtonClick -= ctxtScripCode_DefaultButtonClick;
            btnSearch.Click -= btnSearch_Click;
            search.SearchDone -= search_SearchDone;
            search.RadioButtonChecked -= search_RadioButtonChecked;
            search.Closed -= search_Closed;
            grdCashEquil.CurrentItemChanged -= grdCashEquil_CurrentItemChanged;
            grdCashEquil.PreviewKeyDown -= grdCashEquil_PreviewKeyDown;
            tblCashEquil.CellValueChanged -= tblCashEquil_CellValueChanged;
            cboExch.SelectedIndexChanged -= cboExch_SelectedIndexChanged;
            pAddRowItem.ItemClick -= new ItemClickEventHandler(pAddRowItem_ItemClick);
            pRestoreItem.ItemClick -= new ItemClickEventHandler(pRestoreItem_ItemClick);
            pDeleteRowItem.ItemClick -= new ItemClickEventHandler(pDeleteRowItem_ItemClick);
            // Grid columns, sources, lists and the search window are released last, after every
            // handler that might use them has been detached.
            this.pAddRowItem = null;
            this.pRestoreItem = null;
            this.pDeleteRowItem = null;
            grdCashEquil.Columns.Clear();

            this.grdCashEquil.ItemsSource = null;
            if (mSearchBox != null)
            {
                mSearchBox = null;
            }

            _Exch = null;

            _BookTyp = null;

            _Collfill = null;

            _Product = null;

            lolist = null;

            search = null;
            this.LayoutRoot = null;
            this.DataContext = null;
        }
    }
}
