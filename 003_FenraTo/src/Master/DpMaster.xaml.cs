/*
 * Code-behind for a master-data screen that edits either broker records (option "brMasters42") or
 * depository participant records (option "brMasters45"), picking labels, services and SQL column
 * names by the option name given to the constructor. The crud toolbar's delegates record an action
 * label and route into add, edit, delete, save, search, browse, Excel and print handlers; each
 * creates a fresh service client, subscribes a completion handler and starts an async call. The
 * completion handler detaches itself, unpacks the result through DeCompressor and binds the first
 * row to LayoutRoot.DataContext or fills a grid. The pager, the search dialog and the browse grid
 * all move the form by NROWNUMBER, which is kept in CurrentRecordNumber. Printing builds a SQL
 * fragment in ValidateControls and passes it to getDpDetails, whose result is saved as a zip,
 * printed, previewed or shown in the selection dialog.
 */
using System;
using System.Windows;
using System.Linq;
using System.Collections.Generic;
using FenraTo.MasterProxy;
using Model;
using AppControls;
using System.Windows.Input;
using System.Windows.Threading;
using FenraTo.ImportProxy;
using Model.Paramaters;
using System.ServiceModel;
using DevExpress.Data.Filtering;
using FenraTo.CustomControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using System.Reflection;
using System.IO;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.Master
{
    public partial class DpMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Account search dialog opened by Search. Its radio buttons send a WHERE clause to the
        /// criteria service, and a picked row is bound to the form in frmSearch_SearchDone. It is
        /// hidden rather than closed after a pick, so the same instance and its handlers are
        /// reused.
        /// </summary>
        LDSearchWindow frmSearch;
        /// <summary>
        /// Selection dialog for the print options. A pick fills the From/To name boxes in Range
        /// mode, or appends depository codes to txtUdsSelection in UDS mode. Its grid is loaded
        /// through getDpDetails with user state "Search".
        /// </summary>
        private LDSearchWindow lo_UdsWnd = new LDSearchWindow();
        /// <summary>
        /// Grid host for Browse and Excel. It is recreated on every Browse or Excel click and
        /// filled when the master fetch made with that user state completes.
        /// </summary>
        SearchBox mSearchBox = null;
        /// <summary>
        /// Used only to call Generate, which builds the search dialog's columns from pipe-separated
        /// lists; GridColumnGenerator replaces it on each call.
        /// </summary>
        SearchBox generateCol = new SearchBox();

        /// <summary>
        /// Modal print-options window created by Print; the report completion handlers hide or
        /// close it once output arrives.
        /// </summary>
        public BaseDXWindow DpMasterPrint = null;

        /// <summary>
        /// Row number (NROWNUMBER, counting from 1) of the record shown on the form. The pager, a
        /// search pick, a browse double-click and a delete all update it and copy it into myPager.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count from the last non-empty master fetch, passed to
        /// myPager.InitializePager. An empty result leaves the previous value in place.
        /// </summary>
        private int MaxRecordNumber = 0;

        /// <summary>
        /// Next internal code for a new depository or broker, built as "Dp-" or "Br-" plus a
        /// seven-digit padded number. Assign uses the one matching OptionName, and only when
        /// inserting.
        /// </summary>
        string lcDpInternalcode = string.Empty;
        string lcBrokerInternalcode = string.Empty;
        /// <summary>
        /// Zip name of the last master fetch, with ".txt" removed.
        /// </summary>
        string vZipFileName = string.Empty;
        /// <summary>
        /// Past-tense action label set by the crud delegates, such as "Inserted", "Updated" or
        /// "Deleted". SaveClick sends it to the update service, and the update completion handlers
        /// build the success message from it, e.g. "Record Inserted Successfully.".
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Zip bytes returned by the master getDpDetails call; mClient_getDpDetailsCompleted writes
        /// them to disk or sends them to the printer.
        /// </summary>
        byte[] gcFileStream;

        /// <summary>
        /// Holds the most recent master client. Each request creates a new client in this field,
        /// and completion handlers detach themselves through it.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        ReportDataProxy.MyServiceClient loWebServer = null;
        ImportProxy.ImportServiceClient loImport = null;

        /// <summary>
        /// Rows for the print selection dialog, filled from the "Search" branch of
        /// mClient_getDpDetailsCompleted.
        /// </summary>
        List<DpMasterSC> lo_DpList = null;

        /// <summary>
        /// Order matters here. InitializeComponent must create the named controls first, and
        /// OptionName must be set before ShortCutBind, CrudCall and UpdateControls, because each of
        /// them branches on it. CrudCall also starts the first record fetch. The navigation bar's
        /// OK button runs the print request, and its Report button stays disabled until Print
        /// enables it.
        /// </summary>
        public DpMaster(string tcOptionName)
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            OptionName = tcOptionName;
            ShortCutBind();
            _CurrCRUDControl = crud;
            CrudCall();
            UpdateControls();
            this.navCrud.OkFunc = () => { OkClick(); return true; };
            navCrud.EnableButton(ButtonType.Report, false);
        }
        /// <summary>
        /// Adapts the shared layout to the option. Broker mode relabels the depository fields,
        /// hides print, the depository selector and the contact persons, and shows the financial
        /// and other-details groups. Depository mode only sets fixed widths. Any other option name
        /// keeps the XAML layout.
        /// </summary>
        private void UpdateControls()
        {
            if (OptionName == "brMasters42")//Broker
            {
                lblDpName.Label = "Broker Name";
                lblDpCode.Label = "Broker Code";
                lgDpInformation.Header = "Broker Information";
                crud.ShowPrint = false;
                lytDepository.Visibility = Visibility.Collapsed;
                lytFinancial.Visibility = Visibility.Visible;
                lblContactPerson1.Visibility = Visibility.Collapsed;
                lblContactPerson2.Visibility = Visibility.Collapsed;
                lytgOtherDetails.Visibility = Visibility.Visible;
                ctxtState.Width = 146;
            }
            else if (OptionName == "brMasters45")
            {
                lytgCity.Width = 550;
                lytgContact.Width = 550;
                lytgTelephone.Width = 550;
                lblHOAddress1.Width = 550;
                lblHOAddress2.Width = 550;
                lblHOAddress3.Width = 550;
                lblContactPerson1.Width = 550;
                lblContactPerson2.Width = 550;
                lblDpName.Width = 550;
                lytgDpCode.Width = 550;
                lblCity.Width = 255;
                lblTelephone1.Width = 254;
                lblFax.Width = 212;
                lblState.Width = 175;
                lblDpCode.Width = 293;
                lblPincode.Width = 110;
                lytDepository.Width = 250;
            }
        }
        #region crud

        /// <summary>
        /// Binds each toolbar action to its handler, then loads data. Add, Edit, Delete, Excel,
        /// Print, Search and Browse record a label in CurrCRUDState first; Save, Cancel and Info
        /// leave it unchanged. For the depository option the depository lookup is requested before
        /// the first record, so ccboDepository gets its items. The search windows' handlers are
        /// attached here, and any exception is only logged.
        /// </summary>
        private void CrudCall()
        {
            try
            {
                _CurrCRUDControl = crud;
                crud.AddFunc = () => { CurrCRUDState = "Inserted"; btnBasic_AddClick(null, null); return true; };
                crud.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(null, null); return true; };
                crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(null, null); return true; };
                crud.ExcelFunc = () => { CurrCRUDState = "Excel"; btnBasic_ExcelClick(null, null); return true; };
                crud.PrintFunc = () => { CurrCRUDState = "Print"; btnBasic_PrintClick(null, null); return true; };
                crud.SearchFunc = () => { CurrCRUDState = "Search"; btnBasic_SearchClick(null, null); return true; };
                crud.BrowseFunc = () => { CurrCRUDState = "Browse"; btnBasic_BrowseClick(null, null); return true; };
                crud.SaveFunc = () => { SaveClick(); return true; };
                // Cancel re-enables the pager, reloads the first record in view mode and locks the
                // fields, so whatever was typed is discarded.
                crud.CancelFunc = () => { myPager.IsEnabled = true; FillRecords("Normal"); EnabledControls(true); return true; };
                crud.InfoFunc = () => { InfoClick(); return true; };
                // IsLoading stays set until a completion handler clears it.
                IsLoading = true;

                if (OptionName == "brMasters45")
                {
                    FillDepository();
                }
                FillRecords("Normal");
                // frmSearch is created here and not at its declaration, so GridColumnGenerator and
                // the search handlers depend on CrudCall having run.
                frmSearch = new LDSearchWindow();
                frmSearch.Closed += new EventHandler(frmSearch_Closed);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                lo_UdsWnd.SearchDone += new LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
                lo_UdsWnd.Closed += new EventHandler(lo_UdsWnd_Closed); ;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }

        #region ShortCutKeyInfoShow
        /// <summary>
        /// Raises the base control's flag that shows the shortcut list built by ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Builds the shortcut-key help grid. The Add, Edit and Delete rows carry an
        /// option-specific fourth value for broker or DP, and the six shared rows follow for every
        /// option. An unrecognised option name gets only the shared rows.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            if (OptionName == "brMasters42")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "BROKERADD" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "BROKEREDIT" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "BROKERDEL" });
            }
            else if (OptionName == "brMasters45")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "DPADD" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "DPEDIT" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "DPDEL" });
            }

            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion

        /// <summary>
        /// A double-click in the browse grid binds the chosen row directly, without a new service
        /// call, and sets the pager's current record and text box to the row's NROWNUMBER. The
        /// switch back to the main tab is queued on the dispatcher, so it runs after the grid has
        /// finished handling the click.
        /// </summary>
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            objdeab = mSearchBox.GridControl.SelectedItem as DpMasterSC;
            if (objdeab != null)
            {
                CurrentRecordNumber = objdeab.NROWNUMBER;
                myPager._CurrRec = CurrentRecordNumber.Value;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                LayoutRoot.DataContext = objdeab;
                Dispatcher.BeginInvoke((Action)(() =>
                {
                    this.TabControl.SelectedIndex = 0;
                }));
            }
        }
        private void btnBasic_AddClick(object sender, BasicButtonArgs e)
        {
            
            AddClick();

        }
        /// <summary>
        /// Unlocks the fields for editing but keeps the existing code fixed. EnabledControls(false)
        /// re-enables ctxtDpCode, so it has to be disabled after that call. The exchange shows as a
        /// disabled text box, because Assign takes CODE from ctxtExchange for anything other than
        /// an insert. Focus is queued so it lands after the enabling takes effect.
        /// </summary>
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {

            myPager.IsEnabled = false;
            EnabledControls(false);

            ctxtDpCode.IsEnabled = false;
            ctxtDpName.IsReadOnly = false;
            ccboDepository.IsEnabled = true;

            cboExchange.Visibility = Visibility.Collapsed;
            cboExchange.IsEnabled = false;
            ctxtExchange.Visibility = Visibility.Visible;
            ctxtExchange.IsEnabled = false;


            MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
            {
                ctxtDpName.Focus();
            });
        }
        /// <summary>
        /// Sends the record in the text boxes to the update service with action "Deleted".
        /// Assign("Delete") reads the internal code from ctxtDpInternalCode, since only "Insert"
        /// uses the generated code. The pager stays disabled until the completion handler
        /// re-enables it after a successful delete.
        /// </summary>
        private void btnBasic_DeleteClick(object sender, BasicButtonArgs e)
        {
            myPager.IsEnabled = false;
            str = "Delete";
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            if (OptionName == "brMasters45")
            {
                mClient.UpdateDpMasterCompleted += new EventHandler<UpdateDpMasterCompletedEventArgs>(mClient_UpdateDpMasterCompleted);
                mClient.UpdateDpMasterAsync(Assign(str), "Deleted", null);
            }
            else
            {
                mClient.UpdateBrokerMasterCompleted += new EventHandler<UpdateBrokerMasterCompletedEventArgs>(mClient_UpdateBrokerMasterCompleted);
                mClient.UpdateBrokerMasterAsync(Assign(str), "Deleted", null);
            }
        }
        /// <summary>
        /// Each pager page is one record, so the new page index is used directly as the row number
        /// to fetch.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            FetchingRecord(CurrentRecordNumber);
        }
        /// <summary>
        /// Builds the search columns and opens the dialog modally. Rows load only when a letter,
        /// "0-9" or "All" radio button is chosen. If anything throws, the grid's loading panel is
        /// switched off so the dialog does not stay in a busy state.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                frmSearch.Title = "Account Search";
                GridColumnGenerator();
                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.ShowDialog();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                frmSearch.GridControl.ShowLoadingPanel = false;
            }
        }
        /// <summary>
        /// Turns the clicked radio button's caption into a WHERE clause limited to the current
        /// firm. Depository mode uses the columns CDEPOSITORYNAME and CFIRMNUMBER; broker mode uses
        /// BROKERNAME and FIRMNUMBER. "Refresh" and "Confirm" build nothing. For caption "B" in
        /// depository mode the clause is WHERE CDEPOSITORYNAME like 'B%' AND CFIRMNUMBER
        /// ='&lt;firm&gt;'. Values pass through EscapeSqlValue, which doubles any apostrophe.
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            tcSubString = string.Empty;
            lcFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
            if (lcFilter != "Refresh" & lcFilter != "Confirm")
            {
                if (OptionName == "brMasters45")
                {
                    // "0-9" selects names whose first character code is below 65 or above 90,
                    // meaning anything outside upper-case A-Z. A name starting with "3" (code 51)
                    // or with a lower-case letter (97 and up) falls into this group.
                    if (lcFilter == "All")
                        tcSubString = "WHERE CFIRMNUMBER ='" + EscapeSqlValue(CurrentCompany.Firmnumber) + "'";
                    else if (lcFilter == "0-9")
                        tcSubString = "WHERE (ascii(substr(CDEPOSITORYNAME, 1,1)) < 65 or ascii(substr(CDEPOSITORYNAME, 1,1)) > 90) AND CFIRMNUMBER ='" + EscapeSqlValue(CurrentCompany.Firmnumber) + "'";
                    else
                        tcSubString = "WHERE CDEPOSITORYNAME like '" + EscapeSqlValue(lcFilter) + "%' AND CFIRMNUMBER ='" + EscapeSqlValue(CurrentCompany.Firmnumber) + "'";
                }
                else
                {
                    // Same three cases as the depository branch, using the broker table's column
                    // names.
                    if (lcFilter == "All")
                        tcSubString = "WHERE FIRMNUMBER ='" + EscapeSqlValue(CurrentCompany.Firmnumber) + "'";
                    else if (lcFilter == "0-9")
                        tcSubString = "WHERE (ascii(substr(BROKERNAME, 1,1)) < 65 or ascii(substr(BROKERNAME, 1,1)) > 90) AND FIRMNUMBER ='" + EscapeSqlValue(CurrentCompany.Firmnumber) + "'";
                    else
                        tcSubString = "WHERE BROKERNAME like '" + EscapeSqlValue(lcFilter) + "%' AND FIRMNUMBER ='" + EscapeSqlValue(CurrentCompany.Firmnumber) + "'";

                }
                SearchClick(tcSubString);
            }
        }
        /// <summary>
        /// Stores the DepositoryName cell of the focused search row in the shared str field.
        /// </summary>
        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            str = (string)frmSearch.GridControl.GetCellValue(frmSearch.GridControl.View.FocusedRowHandle, frmSearch.GridControl.Columns["DepositoryName"]);
        }
        /// <summary>
        /// Detaching and then reattaching frmSearch_SearchDone keeps the pick handler subscribed
        /// after the dialog closes. If the handler had been detached, this step restores it.
        /// </summary>
        void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }


        }
        /// <summary>
        /// Creates a new browse grid on each click, wires double-click to bind the chosen row, and
        /// sets up the columns before opening. FillRecords("Browse") fills the grid asynchronously;
        /// the completion handler sees the "Browse" user state, loads the grid and adds it as a new
        /// tab.
        /// </summary>
        private void btnBasic_BrowseClick(object sender, BasicButtonArgs e)
        {
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            CreateBrowseWindow();
            mSearchBox.Open(true);
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            mSearchBox.VerticalAlignment = System.Windows.VerticalAlignment.Center;
            FillRecords("Browse");
        }
        /// <summary>
        /// Same setup as Browse but without the double-click handler. The completion handler,
        /// seeing user state "Excel", loads the grid and exports it.
        /// </summary>
        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            mSearchBox = new SearchBox();
            CreateBrowseWindow();
            mSearchBox.Open(true);
            FillRecords("Excel");
        }
        /// <summary>
        /// Space toggles the depository drop-down: it closes an open popup and opens a closed one.
        /// </summary>
        private void ccboDepository_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (ccboDepository.IsPopupOpen)
                { ccboDepository.ClosePopup(); }
                else
                {
                    ccboDepository.ShowPopup();
                }
            }
        }
        /// <summary>
        /// Prepares the print-options window. It hooks the Range/UDS switch, enables the Report
        /// button, clears every range field, selects output index 2 with file name "DP", and checks
        /// whole list, alphabetical and master report. FillRecords("Print") starts before the modal
        /// ShowDialog, and its completion handler focuses the output selector. The navigation bar's
        /// OK then calls OkClick.
        /// </summary>
        private void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {
            nchkRangeUDS.SelectedIndexChangedHandler += new CheckboxRangeUDS.RangeUDSChangedEventHandler(nchkRangeUDS_SelectedIndexChangedHandler);
            DpMasterPrint = new BaseDXWindow();
            DpMasterPrint._CurrActionControl = this.navCrud;
            navCrud.EnableButton(ButtonType.Report, true);
            cboSlctOtput.ReadOnlyTextFile = true;
            cboSlctOtput.IsEnableFileName = true;
            cboSlctOtput.ComboSelectedIndex = 2;
            cboSlctOtput.TextFileName = "DP";
            txtFrom.Text = string.Empty;
            txtTo.Text = string.Empty;
            txtFromName.Text = string.Empty;
            txtToName.Text = string.Empty;
            txtUdsSelection.Text = string.Empty;
            nchkEntireAc.IsChecked = true;
            nchkAlphSlctn.IsChecked = true;
            nchkMasterReport.IsChecked = true;
            FillRecords("Print");
            DpMasterPrint.Title = "Depository Participant Details Printout";
            DpMasterPrint.Content = bzyIndctr;
            DpMasterPrint._CurrActionControl = this.navCrud;
            this.navCrud.EnableButton(ButtonType.Report, true);
            DpMasterPrint.ShowDialog();
        }
        /// <summary>
        /// Space only opens the exchange drop-down; unlike the depository box, it does not close
        /// it.
        /// </summary>
        private void cboExchange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboExchange.ShowPopup();
            }
        }

        /// <summary>
        /// Turns validation of the name box on or off.
        /// </summary>
        void EnableValidationProperty(bool IsValidate)
        {
            ctxtDpName.CausesValidation = IsValidate;
        }

        /// <summary>
        /// Checks the form in a fixed order and stops at the first failure. On failure it shows a
        /// message against the offending box, cancels the crud transaction, clears IsLoading and
        /// returns false. The checks run in this order: name required; code required (always for a
        /// depository, and for a broker only when Financial is checked); pincode not negative;
        /// membership number required for brokers. The branches are chained with else-if, so only
        /// the first matching branch runs.
        /// </summary>
        public bool Validations()
        {
            int lnPincode;
            errorMsg = string.Empty;
            lcTitle = string.Empty;
            // The title word fills the messages, e.g. "Broker Name cannot be Left Empty".
            if (OptionName == "brMasters45")
            {
                lcTitle = "Depository";
            }
            else
            {
                lcTitle = "Broker";
            }
            #region Validations
            if (string.IsNullOrWhiteSpace(ctxtDpName.Text))
            {
                MessageHelper.Show(lcTitle + " Name cannot be Left Empty", "Message", ctxtDpName);
                crud.CancelTransaction();
                IsLoading = false;
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtDpCode.Text))
            {
                if (OptionName == "brMasters45")
                {
                    MessageHelper.Show(lcTitle + " Code cannot be Left Empty", "Message", ctxtDpCode);
                    crud.CancelTransaction();
                    IsLoading = false;
                    return false;
                }
                else if (nchkFinancial.IsChecked == true)
                {
                    MessageHelper.Show(lcTitle + " Code cannot be Left Empty", "Message", ctxtDpCode);
                    crud.CancelTransaction();
                    IsLoading = false;
                    return false;
                }
            }
            else if (!string.IsNullOrWhiteSpace(ntxtPincode.Text) && int.TryParse(ntxtPincode.Text, out lnPincode) && lnPincode < 0)
            {
                MessageHelper.Show("Pincode cannot be Less than Zero", "Message", ntxtPincode);
                crud.CancelTransaction();
                IsLoading = false;
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtMembershipno.Text) && OptionName == "brMasters42")
            {
                MessageHelper.Show("Membership Code can not be Lefty", "Membership Problem", ctxtMembershipno);
                crud.CancelTransaction();
                IsLoading = false;
                return false;
            }
            #endregion
            return true;
        }
        /// <summary>
        /// Maps the crud form state to "Insert" or "Update", validates, and for the depository
        /// option checks that the code matches the chosen depository: a code starting with "IN"
        /// must not be CDSL, and any other code must not be NSDL. If all checks pass, it sends
        /// Assign(str) with CurrCRUDState to the depository or broker update service. The pager is
        /// re-enabled at the start, even when validation later fails.
        /// </summary>
        void SaveClick()
        {
            myPager.IsEnabled = true;
            str = string.Empty;
            if (crud.CurrFormState == FormStates.Insert)
                str = "Insert";
            if (crud.CurrFormState == FormStates.Edit)
                str = "Update";

            IsLoading = true;
            if (Validations())
            {
                if (str == "Update")
                {
                    if (OptionName == "brMasters45")
                    {
                        if (ctxtDpCode.Text.Trim().Length > 1)
                        {
                            // For example, code "IN301234" with CDSL is refused, and so is
                            // "12012345" with NSDL, while "IN301234" with NSDL passes. The first
                            // two characters are compared after trimming.
                            if ((ctxtDpCode.Text.Trim().Substring(0, 2) == "IN" && ccboDepository.DisplayText == "CDSL")
                                || (ctxtDpCode.Text.Trim().Substring(0, 2) != "IN" && ccboDepository.DisplayText == "NSDL"))
                            {
                                IsLoading = false;
                                MessageHelper.Show("Depository specified is Incorrect", "Message", ccboDepository);
                                crud.CancelTransaction();
                                return;
                            }
                        }
                        else
                        {
                            // Here the trimmed code has at most one character, so the text can
                            // never equal "IN". As a result NSDL is always refused and CDSL is
                            // accepted.
                            if ((ctxtDpCode.Text == "IN" && ccboDepository.DisplayText == "CDSL")
                                || (ctxtDpCode.Text != "IN" && ccboDepository.DisplayText == "NSDL"))
                            {
                                IsLoading = false;
                                MessageHelper.Show("Depository specified is Incorrect", "Message", ccboDepository);
                                crud.CancelTransaction();
                                return;
                            }
                        }
                    }
                }
                else
                {
                    // The insert path repeats the update path's depository check unchanged.
                    if (OptionName == "brMasters45")
                    {
                        if (ctxtDpCode.Text.Trim().Length > 1)
                        {
                            if ((ctxtDpCode.Text.Trim().Substring(0, 2) == "IN" && ccboDepository.DisplayText == "CDSL")
                                || (ctxtDpCode.Text.Trim().Substring(0, 2) != "IN" && ccboDepository.DisplayText == "NSDL"))
                            {
                                IsLoading = false;
                                MessageHelper.Show("Depository specified is Incorrect", "Message", ccboDepository);
                                crud.CancelTransaction();
                                return;
                            }
                        }
                        else
                        {
                            if ((ctxtDpCode.Text == "IN" && ccboDepository.DisplayText == "CDSL")
                                || (ctxtDpCode.Text != "IN" && ccboDepository.DisplayText == "NSDL"))
                            {
                                IsLoading = false;
                                MessageHelper.Show("Depository specified is Incorrect", "Message", ccboDepository);
                                crud.CancelTransaction();
                                return;
                            }
                        }
                    }
                }
                // A new client is created for each save; its completion handler detaches itself
                // and shows the result.
                mClient = ServiceFactory.CreateMasterClient();
                if (OptionName == "brMasters45")
                {
                    mClient.UpdateDpMasterCompleted += new EventHandler<UpdateDpMasterCompletedEventArgs>(mClient_UpdateDpMasterCompleted);
                    mClient.UpdateDpMasterAsync(Assign(str), CurrCRUDState, null);
                }
                else
                {
                    mClient.UpdateBrokerMasterCompleted += new EventHandler<UpdateBrokerMasterCompletedEventArgs>(mClient_UpdateBrokerMasterCompleted);
                    mClient.UpdateBrokerMasterAsync(Assign(str), CurrCRUDState, null);
                }
            }
        }
        /// <summary>
        /// Clears and unlocks the form for a new record. Two async calls start here: one loads the
        /// exchange list into cboExchange, and the other fetches the next internal code into
        /// lcDpInternalcode or lcBrokerInternalcode for Assign. Only brokers see the exchange
        /// combo; the exchange text box is hidden because Assign reads CODE from the combo's
        /// selected item on insert.
        /// </summary>
        void AddClick()
        {
            try
            {
                myPager.IsEnabled = false;
                EnabledControls(false);
                // Passing false clears the record fields rather than the print range boxes, and
                // the pincode resets to "0".
                ContentOfControlsClear(false);

                GetExchMast();
                CreateInternalCode();

                if (OptionName == "brMasters42")
                {
                    cboExchange.Visibility = Visibility.Visible;
                    cboExchange.IsEnabled = true;
                    ctxtExchange.Visibility = Visibility.Collapsed;
                }
                MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                 {
                     ctxtDpName.Focus();
                 });
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends the WHERE clause to the depository or broker criteria service, with the grid
        /// emptied and the loading panel shown until the completion handler clears it. An empty
        /// filter only switches the panel off.
        /// </summary>
        void SearchClick(string p_Filter)
        {
            if (p_Filter != string.Empty)
            {
                frmSearch.ItemsSource = null;
                frmSearch.GridControl.ShowLoadingPanel = true;
                mClient = ServiceFactory.CreateMasterClient();
                if (OptionName == "brMasters45")
                {
                    mClient.getDpAccCriteriaCompleted += new EventHandler<getDpAccCriteriaCompletedEventArgs>(mClient_getDpAccCriteriaCompleted);
                    mClient.getDpAccCriteriaAsync(p_Filter, null);
                }
                else
                {
                    mClient.getBrokerAccCriteriaCompleted += new EventHandler<getBrokerAccCriteriaCompletedEventArgs>(mClient_getBrokerAccCriteriaCompleted);
                    mClient.getBrokerAccCriteriaAsync(p_Filter, null);
                }
            }
            else
            {
                frmSearch.GridControl.ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// Requests the exchange master list; loImport_getExchangeMasterCompleted binds it to
        /// cboExchange.
        /// </summary>
        void GetExchMast()
        {
            loImport = ServiceFactory.CreateImportClient();
            loImport.getExchangeMasterCompleted += new EventHandler<ImportProxy.getExchangeMasterCompletedEventArgs>(loImport_getExchangeMasterCompleted);
            loImport.getExchangeMasterAsync(null);
        }
        /// <summary>
        /// Defines the search dialog's seven columns as parallel pipe-separated lists (header,
        /// bound field, visible, width, type C or N, summary), and has a SearchBox generate them on
        /// frmSearch's grid. Every list must keep the same number of entries in the same order. The
        /// broker view binds the DepositoryName and DpCode fields under broker headers, because
        /// both options share the DpMasterSC row type.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                if (OptionName == "brMasters45")
                {
                    FieldHeader = "Depository Name|Dp Code|Contact Person 1|Contact Person 2|City|State|Pincode";
                    FieldName = "DepositoryName|DpCode|ContactPerson1|ContactPerson2|City|State|PinCode";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "260|120|120|120|100|90|90";
                    DataType = "C|C|C|C|C|C|N";
                    ColumnSummary = "N|N|N|N|N|N|N";
                }
                else
                {
                    FieldHeader = "Broker Name|Broker Code|Membership|Exchange|City|State|Pincode";
                    FieldName = "DepositoryName|DpCode|Membership|CODE|City|State|PinCode";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "260|120|120|120|100|90|90";
                    DataType = "C|C|C|C|C|C|N";
                    ColumnSummary = "N|N|N|N|N|N|N";
                }
                generateCol = new SearchBox();
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl, "", false, "", "");

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Reloads the first record and locks the fields.
        /// </summary>
        void CancelClick()
        {
            FillRecords("Normal");
            EnabledControls(true);
        }

        #region Validate
        /// <summary>
        /// Validation callback. An empty value is marked invalid with the message "Enter " plus the
        /// event source; a null value counts as empty, because Convert.ToString turns it into an
        /// empty string.
        /// </summary>
        private void GenerateError(object sender, ValidationEventArgs e)
        {
            if (Convert.ToString(e.Value) == string.Empty)
            {
                e.IsValid = false;
                e.ErrorContent = "Enter " + e.Source;
            }
        }
        #endregion

        #endregion crud

        #region printer
        /// <summary>
        /// Checks the print options and builds the SQL fragment passed on to the report service. It
        /// returns false after showing all collected messages at once. The first matching case
        /// wins: whole list gives only an ORDER BY; Alphabetical unchecked gives a name range from
        /// txtFrom/txtTo; UDS gives an IN list of codes; anything else gives a range from the
        /// From/To name boxes. The sort column is CDEPOSITORYNAME when the report output reads
        /// "Alphabetical", and CDPCODE otherwise.
        /// </summary>
        public bool ValidateControls(out string vMainSring, string vCalledFrom = "Page")
        {
            Boolean vProceedWithPrintResult = false;
            lo_MsgStr = string.Empty;
            vMainSring = string.Empty;

            // A blank output file name is only recorded as a message. The fragment is still built,
            // but the message alone makes the method return false.
            if (string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName.ToString().Trim()))
            {
                lo_MsgStr = "File Name cannot be Left Empty." + Environment.NewLine;
            }

            if (nchkEntireAc.IsChecked == true)
            {
                vMainSring = " Order by " + (cboRepOutput.Text.ToString() == "Alphabetical" ? "CDEPOSITORYNAME" : "CDPCODE");
            }
            else if (nchkAlphSlctn.IsChecked == false)
            {
                if (string.IsNullOrWhiteSpace(txtFrom.Text))
                {
                    lo_MsgStr = "Depository From Code cannot be Left Empty " + Environment.NewLine;
                }

                if (string.IsNullOrWhiteSpace(txtTo.Text))
                {
                    lo_MsgStr += "Depository To Code cannot be Left Empty " + Environment.NewLine;
                }

                if (string.IsNullOrWhiteSpace(lo_MsgStr))
                {
                    // For example, From "A" and To "M" with alphabetical output give "and
                    // CDEPOSITORYNAME >='A' and CDEPOSITORYNAME<='M' Order by CDEPOSITORYNAME".
                    vMainSring = "and CDEPOSITORYNAME >='" + EscapeSqlValue(txtFrom.Text) + "'" +
                        " and CDEPOSITORYNAME<='" + EscapeSqlValue(txtTo.Text) +
                        "' Order by " + (cboRepOutput.Text.ToString() == "Alphabetical" ? "CDEPOSITORYNAME" : "CDPCODE");
                }
            }
            else if (nchkRangeUDS.SelectedItem == "UDS")
            {
                if (string.IsNullOrWhiteSpace(txtUdsSelection.Text))
                {
                    lo_MsgStr = "User defined Codes cannot be Left Empty " + Environment.NewLine;
                }
                else
                {
                    // Each comma-separated code is escaped and quoted but not trimmed. "IN01,IN02"
                    // becomes 'IN01','IN02', and a space after a comma stays inside the quotes.
                    lstStr = txtUdsSelection.Text.Split(',').ToList().Select(x => string.Format("\'{0}\'", EscapeSqlValue(x))).ToList();
                    vMainSring = vMainSring + " and CDPCODE IN (" + string.Join(",", lstStr) + ") Order by " + (cboRepOutput.Text.ToString() == "Alphabetical" ? "CDEPOSITORYNAME" : "CDPCODE");
                }
            }
            else
            {
                if (string.IsNullOrWhiteSpace(txtFromName.Text))
                {
                    lo_MsgStr = "Depository From Name cannot be Left Empty " + Environment.NewLine;
                }

                if (string.IsNullOrWhiteSpace(txtToName.Text))
                {
                    lo_MsgStr += "Depository To Name cannot be Left Empty" + Environment.NewLine;
                }

                if (string.IsNullOrWhiteSpace(lo_MsgStr))
                {
                    vMainSring = "and CDEPOSITORYNAME >='" + EscapeSqlValue(txtFromName.Text) + "'"
                        + " and CDEPOSITORYNAME <='" + EscapeSqlValue(txtToName.Text)
                        + "' Order by " + (cboRepOutput.Text.ToString() == "Alphabetical" ? "CDEPOSITORYNAME" : "CDPCODE");

                }
            }

            // Any collected text, even one message, blocks the print request.
            if (lo_MsgStr != string.Empty)
            {
                MessageHelper.Show(lo_MsgStr);
                vProceedWithPrintResult = false;
            }
            else
            {
                vProceedWithPrintResult = true;
            }
            return vProceedWithPrintResult;
        }
        #endregion

        #region Browse
        /// <summary>
        /// Sets up the browse grid's columns as parallel arrays that must line up entry for entry:
        /// 19 for depositories and 20 for brokers. Each list ends with NROWNUMBER, hidden but read
        /// by the double-click handler. The report code passed first differs by option. The
        /// depository view hides InternalCode with width 0; Pincode is the only numeric column in
        /// both.
        /// </summary>
        private void CreateBrowseWindow()
        {
            if (OptionName == "brMasters45")
            {
                mSearchBox.SetReportCode("492");
                mSearchBox.SearchTitle = "Browse Depository Participant Data";
                mSearchBox.SetFieldName(new String[] {"DepositoryName","DpCode","Depository","InternalCode","ContactPerson1",
                                                            "ContactPerson2","Address1","Address2","Address3","City","State","PinCode",
                                                            "OfficeTelephone1","OfficeTelephone2","OfficeTelephone3",
                                                            "Fax","Mobile","Pager","NROWNUMBER"});
                mSearchBox.SetFieldHeader(new String[] {"Depository Name","Depository Code","Depository","Internal Code","Contact Person 1","Contact Person 2",
                                                            "Address 1","Address 2","Address 3","City","State","Pincode",
                                                            "Telephone No. 1","Telephone No. 2","Telephone No. 3",
                                                            "Fax","Mobile","Pager","NROWNUMBER"});
                mSearchBox.SetDataType(new String[] {"C","C","C","C","C","C","C","C","C","C","C","N",
                                                        "C","C","C","C","C","C","C"});
                mSearchBox.SetColumnVisible(new String[] {"Y","Y","Y","N","Y","Y","Y","Y","Y","Y","Y","Y",
                                                            "Y","Y","Y","Y","Y","Y","N"});
                mSearchBox.SetColumnSummary(new String[] {"N","N","N","N","N","N","N","N","N","N","N","N",
                                                            "N","N","N","N","N","N","N"});
                mSearchBox.SetColumnWidth(new String[] {"240","100","90","0","150","150","250","250","250","90","100",
                                                            "100","100","100","100","100","100","100","0"});
            }
            else
            {
                mSearchBox.SetReportCode("493");
                mSearchBox.SearchTitle = "Browse Broker Master Data";
                mSearchBox.SetFieldName(new String[] {"InternalCode","DpCode","DepositoryName","CODE","Membership","Address1","Address2","Address3",
                                                            "City","State","PinCode",
                                                            "OfficeTelephone1","OfficeTelephone2","OfficeTelephone3",
                                                            "Fax","Mobile","Pager","Defaulter","Fareflect","NROWNUMBER"});
                mSearchBox.SetFieldHeader(new String[] {"Code","Broker Code","Broker Name","Exchange","Membership","Address1","Address2","Address3","City",
                                                            "State","Pincode",
                                                            "Office Telephone1","Office Telephone2","Office Telephone3",
                                                            "Fax","Mobile","Pager", "Defaulter","Fareflect","Row Number"});
                mSearchBox.SetDataType(new String[] {"C","C","C","C","C","C","C","C","C","C","N",
                                                        "C","C","C","C","C","C","C","C","C"});
                mSearchBox.SetColumnVisible(new String[] {"Y","Y","Y","Y","Y","Y","Y","Y","Y","Y","Y",
                                                            "Y","Y","Y","Y","Y","Y","Y","Y","N"});
                mSearchBox.SetColumnSummary(new String[] {"N","N","N","N","N","N","N","N","N","N","N",
                                                            "N","N","N","N","N","N","N","N","N"});
                mSearchBox.SetColumnWidth(new String[] {"100","100","220","60","100","150","150","150","100","100",
                                                            "90","100","100","100","100","100","100","100","100","100"});
            }
            mSearchBox.ShowColumnChooser(false);
        }
        #endregion

        #region ExcelFile
        /// <summary>
        /// Exports the browse grid when it has at least one visible row, showing a wait cursor
        /// during the export and any message the exporter returns. An empty grid only gets a
        /// notice.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (mSearchBox.GridControl.VisibleRowCount > 0)
            {
                this.Cursor = Cursors.Wait;
                sRepHdr = "Depository Master Details for Year : " + CurrentCompany.FinancialYear;
                lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "DpMaster", "DpMaster", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export Done", "");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
            }
        }
        #endregion ExcelFile

        #region General Methods
        /// <summary>
        /// Doubles every single quote so the value can sit inside a quoted SQL literal: "O'Brien"
        /// becomes "O''Brien". Null is returned as null.
        /// </summary>
        private static string EscapeSqlValue(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }
        /// <summary>
        /// Passing true puts the form in view mode (text fields read-only, selectors disabled);
        /// passing false puts it in edit mode. Nothing changes while the print-options window is
        /// visible. ctxtDpCode is always re-enabled here, so a caller that wants it disabled must
        /// do that afterwards. The exchange controls are touched only for the broker option.
        /// </summary>
        private void EnabledControls(Boolean cStatus,string vControlName="MyControl")
        {
            try
            {
                if (!wndPrintOption.IsVisible)
                {
                    if (OptionName == "brMasters42")
                    {
                        ctxtExchange.IsReadOnly = cStatus;
                        cboExchange.IsEnabled = !cStatus;
                    }
                    ctxtDpName.IsReadOnly = cStatus;
                    ctxtDpCode.IsEnabled = true;
                    ctxtDpCode.IsReadOnly = cStatus;
                    ccboDepository.IsEnabled = !cStatus;
                    ctxtContactPerson1.IsReadOnly = cStatus;
                    ctxtContactPerson2.IsReadOnly = cStatus;
                    ctxtHOAddress1.IsReadOnly = cStatus;
                    ctxtHOAddress2.IsReadOnly = cStatus;
                    ctxtHOAddress3.IsReadOnly = cStatus;
                    ctxtCity.IsReadOnly = cStatus;
                    ntxtPincode.IsReadOnly = cStatus;
                    ctxtState.IsReadOnly = cStatus;
                    ctxtTelephone1.IsReadOnly = cStatus;
                    ctxtTelephone2.IsReadOnly = cStatus;
                    ctxtTelephone3.IsReadOnly = cStatus;
                    ctxtFax.IsReadOnly = cStatus;
                    ctxtMobile.IsReadOnly = cStatus;
                    ctxtPager.IsReadOnly = cStatus;
                    ctxtMembershipno.IsReadOnly = cStatus;
                    nchkDefaulter.IsReadOnly = cStatus;
                    nchkFinancial.IsReadOnly = cStatus;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Clears either the print range boxes (IsPrinting true) or every record field. Record
        /// clearing resets the pincode to "0" and unchecks both flags, so Assign sends 0 and "N"
        /// for an untouched new record.
        /// </summary>
        private void ContentOfControlsClear(Boolean IsPrinting = false)
        {
            try
            {
                if (IsPrinting == true)
                {
                    txtFrom.Text = string.Empty;
                    txtFrom.Text = string.Empty;
                    txtTo.Text = string.Empty;
                    txtFromName.Text = string.Empty;
                    txtToName.Text = string.Empty;
                    txtUdsSelection.Text = string.Empty;
                }
                else
                {
                    ctxtDpName.Text = string.Empty;
                    ctxtDpCode.Text = string.Empty;
                    ctxtDpInternalCode.Text = string.Empty;
                    ctxtContactPerson1.Text = string.Empty;
                    ctxtContactPerson2.Text = string.Empty;
                    ctxtHOAddress1.Text = string.Empty;
                    ctxtHOAddress2.Text = string.Empty;
                    ctxtHOAddress3.Text = string.Empty;
                    ctxtCity.Text = string.Empty;
                    ntxtPincode.Text = "0";
                    ctxtState.Text = string.Empty;
                    ctxtTelephone1.Text = string.Empty;
                    ctxtTelephone2.Text = string.Empty;
                    ctxtTelephone3.Text = string.Empty;
                    ctxtFax.Text = string.Empty;
                    ctxtPager.Text = string.Empty;
                    ctxtMobile.Text = string.Empty;
                    ctxtMembershipno.Text = string.Empty;
                    nchkFinancial.IsChecked = false;
                    nchkDefaulter.IsChecked = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Asks the master service for the next internal code for this option; the completion
        /// handler formats and stores it. Until the reply arrives, the stored field keeps its
        /// previous value.
        /// </summary>
        private void CreateInternalCode()
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetInternalCodesCompleted += new EventHandler<GetInternalCodesCompletedEventArgs>(mClient_GetInternalCodesCompleted);
                mClient.GetInternalCodesAsync(OptionName,null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Builds the parameter object sent to the update services from the form. On "Insert", the
        /// internal code comes from the generated value for the option and CODE from cboExchange's
        /// selected item; otherwise both come from the text boxes. Blank text fields are sent as a
        /// single space instead of empty, an empty pincode as 0, and the two checkboxes as "Y" or
        /// "N".
        /// </summary>
        private DpMasterParam Assign(String lcStatus)
        {
            return new DpMasterParam
            {
                FirmNumber = CurrentCompany.Firmnumber,
                InternalCode = (lcStatus == "Insert" ? (OptionName == "brMasters42" ? lcBrokerInternalcode : this.lcDpInternalcode) : this.ctxtDpInternalCode.Text.Trim()),
                DepositoryName = ctxtDpName.Text.Trim(),
                DpCode = ctxtDpCode.Text.Trim(),
                ContactPerson1 = string.IsNullOrWhiteSpace(ctxtContactPerson1.Text) ? " " : ctxtContactPerson1.Text.Trim(),
                ContactPerson2 = string.IsNullOrWhiteSpace(ctxtContactPerson2.Text) ? " " : ctxtContactPerson2.Text.Trim(),
                Address1 = this.ctxtHOAddress1.Text.Trim() != string.Empty ? this.ctxtHOAddress1.Text.Trim() : " ",
                Address2 = this.ctxtHOAddress2.Text.Trim() != string.Empty ? this.ctxtHOAddress2.Text.Trim() : " ",
                Address3 = this.ctxtHOAddress3.Text.Trim() != string.Empty ? this.ctxtHOAddress3.Text.Trim() : " ",
                City = this.ctxtCity.Text.Trim() != string.Empty ? ctxtCity.Text.Trim() : " ",
                State = this.ctxtState.Text.Trim() != string.Empty ? this.ctxtState.Text.Trim() : " ",
                PinCode = this.ntxtPincode.Text != string.Empty ? Convert.ToInt32(this.ntxtPincode.Text) : 0,
                OfficeTelephone1 = this.ctxtTelephone1.Text.Trim() != string.Empty ? this.ctxtTelephone1.Text.Trim() : " ",
                OfficeTelephone2 = this.ctxtTelephone2.Text.Trim() != string.Empty ? this.ctxtTelephone2.Text.Trim() : " ",
                OfficeTelephone3 = this.ctxtTelephone3.Text.Trim() != string.Empty ? this.ctxtTelephone3.Text.Trim() : " ",
                Fax = this.ctxtFax.Text.Trim() != string.Empty ? this.ctxtFax.Text.Trim() : " ",
                Mobile = this.ctxtMobile.Text.Trim() != string.Empty ? this.ctxtMobile.Text.Trim() : " ",
                Pager = this.ctxtPager.Text.Trim() != string.Empty ? this.ctxtPager.Text.Trim() : " ",
                Depository = ccboDepository.DisplayText != string.Empty ? ccboDepository.DisplayText : " ",
                Membership = (!string.IsNullOrWhiteSpace(this.ctxtMembershipno.Text)) ?
                    this.ctxtMembershipno.Text.Trim() : " ",
                Defaulter = (nchkDefaulter.IsChecked == true) ? "Y" : "N",
                Fareflect = (nchkFinancial.IsChecked == true) ? "Y" : "N",
                CODE = lcStatus != "Insert" ? this.ctxtExchange.Text : ((getExchangemaster)this.cboExchange.SelectedItem).CODE
            };
        }
        /// <summary>
        /// Loads the master list for the option, passing cCalledFor both as the call purpose and as
        /// the user state the completion handler routes on. Browse, Excel, Search and Print are
        /// flagged as separate work. Browse and Excel also show the browse grid's loading panel, so
        /// mSearchBox must exist before those calls. The fields are locked first. An option name
        /// other than the two known ones sends no request.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                Boolean IsSeparateWork = false;
                EnabledControls(true);
                if (cCalledFor == "Browse" | cCalledFor == "Excel")
                {
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                    IsSeparateWork = true;
                }
                else if (cCalledFor == "Search")
                {
                    IsSeparateWork = true;
                }
                else if (cCalledFor == "Print")
                {
                    IsSeparateWork = true;
                }
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                if (OptionName == "brMasters45")
                {
                    mClient.GetDpMasterCompleted += new EventHandler<GetDpMasterCompletedEventArgs>(mClient_GetDpMasterCompleted);
                    mClient.GetDpMasterAsync(null, IsSeparateWork, cCalledFor, cCalledFor);
                }
                else if (OptionName == "brMasters42")
                {
                    mClient.GetBrokerMasterCompleted += new EventHandler<GetBrokerMasterCompletedEventArgs>(mClient_GetBrokerMasterCompleted);
                    mClient.GetBrokerMasterAsync(null, IsSeparateWork, cCalledFor, cCalledFor);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Loads one record by row number and binds the first row returned. It subscribes an inline
        /// handler instead of the named fetch handler, so the pager, toolbar-rights and browse
        /// logic of mClient_GetDpMasterCompleted do not run. CurrentRecordNumber is set
        /// immediately, before the reply arrives. In the broker branch the Defaulter and Financial
        /// checkboxes are not set from the row.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnabledControls(true);
                mClient = ServiceFactory.CreateMasterClient();
                if (OptionName == "brMasters45")
                {
                    mClient.GetDpMasterCompleted += (src, e) =>
                    {
                        if (DeCompressor.Execute(e.Result, e.Error, out mDp))
                        {

                            if (mDp.Count > 0)
                            {
                                LayoutRoot.DataContext = mDp[0];
                            }
                        }
                    };
                    mClient.GetDpMasterAsync(nRecordNo, false, "View", "FetchRecords");
                }
                else if (OptionName == "brMasters42")
                {
                    mClient.GetBrokerMasterCompleted += (src, e) =>
                    {

                        if (DeCompressor.Execute(e.Result, e.Error, out mDp))
                        {

                            if (mDp.Count > 0)
                            {
                                LayoutRoot.DataContext = mDp[0];
                            }
                        }
                    };
                    mClient.GetBrokerMasterAsync(nRecordNo, false, "View", "FetchRecords");
                }
                CurrentRecordNumber = nRecordNo;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// When the dialog reports a completed pick and a row is selected, binds that row, sets the
        /// pager to its NROWNUMBER and hides the dialog so it can be reused. No service call is
        /// made.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    oSelectedDp = frmSearch.GridControl.SelectedItem as DpMasterSC;
                    if (oSelectedDp != null)
                    {
                        completedWork = false;
                        LayoutRoot.DataContext = oSelectedDp;
                        CurrentRecordNumber = oSelectedDp.NROWNUMBER;
                        myPager._CurrRec = CurrentRecordNumber.Value;
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                        frmSearch.Hide();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Routes a report request by user state. "Window Preview" goes to the report-data service;
        /// any other state, such as File, Printer, Dos Preview, or "Search" from the selection
        /// dialog, goes to the master service. The busy indicator is set before the call and
        /// cleared by the matching completion handler. The selection grid is emptied first so stale
        /// rows do not show while loading.
        /// </summary>
        public void getDpDetails(string vMainString, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            try
            {
                lo_UdsWnd.GridControl.ItemsSource = null;
                if (vUserState == "Window Preview")
                {
                    loWebServer = ServiceFactory.CreateMyReportsClient();
                    bzyIndctr.IsBusy = true;
                    loWebServer.getDpDetailsCompleted += new EventHandler<ReportDataProxy.getDpDetailsCompletedEventArgs>(loWebServer_getDpDetailsCompleted);
                    loWebServer.getDpDetailsAsync(vMainString, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
                }
                else
                {
                    bzyIndctr.IsBusy = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getDpDetailsCompleted += new EventHandler<MasterProxy.getDpDetailsCompletedEventArgs>(mClient_getDpDetailsCompleted);
                    mClient.getDpDetailsAsync(vMainString, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
                }
            }
            catch (Exception ex)
            {
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Requests the depository list; the completion handler binds it to ccboDepository and
        /// selects the first entry.
        /// </summary>
        public void FillDepository()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetDpLookupCompleted += new EventHandler<GetDpLookupCompletedEventArgs>(mClient_GetDpLookupCompleted);
            mClient.GetDpLookupAsync(null);
        }

        /// <summary>
        /// Runs when OK is pressed in the print options. It closes the options window, validates,
        /// and requests the report, using the output choice as both action and user state. "File"
        /// maps to call source "Page", and every other output to "Window". A blank file name is
        /// sent as a single space, and the company argument is CurrentCompany.Telnofen.
        /// </summary>
        void OkClick()
        {
            try
            {
                vMainString = string.Empty;
                lcOptionSelected = string.Empty;
                wndPrintOption.Close();

                if (cboSlctOtput.SelectedItem.Equals("File"))
                {
                    lcOptionSelected = "Page";
                }
                else
                {
                    lcOptionSelected = "Window";
                }

                if (ValidateControls(out vMainString, lcOptionSelected))
                {
                    getDpDetails(vMainString, string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName.ToString()) ? " " : cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), CurrentCompany.Telnofen.ToString(), cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.SelectedItem.ToString());
                }
            }
            catch (Exception ex)
            {
                bzyIndctr.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// Print state shared between OkClick and the report handlers: the SQL fragment, the call
        /// source and the returned zip name.
        /// </summary>
        string vMainString = string.Empty;
        string lcOptionSelected = string.Empty;
        string gcFileName = string.Empty;
        #endregion

        #region Service Client Events

        /// <summary>
        /// Handles master-service report output by user state. "File" asks for confirmation, then
        /// saves the zip through a save dialog; pressing Cancel on the "saved" message opens the
        /// file through DeCompressor.UnZipFileOpen. "Printer" and "Dos Preview" pass the zip to
        /// PrintFactory.PrintData with different mode arguments. "Search" unpacks the rows into the
        /// selection dialog's grid.
        /// </summary>
        void mClient_getDpDetailsCompleted(object sender, MasterProxy.getDpDetailsCompletedEventArgs e)
        {
            mClient.getDpDetailsCompleted -= new EventHandler<MasterProxy.getDpDetailsCompletedEventArgs>(mClient_getDpDetailsCompleted);

            gcFileStream = e.Result.ZipStream;
            gcFileName = e.Result.ZipName;
            DpMasterPrint.Hide();
            if (e.UserState.Equals("File"))
            {
                bzyIndctr.IsBusy = false;
                ErrorWindow.Result lobjResult = MessageHelper.Show("Do you want to create File?", "Confirmation", MsgBoxBtnType.YesNo);
                if (lobjResult == ErrorWindow.Result.Yes)
                {
                    SaveFileDialog objSave = new SaveFileDialog();
                    objSave.DefaultExt = "*.zip";
                    objSave.Filter = "All files (*.Zip)|*.Zip";
                    objSave.DefaultFileName = cboSlctOtput.TextFileName + ".zip";
                    objSave.FilterIndex = 1;
                    if (objSave.ShowDialog() == true)
                    {
                        // BinaryWriter.Close also closes the stream returned by OpenFile.
                        BinaryWriter writer = new BinaryWriter(objSave.OpenFile());
                        writer.Write(gcFileStream);
                        writer.Close();
                        ErrorWindow.Result lobjResult1 = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.OK_CANCEL);
                        if (lobjResult1 == ErrorWindow.Result.Cancel)
                            DeCompressor.UnZipFileOpen(objSave.FileName);
                    }
                }
            }
            else if (e.UserState.Equals("Printer"))
            {
                bzyIndctr.IsBusy = false;
                PrintFactory.PrintData(cboSlctOtput.TextFileName, gcFileStream, 1);
            }
            else if (e.UserState.Equals("Dos Preview"))
            {
                bzyIndctr.IsBusy = false;
                ErrorWindow.Result lobjResult = MessageHelper.Show("Do you want to open DOS Preview?", "Confirmation", MsgBoxBtnType.YesNo);
                if (lobjResult == ErrorWindow.Result.Yes)
                {
                    byte[] objFileStream = e.Result.ZipStream;
                    string objFileName = e.Result.ZipName;
                    PrintFactory.PrintData(objFileName, objFileStream, 4);
                }
            }
            else if (e.UserState.Equals("Search"))
            {
                bzyIndctr.IsBusy = false;
                if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
                {
                    
                    // The rows travel inside the first container's ListItem and are unpacked as
                    // DpMasterSC.
                    lo_DpList = DeCompressor.Execute<List<DpMasterSC>>(mContainer[0].ListItem, "");
                    if (lo_DpList.Count > 0)
                    {
                        lo_UdsWnd.GridControl.ItemsSource = lo_DpList;
                    }
                    else
                    {
                        // An empty list shows "Records does not Exist" once; IsRefreshClick then
                        // suppresses the message for later empty reloads.
                        if (!lo_UdsWnd.IsRefreshClick)
                        {
                            MessageHelper.Show("Records does not Exist");
                            lo_UdsWnd.IsRefreshClick = true;
                        }
                    }
                    lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                }
            }
        }

        /// <summary>
        /// Works out the action from the crud form state, not from CurrCRUDState. For insert or
        /// update it stops if an error remains; otherwise the user confirms "Record
        /// &lt;CurrCRUDState&gt; Successfully.". After an update the form returns to view mode.
        /// After an insert it is cleared, a new internal code is requested and the transaction is
        /// cancelled so another record can be entered. For delete, success reloads the first record
        /// and resets the pager to 1.
        /// </summary>
        void mClient_UpdateDpMasterCompleted(object sender, UpdateDpMasterCompletedEventArgs e)
        {
            mClient.UpdateDpMasterCompleted -= new EventHandler<UpdateDpMasterCompletedEventArgs>(mClient_UpdateDpMasterCompleted);
            string str = string.Empty;
            if (crud.CurrFormState == FormStates.Insert)
                str = "Insert";
            if (crud.CurrFormState == FormStates.Edit)
                str = "Update";
            if (crud.CurrFormState == FormStates.Delete)
                str = "Delete";
            IsLoading = false;

            if (str != "Delete")
            {
                // If ErrorHandle passes while an error object is still present, its message is
                // shown and the handler returns with nothing else done.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Error != null)
                    {
                        MessageHelper.Show(e.Error.Message);
                        return;
                    }
                    ErrorWindow.Result objResult = MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Depository Participant", MsgBoxBtnType.Ok);
                    if (objResult == ErrorWindow.Result.Ok)
                    {
                        if (str.ToUpperInvariant() == "UPDATE")
                        {
                            EnabledControls(true);
                        }
                        else
                        {
                            ContentOfControlsClear(false);
                            CreateInternalCode();
                            myPager.IsEnabled = false;

                            MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                            {
                                ctxtDpName.Focus();
                            });
                            crud.CancelTransaction();
                        }
                    }
                    // Focus is queued again whatever button the user pressed.
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                    {
                        ctxtDpName.Focus();
                    });
                }
                else
                {
                    // When ErrorHandle rejects the reply, the transaction is cancelled and the
                    // form keeps its current contents.
                    crud.CancelTransaction();
                }
            }
            else
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    FillRecords("Normal");
                    EnabledControls(true);
                    CurrentRecordNumber = 1;
                    myPager._CurrRec = CurrentRecordNumber.Value;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                    // The message names the crud form state, e.g. "Delete Successfully.".
                    MessageHelper.Show((crud.CurrFormState) + " Successfully.", "Depository Participant");
                    myPager.IsEnabled = true;
                }
            }
        }

        /// <summary>
        /// Same flow as the depository update handler, with "Broker Master" as the message title.
        /// </summary>
        void mClient_UpdateBrokerMasterCompleted(object sender, UpdateBrokerMasterCompletedEventArgs e)
        {
            mClient.UpdateBrokerMasterCompleted -= new EventHandler<UpdateBrokerMasterCompletedEventArgs>(mClient_UpdateBrokerMasterCompleted);
            string str = string.Empty;
            if (crud.CurrFormState == FormStates.Insert)
                str = "Insert";
            if (crud.CurrFormState == FormStates.Edit)
                str = "Update";
            if (crud.CurrFormState == FormStates.Delete)
                str = "Delete";
            IsLoading = false;
            if (str != "Delete")
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Error != null)
                    {
                        MessageHelper.Show(e.Error.Message);
                        return;
                    }
                    ErrorWindow.Result objResult = MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Broker Master", MsgBoxBtnType.Ok);
                    if (objResult == ErrorWindow.Result.Ok)
                    {
                        if (str.ToUpperInvariant() == "UPDATE")
                        {
                            EnabledControls(true);
                        }
                        else
                        {
                            ContentOfControlsClear(false);
                            CreateInternalCode();
                            myPager.IsEnabled = false;
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                            {
                                ctxtDpName.Focus();
                            });
                            crud.CancelTransaction();
                        }

                    }
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                    {
                        ctxtDpName.Focus();
                    });
                }
                else
                {
                    crud.CancelTransaction();
                }
            }
            else
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    FillRecords("Normal");
                    EnabledControls(true);
                    CurrentRecordNumber = 1;
                    myPager._CurrRec = CurrentRecordNumber.Value;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                    MessageHelper.Show((crud.CurrFormState) + " Successfully.", "Broker Master");
                    myPager.IsEnabled = true;
                }
            }

        }

        /// <summary>
        /// Rebuilds the search columns and then binds the rows. A failed call or failed unpacking
        /// clears the grid and shows "No Data Found" once, until IsRefreshClick is reset. A
        /// successful empty list leaves the grid empty without any message.
        /// </summary>
        void mClient_getDpAccCriteriaCompleted(object sender, getDpAccCriteriaCompletedEventArgs e)
        {
            mClient.getDpAccCriteriaCompleted -= new EventHandler<getDpAccCriteriaCompletedEventArgs>(mClient_getDpAccCriteriaCompleted);

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out DpList,false,"",""))
            {
                frmSearch.Columns.Clear();
                GridColumnGenerator();
                if (DpList.Count > 0)
                {
                    frmSearch.ItemsSource = DpList;
                }
            }
            else
            {
                frmSearch.ItemsSource = null;
                if (!frmSearch.IsRefreshClick)
                {
                    MessageHelper.Show("No Data Found");
                    frmSearch.IsRefreshClick = true;
                }
            }
            frmSearch.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Formats the first returned code: "125" becomes "Dp-0000125" or "Br-0000125", and a code
        /// of seven or more digits is kept as it is. No rows or a failed call leave the stored code
        /// unchanged.
        /// </summary>
        void mClient_GetInternalCodesCompleted(object sender, GetInternalCodesCompletedEventArgs e)
        {
            try
            {
                mClient.GetInternalCodesCompleted -= new EventHandler<GetInternalCodesCompletedEventArgs>(mClient_GetInternalCodesCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mDpIcode))
                {
                    if (mDpIcode.Count > 0)
                    {
                        string lcicode = mDpIcode[0].Internalcode;
                        if (OptionName == "brMasters45")
                        {
                            lcDpInternalcode = "Dp-" + lcicode.PadLeft(7,'0');
                        }
                        else
                        {
                            lcBrokerInternalcode = "Br-" + lcicode.PadLeft(7, '0');
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the depository lookup and selects the first item, so the combo has a value before
        /// the first record is shown or a new one is added.
        /// </summary>
        void mClient_GetDpLookupCompleted(object sender, GetDpLookupCompletedEventArgs e)
        {
            mClient.GetDpLookupCompleted -= new EventHandler<GetDpLookupCompletedEventArgs>(mClient_GetDpLookupCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out DpLookupList,true,"",""))
            {
                ccboDepository.ItemsSource = DpLookupList;
                ccboDepository.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Handles every GetDpMasterAsync started by FillRecords. It clears IsLoading and applies
        /// the returned role rights to the toolbar. On success it sets the pager range and routes
        /// by user state: Browse and Excel fill the browse grid (Browse adds it as a tab, Excel
        /// exports it with a header naming the financial year), and any other state binds the first
        /// row. On error the routing is skipped, but the role rights are still applied.
        /// </summary>
        void mClient_GetDpMasterCompleted(object sender, GetDpMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetDpMasterCompleted -= new EventHandler<GetDpMasterCompletedEventArgs>(mClient_GetDpMasterCompleted);
            Helper.RoleButton(crud, e.RoleButton);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out DpMasterList,false,"",""))
            {

                if (DpMasterList.Count > 0)
                    MaxRecordNumber = e.vCount;
                // For example, a zip name "DP1.txt" is stored as "DP1".
                vZipFileName = e.Result.ZipName.ToString().Replace(".txt", "");
                myPager.InitializePager(MaxRecordNumber);
                if (e.UserState.Equals("Browse") || e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = DpMasterList;
                    mSearchBox.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
                    if (e.UserState.Equals("Browse"))
                    {
                        AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                    }
                    else
                    {
                        sRepHdr = "Depository Participant Master Details for the Financial Year : " + CurrentCompany.FinancialYear;
                        lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "DpMaster", "DpMaster", sRepHdr, CurrentCompany.Telnofen, "Exchcode|Groupname", "Cyan|Yellow", AppResources.XLVersion, 0);
                        if (!string.IsNullOrWhiteSpace(lcStr))
                            MessageHelper.Show(lcStr, "Export Done", "");
                    }
                }
                else
                {
                    if (DpMasterList != null && DpMasterList.Count > 0)
                        LayoutRoot.DataContext = DpMasterList[0];
                }
                // Focus goes to the output selector for Print and to the name box otherwise.
                // Browse leaves focus alone because its grid opens in a new tab.
                if (!e.UserState.Equals("Browse"))
                {
                    if (e.UserState.Equals("Print"))
                    {
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                        {
                            cboSlctOtput.Focus();
                        });
                    }
                    else
                    {
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                        {
                            ctxtDpName.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Broker counterpart of the depository fetch handler, using the broker export name and
        /// header. When it binds a row, it also sets the Defaulter and Financial checkboxes
        /// directly from the row's flags.
        /// </summary>
        void mClient_GetBrokerMasterCompleted(object sender, GetBrokerMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetBrokerMasterCompleted -= new EventHandler<GetBrokerMasterCompletedEventArgs>(mClient_GetBrokerMasterCompleted);
            DpMast = new List<DpMasterSC>();
            Helper.RoleButton(crud, e.RoleButton);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out DpMast,false,"",""))
            {
               
                if (DpMast.Count > 0)
                    MaxRecordNumber = e.vCount;
                vZipFileName = e.Result.ZipName.ToString().Replace(".txt", "");
                myPager.InitializePager(MaxRecordNumber);
                if (e.UserState.Equals("Browse") || e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = DpMast;
                    mSearchBox.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
                    if (e.UserState.Equals("Browse"))
                    {
                        AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                    }
                    else
                    {
                        sRepHdr = "Broker Master Details for the Financial Year : " + CurrentCompany.FinancialYear;
                        lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "BrokMaster", "BrokMaster", sRepHdr, CurrentCompany.Telnofen, "Exchcode|Groupname", "Cyan|Yellow", AppResources.XLVersion, 0);
                        if (!string.IsNullOrWhiteSpace(lcStr))
                            MessageHelper.Show(lcStr, "Export Done", "");
                    }
                }
                else
                {
                    if (DpMast != null && DpMast.Count > 0)
                    {
                        LayoutRoot.DataContext = DpMast[0];
                        // Any value other than "N", including "Y" or null, checks the box.
                        if (DpMast[0].Defaulter == "N")
                            nchkDefaulter.IsChecked = false;
                        else
                            nchkDefaulter.IsChecked = true;

                        if (DpMast[0].Fareflect == "N")
                            nchkFinancial.IsChecked = false;
                        else
                            nchkFinancial.IsChecked = true;
                    }
                }

                if (!e.UserState.Equals("Browse"))
                {
                    if (e.UserState.Equals("Print"))
                    {
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                        {
                            cboSlctOtput.Focus();
                        });
                    }
                    else
                    {
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                        {
                            ctxtDpName.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Binds the exchange list with CODE as both display and value, and selects the first
        /// entry, so an insert that never touches the combo still has an exchange for Assign. A
        /// failed call leaves the combo's earlier contents in place.
        /// </summary>
        void loImport_getExchangeMasterCompleted(object sender, ImportProxy.getExchangeMasterCompletedEventArgs e)
        {
            loImport.getExchangeMasterCompleted -= new EventHandler<ImportProxy.getExchangeMasterCompletedEventArgs>(loImport_getExchangeMasterCompleted);
            IsLoading = false;
            _listExchange = new List<getExchangemaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listExchange,false,"",""))
            {
                cboExchange.DisplayMember = "CODE";
                cboExchange.ValueMember = "CODE";
                cboExchange.ItemsSource = _listExchange;
                cboExchange.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Handles Window Preview output. It closes the options window for any state; then, on
        /// confirmation, it extracts the XML from the zip and opens the DPMASTER report. The report
        /// receives company details, the financial year, the firm number, and the zip name without
        /// ".zip" ("DP1.zip" gives "DP1").
        /// </summary>
        void loWebServer_getDpDetailsCompleted(object sender, ReportDataProxy.getDpDetailsCompletedEventArgs e)
        {
            DpMasterPrint.Close();
            if (e.UserState.Equals("Window Preview"))
            {
                loWebServer.getDpDetailsCompleted -= new EventHandler<ReportDataProxy.getDpDetailsCompletedEventArgs>(loWebServer_getDpDetailsCompleted);
               
                bzyIndctr.IsBusy = false;
                ErrorWindow.Result objResult = MessageHelper.Show("Do you want to open Window Preview?", "Confirmation", MsgBoxBtnType.YesNo);
                if (objResult == ErrorWindow.Result.Yes)
                {
                    DeCompressor.UnZipFile(e.Result, ".xml");
                    var newReport = new FenraTo.Web.Reports.Master.DPMASTER();
                    newReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    newReport.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                    newReport.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                    newReport.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    newReport.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    newReport.Parameters["pcFirmNumber"].Value = CurrentCompany.Firmnumber;
                    new ReportModel(newReport, this);
                }
            }
        }

        /// <summary>
        /// Like the depository criteria handler, but without rebuilding the columns.
        /// </summary>
        void mClient_getBrokerAccCriteriaCompleted(object sender, getBrokerAccCriteriaCompletedEventArgs e)
        {
            mClient.getBrokerAccCriteriaCompleted -= new EventHandler<getBrokerAccCriteriaCompletedEventArgs>(mClient_getBrokerAccCriteriaCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out DpList,false,"",""))
            {
                frmSearch.ItemsSource = null;
                if (DpList.Count > 0)
                {
                    frmSearch.ItemsSource = DpList;
                }
            }
            else
            {
                frmSearch.ItemsSource = null;
                if (!frmSearch.IsRefreshClick)
                {
                    MessageHelper.Show("No Data Found");
                    frmSearch.IsRefreshClick = true;
                }
            }
            frmSearch.GridControl.ShowLoadingPanel = false;
        }

        #endregion
        /// <summary>
        /// Caption of the last search radio button and the WHERE clause built from it.
        /// </summary>
        string lcFilter = string.Empty;
        string tcSubString = string.Empty;
        #region Controls Events
        /// <summary>
        /// Any key toggles the report-output popup, not only Space.
        /// </summary>
        private void cboRepOutput_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (cboRepOutput.IsPopupOpen)
            { cboRepOutput.ClosePopup(); }
            else { cboRepOutput.ShowPopup(); }
        }
        /// <summary>
        /// Limits copies to a one- or two-digit number with a minimum of 1, starting at 1. The
        /// output list is replaced with a filtered copy that drops every item whose Str1 is
        /// "Screen"; this relies on its ItemsSource being a List of tblld.
        /// </summary>
        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            spnNosCopy.spnNoCpy.Mask = "##";
            spnNosCopy.spnNoCpy.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
            spnNosCopy.spnNoCpy.AllowRoundOutOfRangeValue = true;
            spnNosCopy.spnNoCpy.MinValue = 1;
            spnNosCopy.spnNoCpy.Text = "1";
            spnNosCopy.spnNoCpy.Increment = 1;
            if (((System.Collections.IList)this.cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                _MainList = new List<Model.tblld>();
                _MainList = (List<Model.tblld>)this.cboSlctOtput.cboSelectOutput.ItemsSource;
                mobj = this.cboSlctOtput.cboSelectOutput.ItemsSource as List<Model.tblld>;
                mobj = (from obj in _MainList where obj.Str1 != "Screen" select obj).ToList();
                this.cboSlctOtput.cboSelectOutput.ItemsSource = mobj;
            }
        }
        /// <summary>
        /// Quoted codes from the last UDS fragment built by ValidateControls.
        /// </summary>
        List<string> lstStr = null;
        /// <summary>
        /// Changing the output type calls EnabledControls, which does nothing while the options
        /// window is visible.
        /// </summary>
        private void cboSlctOtput_SelectedIndexChangedHandler(object SelectedRecord)
        {
            EnabledControls(true);
        }
        private void btnFromName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("From");

        }
        private void btnToName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("To");
        }
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("UDS");
        }
        /// <summary>
        /// "From" clears both name boxes so a range starts afresh; "To" and "UDS" keep what was
        /// already picked. Columns are rebuilt for the current Range or UDS mode before the modal
        /// dialog opens, and rows load when a radio button is clicked.
        /// </summary>
        private void LoadUDSWindow(string vButtonName)
        {
            if (vButtonName == "From")
            {
                txtFromName.Text = string.Empty;
                txtToName.Text = string.Empty;
            }
            UDSGridColumnGenerator();
            lo_UdsWnd.RadioButtonChecked += new EventHandler(lo_UdsWnd_RadioButtonChecked);
            lo_UdsWnd.ShowDialog();
        }
        /// <summary>
        /// Applies a pick from the selection dialog. In Range mode the first pick fills From; a
        /// later pick fills To unless string.Compare puts it before From. For example, with From
        /// "DELTA", picking "ALPHA" is refused and To is cleared, while "GAMMA" is accepted. In UDS
        /// mode the checked rows' codes are appended to txtUdsSelection. The dialog is then hidden
        /// rather than closed.
        /// </summary>
        void lo_UdsWnd_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    DpMasterSC oSelectedDp = lo_UdsWnd.GridControl.SelectedItem as DpMasterSC;
                    if (oSelectedDp != null)
                    {
                        if (nchkRangeUDS.SelectedItem == "Range")
                        {
                            if (txtFromName.Text == string.Empty)
                            {
                                txtFromName.Text = oSelectedDp.DepositoryName;
                            }
                            else if (txtFromName.Text != null)
                            {
                                if (string.Compare(txtFromName.Text, oSelectedDp.DepositoryName) > 0)
                                {
                                    MessageHelper.Show("End Dp Name Should be greater than Start Dp Name", "Message", txtToName);
                                    txtToName.Text = string.Empty;
                                }
                                else
                                {
                                    txtToName.Text = oSelectedDp.DepositoryName;
                                }
                            }
                        }
                        else if (nchkRangeUDS.SelectedItem == "UDS")
                        {
                            // Gathers every row from all entries of molSelectedItems. A checked
                            // row adds its DpCode unless the text box already contains it.
                            IList<DpMasterSC> lst = new List<DpMasterSC>();
                            string _selectedValuestring = string.Empty;

                            for (short i = 0; i < lo_UdsWnd.molSelectedItems.Count; i++)
                            {
                                KeyValuePair<string, object> item = lo_UdsWnd.molSelectedItems.ElementAt(i);
                                foreach (var val in item.Value as IList<object>)
                                {
                                    lst.Add(val as DpMasterSC);
                                }
                            }
                            foreach (DpMasterSC c in lst)
                            {
                                if (c.NSelect)
                                {
                                    bool _containsValue = txtUdsSelection.Text.Contains(c.DpCode);
                                    if (!_containsValue)
                                    {
                                        _selectedValuestring = _selectedValuestring + c.DpCode + ",";
                                    }
                                }
                                else
                                {
                                    // An unchecked row clears the whole text box, so codes kept
                                    // from earlier picks are dropped.
                                    txtUdsSelection.Text = "";
                                }
                            }

                            if (_selectedValuestring.Length > 0)
                            {
                                string _fInalValue = string.Empty;
                                if (txtUdsSelection.Text != "")
                                {
                                    _fInalValue = txtUdsSelection.Text + ",";
                                }

                                // The trailing comma is removed and the new codes are appended:
                                // text "IN01" with picks IN02 and IN03 becomes "IN01,IN02,IN03".
                                txtUdsSelection.Text = _fInalValue + _selectedValuestring.Substring(0, (_selectedValuestring.Length) - 1);
                            }
                        }
                        lo_UdsWnd.Hide();
                        completedWork = false;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Builds a condition and ORDER BY on depository names, then loads the selection grid
        /// through getDpDetails with action and user state "Search", which ends in the "Search"
        /// branch of mClient_getDpDetailsCompleted. "All" sends only the ORDER BY. The other cases
        /// start with " And", so they continue an existing WHERE clause. "Refresh" and "Confirm"
        /// send nothing.
        /// </summary>
        void lo_UdsWnd_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string mOrderString = string.Empty;
                lo_UdsWnd.DataContext = null;
                string lcFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                if (lcFilter != "Refresh" & lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        mOrderString = " Order by CDEPOSITORYNAME ";
                    else if (lcFilter == "0-9")
                        mOrderString = " And (ascii(substr(CDEPOSITORYNAME, 1,1)) < 65 or ascii(substr(CDEPOSITORYNAME, 1,1)) > 90) Order by CDEPOSITORYNAME ";
                    else
                        mOrderString = mOrderString + " And CDEPOSITORYNAME like '" + EscapeSqlValue(lcFilter) + "%' Order by CDEPOSITORYNAME ";
                    getDpDetails(mOrderString, "", 0, "", "Search", "Search");
                }
            }
            catch (Exception ex)
            {
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Detaches itself and only hides the dialog, so the same instance serves the next
        /// LoadUDSWindow.
        /// </summary>
        void lo_UdsWnd_Closed(object sender, EventArgs e)
        {
            lo_UdsWnd.Closed -= new EventHandler(lo_UdsWnd_Closed);
            lo_UdsWnd.Hide();
        }
        /// <summary>
        /// Cancel in the print options only hides the window.
        /// </summary>
        private void BasicButtons_CancelClick(object sender, BasicButtonArgs e)
        {
            wndPrintOption.Hide();
        }
        private void nchkMasterReport_Checked(object sender, RoutedEventArgs e)
        { }
        private void nchkMasterReport_Unchecked(object sender, RoutedEventArgs e)
        { }

        /// <summary>
        /// Whole-list printing needs no selection. The range and UDS inputs are cleared and
        /// disabled, and alphabetical selection is forced on and locked, so ValidateControls takes
        /// the whole-list branch.
        /// </summary>
        private void nchkEntireAc_Checked(object sender, RoutedEventArgs e)
        {
            nchkRangeUDS.IsEnabledRangeUDS = false;
            txtFromName.IsEnabled = false;
            txtFromName.Text = string.Empty;
            txtToName.IsEnabled = false;
            txtToName.Text = string.Empty;
            txtUdsSelection.IsEnabled = false;
            txtUdsSelection.Text = string.Empty;
            nchkAlphSlctn.IsEnabled = false;
            if (nchkAlphSlctn.IsChecked == false)
            {
                nchkAlphSlctn.IsChecked = true;
            }
        }
        /// <summary>
        /// Re-enables the selection inputs for the current mode: Range opens the name boxes, and
        /// UDS opens the code list.
        /// </summary>
        private void nchkEntireAc_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkRangeUDS.SelectedItem == "Range")
            {
                txtUdsSelection.IsEnabled = false;
                nchkRangeUDS.IsEnabledRangeUDS = true;
                txtFromName.IsEnabled = true;
                txtToName.IsEnabled = true;
                nchkAlphSlctn.IsEnabled = true;
            }
            else
            {
                txtUdsSelection.IsEnabled = true;
                nchkRangeUDS.IsEnabledRangeUDS = true;
                txtFromName.IsEnabled = false;
                txtToName.IsEnabled = false;
                nchkAlphSlctn.IsEnabled = true;
            }
        }
        /// <summary>
        /// Closes and clears the code range boxes. The name and UDS inputs then follow the
        /// whole-list flag and the Range/UDS choice, matching the branch ValidateControls will
        /// take.
        /// </summary>
        private void nchkAlphSlctn_Checked(object sender, RoutedEventArgs e)
        {
            txtFrom.IsReadOnly = true;
            txtFrom.IsEnabled = false;
            txtFrom.Text = string.Empty;
            txtTo.IsReadOnly = true;
            txtTo.IsEnabled = false;
            txtTo.Text = string.Empty;
            if (nchkEntireAc.IsChecked == true)
            {
                nchkRangeUDS.IsEnabledRangeUDS = false;
                txtUdsSelection.IsEnabled = false;
                txtFromName.IsEnabled = false;
                txtToName.IsEnabled = false;
            }
            else
            {
                nchkRangeUDS.IsEnabledRangeUDS = true;
                if (nchkRangeUDS.SelectedItem == "UDS")
                {
                    txtUdsSelection.IsEnabled = true;
                    txtFromName.IsEnabled = false;
                    txtToName.IsEnabled = false;

                }
                else
                {
                    txtUdsSelection.IsEnabled = false;
                    txtFromName.IsEnabled = true;
                    txtToName.IsEnabled = true;
                }


            }
        }
        /// <summary>
        /// Switches to the range in txtFrom/txtTo, which ValidateControls reads when Alphabetical
        /// is unchecked. Every name and UDS input is cleared and disabled.
        /// </summary>
        private void nchkAlphSlctn_Unchecked(object sender, RoutedEventArgs e)
        {
            txtFrom.IsReadOnly = false;
            txtFrom.IsEnabled = true;
            txtTo.IsReadOnly = false;
            txtTo.IsEnabled = true;
            nchkRangeUDS.IsEnabledRangeUDS = false;
            txtUdsSelection.IsEnabled = false;
            txtUdsSelection.Text = string.Empty;
            txtFromName.IsEnabled = false;
            txtFromName.Text = string.Empty;
            txtToName.IsEnabled = false;
            txtToName.Text = string.Empty;
        }
        /// <summary>
        /// Defines the selection dialog's columns for the current mode. UDS adds a leading "Select"
        /// check column (type K, bound to NSelect) for 19 columns; Range has 18. The parallel lists
        /// must stay aligned. InternalCode is hidden and Pincode is numeric in both modes. If
        /// neither mode is selected, empty lists are passed to Generate.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                string _fieldHeader = string.Empty;
                string _columnVisible = string.Empty;
                string _columnWidth = string.Empty;
                string _fieldName = string.Empty;
                string _dataType = string.Empty;
                string _columnSummary = string.Empty;
                SearchBox uDsGridColumnGenerate = new SearchBox();
                lo_UdsWnd.Columns.Clear();

                uDsGridColumnGenerate.GridView.ShowGroupPanel = false;
                if (nchkRangeUDS.SelectedItem == "UDS")
                {

                    lo_UdsWnd.Title = "Depository Participant Master UDS Window";
                    _fieldHeader = "Select" + "|" + "Depository Name" + "|" + "Depository Code" + "|" + "Depository" + "|" + "Internal Code" + "|" + "Contact Person 1" + "|" + "Contact Person 2" + "|" +
                                   "Address 1" + "|" + "Address 2" + "|" + "Address 3" + "|" + "City" + "|" + "State" + "|" + "Pincode" + "|" + "Telephone No. 1" + "|" +
                                   "Telephone No. 2" + "|" + "Telephone No. 3" + "|" + "Fax" + "|" + "Mobile" + "|" + "Pager";
                    _columnWidth = "50" + "|" + "250" + "|" + "120" + "|" + "100" + "|" + "110" + "|" + "130" + "|" + "130" + "|" + "90" + "|"
                                   + "90" + "|" + "90" + "|" + "90" + "|" + "100" + "|" + "100" + "|" + "100" + "|" + "100" + "|" + "100" + "|" + "100" + "|" + "100" + "|" + "100";

                    _fieldName = "NSelect" + "|" + "DepositoryName" + "|" + "DpCode" + "|" + "Depository" + "|"
                                + "InternalCode" + "|" + "ContactPerson1" + "|" + "ContactPerson2" + "|"
                                + "Address1" + "|" + "Address2" + "|" + "Address3" + "|" + "City" + "|" + "State" + "|" + "PinCode" + "|"
                                + "OfficeTelephone1" + "|" + "OfficeTelephone2" + "|" + "OfficeTelephone3" + "|" + "Fax" + "|" + "Mobile" + "|" + "Pager";

                    _columnVisible = "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "N" + "|" + "Y" + "|" + "Y" + "|"
                                    + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y";

                    _columnSummary = "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N"
                                   + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N";

                    _dataType = "K" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|"
                                 + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "N" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C";
                }
                if (nchkRangeUDS.SelectedItem == "Range")
                {
                    lo_UdsWnd.Title = "Depository Participant Master Range Window";
                    _fieldHeader = "Depository Name" + "|" + "Depository Code" + "|" + "Depository" + "|" + "Internal Code" + "|" + "Contact Person 1" + "|" + "Contact Person 2" + "|" +
                                   "Address 1" + "|" + "Address 2" + "|" + "Address 3" + "|" + "City" + "|" + "State" + "|" + "Pincode" + "|" + "Telephone No. 1" + "|" +
                                   "Telephone No. 2" + "|" + "Telephone No. 3" + "|" + "Fax" + "|" + "Mobile" + "|" + "Pager";
                    _columnWidth = "250" + "|" + "120" + "|" + "100" + "|" + "110" + "|" + "130" + "|" + "130" + "|" + "90" + "|"
                                   + "90" + "|" + "90" + "|" + "90" + "|" + "100" + "|" + "100" + "|" + "100" + "|" + "100" + "|" + "100" + "|" + "100" + "|" + "100" + "|" + "100";

                    _fieldName = "DepositoryName" + "|" + "DpCode" + "|" + "Depository" + "|"
                                + "InternalCode" + "|" + "ContactPerson1" + "|" + "ContactPerson2" + "|"
                                + "Address1" + "|" + "Address2" + "|" + "Address3" + "|" + "City" + "|" + "State" + "|" + "PinCode" + "|"
                                + "OfficeTelephone1" + "|" + "OfficeTelephone2" + "|" + "OfficeTelephone3" + "|" + "Fax" + "|" + "Mobile" + "|" + "Pager";

                    _columnVisible = "Y" + "|" + "Y" + "|" + "Y" + "|" + "N" + "|" + "Y" + "|" + "Y" + "|"
                                    + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y";

                    _columnSummary = "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N"
                                   + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N";

                    _dataType = "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|"
                                + "C" + "|" + "C" + "|" + "C" + "|" + "N" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C";
                }

                uDsGridColumnGenerate.Generate(_fieldHeader, _fieldName, _columnVisible, _columnWidth, _dataType, _columnSummary, lo_UdsWnd.GridControl, "",false,"","");
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Keeps the inputs in step with the Range/UDS switch. A disabled switch disables all
        /// three; UDS enables the code list and clears the names; Range enables the names and
        /// clears the code list.
        /// </summary>
        void nchkRangeUDS_SelectedIndexChangedHandler(object SelectedOption)
        {

            if (nchkRangeUDS.IsEnabledRangeUDS == false)
            {
                txtUdsSelection.IsEnabled = false;
                txtFromName.IsEnabled = false;
                txtToName.IsEnabled = false;
            }
            else
            {
                if (nchkRangeUDS.SelectedItem == "UDS")
                {
                    txtUdsSelection.IsEnabled = true;
                    txtFromName.IsEnabled = false;
                    txtFromName.Text = string.Empty;
                    txtToName.IsEnabled = false;
                    txtToName.Text = string.Empty;
                }
                else
                {
                    txtUdsSelection.IsEnabled = false;
                    txtUdsSelection.Text = string.Empty;
                    txtFromName.IsEnabled = true;
                    txtToName.IsEnabled = true;
                }
            }
        }

        /// <summary>
        /// Sets what can be edited according to the output choice. Printer allows copies but not
        /// the file name; both previews lock copies at 1 and lock the file name; File opens both.
        /// </summary>
        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }

        /// <summary>
        /// Sends focus back to the output selector after the copies box loses it. This is queued so
        /// it runs after the current focus change finishes.
        /// </summary>
        private void spnNosCopy_LostFocus(object sender, RoutedEventArgs e)
        {
            MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
            {
                cboSlctOtput.Focus();
            });
        }
        #endregion

        #region IBaseControl Members


        /// <summary>
        /// Returns the screen title and also renames the first tab, which must exist. Other option
        /// names get an empty title and an unchanged tab.
        /// </summary>
        public string GetTitle()
        {
            String _Title = string.Empty;
            if (OptionName == "brMasters42")
            {
                _Title = "Broker Master";
                ((DevExpress.Xpf.Core.DXTabItem)this.TabControl.Items[0]).Header = "Broker Master - Main Window";
            }
            else if (OptionName == "brMasters45")
            {
                _Title = "Depository Participant";
                ((DevExpress.Xpf.Core.DXTabItem)this.TabControl.Items[0]).Header = "Depository Participant - Main Window";
            }
            return _Title;
        }

        /// <summary>
        /// The name box receives focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return ctxtDpName; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Detaches the handlers this control added, aborts the master and import clients, and sets
        /// fields, combo sources and the visual content to null. After this call the control cannot
        /// be used again.
        /// </summary>
        public void Dispose()
        {
            lo_UdsWnd.GridControl.ItemsSource = null;
            lo_UdsWnd.RadioButtonChecked -= new EventHandler(lo_UdsWnd_RadioButtonChecked);
            lo_UdsWnd.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            nchkRangeUDS.SelectedIndexChangedHandler -= new CheckboxRangeUDS.RangeUDSChangedEventHandler(nchkRangeUDS_SelectedIndexChangedHandler);
            #region mSearchBox
            if (mSearchBox != null)
            {
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }
            #endregion
            #region frmSearch
            if (frmSearch != null)
            {
                frmSearch.GridControl.ItemsSource = null;
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            frmSearch = null;
            #endregion
            lo_UdsWnd = null;
            lcDpInternalcode = null;
            lcBrokerInternalcode = null;
            vZipFileName = null;
            lo_DpList = null;
            CurrCRUDState = null;

            #region MasterClient
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetDpMasterCompleted -= new EventHandler<GetDpMasterCompletedEventArgs>(mClient_GetDpMasterCompleted);

                mClient.UpdateDpMasterCompleted -= new EventHandler<UpdateDpMasterCompletedEventArgs>(mClient_UpdateDpMasterCompleted);
                mClient.getDpAccCriteriaCompleted -= new EventHandler<getDpAccCriteriaCompletedEventArgs>(mClient_getDpAccCriteriaCompleted);
                mClient.GetInternalCodesCompleted -= new EventHandler<GetInternalCodesCompletedEventArgs>(mClient_GetInternalCodesCompleted);
                mClient.getDpDetailsCompleted -= new EventHandler<MasterProxy.getDpDetailsCompletedEventArgs>(mClient_getDpDetailsCompleted);

                mClient.GetDpLookupCompleted -= new EventHandler<GetDpLookupCompletedEventArgs>(mClient_GetDpLookupCompleted);

                mClient.GetBrokerMasterCompleted -= new EventHandler<GetBrokerMasterCompletedEventArgs>(mClient_GetBrokerMasterCompleted);

                mClient.UpdateBrokerMasterCompleted -= new EventHandler<UpdateBrokerMasterCompletedEventArgs>(mClient_UpdateBrokerMasterCompleted);
                mClient.getBrokerAccCriteriaCompleted -= new EventHandler<getBrokerAccCriteriaCompletedEventArgs>(mClient_getBrokerAccCriteriaCompleted);

            }
            mClient = null;
            #endregion
            #region Web
            if (loWebServer != null)
            {
                loWebServer.getDpDetailsCompleted -= new EventHandler<ReportDataProxy.getDpDetailsCompletedEventArgs>(loWebServer_getDpDetailsCompleted);

            }
            loWebServer = null;
            #endregion
            #region Imports
            if (loImport != null)
            {
                loImport.Abort();
                loImport.getExchangeMasterCompleted -= new EventHandler<ImportProxy.getExchangeMasterCompletedEventArgs>(loImport_getExchangeMasterCompleted);
                loImport = null;
            }
            #endregion

            #region CboItemsSource
            ccboDepository.ItemsSource = null;
            cboSlctOtput.cboSelectOutput.ItemsSource = null;
            #endregion
            lo_DpList = null;
            DpLookupList = null;
            DpMasterList = null;
            mDp = null;
            oSelectedDp = null;
            objdeab = null;
            mContainer = null;
            DpList = null;
            _MainList = null;
            mobj = null;
            lstShortcutInfo = null;
            mDpIcode = null;
            lstStr = null;
            vMainString = null;
            lcOptionSelected = null;
            gcFileName = null; gcFileStream = null;
            tcSubString = null;
            lcFilter = null;
            sRepHdr = null;
            lcStr = null;
            wndPrintOption = null;
            sRepHdr = null; lcStr = null;
            FieldHeader = null; FieldName = null; ColumnVisible = null; ColumnWidth = null;
            DataType = null; ColumnSummary = null;
            lo_MsgStr = null;
            OptionName = null;
            errorMsg = null; lcTitle = null;
            str = null;

            _CurrActionControl = null;

            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        #endregion

        #region temp variables
        /// <summary>
        /// Lists and strings shared between request and completion handlers; Dispose sets them to
        /// null.
        /// </summary>
        List<ListContainer> mContainer = null;

        List<DpLookup> DpLookupList = null;
        /// <summary>
        /// Depository fetch results; DpMast below holds broker fetch results, and both can feed the
        /// browse grid.
        /// </summary>
        List<DpMasterSC> DpMasterList = null;
        /// <summary>
        /// Search dialog rows from either criteria service.
        /// </summary>
        List<DpMasterSC> DpList = null;
        /// <summary>
        /// Single-record results from FetchingRecord, for either option.
        /// </summary>
        List<DpMasterSC> mDp = null;
        List<DpMasterSC> DpMast = null;
        List<Model.tblld> _MainList = null;
        List<Model.tblld> mobj = null;
        List<getExchangemaster> _listExchange = null;
        /// <summary>
        /// Internal-code rows; only the first row is read.
        /// </summary>
        List<DpInternalCode> mDpIcode = null;
        DpMasterSC oSelectedDp = null;
        DpMasterSC objdeab = null;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        string lo_MsgStr = string.Empty;
        /// <summary>
        /// Option name passed to the constructor; every branch compares it with "brMasters42"
        /// (broker) or "brMasters45" (depository).
        /// </summary>
        string OptionName = string.Empty;
        string errorMsg = string.Empty;
        string lcTitle = string.Empty;
        /// <summary>
        /// Shared action word. SaveClick sets "Insert" or "Update", Delete sets "Delete", and
        /// btnSrchCnfm_Click stores a name here.
        /// </summary>
        string str = string.Empty;
        #endregion

    }
}
