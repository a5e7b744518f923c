using AppControls;
using DevExpress.Office.Utils;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors.Settings;
using Model;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;

namespace FenraTo.DayToDay.DematShInOutward
{
   public partial class DematShareDeletion : BaseControl, IBaseControl
    {
        /// <summary>
        /// Mode key compared all through the class. The values "brshdemat815", "brDematStock826",
        /// "brDematStock856" and "brshphysic127" select branches; any other value falls into the
        /// else branches and gets an empty title.
        /// </summary>
        string OptionTyp = String.Empty;
        /// <summary>
        /// Created afresh by each confirmed save; its FileUploadCompleted handler is what starts
        /// the mode's save or delete service call.
        /// </summary>
        Uploader objUploader;
        /// <summary>
        /// Settlement strings built by ExchDetail from the exchange selection. An empty or null
        /// tcTempSettlement makes Refresh stop with a message, FoString goes to the client and
        /// scrip list requests, and CashString feeds the demat fetch.
        /// </summary>
        string tcTempSettlement = null, CashString = null, FoString = null;
        /// <summary>
        /// Filled as out parameters of Helper.ExchBookSettleSepCashFO inside ExchDetail.
        /// </summary>
        string tcExchangecode = String.Empty, tcBooktypecode = String.Empty;
        /// <summary>
        /// Name under which the last save was uploaded; the demat and physical delete calls pass it
        /// to the service after the upload completes.
        /// </summary>
        string lcXmlFileName = String.Empty;
        /// <summary>
        /// Set to "Refresh" or "Save" just before the crud action runs; the Delete action also
        /// records "Save" because it runs the same method.
        /// </summary>
        string CurrCRUDState = String.Empty;
        /// <summary>
        /// Last filter built by the client search radio buttons: "Refresh", "0-9" or a letter
        /// followed by "%".
        /// </summary>
        string lcFilter = String.Empty;
        /// <summary>
        /// Set to true only when CheckSettleLock answers "Success"; the physical-share fetch in
        /// fnRefreshClick sends its request only while it is true. No other line assigns this
        /// field, and ValidateData's variable of the same name is a separate local.
        /// </summary>
        bool lcflag = false;
        /// <summary>
        /// Receives an out value from Helper.ExchBookSettleSepCashFO in ExchDetail.
        /// </summary>
        int tnVallan = 0;
        /// <summary>
        /// Set to 11 in leExchBookTypeLoad and passed as the first argument of
        /// getSettlementmasterAsync.
        /// </summary>
        int tnAnglSelectionExch = 0;
        /// <summary>
        /// True until the first settlement master reply is handled; while true, a failed reply is
        /// passed over without a message.
        /// </summary>
        bool bPageLoad = true;
        /// <summary>
        /// Date for which the settlement list was last loaded. It starts at today, the same value
        /// the date editor gets in the constructor, so leaving the editor unchanged triggers no
        /// reload.
        /// </summary>
        DateTime dtTempDate = DateTime.Today;

        /// <summary>
        /// Reports client used only for the settlement master request; it is held in a field so
        /// Dispose can abort it.
        /// </summary>
        MainReportProxy.MainReportsServiceClient _loWebServer = null;
        //to Hold Exchange Details
        List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        /// <summary>
        /// DayToDay client. Each request creates a new instance and stores it here, so only the
        /// most recent one is detached and aborted in Dispose.
        /// </summary>
        DayToDayProxy.DayToDayServiceClient loWebSrv = null;
        //to Hold Client Details
        List<Clientlist> lstClientlist = new List<Clientlist>();
        /// <summary>
        /// Working list for LoadClientList's filters; it is pointed back at lstClientlist after
        /// every filter pass.
        /// </summary>
        List<Clientlist> lstTempClientlist = new List<Clientlist>();
        /// <summary>
        /// Scrip rows from the last scrip search; their NSelect flags are read when the scrip
        /// picker finishes.
        /// </summary>
        List<Scriplistcheck> ScripDetails = new List<Scriplistcheck>();
        /// <summary>
        /// Backing list for the three combo boxes; fnFillAllCombo assigns a new list between combos
        /// so each combo keeps its own items.
        /// </summary>
        List<tblld> _lotblld = new List<tblld>();
        /// <summary>
        /// Receives the decompressed container list of the client and scrip list reply; the rows
        /// are in the ListItem of its first element.
        /// </summary>
        List<ListContainer> lo = new List<ListContainer>();

        // Browse Box Object
        LDSearchWindow frmSearch = null;
        /// <summary>
        /// Scrip picker window, replaced by a new instance each time ScripUDS runs.
        /// </summary>
        LDSearchWindow mSearchBox = null;
        bool SortingExchFlag = false, SortingScripFlag = false;
        /// <summary>
        /// Builds the main grid's columns; GridColumnGenerator replaces it with a new instance on
        /// every call.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Rows of the last successful fetch. The space-key handler toggles them and rebinds them
        /// to the grid, and the save reads the marked rows back from the grid's ItemsSource. Each
        /// fetch sets it to null first, so a failed fetch leaves it null.
        /// </summary>
        List<ModDematShareDeletion> _lstModDematShareDel = null;
      

        /// <summary>
        /// Demat Delete Option will be used for Client Wise Demat Deletion.
        /// Pool To Pool will Be used for Inter/Intra Depository
        /// Demat Delete will be used for Client Wise Demat Deletion.
        /// </summary>
        /// <param name="Option"></param>
        public DematShareDeletion(string Option)
        {
            // The mode must be stored before CrudCall, because the layout, the columns and the
            // shortcut rows all branch on it.
            OptionTyp  = Option;
            // Required to initialize variables
            InitializeComponent();
            AllowMultipleInstance = false;

            // The date is set before CrudCall because leExchBookTypeLoad reads
            // dtTransDt.DisplayText to build the first settlement request.
            dtTransDt.EditValue = System.DateTime.Today;

            _CurrActionControl = crud;
            //Funtion to fill Combobox
            fnFillAllCombo();
            //Calling Crud
            CrudCall();

        }

        #region CRUD

        /// <summary>
        /// Setup order: shortcut rows, grid columns, the asynchronous settlement request, the
        /// layout for the mode, the crud delegates, and then Refresh, Save and Delete are all
        /// disabled. The settlement request finishes later, and its completion handler enables
        /// Refresh, so the final disable at the end of this method does not leave Refresh off.
        /// </summary>
        private void CrudCall()
        {
            RolesFlipInitalized();

            GridColumnGenerator();
            leExchBookTypeLoad();
            // Both pool modes show the exchange-date, from/to, market type and settlement fields
            // and hide the transaction type, depository and upload method choices.
            if (OptionTyp.Equals("brDematStock826") || OptionTyp.Equals("brDematStock856"))
            {
                // Pool modes work through Save rather than Delete, so ShowDeteteData is turned off
                // for them.
                crud.ShowDeteteData = false;

                //Setting Visibility
                lytTransTyp.Visibility = lytDep.Visibility = lytUpload.Visibility = System.Windows.Visibility.Collapsed;
                lytExcDt.Visibility = lytFromdt.Visibility = lytTodt.Visibility = lytMarkettyp.Visibility = lytSettle.Visibility = Visibility.Visible;


                // Assigning value to Controls
                dtExc.DateTime = dtFrom.DateTime = dtTo.DateTime = System.DateTime.Now;

                // Only "brDematStock856" shows the Cmbp Id field; its market type mask accepts one
                // or two characters from the listed set, and that text is later written to
                // CPOOLTOPOOL on marked rows.
                if (OptionTyp.Equals("brDematStock856"))
                {
                    lytCmbp.Visibility = Visibility.Visible;
                    txtMarket.Mask = @"[A-Z 0-9'~!@#$%^*()_\-+={}:;.,-]{1,2}";
                }
            }
            else if(OptionTyp.Equals("brshphysic127"))
            {
                //Setting Visibility
                lytTransTyp.Visibility = lytUpload.Visibility = lytDep.Visibility = System.Windows.Visibility.Collapsed;
                // Physical mode shows its own from/to dates; these are sent to
                // getPhysicalSharesForDeleteAsync and are set to the transaction date and the
                // latest payout date when the settlements load.
                lyFromdate.Visibility = lyToDate.Visibility = System.Windows.Visibility.Visible;
                // Physical mode and the default branch hide Save, so for them Delete is the button
                // that runs fnSaveClick.
                crud.ShowSave = false;
                lgCrudCtrl.HorizontalAlignment = HorizontalAlignment.Left;
                dtFromDate.DateTime = dtToDate.DateTime = System.DateTime.Now;
                //Enable/Dissable Button
                BtnEnableDissable(false, false);
                // Focus is queued on the dispatcher so it runs after the constructor returns and
                // the editor can accept it.
                Dispatcher.BeginInvoke(new Action(() => { dtTransDt.Focus(); }));
            }
            else
                crud.ShowSave = false;


           

            #region Refresh
            // Each crud delegate returns true whatever the outcome; validation messages and
            // service errors are reported inside the called methods.
            crud.RefreshFunc = () =>
            {
                CurrCRUDState = "Refresh";
                
                fnRefreshClick();
                return true;
            };
            #endregion

            #region Delete
            // Delete and Save both run fnSaveClick; the confirmation text and the service call are
            // chosen there by mode.
            crud.DeleteDataFunc = () =>
            {
                CurrCRUDState = "Save";
               
                fnSaveClick();
                return true;
            };
            #endregion

            #region Save
            crud.SaveFunc = () =>
                {
                    CurrCRUDState = "Save";
                    
                    fnSaveClick();
                    return true;
                };
            #endregion
            #region Info
            // Info only raises ShowShortcutKeyInfo; the rows it shows are those that ShortCutBind
            // loaded.
            crud.InfoFunc = () =>
                {
                    InfoClick();
                    return true;
                };
            #endregion

            //Enabling Disabling Buttons
            BtnEnableDissable(false, false);

        }
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Only calls ShortCutBind.
        /// </summary>
        void RolesFlipInitalized()
        {
            ShortCutBind();
        }
        #endregion

        
        /// <summary>
        /// ShortCutBind
        /// </summary>
        void ShortCutBind()
        {
            // The Refresh row is always first. The second row depends on the mode: Save on Alt + S
            // tagged "POOLTOPOOL" or "CDSLNSDLPOOL" for the pool modes, Delete on Alt + Q tagged
            // "ShareDelete" for physical, and Delete on Alt + D tagged "DematDelete" otherwise.
            List<tbllds> lstStringArr = new List<tbllds>();
            lstStringArr.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            if (OptionTyp.Equals("brDematStock826") || OptionTyp.Equals("brDematStock856"))
                lstStringArr.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = OptionTyp.Equals("brDematStock826") ? "POOLTOPOOL" : "CDSLNSDLPOOL" });
            else if (OptionTyp.Equals("brshphysic127"))
                lstStringArr.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + Q", STr3 = "Delete Data", STr4 = "ShareDelete" });
            else
                lstStringArr.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + D", STr3 = "Delete Data", STr4 = "DematDelete" });
            ShortcutKeyInfo.FillGrid(lstStringArr, true);
        }

        /// <summary>
        /// Reloads the settlement list only when the date differs from the last loaded one.
        /// dtTempDate is updated first so another loss of focus with the same date does not request
        /// again.
        /// </summary>
        void dtTransDt_LostFocus(object sender, RoutedEventArgs e)
        {
            if (dtTempDate != dtTransDt.DateTime)
            {
                dtTempDate = dtTransDt.DateTime;
                leExchBookTypeLoad();
            }
        }
        /// <summary>
        /// Clears the exchange list, the client text and the scrip text when the date has changed.
        /// leExchBookTypeLoad requests settlements only while ItemsSource is null, so this clearing
        /// is what lets the reload happen; dtTempDate is left alone, so LostFocus still sees the
        /// change.
        /// </summary>
        void dtTransDt_LostKeyboardFocus(object sender, System.Windows.Input.KeyboardFocusChangedEventArgs e)
        {
            if (dtTempDate != dtTransDt.DateTime)
            {

                leExchBookType.ItemsSource = null;
                leExchBookType.Text = "";
                leClAccount.Text = "";
                leScrip.Text = "";

            }
        }

        #region Browse Box related stuff

        #region ClientSearch

        /// <summary>
        /// Prepares the client picker's unique column and selection dictionary, then opens the
        /// picker through LoadSearchWin.
        /// </summary>
        private void ClientCodeLoad_Click(object sender, RoutedEventArgs e)
        {
            if (frmSearch == null)
                frmSearch = new LDSearchWindow();
            frmSearch.msUniqueColumn = "OOWNCODE";
            if (frmSearch.molSelectedItems == null)
            {
                frmSearch.molSelectedItems = new Dictionary<string, object>();
            }
            if (frmSearch.molSelectedItems.Count == 0)
                frmSearch.molSelectedItems = new Dictionary<string, object>();
            LoadSearchWin();
            
        }
        /// <summary>
        /// Space in the client code box opens the client picker as well.
        /// </summary>
        void ClientCodeLoad_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                LoadSearchWin();
            }
        }
        /// <summary>
        /// Creates a new client picker on every call, wires its radio button, search-done and close
        /// handlers, builds its columns and shows it without blocking. The grid stays empty until a
        /// radio button is checked, because that handler is what requests the client rows.
        /// </summary>
        void LoadSearchWin()
        {
            frmSearch = new LDSearchWindow();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            GridSearchColumnGenerator();
            frmSearch.Show();

            // In "brshdemat815" mode the picker starts each time with an empty selection
            // dictionary.
            if (OptionTyp == "brshdemat815")
                frmSearch.molSelectedItems = new Dictionary<string, object>();
        }
        /// <summary>
        /// The pipe-separated strings are parallel lists in which the n-th entry of each describes
        /// the n-th column, twelve columns here. The first column is bound to NSelect, the flag
        /// that frmSearch_SearchDone reads to collect the picked client codes.
        /// </summary>
        void GridSearchColumnGenerator()
        {
            string lcFieldHeader1 = string.Empty, lcUnBound1 = string.Empty, lcWidth = string.Empty, lcFieldFormat1 = String.Empty;
            string lcFixedCol1 = string.Empty, lcEditor = string.Empty;
            SearchBox grdColumnGenerate = new SearchBox();
            frmSearch.Columns.Clear();
            frmSearch.Title = "Client Demat Share Deletion ";
            lcFieldHeader1 = "Select|Client Code|Client Name|Br. Code|Terminal Code|Family|Sub-Family|Remisser Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code";
            lcUnBound1 = "NSelect|CLIENTCODE|CLIENTNAME|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE";
            lcWidth = "70|150|200|100|100|100|100|100|100|100|100|100";
            lcFieldFormat1 = "K|C|C|C|C|C|C|C|C|C|C|C";
            lcFixedCol1 = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lcEditor = "N|N|N|N|N|N|N|N|N|N|N|N";
            grdColumnGenerate.Generate(lcFieldHeader1, lcUnBound1, lcFixedCol1, lcWidth, lcFieldFormat1, lcEditor, frmSearch.GridControl, "", false, "", "");

        }

        /// <summary>
        /// Runs when the client picker closes and removes its radio button and close handlers from
        /// that window.
        /// </summary>
        void frmSearch_Closed(object sender, EventArgs e)
        {
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
        }


        /// <summary>
        /// With a completed search, the trimmed CLIENTCODE of every row in lstClientlist whose
        /// NSelect is true is joined with commas and merged into leClAccount through GetUdsString,
        /// so earlier picks are kept. The picker is then hidden and its data context and radio
        /// handler are removed. Exceptions are logged and the method returns.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    string UDSString = String.Join(",", lstClientlist.Where(x => x.NSelect == true).Select(y => y.CLIENTCODE.Trim()).ToList());
                    leClAccount.Text = GetUdsString(leClAccount.Text, UDSString);
                    frmSearch.Hide();
                    completedWork = false;
                    frmSearch.DataContext = null;
                    frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        /// <summary>
        /// Turns the clicked button's caption into a server filter: "All" becomes "Refresh", "0-9"
        /// passes unchanged, and a letter such as "C" becomes "C%". The tag "ClientCall" is sent
        /// both as an argument and as the user state, and the completion handler uses the user
        /// state to route the reply into lstClientlist and frmSearch.
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            lcFilter = ((RadioButton)sender).Content.ToString();

            if (lcFilter == "All")
                lcFilter = "Refresh";
            else if (lcFilter == "0-9")
                lcFilter = "0-9";
            else
                lcFilter = lcFilter + "%";
            // The loading panel is shown until loWebSrv_GetDematShareClientListCompleted switches
            // it off.
            frmSearch.GridControl.ShowLoadingPanel = true;
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.GetDematShareClientListCompleted += new EventHandler<DayToDayProxy.GetDematShareClientListCompletedEventArgs>(loWebSrv_GetDematShareClientListCompleted);
            loWebSrv.GetDematShareClientListAsync(tcTempSettlement, FoString, "ClientCall", lcFilter, OptionTyp, "ClientCall");
        }

        /// <summary>
        /// Filters lstClientlist locally. "0-9" keeps names whose first character is not a letter,
        /// so a name starting with "7" stays; any other non-blank filter keeps names starting with
        /// it. A blank filter leaves lstTempClientlist as it stands. The result is de-duplicated
        /// with ClientlistComparer and ordered by name, then by code.
        /// </summary>
        void LoadClientList(string lcFilter)
        {
            if (lcFilter.Trim() == string.Empty)
            {
            }
                    

            else if (lcFilter.Trim() == "0-9")
            {
                lstTempClientlist = lstClientlist.Where(x => !char.IsLetter(x.CLIENTNAME.ToArray()[0])).ToList();
            }
                
            else if (lcFilter.Trim() != string.Empty)
                lstTempClientlist = lstClientlist.Where(x => x.CLIENTNAME.StartsWith(lcFilter)).ToList();
            frmSearch.GridControl.ItemsSource = lstTempClientlist.Distinct(new ClientlistComparer()).OrderBy(p => p.CLIENTNAME).ThenBy(p => p.CLIENTCODE).ToList();
            // Points the working list back at the full client list so the next filter starts from
            // every row.
            lstTempClientlist = null;
            lstTempClientlist = lstClientlist;
        }
        #endregion



        /// <summary>
        /// When the exchange list closes, the settlement strings are rebuilt from the current
        /// selection; if no list has been loaded, only a warning is shown.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (leExchBookType.ItemsSource != null)
            {
                ExchDetail();
            }
            else
            {
                MessageHelper.Show("Exchange & Settlement Details not Selected", "Demat Share Deletion", leExchBookType);
            }
        }


        /// <summary>
        /// Closing the scrip popup clears any scrip text, so scrip codes reach leScrip only through
        /// the scrip picker.
        /// </summary>
        private void leScrip_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            leScrip.Text = string.Empty;
        }

        /// <summary>
        /// SAVE
        /// </summary>
        private void fnSaveClick()
        {
            // Pool modes check their transfer fields before asking for confirmation: Cmbp Id for
            // "brDematStock856" only, then market type, then a target settlement that is neither
            // blank nor "0". The first check that fails shows its message and stops the save.
            if (OptionTyp.Equals("brDematStock826") || OptionTyp.Equals("brDematStock856"))
            {
                if (OptionTyp.Equals("brDematStock856") && string.IsNullOrWhiteSpace(txtCmbp.Text))
                {
                    MessageHelper.Show("Cmbp Id cannot be left empty", "Cmbp Id", txtCmbp);
                    return;
                }
                else if (string.IsNullOrWhiteSpace(txtMarket.Text))
                {
                    MessageHelper.Show("Market Type cannot be left empty", "Market Type", txtMarket);
                    return;
                }
                else if (string.IsNullOrWhiteSpace(txtSettle.Text) || txtSettle.Text == "0")
                {
                    MessageHelper.Show("Settlement No. to which shares are to be transferred should be greater than zero", "Settlement Problem", txtSettle);
                    return;
                }
            }

            ErrorWindow.Result loRes;
            // Pool modes ask "Do you want Save?" under the title "Save"; physical mode asks to
            // delete the transaction and other modes to delete the demat transaction, both under
            // the title "Delete Transaction".
            loRes = MessageHelper.Show(((OptionTyp.Equals("brDematStock826") || OptionTyp.Equals("brDematStock856"))) ? "Do you want Save?" : OptionTyp.Equals("brshphysic127") ? " Do you want to Delete Transaction?" : "Do you want to Delete Demat Transaction?", ((OptionTyp.Equals("brDematStock826") || OptionTyp.Equals("brDematStock856"))) ? "Save" : "Delete Transaction", MsgBoxBtnType.YesNo);

            if (loRes == ErrorWindow.Result.Yes)
            {
                // Keeps only the rows the space key marked, that is CDELETEFLAG "Y" together with
                // ROWSTATE "U". It reads the grid's ItemsSource, which the key handler rebinds to
                // _lstModDematShareDel after each toggle.
                List<ModDematShareDeletion> lstSave = ((List<ModDematShareDeletion>)grdDematShareDel.ItemsSource).Where(row => row.CDELETEFLAG == "Y" & row.ROWSTATE == "U").ToList();

                if (lstSave != null & lstSave.Count > 0)
                {
                    // Loading stays on until a save or delete completion handler or
                    // objUploader_UploadError switches it off.
                    IsLoading = true;
                    // The file name is the mode prefix, a new GUID and ".zip", so every save
                    // uploads under a distinct name, shaped like "DematShareDeletion" + GUID +
                    // ".zip"; the name is kept in lcXmlFileName for the service call after upload.
                    if (OptionTyp.Equals("brshphysic127"))
                        lcXmlFileName = "PhysicalShareDeletion" + Guid.NewGuid().ToString() + ".zip";
                    else
                        lcXmlFileName = "DematShareDeletion" + Guid.NewGuid().ToString() + ".zip";

                    // The marked rows are serialized and then compressed, and only the compressed
                    // bytes are handed to the uploader.
                    byte[] lcU = ServerSerialization.Client.Serialize(lstSave);
                    byte[] lcB = DeCompressor.GetCompressedByteArray(lcU);
                    //Uploading Compressed File
                    objUploader = new Uploader(lcXmlFileName, lcB);
                    // Both handlers are attached before StartUpload so neither the error nor the
                    // completion event can be missed.
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
                else
                {
                    // Confirming with no marked rows only shows this message; the loaded rows and
                    // the button states stay as they were.
                    MessageHelper.Show("No Records Selected", "Selection Row", grdDematShareDel);
                }
            }
            else if (loRes == ErrorWindow.Result.No)
            {
                // Answering No discards the loaded rows, re-enables the filter inputs and Refresh
                // and disables Save and Delete, which returns the screen to the filter stage. Any
                // other answer changes nothing.
                grdDematShareDel.ItemsSource = null;
                EnableControls(true);
                BtnEnableDissable(true, false);
            }
        }

        /// <summary>
        /// REFRESH
        /// </summary>
        private void fnRefreshClick()
        {
            // Refresh needs a client or a scrip filter (ValidateData), then a chosen settlement (a
            // non-empty tcTempSettlement), and in the pool modes the same transfer fields that
            // Save checks. Only then does it build the request for the mode.
            if (ValidateData())
            {
                if (tcTempSettlement != null && tcTempSettlement != string.Empty)
                {
                    if (OptionTyp.Equals("brDematStock826") || OptionTyp.Equals("brDematStock856"))
                    {
                        if (OptionTyp.Equals("brDematStock856") && string.IsNullOrWhiteSpace(txtCmbp.Text))
                        {
                            MessageHelper.Show("Cmbp Id cannot be left empty", "Cmbp Id", txtCmbp);
                            return;
                        }
                        else if (string.IsNullOrWhiteSpace(txtMarket.Text))
                        {
                            MessageHelper.Show("Market Type cannot be left empty", "Market Type", txtMarket);
                            return;
                        }
                        else if (string.IsNullOrWhiteSpace(txtSettle.Text) || txtSettle.Text == "0")
                        {
                            MessageHelper.Show("Settlement No. to which shares are to be transferred should be greater than zero", "Settlement Problem", txtSettle);
                            return;
                        }
                    }

                    IsLoading = true;

                    // Semicolons are turned into commas, so a typed list such as "A01;B02" reaches
                    // the service as "A01,B02"; a blank box sends an empty string.
                    string lcClAccount = !string.IsNullOrWhiteSpace(leClAccount.Text) ? leClAccount.Text.Replace(";", ",") : "";
                    string lcScrip = !string.IsNullOrWhiteSpace(leScrip.Text) ? leScrip.Text.Replace(";", ",") : "";
                    // Each combo sends the Str1 of its selected item; fnFillAllCombo preselects
                    // "Both", "Both" and "NSDL Block".
                    string lcUploadType = ((tblld)cboUploadMethod.SelectedItem).Str1;
                    string lcTransType = ((tblld)cboTransType.SelectedItem).Str1;
                    string lcTransDepository = ((tblld)cboDepository.SelectedItem).Str1;
                    // Any "Sauda" in CashString is sent as "Demat"; a string with neither is sent
                    // unchanged.
                    string lcTmpSt = CashString.Contains("Sauda") ? CashString.Replace("Sauda", "Demat") : CashString;
                    // Sends the latest payout date among the selected settlements: with two
                    // selected payout dates D1 earlier than D2, D2 is sent.
                    DateTime lcPayoutDate = (leExchBookType.ItemsSource as List<getSettlementMaster>).Where(m1 => m1.NSelect == true).Select(m1 => m1.PAYOUT_DATE_S).ToList().Max();
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    if (OptionTyp.Equals("brshphysic127"))
                    {
                        // The physical request goes out only after the settlement lock check has
                        // passed; while lcflag is false no request is sent.
                        if (lcflag)
                        {
                            loWebSrv.getPhysicalSharesForDeleteCompleted += new EventHandler<DayToDayProxy.getPhysicalSharesForDeleteCompletedEventArgs>(loWebSrv_getPhysicalSharesForDeleteCompleted);
                            loWebSrv.getPhysicalSharesForDeleteAsync(tcTempSettlement, dtFromDate.DateTime, dtToDate.DateTime, lcClAccount, lcScrip);
                        }
                    }
                    else
                    {
                        loWebSrv.GetDematTransactionforDeleteCompleted += new EventHandler<DayToDayProxy.GetDematTransactionforDeleteCompletedEventArgs>(loWebSrv_GetDematTransactionforDeleteCompleted);
                        // The demat and pool fetch passes tcTempSettlement in two argument
                        // positions and the mode string last; the reply is handled by
                        // loWebSrv_GetDematTransactionforDeleteCompleted.
                        loWebSrv.GetDematTransactionforDeleteAsync(tcTempSettlement, dtTransDt.DateTime, lcPayoutDate, lcClAccount, lcScrip, lcUploadType, lcTransType, lcTransDepository, lcTmpSt, tcTempSettlement, OptionTyp);
                    }
                    // The grid is cleared as soon as the request is sent, so rows of the previous
                    // fetch are not shown while waiting for the reply.
                    grdDematShareDel.ItemsSource = null;
                }
                else
                    MessageHelper.Show("Exchange & Settlement Details not Selected", "Demat Share Deletion", leExchBookType);
            }
            else
            {
                // Reached when neither a client nor a scrip is given; the caption names the
                // physical or the demat screen by mode.
                if (OptionTyp.Equals("brshphysic127"))
                    MessageHelper.Show("At least Client Code Or Scrip Code ", "Physical Share Deletion", leClAccount);
                else
                    MessageHelper.Show("At least Client Code Or Scrip Code ", "Demat Share Deletion", leClAccount);
            }
        }

        /// <summary>
        /// Space toggles marking. In "brshphysic127" and "brshdemat815" only the current row flips
        /// between unmarked (ROWSTATE "A", CDELETEFLAG one space) and marked ("U", "Y"). In pool
        /// modes every row sharing the current row's exchange, book type and settlement flips on
        /// its own, so three such rows with two unmarked and one marked end with two marked and one
        /// unmarked.
        /// </summary>
        private void vwDematShareDel_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (grdDematShareDel.ItemsSource != null)
            {
                if (e.Key == System.Windows.Input.Key.Space)
                {
                    ModDematShareDeletion loRow = grdDematShareDel.CurrentItem as ModDematShareDeletion;
                    if (OptionTyp.Equals("brshphysic127") || OptionTyp.Equals("brshdemat815"))
                    {
                        if (loRow.ROWSTATE == "U")
                        {
                            loRow.ROWSTATE = "A";
                            loRow.CDELETEFLAG = " ";
                        }
                        else
                        {
                            loRow.ROWSTATE = "U";
                            loRow.CDELETEFLAG = "Y";
                        }
                        // Rebinding the same list and calling RefreshData makes the grid show the
                        // changed flags.
                        grdDematShareDel.ItemsSource = _lstModDematShareDel;
                        grdDematShareDel.RefreshData();
                    }
                    else
                    {
                        // Group of rows with the same exchange code, book type code and settlement
                        // as the current row, the current row included.
                        var lstrw = _lstModDematShareDel.Where(x => x.CEXCHCODE == loRow.CEXCHCODE && x.CBOOKTYPECODE == loRow.CBOOKTYPECODE && x.NSETTLEMENT == loRow.NSETTLEMENT).ToList();
                        if (lstrw != null)
                        {
                            foreach (ModDematShareDeletion loDr in lstrw)
                            {
                                if (loDr.ROWSTATE == "U")
                                {
                                    loDr.ROWSTATE = "A";
                                    loDr.CDELETEFLAG = " ";
                                }
                                else
                                {
                                    // Marking a pool row also writes the transfer target onto it:
                                    // the market type, the target settlement parsed as a 64-bit
                                    // number, and in "brDematStock856" the Cmbp Id as CDPID with
                                    // CDPCODE set to one space. Unmarking leaves those values on
                                    // the row.
                                    loDr.ROWSTATE = "U";
                                    loDr.CDELETEFLAG = "Y";
                                    loDr.CPOOLTOPOOL = txtMarket.Text;
                                    loDr.NTRFVALLAN = Convert.ToInt64(txtSettle.Text);
                                    if (OptionTyp.Equals("brDematStock856"))
                                    {
                                        loDr.CDPID = txtCmbp.Text;
                                        loDr.CDPCODE = " ";
                                    }
                                }
                            }
                            grdDematShareDel.ItemsSource = _lstModDematShareDel;
                            grdDematShareDel.RefreshData();
                        }
                    }
                }
            }
        }

        /// <summary>
        /// In pool modes only, moving to a row whose NPERMITQTY is greater than NGIVQTY (both read
        /// as 64-bit numbers) shows the transfer warning and opens the grid editor again.
        /// </summary>
        private void grdDematShareDel_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            if (OptionTyp.Equals("brDematStock826") || OptionTyp.Equals("brDematStock856"))
            {
                ModDematShareDeletion loRow = e.NewItem as ModDematShareDeletion;

                if (loRow == null)
                    return;

                if (Convert.ToInt64(loRow.NPERMITQTY) > Convert.ToInt64(loRow.NGIVQTY))
                {
                    MessageHelper.Show("Transfer Quntity cannotbe greater than Permissible Quantity", "Transfer Problem", grdDematShareDel);
                    grdDematShareDel.CurrentItem = grdDematShareDel.Columns["NPERMITQTY"];
                    grdDematShareDel.View.ShowEditor();
                }
            }
        }

        /// <summary>
        /// In pool modes only, compares the value being entered with the row's NGIVQTY: with
        /// NGIVQTY 100, typing 150 shows the warning and reopens the editor. Nothing is set on the
        /// event arguments.
        /// </summary>
        private void vwDematShareDel_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {

            if (OptionTyp.Equals("brDematStock826") || OptionTyp.Equals("brDematStock856"))
            {
                ModDematShareDeletion loRow = e.Row as ModDematShareDeletion;

                if (loRow == null)
                    return;

                if (Convert.ToInt64(e.Value) > Convert.ToInt64(loRow.NGIVQTY))
                {
                    MessageHelper.Show("Transfer Quntity cannotbe greater than Permissible Quantity", "Transfer Problem", grdDematShareDel);
                    grdDematShareDel.CurrentItem = grdDematShareDel.Columns["NPERMITQTY"];
                    grdDematShareDel.View.ShowEditor();
                }
            }
        }

        #region GridColumnGenerator

        /// <summary>
        /// Fills the three filter combos, each bound on Str1 and showing Str2. Index 2 selects
        /// "Both" for transaction type and for depository, and index 9 selects "NSDL Block" among
        /// the eleven upload methods.
        /// </summary>
        void fnFillAllCombo()
        {
            _lotblld.Add(new tblld() { Str1 = "Inward", Str2 = "Inward" });
            _lotblld.Add(new tblld() { Str1 = "Outward", Str2 = "Outward" });
            _lotblld.Add(new tblld() { Str1 = "Both", Str2 = "Both" });
            cboTransType.ItemsSource = _lotblld;
            cboTransType.SelectedIndex = 2;
            cboTransType.ValueMember = "Str1";
            cboTransType.DisplayMember = "Str2";

            _lotblld = new List<tblld>();
            _lotblld.Add(new tblld() { Str1 = "CDSL", Str2 = "CDSL" });
            _lotblld.Add(new tblld() { Str1 = "NSDL", Str2 = "NSDL" });
            _lotblld.Add(new tblld() { Str1 = "Both", Str2 = "Both" });
            cboDepository.ItemsSource = _lotblld;
            cboDepository.SelectedIndex = 2;
            cboDepository.ValueMember = "Str1";
            cboDepository.DisplayMember = "Str2";
            _lotblld = new List<tblld>();
            _lotblld.Add(new tblld() { Str1 = "Speed.nsdl.com", Str2 = "Speed.nsdl.com" });
            _lotblld.Add(new tblld() { Str1 = "DP 89", Str2 = "DP 89" });
            _lotblld.Add(new tblld() { Str1 = "DP 75", Str2 = "DP 75" });
            _lotblld.Add(new tblld() { Str1 = "Speed.cdsl.com", Str2 = "Speed.cdsl.com" });
            _lotblld.Add(new tblld() { Str1 = "Direct Payout", Str2 = "Direct Payout" });
            _lotblld.Add(new tblld() { Str1 = "Manual", Str2 = "Manual" });
            _lotblld.Add(new tblld() { Str1 = "DPD4", Str2 = "DPD4" });
            _lotblld.Add(new tblld() { Str1 = "DPC9", Str2 = "DPC9" });
            _lotblld.Add(new tblld() { Str1 = "Gismo", Str2 = "Gismo" });
            _lotblld.Add(new tblld() { Str1 = "NSDL Block", Str2 = "NSDL Block" });
            _lotblld.Add(new tblld() { Str1 = "All", Str2 = "All" });
            cboUploadMethod.ItemsSource = _lotblld;
            cboUploadMethod.SelectedIndex = 9;
            cboUploadMethod.ValueMember = "Str1";
            cboUploadMethod.DisplayMember = "Str2";

        }

        /// <summary>
        /// Picks the grid's column definitions for the mode; "brDematStock826" and
        /// "brDematStock856" get identical columns, and any other mode leaves all strings empty.
        /// The strings are parallel lists in which the n-th entry of each describes the n-th
        /// column.
        /// </summary>
        void GridColumnGenerator()
        {
            grdColumnGenerate = new SearchBox();
            string strFieldHeader = string.Empty, strUnBoundCols = string.Empty, lStrWidth = string.Empty, strFieldFormat = string.Empty;
            string lcFixedCol = string.Empty, strEditors = string.Empty;

            if (OptionTyp.Equals("brshdemat815"))
            {
                strFieldHeader = "Transaction #|Sub Trans. #|Trans. Date|Exch.|BookType Code|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|Family Code|Branch Code|Terminal Code|Dealer Code|TeamLeader Code|Introducer Code|Relationship Code|Sub Family|Dir. Client|Dir. Name|Recd. Qty|Giv.Qty|Transfer Flag|Transfer Date|Dp Code|DP ID|Product Code|Product Description|Originated From|Demat Type |Demat Trans";
                strUnBoundCols = "NTRANSACTION|NSUBTRANS|DTRANSDATE|CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CDIRCLINT|CDIRNAME|NRECQTY|NGIVQTY|CTRANSFERFLAG|DTRANSFERDATE|CDPCODE|CDPID|NPRODUCTCODE|CPRODUCTDESCRIPTION|NORIGINATEDFROM|CDEMATSOURCE|NDEMATTRANSACT";
                lStrWidth = "80|80|80|80|80|100|100|100|150|100|200|80|80|80|80|80|80|80|80|80|100|100|100|80|80|80|80|80|100|80|80|80";
                strFieldFormat = "N|N|DT|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N3|N3|C|DT|C|C|N|C|N|C|N";
                strEditors = "N|N|Y|Y|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|Y|Y|N|Y|N|Y|Y";
                lcFixedCol = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N";
            }
            if (OptionTyp.Equals("brDematStock826"))
            {
                strFieldHeader = "Exch.|Booktype Code|Booktype|Settlement|Transaction|Sub Transaction|Date|Scrip Code|Scrip Name|Client Code|Client Name|Family|Branch Code|Term Code|Dealer Code|Team Leader|Intro. Code|Relat. Code|Sub Family|Depository|D. Client Code|D. Client Name|Rec. Qty.|(Outward)|Flag|Ex. Date|Market Type|Trf. Settlement #|Rec. Dep.|Giv. Depo.|All OC Code|Demat|Trf. Exch.|Trf. Booktype Code|Br. Code1|DP Code|DP Id|Sele. Flag|Permit Qty.|Product Code|Prd. Desc.|Org. From|Demat Source|Demat Trans.|ISIN Code";
                strUnBoundCols = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|NTRANSACTION|NSUBTRANS|DDTOFTRAN|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CDEPOSITORY|CDIRCLINT|CDIRNAME|NRECQTY|NGIVQTY|CTRANSFERFLAG|DTRANSFERDATE|CPOOLTOPOOL|NTRFVALLAN|CRECDEPOSITORY|CGIVDEPOSITORY|CALLOCCODE|CDEMAT|CTRFEXCHANGE|CTRFBOOKTYPECODE|CBRANCHCODE1|CDPCODE|CDPID|CSELECTIONFLAG|NPERMITQTY|NPRODUCTCODE|CPRODUCTDESCRIPTION|NORIGINATEDFROM|CDEMATSOURCE|NDEMATTRANSACT|CISINCODE";
                lStrWidth = "65|90|90|80|80|80|80|80|140|80|140|90|90|90|90|90|90|90|90|90|80|140|90|80|45|80|80|85|80|80|80|80|80|80|80|80|80|80|85|80|80|80|80|80|90";
                strFieldFormat = "C|C|C|N|N|N|DT|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|C|DT|C|N|C|C|C|C|C|C|C|C|C|C|N|N|C|N|C|N|C";
                strEditors = "Y|N|Y|Y|N|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N";
                lcFixedCol = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            if (OptionTyp.Equals("brDematStock856"))
            {
                strFieldHeader = "Exch.|Booktype Code|Booktype|Settlement|Transaction|Sub Transaction|Date|Scrip Code|Scrip Name|Client Code|Client Name|Family|Branch Code|Term Code|Dealer Code|Team Leader|Intro. Code|Relat. Code|Sub Family|Depository|D. Client Code|D. Client Name|Rec. Qty.|(Outward)|Flag|Ex. Date|Market Type|Trf. Settlement #|Rec. Dep.|Giv. Depo.|All OC Code|Demat|Trf. Exch.|Trf. Booktype Code|Br. Code1|DP Code|DP Id|Sele. Flag|Permit Qty.|Product Code|Prd. Desc.|Org. From|Demat Source|Demat Trans.|ISIN Code";
                strUnBoundCols = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|NTRANSACTION|NSUBTRANS|DDTOFTRAN|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CDEPOSITORY|CDIRCLINT|CDIRNAME|NRECQTY|NGIVQTY|CTRANSFERFLAG|DTRANSFERDATE|CPOOLTOPOOL|NTRFVALLAN|CRECDEPOSITORY|CGIVDEPOSITORY|CALLOCCODE|CDEMAT|CTRFEXCHANGE|CTRFBOOKTYPECODE|CBRANCHCODE1|CDPCODE|CDPID|CSELECTIONFLAG|NPERMITQTY|NPRODUCTCODE|CPRODUCTDESCRIPTION|NORIGINATEDFROM|CDEMATSOURCE|NDEMATTRANSACT|CISINCODE";
                lStrWidth = "65|90|90|80|80|80|80|80|140|80|140|90|90|90|90|90|90|90|90|90|80|140|90|80|45|80|80|85|80|80|80|80|80|80|80|80|80|80|85|80|80|80|80|80|90";
                strFieldFormat = "C|C|C|N|N|N|DT|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|C|DT|C|N|C|C|C|C|C|C|C|C|C|C|N|N|C|N|C|N|C";
                strEditors = "Y|N|Y|Y|N|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N";
                lcFixedCol = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }

            if (OptionTyp.Equals("brshphysic127"))
            {
                strFieldHeader = "Exch.|BookType|Settlement|Trans.#|Trans.Date|BookType Code|Scrip Code|Scrip Name|Rec.Code|Rec.Name|Rec.Broker|Giv.Broker|G.Code|Given To Client/Ex.|Quantity|Delete Flag";
                strUnBoundCols = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|NTRANSACTION|DDTOFTRAN|CBOOKTYPECODE|CSCRIPCODE|CSCRIPNAME|CRECFROM|CRECNAME|CRECBROK|CGIVEBROK|CGIVENTO|CGIVENAME|NQUANTITY|CDELETEFLAG";
                lStrWidth = "65|80|80|80|80|80|80|150|80|150|80|80|80|150|80|80";
                strFieldFormat = "C|C|N|N|DT|C|C|C|C|C|C|C|C|C|N|C";
                strEditors = "Y|Y|Y|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                lcFixedCol = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            // The NPERMITQTY column is made editable later, in the demat fetch completion handler,
            // once rows are present.
            grdColumnGenerate.Generate(strFieldHeader, strUnBoundCols, strEditors, lStrWidth, strFieldFormat, lcFixedCol, grdDematShareDel, "", false, "", "");
        }
        #endregion

        #region Expiry & Exchange Details

        /// <summary>
        /// Requests the settlement masters for the transaction date, but only while the exchange
        /// list is empty. The date must lie within the company's start and end dates (both parsed
        /// as dd/MM/yyyy) and must not be after today. Each failing check shows a message and
        /// returns with the buttons disabled and the list read-only; the completion handler undoes
        /// both when data arrives.
        /// </summary>
        private void leExchBookTypeLoad()
        {
            DateTime compStDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime compEndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            tnAnglSelectionExch = 11;
            BtnEnableDissable(false, false);
            leExchBookType.IsReadOnly = true;
            if (dtTransDt.DisplayText != null && leExchBookType.ItemsSource == null)
            {
                DateTime loDate = DateTime.ParseExact(Helper.year4Dig(dtTransDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                if (loDate < compStDate)
                {
                    MessageHelper.Show("Transaction Date is Less than the opening date", "Demat Share Deletion", dtTransDt);
                    return;
                }
                if (loDate > compEndDate)
                {
                    MessageHelper.Show("Transaction Date is Greater than the Closing  date", "Demat Share Deletion", dtTransDt);
                    return;
                }
                if (loDate > System.DateTime.Today)
                {
                    MessageHelper.Show("Transaction Date cannot be greater then Today", "Demat Share Deletion", dtTransDt);
                    return;
                }

                IsLoading = true;
                _loWebServer = ServiceFactory.CreateMainReportsClient();
                _loWebServer.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                _loWebServer.getSettlementmasterAsync(tnAnglSelectionExch, "", "", 0, loDate, null);
            }

        }
        

        /// <summary>
        /// Builds the settlement strings from the exchange selection, then rewrites them in two
        /// steps: "FoSauda" becomes "Sauda", then "Sauda" becomes "Demat", so "xFoSauday" ends as
        /// "xDematy". In physical mode, tcTempSettlement and FoString (not CashString) then turn
        /// "Demat" into "Shrinout", and the selected settlements are sent to the lock check.
        /// </summary>
        private void ExchDetail()
        {
            leExchBookType.Text = string.Empty;
            tcTempSettlement = Helper.ExchBookSettleSepCashFO(this.leExchBookType, out tcExchangecode, out tcBooktypecode, out tnVallan, out CashString, out FoString, "");
            tcTempSettlement = tcTempSettlement.Contains("FoSauda") ? tcTempSettlement.Replace("FoSauda", "Sauda") : tcTempSettlement;
            tcTempSettlement = tcTempSettlement.Contains("Sauda") ? tcTempSettlement.Replace("Sauda", "Demat") : tcTempSettlement;
            CashString = CashString.Contains("FoSauda") ? CashString.Replace("FoSauda", "Sauda") : CashString;
            CashString = CashString.Contains("Sauda") ? CashString.Replace("Sauda", "Demat") : CashString;
            FoString = FoString.Contains("FoSauda") ? FoString.Replace("FoSauda", "Sauda") : FoString;
            FoString = FoString.Contains("Sauda") ? FoString.Replace("Sauda", "Demat") : FoString;

            if (OptionTyp.Equals("brshphysic127"))
            {
                tcTempSettlement = tcTempSettlement.Contains("Demat") ? tcTempSettlement.Replace("Demat", "Shrinout") : tcTempSettlement;
                FoString = FoString.Contains("Demat") ? FoString.Replace("Demat", "Shrinout") : FoString;
                // Only rows with NSelect true go to CheckSettleLock; its reply sets lcflag and
                // Refresh.
                List<getSettlementMaster> SelectExchange = (leExchBookType.ItemsSource as List<getSettlementMaster>).Where(m1 => m1.NSelect == true).ToList();
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.CheckSettleLockCompleted += new EventHandler<DayToDayProxy.CheckSettleLockCompletedEventArgs>(loWebSrv_CheckSettleLockCompleted);
                loWebSrv.CheckSettleLockAsync(SelectExchange, null);
            }
            // Focus moves to the scrip box through the dispatcher, after the current handler
            // finishes.
            Dispatcher.BeginInvoke(new Action(() => { leScrip.Focus(); }));
        }
        #endregion

        #region Utility Functions
        /// <summary>
        /// The second flag drives both Save and Delete, so they are always enabled together. The
        /// calls in this class use three states: (false, false) while waiting, (true, false) at the
        /// filter stage and (false, true) once rows are loaded.
        /// </summary>
        private void BtnEnableDissable(bool Refresh, bool Save)
        {
            crud.EnableButton(ButtonType.Refresh, Refresh);
            crud.EnableButton(ButtonType.Save, Save);
            crud.EnableButton(ButtonType.Delete, Save);
        }

        /// <summary>
        /// With false, the inputs that shaped the fetch cannot be edited while the loaded rows are
        /// shown. txtCmbp and the physical from/to dates are not in this list.
        /// </summary>
        private void EnableControls(bool lcEnableDisable)
        {
            dtTransDt.IsEnabled = lcEnableDisable;
            leExchBookType.IsEnabled = lcEnableDisable;
            leScrip.IsEnabled = lcEnableDisable;
            leClAccount.IsEnabled = lcEnableDisable;
            cboDepository.IsEnabled = lcEnableDisable;
            cboTransType.IsEnabled = lcEnableDisable;
            cboUploadMethod.IsEnabled = lcEnableDisable;
            txtMarket.IsEnabled = lcEnableDisable;
            txtSettle.IsEnabled = lcEnableDisable;
            dtExc.IsEnabled = lcEnableDisable;
            dtFrom.IsEnabled = lcEnableDisable;
            dtTo.IsEnabled = lcEnableDisable;
        }

        /// <summary>
        /// Passes when the client text is not empty or the scrip text is not blank. With client ""
        /// and scrip "  " it fails; a client text of spaces only passes, because the client check
        /// compares with an empty string.
        /// </summary>
        bool ValidateData()
        {
            bool lcflag = false;
            if (leClAccount.Text.Equals(string.Empty) && string.IsNullOrWhiteSpace(leScrip.Text))
            {
                return lcflag;
            }
            return true;
        }
        #endregion

        #region  ServiceCalls
        /// <summary>
        /// Handles the settlement reply. On the first load an error is passed over without a
        /// message; later errors are shown. On success every settlement is preselected, the
        /// settlement strings are rebuilt through ExchDetail, Refresh is enabled, and the from/to
        /// dates become the transaction date and the latest payout date. If decompression fails,
        /// nothing changes. Focus requests are queued for scrip (through ExchDetail), the exchange
        /// list and then the date, and at equal dispatcher priority they run in that order.
        /// </summary>
        void _loWebServer_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs Se)
        {
            _loWebServer.getSettlementmasterCompleted -= new System.EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
            IsLoading = false;
            if (!bPageLoad || (bPageLoad && Se.Error == null))
            {
                if (Se.Error == null)
                {
                    if (DeCompressor.Execute(Se.Result, out lstStlemntMstr, true, "", ""))
                    {
                        if (lstStlemntMstr.Count > 0)
                        {
                            foreach (getSettlementMaster loStlmstr in lstStlemntMstr)
                                loStlmstr.NSelect = true;
                        }
                        leExchBookType.ItemsSource = lstStlemntMstr;
                        // Cleared before ExchDetail so a failed rebuild does not leave the
                        // previous settlement string in place.
                        tcTempSettlement = string.Empty;
                        ExchDetail();
                        BtnEnableDissable(true, false);
                        leExchBookType.IsReadOnly = false;
                        Dispatcher.BeginInvoke(new Action(() => { leExchBookType.Focus(); }));
                        dtFrom.DateTime = dtTransDt.DateTime;
                        dtTo.DateTime = (leExchBookType.ItemsSource as List<getSettlementMaster>).Where(m1 => m1.NSelect == true).Select(m1 => m1.PAYOUT_DATE_S).ToList().Max();
                        if (OptionTyp.Equals("brshphysic127"))
                        {
                            dtFromDate.DateTime = dtTransDt.DateTime;
                            dtToDate.DateTime = (leExchBookType.ItemsSource as List<getSettlementMaster>).Where(m1 => m1.NSelect == true).Select(m1 => m1.PAYOUT_DATE_S).ToList().Max();
                        }
                    }
                }

                else
                    MessageHelper.Show(Se.Error.Message, "Error", dtTransDt);
            }
            // From here on, errors from later settlement reloads are shown to the user.
            bPageLoad = false;
            Dispatcher.BeginInvoke(new Action(() => { dtTransDt.Focus(); }));

        }

        /// <summary>
        /// Routes the reply by user state: "ClientCall" goes to lstClientlist and frmSearch ordered
        /// by name; any other state goes to ScripDetails and mSearchBox ordered by scrip name. The
        /// loading panel of the matching window is switched off first. Work continues only when
        /// ErrorHandle returns true, and an empty list shows "No data found" and clears the window.
        /// </summary>
        void loWebSrv_GetDematShareClientListCompleted(object sender, DayToDayProxy.GetDematShareClientListCompletedEventArgs e)
        {
            loWebSrv.GetDematShareClientListCompleted -= new System.EventHandler<DayToDayProxy.GetDematShareClientListCompletedEventArgs>(loWebSrv_GetDematShareClientListCompleted);
            if (Convert.ToString(e.UserState) == "ClientCall")
                frmSearch.GridControl.ShowLoadingPanel = false;
            else
                mSearchBox.GridControl.ShowLoadingPanel = false;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute(e.Result, out lo, true, "", ""))
                {
                    if (lo != null)
                    {
                        if (Convert.ToString(e.UserState) == "ClientCall")
                        {
                            lstClientlist = DeCompressor.Execute<List<Clientlist>>(lo[0].ListItem, "");
                            if (lstClientlist.Count == 0)
                            {
                                MessageHelper.Show("No data found for selection");
                                frmSearch.ItemsSource = null;
                                return;
                            }
                            frmSearch.ItemsSource = lstClientlist.OrderBy(x => x.CLIENTNAME);
                        }

                        else
                        {
                            ScripDetails = DeCompressor.Execute<List<Scriplistcheck>>(lo[0].ListItem, "");
                            if (ScripDetails.Count == 0)
                            {
                                MessageHelper.Show("No data found for selection");
                                mSearchBox.ItemsSource = null;
                                return;
                            }
                            mSearchBox.ItemsSource = ScripDetails.OrderBy(x => x.CSCRIPNAME); // To Order list of Shares by Alphabetically
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same routing as the client list handler, but the rows are bound to each window's
        /// GridControl, the container list is a local variable, and loading is switched off;
        /// exceptions are logged.
        /// </summary>
        void loWebSrv_GetCllistTableCompleted(object sender, DayToDayProxy.GetCllistTableCompletedEventArgs e)
        {
            loWebSrv.GetCllistTableCompleted -= new System.EventHandler<DayToDayProxy.GetCllistTableCompletedEventArgs>(loWebSrv_GetCllistTableCompleted);
            try
            {
                IsLoading = false;
                if (Convert.ToString(e.UserState) == "ClientCall")
                    frmSearch.GridControl.ShowLoadingPanel = false;
                else
                    mSearchBox.GridControl.ShowLoadingPanel = false;

                List<ListContainer> lo = new List<ListContainer>();
                ScripDetails = new List<Scriplistcheck>();

                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                {
                    if (DeCompressor.Execute(e.Result, out lo, true, "", ""))
                    {
                        if (lo != null)
                        {
                            if (Convert.ToString(e.UserState) == "ClientCall")
                            {
                                lstClientlist = DeCompressor.Execute<List<Clientlist>>(lo[0].ListItem, "");
                                if (lstClientlist.Count == 0)
                                {
                                    MessageHelper.Show("No data found for selection");
                                    frmSearch.GridControl.ItemsSource = null;
                                    return;
                                }
                                frmSearch.GridControl.ItemsSource = lstClientlist.OrderBy(x => x.CLIENTNAME);
                            }
                            else
                            {
                                ScripDetails = DeCompressor.Execute<List<Scriplistcheck>>(lo[0].ListItem, "");
                                if (ScripDetails.Count == 0)
                                {
                                    MessageHelper.Show("No data found for selection");
                                    mSearchBox.GridControl.ItemsSource = null;
                                    return;
                                }
                                mSearchBox.GridControl.ItemsSource = ScripDetails.OrderBy(x => x.CSCRIPNAME);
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

        /// <summary>
        /// Demat and pool fetch reply. With rows, they become the grid source, Save and Delete are
        /// enabled, the filter inputs are locked, and NPERMITQTY, when that column exists, becomes
        /// editable. An empty result shows "No Data Found"; a failed ErrorHandle returns focus to
        /// the date.
        /// </summary>
        void loWebSrv_GetDematTransactionforDeleteCompleted(object sender, DayToDayProxy.GetDematTransactionforDeleteCompletedEventArgs e)
        {
            loWebSrv.GetDematTransactionforDeleteCompleted -= new System.EventHandler<DayToDayProxy.GetDematTransactionforDeleteCompletedEventArgs>(loWebSrv_GetDematTransactionforDeleteCompleted);
            IsLoading = false;

            _lstModDematShareDel = null;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute(e.Result, out _lstModDematShareDel, true, "", ""))
                {
                    if (_lstModDematShareDel != null && _lstModDematShareDel.Count > 0)
                    {
                        grdDematShareDel.ItemsSource = _lstModDematShareDel;
                        BtnEnableDissable(false, true);
                        EnableControls(false);
                        Dispatcher.BeginInvoke(new Action(() => { grdDematShareDel.Focus(); }));
                        if (grdDematShareDel.Columns["NPERMITQTY"] != null)
                        {
                            TextEditSettings ltxSetting = new TextEditSettings();
                            // Numeric mask of up to seven digits, with MaxLength matching at 7.
                            ltxSetting.Mask = "#######;";
                            ltxSetting.MaxLength = 7;
                            ltxSetting.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                            grdDematShareDel.Columns["NPERMITQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                            grdDematShareDel.Columns["NPERMITQTY"].EditSettings = ltxSetting;
                            
                        }
                    }
                    else
                        MessageHelper.Show("No Data Found", "No Data", dtTransDt);
                }
            }
            else
                Dispatcher.BeginInvoke(new Action(() => { dtTransDt.Focus(); }));

        }
        /// <summary>
        /// Proceeds only when the item state reads "Uploaded". Demat and physical deletes pass
        /// lcXmlFileName, the pool save passes the name the uploader reports plus the exchange
        /// date, and every call also carries the transaction date, the client text and the scrip
        /// text.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new System.EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                if (OptionTyp.Equals("brshdemat815"))
                {
                    loWebSrv.DeleteDematShareDeltionFileCompleted += new EventHandler<DayToDayProxy.DeleteDematShareDeltionFileCompletedEventArgs>(loWebSrv_DeleteDematShareDeltionFileCompleted);
                    loWebSrv.DeleteDematShareDeltionFileAsync(lcXmlFileName, dtTransDt.DateTime, leClAccount.Text, leScrip.Text);
                }
                else if (OptionTyp.Equals("brDematStock826") || OptionTyp.Equals("brDematStock856"))
                {
                    loWebSrv.SavePooltoPooltransferCompleted += new EventHandler<DayToDayProxy.SavePooltoPooltransferCompletedEventArgs>(loWebSrv_SavePooltoPooltransferCompleted);
                    loWebSrv.SavePooltoPooltransferAsync(e.ItemInfo.Name, dtExc.DateTime, dtTransDt.DateTime, leClAccount.Text, leScrip.Text, OptionTyp);
                }
                else if (OptionTyp.Equals("brshphysic127"))
                {
                    loWebSrv.setPhysicaltradesfordeleteCompleted += new EventHandler<DayToDayProxy.setPhysicaltradesfordeleteCompletedEventArgs>(loWebSrv_setPhysicaltradesfordeleteCompleted);
                    loWebSrv.setPhysicaltradesfordeleteAsync(lcXmlFileName, dtTransDt.DateTime, leClAccount.Text, leScrip.Text);
                }
            }
        }


        /// <summary>
        /// Physical delete reply: "99~" means success and returns the screen to the filter stage,
        /// clearing the client text and the grid while keeping the scrip text. Any other result
        /// only reports that nothing was deleted.
        /// </summary>
        void loWebSrv_setPhysicaltradesfordeleteCompleted(object sender, DayToDayProxy.setPhysicaltradesfordeleteCompletedEventArgs e)
        {
            loWebSrv.setPhysicaltradesfordeleteCompleted -= new System.EventHandler<DayToDayProxy.setPhysicaltradesfordeleteCompletedEventArgs>(loWebSrv_setPhysicaltradesfordeleteCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (e.Result == "99~")
                {
                    MessageHelper.Show("Selected Transaction Deleted Successfully", "Physical Share Deletion", dtTransDt);
                    BtnEnableDissable(true, false);
                    EnableControls(true);
                    leClAccount.Text = string.Empty;
                    grdDematShareDel.ItemsSource = null;
                    Dispatcher.BeginInvoke(new Action(() => { dtTransDt.Focus(); }));
                }
                else
                {
                    MessageHelper.Show("Selected Transaction has not been Deleted", "Physical Share Deletion", dtTransDt);
                }
            }

        }


        /// <summary>
        /// Pool save reply: the server's text is shown as it comes, and the grid, buttons and
        /// filter inputs are left as they are.
        /// </summary>
        void loWebSrv_SavePooltoPooltransferCompleted(object sender, DayToDayProxy.SavePooltoPooltransferCompletedEventArgs e)
        {
            loWebSrv.SavePooltoPooltransferCompleted -= new System.EventHandler<DayToDayProxy.SavePooltoPooltransferCompletedEventArgs>(loWebSrv_SavePooltoPooltransferCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                MessageHelper.Show(e.Result);
            }
        }


        /// <summary>
        /// Demat delete reply: "True" means success and resets the screen like the physical
        /// handler, with focus on the exchange list; any other result reports that nothing was
        /// deleted.
        /// </summary>
        void loWebSrv_DeleteDematShareDeltionFileCompleted(object sender, DayToDayProxy.DeleteDematShareDeltionFileCompletedEventArgs e)
        {
            loWebSrv.DeleteDematShareDeltionFileCompleted -= new System.EventHandler<DayToDayProxy.DeleteDematShareDeltionFileCompletedEventArgs>(loWebSrv_DeleteDematShareDeltionFileCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (e.Result == "True")
                {
                    MessageHelper.Show("Selected Transaction Deleted Successfully", "Demat Share Deletion", dtTransDt);
                    BtnEnableDissable(true, false);
                    EnableControls(true);
                    leClAccount.Text  = string.Empty;
                    grdDematShareDel.ItemsSource = null;
                    Dispatcher.BeginInvoke(new Action(() => { leExchBookType.Focus(); }));
                }
                else
                {
                    MessageHelper.Show("Selected Transaction has not been Deleted", "Demat Share Deletion", dtTransDt);
                }
            }
        }


        /// <summary>
        /// Upload failure shows the uploader's message and switches loading off; the completion
        /// handler stays attached until Dispose detaches it.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new System.EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message, "Demat Share Deletion", grdDematShareDel);
            IsLoading = false;
        }
        /// <summary>
        /// Lock check reply. A non-blank result other than "Success" is shown with "~ Settlement is
        /// Locked" appended (result "X" shows "X~ Settlement is Locked") and Refresh is disabled.
        /// "Success" sets lcflag and enables Refresh. An error or a blank result changes neither.
        /// </summary>
        void loWebSrv_CheckSettleLockCompleted(object sender, DayToDayProxy.CheckSettleLockCompletedEventArgs e)
        {
            loWebSrv.CheckSettleLockCompleted -= new System.EventHandler<DayToDayProxy.CheckSettleLockCompletedEventArgs>(loWebSrv_CheckSettleLockCompleted);
            IsLoading = false;
            //to Check Whether the Settelement is Locked or not
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && !string.IsNullOrWhiteSpace(e.Result.ToString()))
            {
                // If Not Success then the Message box 
                if (e.Result != "Success")
                {
                    MessageHelper.Show(e.Result.ToString() + "~ Settlement is Locked", "Settlement Selection problem", leExchBookType);
                    crud.EnableButton(ButtonType.Refresh, false);
                }
                else
                {
                    lcflag = true;
                    crud.EnableButton(ButtonType.Refresh, true);
                }
            }
        }


        /// <summary>
        /// Physical fetch reply: with rows, the grid is filled and Save and Delete are enabled.
        /// Unlike the demat handler, it leaves the filter inputs enabled, sets no NPERMITQTY
        /// editor, and shows no message when the result is empty.
        /// </summary>
        void loWebSrv_getPhysicalSharesForDeleteCompleted(object sender, DayToDayProxy.getPhysicalSharesForDeleteCompletedEventArgs e)
        {
            IsLoading = false;

            _lstModDematShareDel = null;
            loWebSrv.getPhysicalSharesForDeleteCompleted -= new System.EventHandler<DayToDayProxy.getPhysicalSharesForDeleteCompletedEventArgs>(loWebSrv_getPhysicalSharesForDeleteCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute(e.Result, out _lstModDematShareDel, true, "", ""))
                {
                    if (_lstModDematShareDel != null && _lstModDematShareDel.Count > 0)
                    {
                        grdDematShareDel.ItemsSource = _lstModDematShareDel;
                        BtnEnableDissable(false, true);
                    }
                    
                }
            }

        }

        #endregion
        #region ICRUDMethods

        
        /// <summary>
        /// Title for the mode; a mode string outside the four cases gives an empty title.
        /// </summary>
        public string GetTitle()
        {
            string FormName = string.Empty;

            switch (OptionTyp)
            {
                case "brshdemat815":
                    FormName = "Client wise Demat Deletion";
                    break;

                case "brDematStock826":
                    FormName = "Pool -To -Pool Transfer Instruction";
                    break;

                case "brDematStock856":
                    FormName = "CDSL Pool To NSDL Pool";
                    break;


                case "brshphysic127":
                    FormName = "Client Wise Share Inward/Outward Deletion";
                    break;
            }
            return FormName;
        }

        /// <summary>
        /// The transaction date editor receives the first focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtTransDt; }
        }


        /// <summary>
        /// Aborts both service clients and detaches every completion handler, detaches the control
        /// handlers, disposes the uploader, closes and empties both search windows, then clears and
        /// nulls the lists, strings and controls. Afterwards the fields are null, so the instance
        /// cannot be used again.
        /// </summary>
        public void Dispose()
        {
            if (_loWebServer != null)
            {
                _loWebServer.Abort();
                _loWebServer.getSettlementmasterCompleted -= new System.EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                _loWebServer = null;
            }

            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.GetDematShareClientListCompleted -= new System.EventHandler<DayToDayProxy.GetDematShareClientListCompletedEventArgs>(loWebSrv_GetDematShareClientListCompleted);
                loWebSrv.getPhysicalSharesForDeleteCompleted -= new EventHandler<DayToDayProxy.getPhysicalSharesForDeleteCompletedEventArgs>(loWebSrv_getPhysicalSharesForDeleteCompleted);
                loWebSrv.GetDematTransactionforDeleteCompleted -= new EventHandler<DayToDayProxy.GetDematTransactionforDeleteCompletedEventArgs>(loWebSrv_GetDematTransactionforDeleteCompleted);
                loWebSrv.CheckSettleLockCompleted -= new EventHandler<DayToDayProxy.CheckSettleLockCompletedEventArgs>(loWebSrv_CheckSettleLockCompleted);
                loWebSrv.DeleteDematShareDeltionFileCompleted -= new EventHandler<DayToDayProxy.DeleteDematShareDeltionFileCompletedEventArgs>(loWebSrv_DeleteDematShareDeltionFileCompleted);
                loWebSrv.SavePooltoPooltransferCompleted -= new EventHandler<DayToDayProxy.SavePooltoPooltransferCompletedEventArgs>(loWebSrv_SavePooltoPooltransferCompleted);
                loWebSrv.setPhysicaltradesfordeleteCompleted -= new EventHandler<DayToDayProxy.setPhysicaltradesfordeleteCompletedEventArgs>(loWebSrv_setPhysicaltradesfordeleteCompleted);
                loWebSrv = null;
            }

            // Removes the handlers for date focus, exchange popup, grid keys, current row and cell
            // edits.
            dtTransDt.LostFocus -= new System.Windows.RoutedEventHandler(dtTransDt_LostFocus);
            dtTransDt.LostKeyboardFocus -= new System.Windows.Input.KeyboardFocusChangedEventHandler(dtTransDt_LostKeyboardFocus);
            leExchBookType.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leExchBookType_PopupClosed);
            vwDematShareDel.KeyDown -= new System.Windows.Input.KeyEventHandler(vwDematShareDel_KeyDown);
            grdDematShareDel.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(grdDematShareDel_CurrentItemChanged);
            vwDematShareDel.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(vwDematShareDel_CellValueChanging);

            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new System.EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new System.EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.Dispose();
                objUploader = null;
            }

            if (frmSearch != null)
            {
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.Close();
                frmSearch.DataContext = null;
                frmSearch.ItemsSource = null;
                frmSearch.Columns.Clear();
                frmSearch.GridControl.ItemsSource = null;
                frmSearch.GridControl.Columns.Clear();
                frmSearch.GridControl.TotalSummary.Clear();
                frmSearch.GridControl.DataContext = null;
                frmSearch.Dispose();
            }

            if (mSearchBox != null)
            {
                mSearchBox.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
                mSearchBox.Close();
                mSearchBox.Columns.Clear();
                mSearchBox.DataContext = null;
                mSearchBox.ItemsSource = null;
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.TotalSummary.Clear();
                mSearchBox.GridControl.DataContext = null;
                mSearchBox.Dispose();
            }

            // Chained assignment sets every listed string field to null.
            CurrCRUDState = tcExchangecode = tcBooktypecode = OptionTyp = lcXmlFileName = tcTempSettlement = CashString = FoString = lcFilter = null;

            lstStlemntMstr.Clear();
            lstStlemntMstr = null;
            lstClientlist.Clear();
            lstClientlist = null;
            lstTempClientlist.Clear();
            lstTempClientlist = null;
            ScripDetails.Clear();
            ScripDetails = null;

            _lotblld.Clear();
            _lotblld = null;
            lo.Clear();
            lo = null;

            // Only this list can already be null, because a fetch sets it to null before decoding.
            if (_lstModDematShareDel != null)
            {
                _lstModDematShareDel.Clear();
                _lstModDematShareDel = null;
            }
            dtTo = dtFrom = dtToDate = dtFromDate = dtExc = dtTransDt = null;

            if (leExchBookType != null && leExchBookType.GetGridControl() != null)
            {
                leExchBookType.ItemsSource = null;
                leExchBookType.GetGridControl().Columns.Clear();
                leExchBookType = null;
            }
            if (cboTransType != null)
            {
                cboTransType.DataContext = null;
                cboTransType.ItemsSource = null;
                cboTransType.DisplayMember = null;
                cboTransType.ValueMember = null;
                cboTransType = null;
            }
            if (cboDepository != null)
            {
                cboDepository.DataContext = null;
                cboDepository.ItemsSource = null;
                cboDepository.DisplayMember = null;
                cboDepository.ValueMember = null;
                cboDepository = null;
            }
            if (cboUploadMethod != null)
            {
                cboUploadMethod.DataContext = null;
                cboUploadMethod.ItemsSource = null;
                cboUploadMethod.DisplayMember = null;
                cboUploadMethod.ValueMember = null;
                cboUploadMethod = null;
            }
            if (leScrip != null)
                leScrip.Text = null;
            leScrip.Mask = null;
            leScrip = null;

            if (txtCmbp != null)
                txtCmbp.Text = null;
            txtCmbp.Mask = null;
            txtCmbp = null;

            if (txtMarket != null)
                txtMarket.Text = null;
            txtMarket.Mask = null;
            txtMarket = null;

            if (txtSettle != null)
                txtSettle.Text = null;
            txtSettle.Mask = null;
            txtSettle = null;

            if (grdDematShareDel != null)
            {
                grdDematShareDel.TotalSummary.Clear();
                grdDematShareDel.ItemsSource = null;
                grdDematShareDel.Columns.Clear();
                grdDematShareDel = null;
                vwDematShareDel = null;
            }
            lyToDate.Label = lyFromdate.Label = lytExcDt.Label = lytSettle.Label = lytMarkettyp.Label = lytUpload.Label = lytCmbp.Label = lytTodt.Label = lytFromdt.Label = lytDep.Label = lytTransTyp.Label = null;
            lyToDate = lyFromdate = lytExcDt = lytSettle = lytMarkettyp = lytUpload = lytCmbp = lytTodt = lytFromdt = lytDep = lytTransTyp = null;

            this.DataContext = null;

            // Layout Controls and internals
            LayoutRoot = null;
            btnUDS = null;
            crud = null;
            grdColumnGenerate = null;

            leClAccount = null;

            //DematTransaction Internal controls
            lgCrudCtrl.Children.Clear();
            lgCrudCtrl.Header = null;
            lgCrudCtrl = null;

            //date for physical controls.
            lgDateforPhysical.Children.Clear();
            lgDateforPhysical.Header = null;
            lgDateforPhysical = null;

            mBrowseBox = null;
            Search = null;
        }

        #region Scrip

        /// <summary>
        /// Column builder for the scrip picker, kept apart from the one that builds the main grid.
        /// </summary>
        SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// Three parallel column lists for the scrip picker: selection flag, scrip code and scrip
        /// name. Errors are logged, not raised.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                string lcFieldHeader = "Select|Company Code|Company Name";
                string lcUnBound = "NSelect|CSCRIPCODE|CSCRIPNAME";
                string lcFixedCol = "Y|Y|Y";
                string lcWidth = "70|100|250";
                string lcFieldFormat = "K|C|C";
                string lcEditor = "N|N|N";

                mBrowseBox.Generate(lcFieldHeader, lcUnBound, lcFixedCol, lcWidth, lcFieldFormat, lcEditor, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Creates a new scrip picker each time and opens it modally, so btnUDS_Click returns only
        /// after it closes. The title "Account Search" replaces the one set by
        /// ScripColumnGenerator, and "brshdemat815" starts with an empty selection dictionary.
        /// </summary>
        void ScripUDS()
        {
            mSearchBox = new LDSearchWindow();
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            if (OptionTyp == "brshdemat815")
                mSearchBox.molSelectedItems = new Dictionary<string, object>();
            mSearchBox.ShowDialog();
        }



        private void btnUDS_Click(Object sender, RoutedEventArgs e)
        {
            ScripUDS();
        }

        /// <summary>
        /// Builds a query fragment from the button caption and skips "Refresh" and "Confirm". "All"
        /// sends an empty range, "0-9" keeps values whose first character is outside ASCII 65 to
        /// 90, and a letter such as "D" gives " and Company.fibsacct like 'D%' " with any quote
        /// doubled. The "ScripCall" tag routes the reply to ScripDetails and mSearchBox.
        /// </summary>
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            string lcUDSRange = string.Empty;
            string lsPreviousString = ((RadioButton)sender).Content.ToString();
            if (lsPreviousString != "Refresh" && lsPreviousString != "Confirm")
            {
                if (lsPreviousString == "All")
                    lcUDSRange = string.Empty;
                else if (lsPreviousString == "0-9")
                    lcUDSRange = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                else
                    lcUDSRange = " and Company.fibsacct like '" + lsPreviousString.Replace("'", "''") + "%' ";
                if (OptionTyp == "brshdemat815")
                {
                    // In "brshdemat815" the picker keys its kept selections by CSCRIPCODE, and the
                    // dictionary is replaced when it is empty.
                    mSearchBox.msUniqueColumn = "CSCRIPCODE";
                    if (mSearchBox.molSelectedItems.Count == 0)
                        mSearchBox.molSelectedItems = new Dictionary<string, object>();
                }
                mSearchBox.GridControl.ShowLoadingPanel = true;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.GetDematShareClientListCompleted += new EventHandler<DayToDayProxy.GetDematShareClientListCompletedEventArgs>(loWebSrv_GetDematShareClientListCompleted);
                loWebSrv.GetDematShareClientListAsync(tcTempSettlement, FoString, "ScripCall", lcUDSRange, OptionTyp, "ScripCall");
            }
        }

        /// <summary>
        /// Detaches itself first, so it handles only one completion per window. In "brshdemat815"
        /// the rows stored in molSelectedItems are read back and the selected codes are joined, so
        /// "S1" and "S2" give "S1,S2," trimmed to "S1,S2", which replaces leScrip. Other modes
        /// merge the selected ScripDetails codes into leScrip through GetUdsString. Exceptions are
        /// logged.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            try
            {
                if (completedWork == true)
                {
                    if (OptionTyp == "brshdemat815")
                    {
                        List<Scriplistcheck> lstScrip = new List<Scriplistcheck>();
                        string scripcode = string.Empty, strScrip = string.Empty;
                        short lcindex;
                        for (lcindex = 0; lcindex < mSearchBox.molSelectedItems.Count; lcindex++)
                        {
                            KeyValuePair<string, object> poitem = mSearchBox.molSelectedItems.ElementAt(lcindex);
                            
                            // Each dictionary value is read as a list of picked rows and each row
                            // is cast to Scriplistcheck.
                            foreach (object row in (poitem.Value as IList<object>))
                                lstScrip.Add(row as Scriplistcheck);
                        }
                        foreach (Scriplistcheck row in lstScrip)
                        {
                            // An unselected row blanks leScrip, but when any code was selected the
                            // joined codes are written over it afterwards.
                            if (row.NSelect == true)
                                scripcode += (row.CSCRIPCODE + ",");
                            else
                                leScrip.Text = "";
                        }
                        if (scripcode.Length > 0)
                            leScrip.Text = scripcode.Substring(0, scripcode.Length - 1);
                    }
                    else
                    {
                        string UDSString = String.Join(",", ScripDetails.Where(x => x.NSelect == true).Select(y => y.CSCRIPCODE.Trim()).ToList());
                        string txtUDs = GetUdsString(leScrip.Text, UDSString);
                        string Udsstring = leScrip.Text = txtUDs;
                    }
                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.DataContext = null;
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }
        }
        /// <summary>
        /// Merges new codes into an earlier comma list, skipping codes already present: previous
        /// "A1,B2" and new "B2,C3" give "A1,B2, C3". A blank previous list returns the new
        /// selection unchanged, and so does a blank new selection, which then replaces the previous
        /// one. On an exception the service error is shown and the partial result returned.
        /// </summary>
        private string GetUdsString(string vPreviousSelection, string vNewSelection)
        {
            string loUdsString = string.Empty;
            string[] UdsSelArray = null;
            string[] UdsLoopArray = null;
            try
            {
                if (!string.IsNullOrWhiteSpace(vPreviousSelection))
                {
                    UdsSelArray = vPreviousSelection.Split(',');
                    if (Convert.ToInt32(UdsSelArray.Length) > 0)
                        loUdsString = vPreviousSelection;
                }
                if (!string.IsNullOrWhiteSpace(vNewSelection))
                    UdsLoopArray = vNewSelection.Split(',');
                if (UdsSelArray != null && UdsLoopArray != null && Convert.ToInt32(UdsSelArray.Length) > 0)
                {
                    foreach (string lstr in UdsLoopArray)
                    {
                        if (!UdsSelArray.Contains(lstr))
                            loUdsString += ", " + lstr;
                    }
                }
                else
                    loUdsString = vNewSelection;
            }
            catch (Exception ex)
            {
                MyMessageHelperEx.ShowServiceError(this, ex);
                return loUdsString;
            }
            return loUdsString;
        }
        #endregion

        /// <summary>
        /// Runs when the scrip picker closes: it hides the window and removes its search-done,
        /// radio button and close handlers.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.Hide();
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
        }
        #endregion

        #endregion
    }


}
