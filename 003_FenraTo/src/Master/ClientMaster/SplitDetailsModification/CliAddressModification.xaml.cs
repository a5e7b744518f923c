/*
 * Loads one client's permanent and correspondence address record from the master web service into
 * a DevExpress form, lets the user edit it and sends the edited values back. Lookup lists for
 * countries, states, cities and address proofs load asynchronously at construction, and the combo
 * selection handlers are attached only when that load returns. A client code typed into
 * txtClientcode, or picked in the search window, goes through FetchingRecord, whose reply handler
 * binds the first returned row to LayoutRoot.DataContext and lines the country and city combos up
 * with it. Edit unlocks the fields; Save runs ValidateControls, which writes placeholders into
 * blank controls, then Assign, which turns the controls into a CliAddModificationParam.
 * CurrCRUDState, the lookup flags and the service client fields are shared by these steps, and a
 * ClientCode passed to the constructor switches the form into a single-client mode that opens
 * straight into edit with extra GST state fields.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Printing;
using System.ServiceModel;
using System.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.ClientMaster.Helper;
using DevExpress.Xpf.Grid.LookUp;
using System.Windows.Controls;
using System.Globalization;
using FenraTo.LDErrorWriter;
using System.Reflection;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using System.ComponentModel;
using System.Diagnostics;
using TalteTra;
using Model;


namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class CliAddressModification : BaseControl, IBaseControl
    {
        #region Private Variables

        private int? ln_RecNo = 1;
        private int ln_MaxRecNo = 0;
        /// <summary>
        /// Full city list from slot 1 of the lookup reply in mClient_getstatecitylookupCompleted1;
        /// the state combo handlers filter it to fill the city combos, and it stays null until that
        /// reply arrives.
        /// </summary>
        List<getcliaddressmodification> _CityData;
        /// <summary>
        /// One search window for the control's whole life: its pick and close events are wired in
        /// the constructor, its radio handler on each search, and all are detached and the window
        /// dropped in Dispose.
        /// </summary>
        LDSearchWindow gcSearch = new LDSearchWindow();
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Client used only for the search grid query; gc_RadioButtonChecked replaces it on every
        /// click.
        /// </summary>
        MasterServiceClient loWebSrv1 = null;
        /// <summary>
        /// Shared client field reassigned by FetchingRecord, FillCombo, both country handlers and
        /// Save, so Dispose can abort and detach only the most recently created instance.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Holds "Updated" after Edit, "Cancel" after Cancel, otherwise empty; Assign sends its
        /// first letter as icuseraction, Save passes the whole string to the service, and the
        /// success message shows it, e.g. "Record Updated Successfully".
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Scratch value reused for both the permanent and the correspondence country match in the
        /// two fetch reply handlers.
        /// </summary>
        string loCountryName = string.Empty;
        /// <summary>
        /// Set by navCrudOK_Click so the fetch reply handler reports a client code that returned no
        /// rows; only Dispose resets it.
        /// </summary>
        bool loClientCodeCheck = false;
        /// <summary>
        /// These two flags tell the shared handler mClient_getstatecitylookupCompleted which
        /// address block to fill; the matching country handler sets one and the reply clears it
        /// after use.
        /// </summary>
        bool loCorcityLookupFlag = false;
        bool loCityLookupFlag = false;
        SearchBox grdColumnGenerate = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Constructor argument; when non-blank, the fetch sends -1 instead of a record number, the
        /// fetch reply enters edit mode, and Assign adds the GST state and tax fields.
        /// </summary>
        string ClientCode = string.Empty;

        #endregion Private Variables

        #region Constructor
        public CliAddressModification(string ClientCode = "")
        {
            try
            {
                this.AllowMultipleInstance = false;
                InitializeComponent();
                this.ClientCode = ClientCode;
                ShortCutBind();
                prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();


                // The pick and close handlers are wired once here and removed again in Dispose.
                gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                gcSearch.Closed += new EventHandler(gcSearch_Closed);
                gcSearch.Title = "Account Search";

                // Fields start read-only; btnBasic_EditClick is the only place that unlocks them.
                TextEnable(true);
                ToolTips();
                // Starts the asynchronous lookup loads; until they return, the country and state
                // combos have no lists and the selection handlers wired by that reply are not yet
                // attached.
                FillCombo();
                CrudNavigation();

                cboState.Width = 128;
                ctxtState.Width = 128;
                // Single-client mode: the edit and search buttons, the pager and three layout
                // groups are hidden, ly5 is shown, and the code is fetched as if OK had been
                // pressed; navCrudOK_Click ignores its arguments, so null is passed.
                if (!string.IsNullOrWhiteSpace(ClientCode))
                {
                    crud.ShowEdit = crud.ShowSearch = false;
                    myPager.Visibility = ly1.Visibility = ly3.Visibility = ly4.Visibility = Visibility.Collapsed;
                    ly5.Visibility = Visibility.Visible;
                    txtClientcode.Text = ClientCode;
                    navCrudOK_Click(null, null);
                }
            }
            catch (Exception ex)
            {
                // A failure here is only logged, so the control can still appear with part of its
                // setup missing.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion Constructor

        #region Crud Navigation
        private void CrudNavigation()
        {
            _CurrCRUDControl = crud;
            // CurrCRUDState is set before btnBasic_EditClick so the TextEnable call inside it can
            // open the CC and BCC boxes when an email is present.
            crud.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(null, null); return true; };
            crud.SearchFunc = () => { btnBasic_SearchClick(null, null); return true; };
            crud.SaveFunc = () => { btnBasic_SaveClick(null, null); return true; };
            // Cancel puts the form back into lookup mode: identity fields and client-code entry
            // are re-enabled and every other field is read-only again. Both focus requests are
            // queued on the dispatcher and run in order, so txtAddress1 ends up focused.
            crud.CancelFunc = () =>
            {
                txtclname.IsEnabled = true;
                txtcode.IsEnabled = true;
                txtterminal.IsEnabled = true;
                CurrCRUDState = "Cancel";
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                Dispatcher.BeginInvoke(() => { txtClientcode.Focus(); });
                TextEnable(true);
                Dispatcher.BeginInvoke(() => { txtAddress1.Focus(); });
                return true;
            };
            crud.InfoFunc = () => { InfoClick(); return true; };
        }
        #endregion Crud Navigation

        #region shortcut code

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Rows for the shortcut help grid: action, key combination and description; only the
            // Edit row sets STr4.
            List<tbllds> exp = new List<tbllds>();
            exp.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "SETUPACCOUNTEDT" });
            exp.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            exp.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            exp.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(exp, false);
        }

        /// <summary>
        /// Toggles the dropdown for three DevExpress editor kinds: an already open popup on a
        /// read-only editor is closed, any other state forces it open. Other control types are left
        /// alone.
        /// </summary>
        void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            Control con = (Control)sender;
            if (con is DevExpress.Xpf.Editors.LookUpEditBase)
            {
                DevExpress.Xpf.Editors.LookUpEditBase comb = (DevExpress.Xpf.Editors.LookUpEditBase)con;
                if (comb.IsPopupOpen && comb.IsReadOnly)
                {
                    comb.IsPopupOpen = false;
                }
                else
                {
                    comb.IsPopupOpen = true;
                }
            }
            else if (con is ComboBoxEdit)
            {
                ComboBoxEdit comb = (ComboBoxEdit)con;
                if (comb.IsPopupOpen && comb.IsReadOnly)
                {
                    comb.IsPopupOpen = false;
                }
                else
                {
                    comb.IsPopupOpen = true;
                }
            }
            else if (con is DateEdit)
            {
                DateEdit comb = (DateEdit)con;
                if (comb.IsPopupOpen && comb.IsReadOnly)
                {
                    comb.IsPopupOpen = false;
                }
                else
                {
                    comb.IsPopupOpen = true;
                }
            }
        }

        /// <summary>
        /// Space opens a closed ComboBoxEdit dropdown and closes an open one; other keys pass
        /// through. Dispose detaches this from five combos.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, System.Windows.Input.KeyEventArgs e)
        {
            ComboBoxEdit comb = (ComboBoxEdit)sender;
            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (comb.IsPopupOpen)
                {
                    comb.ClosePopup();
                }
                else
                {
                    comb.ShowPopup();
                }
            }
        }
        #endregion shortcut code

        #region LookUp Search

        /// <summary>
        /// Rebuilds the search grid columns before each search. The caption and field lists are
        /// read position by position, so "Client Code" labels OOWNCODE and "Client Name" labels
        /// FIBSACCT; OOWNCODE has to stay because gcSearch_SearchDone reads it from the focused
        /// row.
        /// </summary>
        void GridColumnGenerator()
        {
            try
            {
                gcSearch.Columns.Clear();
                grdColumnGenerate = new SearchBox();

                string gscaption = string.Empty;
                string gswidth = string.Empty;
                string gsalign = string.Empty;
                string gscol = string.Empty;
                string gsvisible = string.Empty;
                string gstotal = string.Empty;

                gscaption = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                gscol = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                gswidth = "100|250|100|120|100|100|100|100";
                gsalign = "C|C|C|C|C|C|C|C";
                gsvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                gstotal = "Y|N|N|N|N|N|N|N|N";

                grdColumnGenerate.Generate(gscaption, gscol, gsvisible, gswidth, gsalign, gstotal, gcSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion LookUp Search

        /// <summary>
        /// Locks (true) or unlocks (false) every editable field; the check boxes use IsEnabled, so
        /// they take the opposite value. cbcUccService is disabled on every call and only
        /// btnBasic_EditClick turns it back on afterwards.
        /// </summary>
        private void TextEnable(bool readflag)
        {
            txtclname.IsReadOnly = readflag;
            txtcode.IsReadOnly = readflag;
            ctxtCity.IsReadOnly = readflag;
            ctxtState.IsReadOnly = readflag;
            txtterminal.IsReadOnly = readflag;
            txtAddress1.IsReadOnly = readflag;
            txtAddress2.IsReadOnly = readflag;
            txtAddress3.IsReadOnly = readflag;
            cboState.IsReadOnly = readflag;
            cboCity.IsReadOnly = readflag;
            cbocountry.IsReadOnly = readflag;
            cbocorcountry.IsReadOnly = readflag;
            ctxtCorState.IsReadOnly = readflag;
            ctxtCorCity.IsReadOnly = readflag;
            txtpin.IsReadOnly = readflag;
            txtisdstd.IsReadOnly = readflag;
            txttel1.IsReadOnly = readflag;
            txttel2.IsReadOnly = readflag;
            txttel3.IsReadOnly = readflag;
            txtEmail.IsReadOnly = readflag;
            txtfax.IsReadOnly = readflag;
            txtmob.IsReadOnly = readflag;
            txtpager.IsReadOnly = readflag;
            txtftp.IsReadOnly = readflag;
            txtref.IsReadOnly = readflag;
            txtcoradd1.IsReadOnly = readflag;
            txtcoradd2.IsReadOnly = readflag;
            txtcorAdd3.IsReadOnly = readflag;
            cbocorstate.IsReadOnly = readflag;
            cbocorCity.IsReadOnly = readflag;
            cbocorcountry.IsReadOnly = readflag;
            txtcorpin.IsReadOnly = readflag;
            leAddressProof.IsReadOnly = readflag;
            leCorrAddressProof.IsReadOnly = readflag;
            txtcorraddproof.IsReadOnly = readflag;
            cperproofdesc.IsReadOnly = readflag;
            dtaddressproofdate.IsReadOnly = readflag;
            dtproofdate.IsReadOnly = readflag;
            txtisdstdcor.IsReadOnly = readflag;
            txttel1cor.IsReadOnly = readflag;
            txttel2cor.IsReadOnly = readflag;
            cbcUccService.IsReadOnly = readflag;
            cboFamilymobilereln.IsReadOnly = readflag;
            cboFamilyEmailreln.IsReadOnly = readflag;
            chkSameAs.IsEnabled = !readflag;
            chkPerm.IsEnabled = !readflag;
            cbcUccService.IsEnabled = false;

            txtemailcc.IsReadOnly = txtemailbcc.IsReadOnly = true;
            if (CurrCRUDState == "Updated")
            {
                if (string.IsNullOrWhiteSpace(txtEmail.Text))
                {
                    txtemailcc.IsReadOnly = txtemailbcc.IsReadOnly = true;
                }
                else
                {
                    txtemailcc.IsReadOnly = txtemailbcc.IsReadOnly = false;
                }
            }
        }

        #region FetchDetails

        /// <summary>
        /// Requests one client address record. The form is locked and the loading indicator shown
        /// until the reply, and each call creates a fresh client with the handler attached to it.
        /// </summary>
        public void FetchingRecord(int? nRecordNo, string cclientcode)
        {
            try
            {
                TextEnable(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetClientAddressCompleted += new EventHandler<GetClientAddressCompletedEventArgs>(mClient_GetClientAddressCompleted);
                // In single-client mode -1 is sent instead of nRecordNo; the callers here pass
                // null for the number and put the code in cclientcode.
                mClient.GetClientAddressAsync(string.IsNullOrWhiteSpace(ClientCode) ? nRecordNo : -1, false, cclientcode);
            }
            catch (Exception ex)
            {
                // Loading is switched off here because the reply handler that normally clears it
                // will not run.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the first returned row to the form and lines the combos up with it. ErrorHandle
        /// must accept the error before Execute unpacks the reply into the list; if either fails,
        /// nothing on the form changes apart from the loading indicator.
        /// </summary>
        void mClient_GetClientAddressCompleted(object sender, GetClientAddressCompletedEventArgs e)
        {
            List<getcliaddressmodification> loTaxQues = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loTaxQues))
            {
                if (loTaxQues.Count > 0)
                {
                    // The row becomes the data context for the form's bindings, and the lookup box
                    // is cleared so the next lookup needs a freshly typed code.
                    LayoutRoot.DataContext = loTaxQues[0];
                    txtClientcode.Text = string.Empty;
                }
                else if (loTaxQues.Count == 0)
                {
                    // An empty reply shows a message only when the lookup came through
                    // navCrudOK_Click, and returns before any combo is touched.
                    if (loClientCodeCheck)
                    {
                        MessageHelper.Show("Client Code not Found ", "Message Box", this.txtClientcode);
                    }
                    return;
                }

                //  Country
                if (cbocountry.ItemsSource != null && loTaxQues.Count > 0)
                {
                    // Combo text is set only when the trimmed record value exactly equals a
                    // COUNTRYLOOKUP entry; e.g. a stored "INDIA " trims to "INDIA" and matches,
                    // while a value with no match blanks the combo.
                    loCountryName = loTaxQues[0].COUNTRY.ToString().Trim();
                    List<getcliaddressmodification> lcCountry = cbocountry.ItemsSource as List<getcliaddressmodification>;
                    if (lcCountry != null)
                    {
                        IEnumerable<getcliaddressmodification> lcdata = lcCountry.Where(i => i.COUNTRYLOOKUP == loCountryName);
                        List<getcliaddressmodification> lcCN = new List<getcliaddressmodification>();
                        lcCN.AddRange(lcdata.ToList());
                        if (lcCN.Count > 0)
                            cbocountry.Text = lcCN.FirstOrDefault().COUNTRYLOOKUP;
                        else
                            cbocountry.Text = "";
                    }
                }

                if (cbocorcountry.ItemsSource != null && loTaxQues.Count > 0)
                {
                    loCountryName = loTaxQues[0].CORCOUNTRY.ToString().Trim();
                    // Matched against cbocountry's list, which is the same list instance given to
                    // cbocorcountry in mClient_getstatecitylookupCompleted1.
                    List<getcliaddressmodification> lcCountry = cbocountry.ItemsSource as List<getcliaddressmodification>;
                    if (lcCountry != null)
                    {
                        IEnumerable<getcliaddressmodification> lcdata = lcCountry.Where(i => i.COUNTRYLOOKUP == loCountryName);
                        List<getcliaddressmodification> lcCN = new List<getcliaddressmodification>();
                        lcCN.AddRange(lcdata.ToList());
                        if (lcCN.Count > 0)
                            cbocorcountry.Text = lcCN.FirstOrDefault().COUNTRYLOOKUP;
                        else
                            cbocorcountry.Text = "";
                    }
                }

                if (cbocorCity.ItemsSource != null && loTaxQues.Count > 0)
                {
                    // The as-cast yields null once a state selection has replaced ItemsSource with
                    // an ordered query, and the city block is then skipped, leaving the combo text
                    // as it was.
                    string lcCityname = loTaxQues[0].CORCITY.ToString().Trim();
                    List<getcliaddressmodification> lcCity = cbocorCity.ItemsSource as List<getcliaddressmodification>;
                    if (lcCity != null)
                    {
                        IEnumerable<getcliaddressmodification> lcdata = lcCity.Where(i => i.CITYLOOKUP == lcCityname);
                        List<getcliaddressmodification> lcCN = new List<getcliaddressmodification>();
                        lcCN.AddRange(lcdata.ToList());
                        if (lcCN.Count > 0)
                            cbocorCity.Text = lcCN.FirstOrDefault().CITYLOOKUP;
                        else
                            cbocorCity.Text = "";

                        // The text-box version mirrors the combo so Assign reads the same city
                        // whichever of the two is visible.
                        ctxtCorCity.Text = cbocorCity.Text;
                    }
                }

                if (cboCity.ItemsSource != null && loTaxQues.Count > 0)
                {
                    string lcCityname = loTaxQues[0].CITY.ToString().Trim();
                    List<getcliaddressmodification> lcCity = cboCity.ItemsSource as List<getcliaddressmodification>;
                    if (lcCity != null)
                    {
                        IEnumerable<getcliaddressmodification> lcdata = lcCity.Where(i => i.CITYLOOKUP == lcCityname);
                        List<getcliaddressmodification> lcCN = new List<getcliaddressmodification>();
                        lcCN.AddRange(lcdata.ToList());
                        if (lcCN.Count > 0)
                            cboCity.Text = lcCN.FirstOrDefault().CITYLOOKUP;
                        else
                            cboCity.Text = "";

                        ctxtCity.Text = cboCity.Text;
                    }
                }
                // The check and uncheck handlers are detached while IsChecked is set from
                // LNSAMEPASPER; otherwise setting it would copy over or clear the address just
                // loaded. Values other than 0 and 1 leave the box as it was.
                chkSameAs.Checked -= new RoutedEventHandler(chkSameAs_Checked);
                chkSameAs.Unchecked -= new RoutedEventHandler(chkSameAs_Unchecked);
                if (loTaxQues[0].LNSAMEPASPER == 1)
                    chkSameAs.IsChecked = true;
                else if (loTaxQues[0].LNSAMEPASPER == 0)
                    chkSameAs.IsChecked = false;
                chkSameAs.Checked += new RoutedEventHandler(chkSameAs_Checked);
                chkSameAs.Unchecked += new RoutedEventHandler(chkSameAs_Unchecked);

                // Single-client mode goes straight into edit, enables Save and loads the GST
                // branch state, service state and tax flag; ClientServiceTax "Y" checks the box,
                // anything else clears it.
                if (!string.IsNullOrWhiteSpace(ClientCode))
                {
                    CurrCRUDState = "Updated";
                    btnBasic_EditClick(null, null);
                    crud.SetEnable(ButtonType.Save, true);
                    cboClBrstate.Text = loTaxQues[0].ClientBrState;
                    cboClSrvstate.Text = loTaxQues[0].ClientSrvState;
                    chkChrgSrvTax.IsChecked = loTaxQues[0].ClientServiceTax == "Y" ? true : false;
                }

            }
        }

        /// <summary>
        /// Alternate fetch keyed only by cCalledFor, with no record number; it uses a local client
        /// rather than the mClient field, and its reply goes to mClient_GetClientAddressCompleted1.
        /// </summary>
        public void FillDetails(string cCalledFor)
        {
            try
            {
                bool flag = false;
                MasterServiceClient mClient = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                mClient.GetClientAddressCompleted += new EventHandler<GetClientAddressCompletedEventArgs>(mClient_GetClientAddressCompleted1);
                mClient.GetClientAddressAsync(default(int?), flag, cCalledFor);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Like mClient_GetClientAddressCompleted, but it also hands the reply's role-button data
        /// to the toolbar; it has no empty-result branch, does not clear txtClientcode and does not
        /// switch into edit.
        /// </summary>
        void mClient_GetClientAddressCompleted1(object sender, GetClientAddressCompletedEventArgs e)
        {
            List<getcliaddressmodification> loTaxQues = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loTaxQues))
            {
                Helper.RoleButton(crud, e.RoleButton);
                LayoutRoot.DataContext = loTaxQues[0];

                //  Country
                if (cbocountry.ItemsSource != null)
                {
                    loCountryName = loTaxQues[0].COUNTRY.ToString().Trim();
                    List<getcliaddressmodification> lcCountry = cbocountry.ItemsSource as List<getcliaddressmodification>;
                    IEnumerable<getcliaddressmodification> lcdata = lcCountry.Where(i => i.COUNTRYLOOKUP == loCountryName);
                    List<getcliaddressmodification> lcCN = new List<getcliaddressmodification>();
                    lcCN.AddRange(lcdata.ToList());
                    if (lcCN.Count > 0)
                        cbocountry.Text = lcCN.FirstOrDefault().COUNTRYLOOKUP;
                    else
                        cbocountry.Text = "";
                }

                if (cbocorcountry.ItemsSource != null)
                {
                    loCountryName = loTaxQues[0].CORCOUNTRY.ToString().Trim();
                    List<getcliaddressmodification> lcCountry = cbocountry.ItemsSource as List<getcliaddressmodification>;
                    IEnumerable<getcliaddressmodification> lcdata = lcCountry.Where(i => i.COUNTRYLOOKUP == loCountryName);
                    List<getcliaddressmodification> lcCN = new List<getcliaddressmodification>();
                    lcCN.AddRange(lcdata.ToList());
                    if (lcCN.Count > 0)
                        cbocorcountry.Text = lcCN.FirstOrDefault().COUNTRYLOOKUP;
                    else
                        cbocorcountry.Text = "";
                }

                if (cbocorCity.ItemsSource != null)
                {
                    string lcCityname = loTaxQues[0].CORCITY.ToString().Trim();
                    List<getcliaddressmodification> lcCity = cbocorCity.ItemsSource as List<getcliaddressmodification>;
                    IEnumerable<getcliaddressmodification> lcdata = lcCity.Where(i => i.CITYLOOKUP == lcCityname);
                    List<getcliaddressmodification> lcCN = new List<getcliaddressmodification>();
                    lcCN.AddRange(lcdata.ToList());
                    if (lcCN.Count > 0)
                        cbocorCity.Text = lcCN.FirstOrDefault().CITYLOOKUP;
                    else
                        cbocorCity.Text = "";

                    ctxtCorCity.Text = cbocorCity.Text;
                }

                if (cboCity.ItemsSource != null)
                {
                    string lcCityname = loTaxQues[0].CITY.ToString().Trim();
                    List<getcliaddressmodification> lcCity = cboCity.ItemsSource as List<getcliaddressmodification>;
                    IEnumerable<getcliaddressmodification> lcdata = lcCity.Where(i => i.CITYLOOKUP == lcCityname);
                    List<getcliaddressmodification> lcCN = new List<getcliaddressmodification>();
                    lcCN.AddRange(lcdata.ToList());
                    if (lcCN.Count > 0)
                        cboCity.Text = lcCN.FirstOrDefault().CITYLOOKUP;
                    else
                        cboCity.Text = "";

                    ctxtCity.Text = cboCity.Text;
                }
                chkSameAs.Checked -= new RoutedEventHandler(chkSameAs_Checked);
                chkSameAs.Unchecked -= new RoutedEventHandler(chkSameAs_Unchecked);
                if (loTaxQues[0].LNSAMEPASPER == 1)
                    chkSameAs.IsChecked = true;
                else if (loTaxQues[0].LNSAMEPASPER == 0)
                    chkSameAs.IsChecked = false;
                chkSameAs.Checked += new RoutedEventHandler(chkSameAs_Checked);
                chkSameAs.Unchecked += new RoutedEventHandler(chkSameAs_Unchecked);
            }
        }

        #endregion FetchDetails

        /// <summary>
        /// Sends two requests on one client. The master details reply only triggers loading
        /// cbcUccService from _static; the state and city reply fills cities, countries and address
        /// proofs and then attaches the combo selection handlers.
        /// </summary>
        public void FillCombo()
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
                mClient.getMasterDetailsAsync(32, "");

                mClient.getstatecitylookupCompleted += new EventHandler<getstatecitylookupCompletedEventArgs>(mClient_getstatecitylookupCompleted1);
                mClient.getstatecitylookupAsync(null);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Turns the current control values into the save parameter. It relies on ValidateControls
        /// having just run, since that step replaces a blank pincode with "0" so that
        /// Convert.ToInt32 here can parse it.
        /// </summary>
        private CliAddModificationParam Assign()
        {
            // State and city come from the combo when its container is visible (country "INDIA")
            // and from the free-text box otherwise.
            string lcState = (cmbstate.Visibility == Visibility.Visible) ? cboState.Text : ctxtState.Text;
            string lcCity = (cmbCity.Visibility == Visibility.Visible) ? cboCity.Text : ctxtCity.Text;
            // Country names are cut to 25 characters: a 30-character name keeps its first 25, a
            // 10-character one is sent whole.
            string lcCountry = cbocountry.Text.Length >= 25 ? cbocountry.Text.Substring(0, 25) : cbocountry.Text;
            string lcEmail = txtEmail.Text;
            if (!txtEmail.Text.EndsWith(";") && !string.IsNullOrWhiteSpace(lcEmail))
            {
                lcEmail = txtEmail.Text.Insert(txtEmail.Text.Length, ";");
            }
            else if (string.IsNullOrWhiteSpace(txtEmail.Text))
            {
                lcEmail = string.Empty;
            }

            // CC follows the same trailing-semicolon rule as the main address.
            string lcEmailcc = txtemailcc.Text;
            if (!txtemailcc.Text.EndsWith(";") && !string.IsNullOrWhiteSpace(lcEmailcc))
            {
                lcEmailcc = txtemailcc.Text.Insert(txtemailcc.Text.Length, ";");
            }
            else if (string.IsNullOrWhiteSpace(txtemailcc.Text))
            {
                lcEmailcc = string.Empty;
            }

            // BCC follows the same rule again.
            string lcEmailbc = txtemailbcc.Text;
            if (!txtemailbcc.Text.EndsWith(";") && !string.IsNullOrWhiteSpace(lcEmailbc))
            {
                lcEmailbc = txtemailbcc.Text.Insert(txtemailbcc.Text.Length, ";");
            }
            else if (string.IsNullOrWhiteSpace(txtemailbcc.Text))
            {
                lcEmailbc = string.Empty;
            }


            // Correspondence values choose between combo and text box, and trim the country,
            // exactly as the permanent block above does.
            string lcCorState = (cmbcorstate.Visibility == Visibility.Visible) ? cbocorstate.Text : ctxtCorState.Text;
            string lcCorCity = (cmbCorCity.Visibility == Visibility.Visible) ? cbocorCity.Text : ctxtCorCity.Text;
            string lcCorCountry = cbocorcountry.Text.Length >= 25 ? cbocorcountry.Text.Substring(0, 25) : cbocorcountry.Text;
            // Proof dates: a blank box gives default(DateTime); otherwise the displayed text goes
            // through Helper.year4Dig and must then match dd/MM/yyyy exactly, or ParseExact throws
            // and btnBasic_SaveClick's catch abandons the save.
            DateTime lcDate = string.IsNullOrWhiteSpace(dtproofdate.Text) ? new DateTime() : DateTime.ParseExact(Helper.year4Dig(dtproofdate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime lcAddDate = string.IsNullOrWhiteSpace(dtaddressproofdate.Text) ? new DateTime() : DateTime.ParseExact(Helper.year4Dig(dtaddressproofdate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // 1 only when checked; unchecked or indeterminate gives 0.
            Int32 lnSameAdd = (chkSameAs.IsChecked == true) ? 1 : 0;
            // Blank optional fields go out as a single space and missing proof selections as an
            // empty code; icuseraction is the first letter of CurrCRUDState, e.g. "U" for
            // "Updated".
            CliAddModificationParam loData = new CliAddModificationParam()
            {
                icfirmnumber = CurrentCompany.Firmnumber,
                icfibsacct = txtclname.Text,
                icowncode = txtcode.Text,
                ictermcode = txtterminal.Text,
                icaddress1 = txtAddress1.Text,
                icaddress2 = txtAddress2.Text,
                icaddress3 = txtAddress3.Text,
                iccountry = lcCountry,
                icstate = lcState,
                icity = lcCity,
                inpincode = Convert.ToInt32(txtpin.Text),
                icstdno = txtisdstd.Text,
                ictel1 = txttel1.Text,
                ictel2 = txttel2.Text,
                ictel3 = txttel3.Text,
                icfax = txtfax.Text,
                inmobile = txtmob.Text,
                ipager = txtpager.Text,
                inreferred = txtref.Text,
                icccorraddress1 = txtcoradd1.Text,
                iccorraddress2 = txtcoradd2.Text,
                iccorraddress3 = txtcorAdd3.Text,
                iccorrcountry = lcCorCountry,
                iccorrstate = lcCorState,
                iccorrcity = lcCorCity,
                incorrpincode = string.IsNullOrWhiteSpace(txtcorpin.Text) ? 0 : Convert.ToInt32(txtcorpin.Text),
                inftpdir = txtftp.Text,
                icemail = lcEmail,
                icemailcc = lcEmailcc,
                icemailbc = lcEmailbc,
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                lnsameasper = lnSameAdd,
                icCorreisd = string.IsNullOrWhiteSpace(txtisdstdcor.Text) ? " " : txtisdstdcor.Text,
                icCorreTel1 = string.IsNullOrWhiteSpace(txttel1cor.Text) ? " " : txttel1cor.Text,
                icPerAddressproofcode = leAddressProof.SelectedItemValue != null ? ((getKraAddressProofSC)leAddressProof.SelectedItemValue).Caddressproofcode : string.Empty,
                icPerAddressproofrefid = string.IsNullOrWhiteSpace(cperproofdesc.Text) ? " " : cperproofdesc.Text,
                icPerAddproofdate = !string.IsNullOrWhiteSpace(dtproofdate.Text) ? lcDate : new DateTime(),
                icCorrAddressproofcode = leCorrAddressProof.SelectedItemValue != null ? ((getKraAddressProofSC)leCorrAddressProof.SelectedItemValue).Caddressproofcode : string.Empty,
                icCorrAddressproofrefid = string.IsNullOrWhiteSpace(txtcorraddproof.Text) ? " " : txtcorraddproof.Text,
                icCorrAddproofdate = !string.IsNullOrWhiteSpace(dtaddressproofdate.Text) ? lcAddDate : new DateTime(),
                icUccServicerequired = string.IsNullOrWhiteSpace(cbcUccService.Text) ? " " : cbcUccService.Text,
                cMobileFamilyrelan = string.IsNullOrWhiteSpace(cboFamilymobilereln.Text) ? " " : cboFamilymobilereln.Text,
                cEmailFamilyreln = string.IsNullOrWhiteSpace(cboFamilyEmailreln.Text) ? " " : cboFamilyEmailreln.Text,
            };

            // GST fields are sent only in single-client mode, tagged with the option name
            // GSTClient.
            if (!string.IsNullOrWhiteSpace(ClientCode))
            {
                loData.ClientBrState = cboClBrstate.Text;
                loData.ClientSrvState = cboClSrvstate.Text;
                loData.ClientServiceTax = chkChrgSrvTax.IsChecked == true ? "Y" : "N";
                loData.OptionName = "GSTClient";
            }

            return loData;
        }

        /// <summary>
        /// Returns false only for a client name over 70 characters or a short mobile number while a
        /// UCC service is chosen; vMainSring always comes back empty. Before checking, it writes
        /// placeholders into blank controls, so the form itself changes even when validation fails.
        /// </summary>
        public bool ValidateControls(out string vMainSring, string vCalledFrom = "Page")
        {
            vMainSring = string.Empty;
            bool lflag = true;
            string vSubMsg = string.Empty;
            if (txtclname.Text.Trim().Length > 70)
            {
                vSubMsg += "Client Name cannot be more than 70 character..." + System.Environment.NewLine;
            }

            // Blank address lines become a single space, so Assign sends a space rather than empty
            // text.
            if (txtAddress1.Text.Trim() == null | txtAddress1.Text.Trim() == string.Empty)
            {
                txtAddress1.Text = " ";
            }

            if (txtAddress2.Text.Trim() == null | txtAddress2.Text.Trim() == string.Empty)
            {
                txtAddress2.Text = " ";
            }

            if (txtAddress3.Text.Trim() == null | txtAddress3.Text.Trim() == string.Empty)
            {
                txtAddress3.Text = " ";
            }

            // A blank pincode becomes "0" so Convert.ToInt32 in Assign can parse it; non-numeric
            // text is not checked here.
            if (txtpin.Text.Trim() == null | txtpin.Text.Trim() == string.Empty)
            {
                txtpin.Text = "0";
            }

            if (cbocountry.Text.Trim() == null | cbocountry.Text.Trim() == string.Empty)
            {
                cbocountry.Text = " ";
            }

            if (txtEmail.Text == null | txtEmail.Text.Trim() == string.Empty)
            {
                txtEmail.Text = " ";
            }

            if (txtisdstd.Text == null | txtisdstd.Text.Trim() == string.Empty)
            {
                txtisdstd.Text = " ";
            }

            // Telephone boxes are compared untrimmed, so whitespace-only text stays as entered.
            if (txttel1.Text == null | txttel1.Text == string.Empty)
            {
                txttel1.Text = " ";
            }

            if (txttel2.Text == null | txttel2.Text == string.Empty)
            {
                txttel2.Text = " ";
            }

            if (txttel3.Text == null | txttel3.Text == string.Empty)
            {
                txttel3.Text = " ";
            }

            if (txtfax.Text == null | txtfax.Text.Trim() == string.Empty)
            {
                txtfax.Text = " ";
            }

            if (txtmob.Text == null | txtmob.Text.Trim() == string.Empty)
            {
                txtmob.Text = " ";
            }

            // The mobile rule applies only when a UCC service is selected. Because a blank mobile
            // already became " " above, its length of 1 passes; e.g. "98765" (length 5) fails and
            // "9876543210" passes.
            if (cbcUccService.Text == null | cbcUccService.Text.Trim() == string.Empty)
            {
                cbcUccService.Text = "";
            }
            else
            {
                if (txtmob.Text.Length > 1 && txtmob.Text.Length < 10)
                {
                    vSubMsg += "Mobile number has to be 10 digits in length..." + System.Environment.NewLine;
                }
            }

            // All collected messages go out together in one dialog.
            if (vSubMsg != string.Empty)
            {
                MessageHelper.Show(vSubMsg);
                lflag = false;
            }
            // Runs on every call, after the placeholders are written, so a blank email or mobile
            // (now " ") marks its family-relation combo required; it does not change the return
            // value.
            EmailMobileFamilyvalidate();
            return lflag;
        }

        #region Generic


        /// <summary>
        /// Sets fixed hover hints for the form's editors.
        /// </summary>
        public void ToolTips()
        {

            System.Windows.Controls.ToolTipService.SetToolTip(txtclname, "Enter Client Name");
            System.Windows.Controls.ToolTipService.SetToolTip(txtcode, "Enter Client Code");
            System.Windows.Controls.ToolTipService.SetToolTip(txtterminal, "Enter Terminal Code");
            System.Windows.Controls.ToolTipService.SetToolTip(txtAddress1, "Enter Address Detail");
            System.Windows.Controls.ToolTipService.SetToolTip(txtAddress2, "Enter Address Detail");
            System.Windows.Controls.ToolTipService.SetToolTip(txtAddress3, "Enter Address Detail");
            System.Windows.Controls.ToolTipService.SetToolTip(cbocountry, "Enter Country Name");
            System.Windows.Controls.ToolTipService.SetToolTip(cboState, "Select State");
            System.Windows.Controls.ToolTipService.SetToolTip(cboCity, "Select City");
            System.Windows.Controls.ToolTipService.SetToolTip(txtState, "Select State");
            System.Windows.Controls.ToolTipService.SetToolTip(txtCity, "Select City");
            System.Windows.Controls.ToolTipService.SetToolTip(txtpin, "Enter Pincode No.");
            System.Windows.Controls.ToolTipService.SetToolTip(txtisdstd, "Enter STD or ISD Code");
            System.Windows.Controls.ToolTipService.SetToolTip(txttel1, "Enter Telephone No. 1");
            System.Windows.Controls.ToolTipService.SetToolTip(txttel2, "Enter Telephone No. 2");
            System.Windows.Controls.ToolTipService.SetToolTip(txttel3, "Enter Telephone No. 3");
            System.Windows.Controls.ToolTipService.SetToolTip(txtfax, "Enter Fax No.");
            System.Windows.Controls.ToolTipService.SetToolTip(txtmob, "Enter Mobile No.");
            System.Windows.Controls.ToolTipService.SetToolTip(txtpager, "Enter Pager No.");
            System.Windows.Controls.ToolTipService.SetToolTip(txtftp, "Enter Ftp Server Path");
            System.Windows.Controls.ToolTipService.SetToolTip(txtEmail, "Enter Email ID");
            System.Windows.Controls.ToolTipService.SetToolTip(txtemailcc, "Enter Email CC ID");
            System.Windows.Controls.ToolTipService.SetToolTip(txtemailbcc, "Enter Email BCC ID");
            System.Windows.Controls.ToolTipService.SetToolTip(txtref, "Enter Referred By");
            System.Windows.Controls.ToolTipService.SetToolTip(txtcoradd1, "Enter Correspondence Address Detail");
            System.Windows.Controls.ToolTipService.SetToolTip(txtcoradd2, "Enter Correspondence Address Detail");
            System.Windows.Controls.ToolTipService.SetToolTip(txtcorAdd3, "Enter Correspondence Address Detail");
            System.Windows.Controls.ToolTipService.SetToolTip(cbocorcountry, "Enter Correspondence Country Name");
            System.Windows.Controls.ToolTipService.SetToolTip(cbocorCity, "Select Correspondence City");
            System.Windows.Controls.ToolTipService.SetToolTip(cbocorstate, "Select Correspondence State");
            System.Windows.Controls.ToolTipService.SetToolTip(txtCorState, "Select State");
            System.Windows.Controls.ToolTipService.SetToolTip(txtCorCity, "Select City");
            System.Windows.Controls.ToolTipService.SetToolTip(txtcorpin, "Enter Correspondence Pincode No.");
            System.Windows.Controls.ToolTipService.SetToolTip(txtisdstdcor, "Enter STD or ISD Code");
            System.Windows.Controls.ToolTipService.SetToolTip(txttel1cor, "Enter Telephone No. 1");
            System.Windows.Controls.ToolTipService.SetToolTip(txttel2cor, "Enter Telephone No. 2");
            System.Windows.Controls.ToolTipService.SetToolTip(txtfax, "Enter Fax No.");
            System.Windows.Controls.ToolTipService.SetToolTip(txtmob, "Enter Mobile No.");
            System.Windows.Controls.ToolTipService.SetToolTip(txtpager, "Enter Pager No.");
            System.Windows.Controls.ToolTipService.SetToolTip(leCorrAddressProof, "Select Address Proof");
            System.Windows.Controls.ToolTipService.SetToolTip(leAddressProof, "Select Address Proof");
            System.Windows.Controls.ToolTipService.SetToolTip(txtcorraddproof, "Proof ID");
            System.Windows.Controls.ToolTipService.SetToolTip(cperproofdesc, "Proof ID");
            System.Windows.Controls.ToolTipService.SetToolTip(dtaddressproofdate, "Proof Date");
            System.Windows.Controls.ToolTipService.SetToolTip(dtproofdate, "Proof Date");
            System.Windows.Controls.ToolTipService.SetToolTip(txtClientcode, "Enter Clientcode");
        }

        /// <summary>
        /// Runs the search for the radio option picked in the search window: the option's text is
        /// the filter, with "All" sent as "Refresh". A new client is created for each click, and
        /// the menu id and the other numeric argument are fixed values.
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string lcSel = ((ContentControl)sender).Content.ToString();
                int lnMenuid = 58;
                if (lcSel == "All")
                {
                    lcSel = "Refresh";
                }

                loWebSrv1 = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                loWebSrv1.getSearchMasterCompleted += new System.EventHandler<FenraTo.MasterProxy.getSearchMasterCompletedEventArgs>(loWebSrv1_getSearchMasterCompleted);
                loWebSrv1.getSearchMasterAsync(lnMenuid, lcSel, 1381, "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The handler detaches itself first, then clears the grid and its loading panel; an empty
        /// reply shows a message and leaves the grid empty, otherwise the rows fill the search
        /// window.
        /// </summary>
        private void loWebSrv1_getSearchMasterCompleted(object sender, FenraTo.MasterProxy.getSearchMasterCompletedEventArgs e)
        {
            try
            {
                loWebSrv1.getSearchMasterCompleted -= new System.EventHandler<FenraTo.MasterProxy.getSearchMasterCompletedEventArgs>(loWebSrv1_getSearchMasterCompleted);
                gcSearch.GridControl.ItemsSource = null;
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getClientlisttable> loTaxQues = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out loTaxQues))
                {
                    if (loTaxQues.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.GridControl.ShowLoadingPanel = false;
                        gcSearch.ItemsSource = null;
                    }
                    else
                    {
                        gcSearch.ItemsSource = loTaxQues;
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
        /// Runs when the search window reports a finished pick; nothing happens unless the focused
        /// row is a getClientlisttable.
        /// </summary>
        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    getClientlisttable CurrentRow = gcSearch.GridControl.CurrentItem as getClientlisttable;
                    if (CurrentRow != null)
                    {
                        // The code is read by field name from the focused row, so it has to match
                        // the OOWNCODE column built in GridColumnGenerator.
                        object value = gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, "OOWNCODE");
                        string lcOwnCode = (string)value;
                        // The data context holds only the code string until FetchingRecord's reply
                        // replaces it with the full row.
                        LayoutRoot.DataContext = lcOwnCode;
                        FetchingRecord(default(int?), lcOwnCode);
                        gcSearch.Hide();
                        completedWork = false;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                // Closing only hides the window, so the same instance can be shown again on the
                // next search.
                gcSearch.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            string lcClientNumber = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, gcSearch.GridControl.Columns["OOWNCODE"]);
        }
        #endregion Generic

        #region Navigation
        //Edit Flow
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            // Edit needs a loaded record and is refused outright for the firm numbers listed
            // below.
            try
            {
                // Exact comparison of the current firm number against a fixed list; a match shows
                // a message and returns before any field is unlocked.
                if (CurrentCompany.Firmnumber == "TBS-000001" || CurrentCompany.Firmnumber == "TBC-000001" || CurrentCompany.Firmnumber == "REN-000001" || CurrentCompany.Firmnumber == "SHD-000001" ||
                    CurrentCompany.Firmnumber == "KCP-000001" || CurrentCompany.Firmnumber == "RMSB-00001" || CurrentCompany.Firmnumber == "RMC-000001" || CurrentCompany.Firmnumber == "NSB-000001" ||
                    CurrentCompany.Firmnumber == "NSC-000001" || CurrentCompany.Firmnumber == "RSC-000001" || CurrentCompany.Firmnumber == "PUR-000001" || CurrentCompany.Firmnumber == "ASK-000001" ||
                    CurrentCompany.Firmnumber == "ASK-000002" || CurrentCompany.Firmnumber == "LMS-000001" || CurrentCompany.Firmnumber == "ASK-000004" || CurrentCompany.Firmnumber == "AAS-000001" ||
                    CurrentCompany.Firmnumber == "AASM-00001" || CurrentCompany.Firmnumber == "VCO-000001" || CurrentCompany.Firmnumber == "SRC-000001" || CurrentCompany.Firmnumber == "SRS-000001" ||
                    CurrentCompany.Firmnumber == "LKP-000002" || CurrentCompany.Firmnumber == "ICC-000001" || CurrentCompany.Firmnumber == "ICC-000001" || CurrentCompany.Firmnumber == "IND-000001" ||
                    CurrentCompany.Firmnumber == "INC-000001" || CurrentCompany.Firmnumber == "GEPL-00001" || CurrentCompany.Firmnumber == "ACPL-00001" || CurrentCompany.Firmnumber == "GEPLFIN-01")
                {
                    MessageHelper.Show("Record Modification has been disabled at your End.", "Client Modification"); return;
                }

                // A non-empty txtcode is taken as proof that a record is on screen.
                if (!string.IsNullOrEmpty(txtcode.Text))
                {
                    // Everything is unlocked, then client name, code and terminal stay disabled,
                    // the lookup box and OK button are locked so no other client can be loaded
                    // mid-edit, and cbcUccService is re-enabled after TextEnable turned it off.
                    TextEnable(false);
                    txtclname.IsEnabled = false;
                    txtcode.IsEnabled = false;
                    txtterminal.IsEnabled = false;
                    txtClientcode.IsReadOnly = true;
                    navCrudOK.IsEnabled = false;
                    cbcUccService.IsEnabled = true;
                    // Address lines switch to regex masking while editing; a successful save sets
                    // them back to no mask.
                    txtAddress1.MaskType = MaskType.RegEx;
                    txtAddress2.MaskType = MaskType.RegEx;
                    txtAddress3.MaskType = MaskType.RegEx;
                    // The focus change is queued so it lands after the current input event has
                    // been handled.
                    Dispatcher.BeginInvoke(() => { txtcoradd1.Focus(); });
                    IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No record selected for Edit");
                    crud.CommitTransaction();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Marks the family-relation combo required when its mobile or email is blank; this method
        /// only ever sets the flag and never clears it.
        /// </summary>
        private void EmailMobileFamilyvalidate()
        {
            if (string.IsNullOrWhiteSpace(txtmob.Text))
            {
                AppControls.MyControlManager.SetIsRequired(cboFamilymobilereln, true);
            }
            if (string.IsNullOrWhiteSpace(txtEmail.Text))
            {
                AppControls.MyControlManager.SetIsRequired(cboFamilyEmailreln, true);
            }
        }
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
        }

        //Search flow
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // Records the search action through the option history service; the reply is used
                // only to detach the handler.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master", "Master - Client Masters - Split Details Modification - Address Modification - Search Click", 1381);
                // Removing before adding keeps exactly one radio handler attached however many
                // times Search is pressed.
                gcSearch.RadioButtonChecked -= new System.EventHandler(gc_RadioButtonChecked);
                gcSearch.RadioButtonChecked += new System.EventHandler(gc_RadioButtonChecked);
                GridColumnGenerator();
                // The window opens modally; results arrive through gc_RadioButtonChecked and the
                // chosen client through gcSearch_SearchDone.
                gcSearch.ShowDialog();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// OK button: the flag makes an unknown code produce a message, and a blank code is
        /// rejected before any request is sent.
        /// </summary>
        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            loClientCodeCheck = true;
            if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                MessageHelper.Show("Please Enter Client Code", "Message Box", this.txtClientcode);
            else
            {
                FetchingRecord(default(int?), txtClientcode.Text);
            }
        }

        private void txtClientcode_LostFocus(object sender, ValidationEventArgs e)
        {
            if ((e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus))
            {
            }
        }

        //Save Flow
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            // Validation must pass before anything is sent. Assign runs while the request argument
            // is built, so a conversion error there is thrown before the request and is then
            // logged with the loading indicator cleared.
            try
            {
                string lcMainStr = string.Empty;
                if (ValidateControls(out lcMainStr))
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetAddressDetailsCompleted += new EventHandler<GetAddressDetailsCompletedEventArgs>(mClient_GetAddressDetailsCompleted);
                    mClient.GetAddressDetailsAsync(Assign(), Convert.ToString(CurrCRUDState));
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void mClient_GetAddressDetailsCompleted(object sender, GetAddressDetailsCompletedEventArgs e)
        {
            // When ErrorHandle passes, the save counts as successful: the message uses
            // CurrCRUDState, identity fields and lookup are re-enabled, masks removed and the form
            // locked again, while CurrCRUDState itself keeps its value.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Confirmation", txtcode);
                IsLoading = false;
                txtclname.IsEnabled = true;
                txtcode.IsEnabled = true;
                txtterminal.IsEnabled = true;
                txtAddress1.MaskType = MaskType.None;
                txtAddress2.MaskType = MaskType.None;
                txtAddress3.MaskType = MaskType.None;
                txtClientcode.IsReadOnly = false;
                txttel1.IsEnabled = true;
                navCrudOK.IsEnabled = true;
                TextEnable(true);
            }
            else
            {
                // A failed save cancels the toolbar transaction and leaves the form editable.
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// Filters _CityData to the chosen correspondence state and gives the correspondence city
        /// combo the result ordered by CORCITYLOOKUP; this ordered query is what later makes the
        /// fetch handler's List cast yield null.
        /// </summary>
        private void cbocorstate_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                List<getcliaddressmodification> _State = new List<getcliaddressmodification>();
                _State = _CityData.Where(lcSeleCity => lcSeleCity.STATELOOKUP == cbocorstate.Text).ToList();
                var lcfty = from a in _State orderby a.CORCITYLOOKUP select a;
                cbocorCity.ItemsSource = lcfty;
                // Queued so Helper.ComboStartPosition runs after the selection change has
                // finished.
                Dispatcher.BeginInvoke(new Action(() => Helper.ComboStartPosition(sender, e)));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same filtering for the permanent address, ordered by CITYLOOKUP; e.g. picking a state
        /// keeps only the cities whose STATELOOKUP equals that exact text.
        /// </summary>
        private void cboState_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                List<getcliaddressmodification> _State = new List<getcliaddressmodification>();
                _State = _CityData.Where(lcSeleCity => lcSeleCity.STATELOOKUP == cboState.Text).ToList();
                var lcfty = from a in _State orderby a.CITYLOOKUP select a;
                cboCity.ItemsSource = lcfty;
                Dispatcher.BeginInvoke(new Action(() => Helper.ComboStartPosition(sender, e)));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Only the exact text "INDIA" gets state and city combos, filled by a fresh lookup
        /// request; any other value, including "India", switches to the free-text boxes at once.
        /// </summary>
        private void cbocountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (CurrCRUDState != null)
                {
                    if (cbocountry.Text == "INDIA")
                    {
                        loCityLookupFlag = true;
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.getstatecitylookupCompleted += new EventHandler<getstatecitylookupCompletedEventArgs>(mClient_getstatecitylookupCompleted);
                        mClient.getstatecitylookupAsync(null);
                    }
                    else
                    {
                        cmbstate.Visibility = Visibility.Collapsed;
                        txtState.Visibility = Visibility.Visible;
                        cmbCity.Visibility = Visibility.Collapsed;
                        txtCity.Visibility = Visibility.Visible;
                    }

                    Dispatcher.BeginInvoke(new Action(() => Helper.ComboStartPosition(sender, e)));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shared reply handler for both country combos. Slot 0 holds states and slot 1 cities;
        /// each flag decides which address block gets combos, so both blocks can be filled from one
        /// reply.
        /// </summary>
        void mClient_getstatecitylookupCompleted(object sender, getstatecitylookupCompletedEventArgs e1)
        {
            List<ListContainer> odata = null;
            if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute(e1.Result, e1.Error, out odata))
            {
                if (loCityLookupFlag == true)
                {
                    cmbstate.Visibility = Visibility.Visible;
                    txtState.Visibility = Visibility.Collapsed;
                    cmbCity.Visibility = Visibility.Visible;
                    txtCity.Visibility = Visibility.Collapsed;
                    cboState.ItemsSource = DeCompressor.Execute<List<getcliaddressmodification>>(odata[0].ListItem);
                    cboState.DisplayMember = "STATELOOKUP";

                    // The city combo starts with every city; it is narrowed only when a state is
                    // picked.
                    cboCity.ItemsSource = DeCompressor.Execute<List<getcliaddressmodification>>(odata[1].ListItem);
                    cboCity.DisplayMember = cboCity.ValueMember = "CITYLOOKUP";
                    loCityLookupFlag = false;
                }
                if (loCorcityLookupFlag == true)
                {
                    cmbcorstate.Visibility = Visibility.Visible;
                    txtCorState.Visibility = Visibility.Collapsed;
                    cmbCorCity.Visibility = Visibility.Visible;
                    txtCorCity.Visibility = Visibility.Collapsed;
                    cbocorstate.ItemsSource = DeCompressor.Execute<List<getcliaddressmodification>>(odata[0].ListItem);
                    cbocorstate.DisplayMember = "STATELOOKUP";

                    cbocorCity.ItemsSource = DeCompressor.Execute<List<getcliaddressmodification>>(odata[1].ListItem);
                    cbocorCity.DisplayMember = cbocorCity.ValueMember = "CITYLOOKUP";
                    loCorcityLookupFlag = false;
                }
                // The GST branch and service state combos get the state list from slot 0 on every
                // reply, whichever flag was set.
                cboClBrstate.ItemsSource = DeCompressor.Execute<List<getcliaddressmodification>>(odata[0].ListItem);
                cboClBrstate.DisplayMember = "STATELOOKUP";
                cboClSrvstate.ItemsSource = DeCompressor.Execute<List<getcliaddressmodification>>(odata[0].ListItem);
                cboClSrvstate.DisplayMember = "STATELOOKUP";
            }
        }

        /// <summary>
        /// Does not read the reply; the UCC options come from the static collection and the first
        /// one is preselected.
        /// </summary>
        void mClient_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            cbcUccService.ItemsSource = _static.UCCService;
            cbcUccService.DisplayMember = "DisplayMember";
            cbcUccService.ValueMember = "CValueMember";
            cbcUccService.SelectedIndex = 0;
        }

        /// <summary>
        /// Initial lookup load. Slot 1 goes to _CityData, slot 2 to both country combos as one
        /// shared list, and slot 3 to both proof lookups as two separately unpacked lists. The
        /// selection handlers are attached last, so assigning lists here cannot trigger them.
        /// </summary>
        void mClient_getstatecitylookupCompleted1(object sender, getstatecitylookupCompletedEventArgs e1)
        {
            List<ListContainer> odata = null;
            if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute(e1.Result, e1.Error, out odata))
            {
                _CityData = DeCompressor.Execute<List<getcliaddressmodification>>(odata[1].ListItem);
                List<getcliaddressmodification> CN = DeCompressor.Execute<List<getcliaddressmodification>>(odata[2].ListItem);
                cbocountry.ItemsSource = CN;
                cbocountry.DisplayMember = "COUNTRYLOOKUP";
                cbocorcountry.ItemsSource = CN;
                cbocorcountry.ValueMember = cbocorcountry.DisplayMember = "COUNTRYLOOKUP";
                CN = null;
                leAddressProof.ItemsSource = DeCompressor.Execute<List<getKraAddressProofSC>>(odata[3].ListItem);
                leAddressProof.DisplayMember = "Caddressproofdesc";
                leAddressProof.ValueMember = "Caddressproofcode";
                leCorrAddressProof.ItemsSource = DeCompressor.Execute<List<getKraAddressProofSC>>(odata[3].ListItem);
                leCorrAddressProof.DisplayMember = "Caddressproofdesc";
                leCorrAddressProof.ValueMember = "Caddressproofcode";
                cbocountry.SelectedIndexChanged += new RoutedEventHandler(cbocountry_SelectedIndexChanged);
                cbocorcountry.SelectedIndexChanged += new RoutedEventHandler(cbocorcountry_SelectedIndexChanged);
                cboState.SelectedIndexChanged += new RoutedEventHandler(cboState_SelectedIndexChanged);
                cbocorstate.SelectedIndexChanged += new RoutedEventHandler(cbocorstate_SelectedIndexChanged);

            }
        }

        /// <summary>
        /// Correspondence counterpart of cbocountry_SelectedIndexChanged; it sets
        /// loCorcityLookupFlag instead and has no CurrCRUDState check.
        /// </summary>
        private void cbocorcountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cbocorcountry.Text == "INDIA")
            {
                loCorcityLookupFlag = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getstatecitylookupCompleted += new EventHandler<getstatecitylookupCompletedEventArgs>(mClient_getstatecitylookupCompleted);
                mClient.getstatecitylookupAsync(null);
            }
            else
            {
                cmbcorstate.Visibility = Visibility.Collapsed;
                txtCorState.Visibility = Visibility.Visible;
                cmbCorCity.Visibility = Visibility.Collapsed;
                txtCorCity.Visibility = Visibility.Visible;
            }

            Dispatcher.BeginInvoke(new Action(() =>
            {
                Helper.ComboStartPosition(sender, e);
            }));
        }

        #endregion Navigation

        #region SameAs
        /// <summary>
        /// Copies the correspondence values into the permanent address, filling both the combo and
        /// the text-box versions so whichever is visible is right; the fetch handlers suspend this
        /// handler while they set the box from data.
        /// </summary>
        private void chkSameAs_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkSameAs.IsChecked == true)
                {
                    txtAddress1.Text = txtcoradd1.Text;
                    txtAddress2.Text = txtcoradd2.Text;
                    txtAddress3.Text = txtcorAdd3.Text;
                    cbocountry.Text = cbocorcountry.Text;
                    txtpin.Text = txtcorpin.Text;
                    cboState.Text = cbocorstate.Text;
                    cboCity.Text = cbocorCity.Text;
                    ctxtState.Text = ctxtCorState.Text;
                    ctxtCity.Text = ctxtCorCity.Text;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the permanent address; the pincode becomes "0" rather than empty.
        /// </summary>
        private void chkSameAs_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkSameAs.IsChecked == false)
                {
                    txtAddress1.Text = string.Empty;
                    txtAddress2.Text = string.Empty;
                    txtAddress3.Text = string.Empty;
                    cbocountry.Text = string.Empty;
                    cboState.Text = string.Empty;
                    ctxtCity.Text = string.Empty;
                    txtpin.Text = "0";
                    ctxtState.Text = string.Empty;
                    cboCity.Text = string.Empty;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion SameAs

        #region Mail

        /// <summary>
        /// Detached from txtEmail's Validate event in Dispose. It acts only when focus leaves an
        /// editable email box: empty text locks CC and BCC, anything else opens them.
        /// Whitespace-only text counts as filled here, while TextEnable treats it as blank.
        /// </summary>
        private void txtEmail_LostFocus(object sender, ValidationEventArgs e)
        {
            if ((e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus))
            {
                if (!txtEmail.IsReadOnly)
                {
                    if (txtEmail.Text == string.Empty)
                    {
                        txtemailcc.IsReadOnly = true;
                        txtemailbcc.IsReadOnly = true;
                    }
                    else
                    {
                        txtemailcc.IsReadOnly = false;
                        txtemailbcc.IsReadOnly = false;
                    }
                }
            }
        }

        #endregion Mail
        #region IBaseCrudPageOrWindow Members
        public string GetTitle()
        {
            return "Address Modification";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        #endregion
        #region Clear

        /// <summary>
        /// Aborts each service client before detaching its handlers and dropping it, then detaches
        /// all control events and resets the fields; gcSearch becomes null, so the control cannot
        /// search again afterwards. Removing a handler that was never attached has no effect, so
        /// these blanket removals do not throw.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv1 != null)
            {
                loWebSrv1.Abort();
                loWebSrv1.getSearchMasterCompleted -= new System.EventHandler<FenraTo.MasterProxy.getSearchMasterCompletedEventArgs>(loWebSrv1_getSearchMasterCompleted);
                loWebSrv1 = null;
            }
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetClientAddressCompleted -= new EventHandler<GetClientAddressCompletedEventArgs>(mClient_GetClientAddressCompleted);
                mClient.GetClientAddressCompleted -= new EventHandler<GetClientAddressCompletedEventArgs>(mClient_GetClientAddressCompleted1);
                mClient.GetAddressDetailsCompleted -= new EventHandler<GetAddressDetailsCompletedEventArgs>(mClient_GetAddressDetailsCompleted);
                mClient.getstatecitylookupCompleted -= new EventHandler<getstatecitylookupCompletedEventArgs>(mClient_getstatecitylookupCompleted);
                mClient.getstatecitylookupCompleted -= new EventHandler<getstatecitylookupCompletedEventArgs>(mClient_getstatecitylookupCompleted1);
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            gcSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearch.Closed -= new EventHandler(gcSearch_Closed);
            gcSearch.RadioButtonChecked -= new System.EventHandler(gc_RadioButtonChecked);
            cbocountry.SelectedIndexChanged -= new RoutedEventHandler(cbocountry_SelectedIndexChanged);
            cbocorcountry.SelectedIndexChanged -= new RoutedEventHandler(cbocorcountry_SelectedIndexChanged);
            cboState.SelectedIndexChanged -= new RoutedEventHandler(cboState_SelectedIndexChanged);
            cbocorstate.SelectedIndexChanged -= new RoutedEventHandler(cbocorstate_SelectedIndexChanged);
            leCorrAddressProof.PopupClosed -= new ClosePopupEventHandler(leCorrAddressProof_PopupClosed);
            txtcorraddproof.EditValueChanged -= new EditValueChangedEventHandler(txtcorraddproof_EditValueChanged);
            dtaddressproofdate.EditValueChanged -= new EditValueChangedEventHandler(dtaddressproofdate_EditValueChanged);
            chkPerm.Checked -= new RoutedEventHandler(chkPerm_Checked);
            chkPerm.Unchecked -= new RoutedEventHandler(chkPerm_Unchecked);

            txtAddress1.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            cboCity.KeyDown -= new System.Windows.Input.KeyEventHandler(ComboBoxKeyEvent);
            cbocountry.KeyDown -= new System.Windows.Input.KeyEventHandler(ComboBoxKeyEvent);
            cbocorcountry.KeyDown -= new System.Windows.Input.KeyEventHandler(ComboBoxKeyEvent);
            cboState.KeyDown -= new System.Windows.Input.KeyEventHandler(ComboBoxKeyEvent);
            cbocorstate.KeyDown -= new System.Windows.Input.KeyEventHandler(ComboBoxKeyEvent);
            txtEmail.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtEmail_LostFocus);
            chkSameAs.Checked -= new RoutedEventHandler(chkSameAs_Checked);
            chkSameAs.Unchecked -= new RoutedEventHandler(chkSameAs_Unchecked);




            loWebSrv1 = null;
            ln_RecNo = 1;
            ln_MaxRecNo = 0;
            CurrCRUDState = string.Empty;
            _CityData = null;
            gcSearch = null;
            loCountryName = string.Empty;
            loClientCodeCheck = false;
            grdColumnGenerate = null;
        }
        #endregion

        /// <summary>
        /// Detached from txtAddress1's Validate event in Dispose. Only an editable, blank
        /// txtAddress1 losing focus produces the message; other editor names fall through the
        /// switch, and UpdateSource is compared by its enum name.
        /// </summary>
        private void Text_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            Control con = (Control)sender;
            if (con is DevExpress.Xpf.Editors.TextEdit)
            {
                DevExpress.Xpf.Editors.TextEdit txt = (DevExpress.Xpf.Editors.TextEdit)con;
                string ll = txt.Name.ToString();
                if (txt.IsReadOnly == false)
                {
                    if (e.UpdateSource.ToString() == "LostFocus" && string.IsNullOrWhiteSpace(txt.Text))
                    {
                        switch (ll)
                        {
                            case "txtAddress1":
                                MessageHelper.Show("Address cannot be left empty", "Message Box", txt);
                                break;
                        }
                    }

                }
            }
        }

        /// <summary>
        /// Picking a correspondence proof copies its description into the permanent proof lookup,
        /// found by code in leAddressProof's list.
        /// </summary>
        private void leCorrAddressProof_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            var lcproof = leAddressProof.ItemsSource as List<getKraAddressProofSC>;
            if (e.EditValue != null && lcproof != null)
            {
                var lcdata = lcproof.Where(j => j.Caddressproofcode == e.EditValue.ToString());
                leAddressProof.Text = lcdata.FirstOrDefault().Caddressproofdesc;
            }
        }
        /// <summary>
        /// Typing a correspondence proof ID mirrors it into the permanent one.
        /// </summary>
        private void txtcorraddproof_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            cperproofdesc.Text = string.IsNullOrWhiteSpace(txtcorraddproof.Text) ? string.Empty : txtcorraddproof.Text;
        }
        /// <summary>
        /// Mirrors the correspondence proof date into the permanent date as text.
        /// </summary>
        private void dtaddressproofdate_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            dtproofdate.Text = string.IsNullOrWhiteSpace(dtaddressproofdate.Text) ? string.Empty : dtaddressproofdate.Text;
        }
        #region SameAs
        /// <summary>
        /// Reverse of chkSameAs: copies the permanent address into the correspondence block. It
        /// refuses when txtAddress1 is empty, but the " " placeholder that ValidateControls writes
        /// counts as filled.
        /// </summary>
        private void chkPerm_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkPerm.IsChecked == true)
                {

                    if (string.IsNullOrEmpty(txtAddress1.Text))
                    {
                        MessageHelper.Show("Permenant Address is empty", "Message Box", chkPerm);
                        return;
                    }
                    txtcoradd1.Text = txtAddress1.Text;
                    txtcoradd2.Text = txtAddress2.Text;
                    txtcorAdd3.Text = txtAddress3.Text;
                    cbocorcountry.Text = cbocountry.Text;
                    txtcorpin.Text = txtpin.Text;
                    cbocorstate.Text = cboState.Text;
                    cbocorCity.Text = cboCity.Text;
                    ctxtCorState.Text = ctxtState.Text;
                    ctxtCorCity.Text = ctxtCity.Text;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the correspondence block; its pincode becomes "0".
        /// </summary>
        private void chkPerm_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkPerm.IsChecked == false)
                {
                    txtcoradd1.Text = string.Empty;
                    txtcoradd2.Text = string.Empty;
                    txtcorAdd3.Text = string.Empty;
                    cbocorcountry.Text = string.Empty;
                    cbocorstate.Text = string.Empty;
                    ctxtCorCity.Text = string.Empty;
                    txtcorpin.Text = "0";
                    ctxtCorState.Text = string.Empty;
                    cbocorCity.Text = string.Empty;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion SameAs
    }
}
