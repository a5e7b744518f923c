/*
 * Lets a user view, add, edit, delete, browse and export preference risk templates, where each
 * template has a code, a name, a commodity flag and ten option combo boxes stored as their
 * selected indexes. LoadData hooks the CRUD toolbar's callbacks so each one sets CurrCRUDState
 * before calling its Click method. FillRecords then asks the master service for all templates, and
 * the completion handler either shows the first one or passes the list to the browse window for
 * display or Excel export. The pager and the browse grid pick a cached record by its NROWNUMBER
 * and copy its numeric fields into combo indexes. Save first fetches existing concatenated option
 * strings to reject a duplicate setting, then validates and sends the model along with the CRUD
 * state text. The set-completion handler resets the form according to that same CurrCRUDState.
 */
using AppControls;
using FenraTo;
using FenraTo.CustomControl;
using FenraTo.MasterProxy;

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Threading;

namespace FenraTo.Master.GeneralMaster
{
    /// <summary>
    /// The Interaction logic for FT Preference Risk Template Master
    /// </summary>
    public partial class FTPrefrenceRiskTempMaster : BaseControl, IBaseControl
    {
        #region Variables

        /// <summary>
        /// Service client used for every call. FillRecords, SaveClick and DeleteClick each replace
        /// it, so the completion handlers and Dispose act on the last client stored here.
        /// </summary>
        MasterServiceClient mclient = null;
        /// <summary>
        /// Current record number shown by the pager, matched against NROWNUMBER in FetchRecords. It
        /// is reset to 1 after a cancel or a delete, and Dispose sets it to null.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Number of records in the last non-empty fetch, passed to the pager as its total. An
        /// empty fetch leaves the previous value in place.
        /// </summary>
        int LastRecordNumber = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted", "Excel", "Browse" or an empty string. The crud
        /// callbacks set it, SetFTPrefrenceRiskTempMasterAsync receives it as the operation, and
        /// both completion handlers branch on it.
        /// </summary>
        private string CurrCRUDState = null;
        /// <summary>
        /// Grid window shared by Browse and Excel; the get-completion handler fills its ItemsSource
        /// when CurrCRUDState asks for it.
        /// </summary>
        private MyBrowseWindow browsebox = null;
        /// <summary>
        /// Full template list from the last fetch; the pager and the browse selection search it
        /// instead of calling the service again.
        /// </summary>
        List<Model.ModFTPrefRiskTemplate> _listfinal = null;
        /// <summary>
        /// Duplicate check state for SaveClick: the container list returned by CheckConcateString,
        /// the templates decoded from it, and the matches.
        /// </summary>
        List<Model.ListContainer> _listConcate = null;
        List<Model.ModFTPrefRiskTemplate> _listte = null;
        List<Model.ModFTPrefRiskTemplate> _listCon = null;
        Model.ModFTPrefRiskTemplate obj = null;
        /// <summary>
        /// Rows for the shortcut key help grid, built once in ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        List<Model.ModFTPrefRiskTemplate> _listtemp = null;
        List<Model.ListContainer> _listFTRisk = null;
        #endregion

        #region Constructor   
        /// <summary>
        /// AllowMultipleInstance is set before InitializeComponent. LoadData starts the first
        /// asynchronous fetch and assigns the crud callbacks, so the toolbar works before the data
        /// arrives.
        /// </summary>
        public FTPrefrenceRiskTempMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            LoadData();
            ShortCutBind();
        }

        /// <summary>
        /// BeginInvoke defers the focus move until the current keyboard focus change finishes, so
        /// leaving the authorization combo sends focus back to the template code box.
        /// </summary>
        void ccboAuthorizationType_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            this.Dispatcher.BeginInvoke(() => { ctxtTemplateCode.Focus(); });
        }
        #endregion

        #region Event Subscriber

        #region Functions for pager record change

        /// <summary>
        /// Stores the new page number as the current record and loads the matching cached row; one
        /// page holds one record.
        /// </summary>
        void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;

            FetchRecords(ln_RecNo);
        }
        #endregion

        #region functions for browse window event

        /// <summary>
        /// Enter and double click both pass the current item's NROWNUMBER, but the handler below
        /// reloads the focused row itself and uses its number.
        /// </summary>
        void browsebox_GridEnterClicked(object sender, KeyEventArgs e)
        {
            browsebox_GridDoubleClickHandler(((Model.ModFTPrefRiskTemplate)browsebox.GridControl.CurrentItem).NROWNUMBER);
        }

        void browsebox_GridRowDoubleClicked(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            browsebox_GridDoubleClickHandler(((Model.ModFTPrefRiskTemplate)browsebox.GridControl.CurrentItem).NROWNUMBER);
        }

        /// <summary>
        /// Puts the chosen grid row into the form and syncs the pager to it, then returns to the
        /// first tab.
        /// </summary>
        void browsebox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            Model.ModFTPrefRiskTemplate lvendor;
            try
            {
                // A negative row handle means no data row is focused, and then nothing is loaded.
                if (!(browsebox.GridControl.View.FocusedRowHandle < 0))
                {
                    lvendor = (Model.ModFTPrefRiskTemplate)browsebox.GridControl.GetFocusedRow();

                    SelectedRecordNo = lvendor.NROWNUMBER;
                    // The pager's current record and its text box are updated by hand so that
                    // paging continues from the chosen row.
                    myPager._CurrRec = SelectedRecordNo;
                    myPager.TxtTop.Text = Convert.ToString(lvendor.NROWNUMBER);
                    ln_RecNo = myPager._CurrRec;
                    // Setting the row as DataContext updates the bound text fields; the checkbox
                    // and combos are set by hand below.
                    this.LayoutRoot.DataContext = lvendor;
                    // Any nonzero Commodity shows as checked; only 0 clears the box.
                    chkCommodity.IsChecked = true;
                    if (lvendor.Commodity == 0) chkCommodity.IsChecked = false;
                    // Each combo is set only for the values listed. Any other value, for example
                    // an AgeingClient of 3, leaves that combo on its previous index.
                    if (lvendor.Applicable == 0) ccboApplicable.SelectedIndex = 0;
                    else if (lvendor.Applicable == 1) ccboApplicable.SelectedIndex = 1;
                    if (lvendor.AgeingClient == 0) ccboAgeingClient.SelectedIndex = 0;
                    else if (lvendor.AgeingClient == 1) ccboAgeingClient.SelectedIndex = 1;
                    else if (lvendor.AgeingClient == 2) ccboAgeingClient.SelectedIndex = 2;
                    if (lvendor.AuthorizationType == 0) ccboAuthorizationType.SelectedIndex = 0;
                    else if (lvendor.AuthorizationType == 1) ccboAuthorizationType.SelectedIndex = 1;
                    else if (lvendor.AuthorizationType == 2) ccboAuthorizationType.SelectedIndex = 2;
                    if (lvendor.NPOABENEFIT == 0) ccboNPOABENEFIT.SelectedIndex = 0;
                    else if (lvendor.NPOABENEFIT == 1) ccboNPOABENEFIT.SelectedIndex = 1;
                    else if (lvendor.NPOABENEFIT == 2) ccboNPOABENEFIT.SelectedIndex = 2;
                    if (lvendor.InitialMargin == 0) ccboInitialMargin.SelectedIndex = 0;
                    else if (lvendor.InitialMargin == 1) ccboInitialMargin.SelectedIndex = 1;
                    else if (lvendor.InitialMargin == 2) ccboInitialMargin.SelectedIndex = 2;
                    if (lvendor.LasClient == 0) ccboLASClient.SelectedIndex = 0;
                    else if (lvendor.LasClient == 1) ccboLASClient.SelectedIndex = 1;
                    else if (lvendor.LasClient == 2) ccboLASClient.SelectedIndex = 2;
                    if (lvendor.Margin == 0) ccboMargin.SelectedIndex = 0;
                    else if (lvendor.Margin == 1) ccboMargin.SelectedIndex = 1;
                    else if (lvendor.Margin == 2) ccboMargin.SelectedIndex = 2;
                    if (lvendor.MarginPlus == 0) ccboMarginPlus.SelectedIndex = 0;
                    else if (lvendor.MarginPlus == 1) ccboMarginPlus.SelectedIndex = 1;
                    else if (lvendor.MarginPlus == 2) ccboMarginPlus.SelectedIndex = 2;
                    if (lvendor.NriClient == 0) ccboNRIClient.SelectedIndex = 0;
                    else if (lvendor.NriClient == 1) ccboNRIClient.SelectedIndex = 1;
                    else if (lvendor.NriClient == 2) ccboNRIClient.SelectedIndex = 2;
                    if (lvendor.Ptst == 0) ccboPTST.SelectedIndex = 0;
                    else if (lvendor.Ptst == 1) ccboPTST.SelectedIndex = 1;
                    else if (lvendor.Ptst == 2) ccboPTST.SelectedIndex = 2;
                    // The tab switch is deferred so that it runs after the current grid event has
                    // finished.
                    this.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        TabControl.SelectedIndex = 0;
                    }));
                }
            }
            catch (Exception Ex)
            {
                // Errors are written to the error log only; the user sees no message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace,
                                 System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Crud event

        /// <summary>
        /// Export builds its own grid, without row events, only to hold the data for the file,
        /// unless the browse tab is open, in which case that tab's grid is used. The
        /// export itself runs in the load handler because CurrCRUDState is "Excel".
        /// </summary>
        void ExcelClick()
        {
            if (this.LayoutRoot.DataContext != null)
            {
                if (browsebox == null || !ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                    browsebox = new MyBrowseWindow();
                CreateBrowseWindow();
                browsebox.GenerateGridColumns();
                // Returns at once; the export runs in the get-completion handler once the data
                // arrives.
                FillRecords("Excel");
            }
            else
                MessageHelper.Show("No record found for Export to Excel.");
        }

        void BrowseClick()
        {
            try
            {
                if (this.LayoutRoot.DataContext != null)
                {
                    // When the browse tab is already open, this only selects it (index 1) and does
                    // not fetch again.
                    if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                    {
                        if (browsebox == null)
                            browsebox = new MyBrowseWindow();
                        // Row selection events are hooked only here, so the grid created for Excel
                        // never drives the form.
                        browsebox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(browsebox_GridRowDoubleClicked);
                        browsebox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(browsebox_GridEnterClicked);
                        CreateBrowseWindow();
                        browsebox.GenerateGridColumns();
                        // Chained assignment turns off the loading panel, position keeping and the
                        // group panel together.
                        browsebox.GridControl.ShowLoadingPanel = browsebox.KeepPosition = browsebox.GridView.ShowGroupPanel = false;
                        FillRecords("Browse");
                    }
                    else
                        SelectedTabIndex = 1;
                }
                else
                    MessageHelper.Show("No data found.");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                                 System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A new empty DataContext clears the bound fields. The pager is disabled so that paging
        /// cannot replace the form while a new entry is being made.
        /// </summary>
        void AddClick()
        {
            LayoutRoot.DataContext = new Model.getRiskProfileMaster();
            EnableDisable(true);
            ReadOnly(false);
            ctxtTemplateCode.Focus();
            myPager.IsEnabled = false;
            ctxtTemplateCode.Text = ctxtTemplateName.Text = string.Empty;
            chkCommodity.IsChecked = false;
            // Every combo starts at index 0, so an untouched new template saves as all zeros.
            ccboApplicable.SelectedIndex = ccboAgeingClient.SelectedIndex = ccboAuthorizationType.SelectedIndex = ccboInitialMargin.SelectedIndex = ccboLASClient.SelectedIndex = ccboMargin.SelectedIndex =
            ccboMarginPlus.SelectedIndex = ccboNRIClient.SelectedIndex = ccboPTST.SelectedIndex = ccboNPOABENEFIT.SelectedIndex = 0;
        }

        void SaveClick()
        {
            mclient = ServiceFactory.CreateMasterClient();
            // Builds one digit per combo from the selected indexes in a fixed order. For example,
            // Applicable 1, LAS 0, NRI 2, Ageing 0, Margin 1, PTST 0, MarginPlus 0, InitialMargin
            // 2 and Authorization 1 gives "102010021". NPOABENEFIT and Commodity are not included.
            // The order must match the ConcateString values the service returns.
            string Concatestr = Convert.ToString(ccboApplicable.SelectedIndex) + Convert.ToString(ccboLASClient.SelectedIndex) + Convert.ToString(ccboNRIClient.SelectedIndex) + Convert.ToString(ccboAgeingClient.SelectedIndex) + Convert.ToString(ccboMargin.SelectedIndex) + Convert.ToString(ccboPTST.SelectedIndex) + Convert.ToString(ccboMarginPlus.SelectedIndex) + Convert.ToString(ccboInitialMargin.SelectedIndex) + Convert.ToString(ccboAuthorizationType.SelectedIndex);
            _listConcate = new List<Model.ListContainer>();
            // The handler is attached before CheckConcateStringAsync is started below, so it is in
            // place when the result comes back.
            mclient.CheckConcateStringCompleted += ((src, e) =>
            {
                // The branch runs only when no service error occurred and the result decompressed
                // into _listConcate.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _listConcate, true, "", ""))
                {
                    // The first container's ListItem holds the existing templates with their
                    // concatenated strings.
                    _listte = DeCompressor.Execute<List<Model.ModFTPrefRiskTemplate>>(_listConcate[0].ListItem, "");
                    _listCon = new List<Model.ModFTPrefRiskTemplate>();
                    if (_listte.Count > 0)
                    {
                        // Any template with the same string counts as a duplicate. When updating,
                        // the record's own code is excluded so that saving unchanged options
                        // passes.
                        _listCon = _listte.Where(p => p.ConcateString.Equals(Concatestr)).ToList();
                        if (Convert.ToString(CurrCRUDState) == "Updated")
                            _listCon = _listte.Where(p => p.ConcateString.Equals(Concatestr) && p.TemplateCode != ctxtTemplateCode.Text).ToList();
                    }
                    if (_listCon.Count > 0)
                    {
                        // The message names the first matching template, and CancelTransaction
                        // aborts the save.
                        MessageHelper.Show("Risk Template Setting already exists in " + _listCon[0].TemplateCode + "");
                        crud.CancelTransaction();
                        return;
                    }

                    // Validation runs only after the duplicate check, so a duplicate is reported
                    // even when the code or name is empty. On failure the form state is set back
                    // to the active mode before cancelling, so the user can keep editing.
                    if (Validations() == false)
                    {
                        if (CurrCRUDState == "Inserted")
                            crud.CurrFormState = FormStates.FORMINSERT;
                        else if (CurrCRUDState == "Updated")
                            crud.CurrFormState = FormStates.FORMUPDATE;
                        else if (CurrCRUDState == "Deleted")
                            crud.CurrFormState = FormStates.FORMDELETE;

                        crud.CancelTransaction();
                    }
                    else
                    {
                        // A fresh client is used for the set call, and its completion goes to
                        // mclient_SetFTPrefrenceRiskTempMasterCompleted.
                        mclient = ServiceFactory.CreateMasterClient();
                        mclient.SetFTPrefrenceRiskTempMasterCompleted += new EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs>(mclient_SetFTPrefrenceRiskTempMasterCompleted);

                        obj = new Model.ModFTPrefRiskTemplate();
                        // Commodity is 1 unless the checkbox is explicitly false, so an
                        // indeterminate (null) state saves as 1.
                        obj.Commodity = 1;
                        if (chkCommodity.IsChecked == false) obj.Commodity = 0;
                        // Applicable saves as 0 for index 0 and as 1 for any other index. The
                        // other combos save their index unchanged.
                        if (ccboApplicable.SelectedIndex == 0) obj.Applicable = 0;
                        else obj.Applicable = 1;
                        obj.AgeingClient = ccboAgeingClient.SelectedIndex;
                        obj.AuthorizationType = ccboAuthorizationType.SelectedIndex;
                        obj.NPOABENEFIT = ccboNPOABENEFIT.SelectedIndex;
                        obj.InitialMargin = ccboInitialMargin.SelectedIndex;
                        obj.LasClient = ccboLASClient.SelectedIndex;
                        obj.Margin = ccboMargin.SelectedIndex;
                        obj.MarginPlus = ccboMarginPlus.SelectedIndex;
                        obj.NriClient = ccboNRIClient.SelectedIndex;
                        obj.Ptst = ccboPTST.SelectedIndex;
                        // Code and name are trimmed here, after Validations has checked the
                        // untrimmed text.
                        obj.TemplateCode = ctxtTemplateCode.Text.Trim();
                        obj.TemplateName = ctxtTemplateName.Text.Trim();

                        // The same service call handles insert and update; the CRUD state text
                        // tells the service which one to do.
                        mclient.SetFTPrefrenceRiskTempMasterAsync(obj, Convert.ToString(CurrCRUDState));
                    }
                }
            });
            mclient.CheckConcateStringAsync(Concatestr);
        }

        /// <summary>
        /// The template code is made read-only and disabled because an update's duplicate check
        /// uses it to exclude the record itself. Focus goes to the name box instead.
        /// </summary>
        void EditClick()
        {
            if (this.LayoutRoot.DataContext != null)
            {
                EnableDisable(true);
                ReadOnly(false);
                ctxtTemplateCode.IsReadOnly = true;
                ctxtTemplateCode.IsEnabled = false;
                this.Dispatcher.BeginInvoke(() =>
                {
                    ctxtTemplateName.Focus();
                });
                myPager.IsEnabled = false;
            }
            else
            {
                MessageHelper.Show("No record to Edit.");
            }
        }

        /// <summary>
        /// Builds the model from the current controls the same way SaveClick does and sends it at
        /// once with the "Deleted" state, without validation or a duplicate check.
        /// </summary>
        void DeleteClick()
        {
            if (this.LayoutRoot.DataContext != null)
            {
                mclient = ServiceFactory.CreateMasterClient();
                mclient.SetFTPrefrenceRiskTempMasterCompleted += new EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs>(mclient_SetFTPrefrenceRiskTempMasterCompleted);

                obj = new Model.ModFTPrefRiskTemplate();
                obj.Commodity = 1;
                if (chkCommodity.IsChecked == false) obj.Commodity = 0;
                if (ccboApplicable.SelectedIndex == 0) obj.Applicable = 0;
                else obj.Applicable = 1;
                obj.AgeingClient = ccboAgeingClient.SelectedIndex;
                obj.AuthorizationType = ccboAuthorizationType.SelectedIndex;
                obj.NPOABENEFIT = ccboNPOABENEFIT.SelectedIndex;
                obj.InitialMargin = ccboInitialMargin.SelectedIndex;
                obj.LasClient = ccboLASClient.SelectedIndex;
                obj.Margin = ccboMargin.SelectedIndex;
                obj.MarginPlus = ccboMarginPlus.SelectedIndex;
                obj.NriClient = ccboNRIClient.SelectedIndex;
                obj.Ptst = ccboPTST.SelectedIndex;
                obj.TemplateCode = ctxtTemplateCode.Text.Trim();
                obj.TemplateName = ctxtTemplateName.Text.Trim();

                mclient.SetFTPrefrenceRiskTempMasterAsync(obj, Convert.ToString(CurrCRUDState));
            }
            else
                MessageHelper.Show("Tables does not contain any record for Deletion.");
        }

        /// <summary>
        /// IsLoading is raised here and lowered in the get-completion handler. CurrCRUDState starts
        /// empty, so the first fetch takes the show-first-record path.
        /// </summary>
        void LoadData()
        {
            this.IsLoading = true;
            CurrCRUDState = string.Empty;
            ReadOnly(true);
            FillRecords("Normal");
            _CurrCRUDControl = crud;
            // Each callback sets CurrCRUDState before its method runs. Save leaves the state
            // alone, so it carries on the mode chosen by Add or Edit.
            crud.AddFunc = (() => { CurrCRUDState = "Inserted"; AddClick(); return true; });
            crud.EditFunc = (() => { CurrCRUDState = "Updated"; EditClick(); return true; });
            crud.DeleteFunc = (() => { CurrCRUDState = "Deleted"; DeleteClick(); return true; });
            crud.ExcelFunc = (() => { CurrCRUDState = "Excel"; ExcelClick(); return true; });
            crud.SaveFunc = (() => { SaveClick(); return true; });
            crud.BrowseFunc = (() => { CurrCRUDState = "Browse"; BrowseClick(); return true; });
            crud.InfoFunc = (() => { InfoClick(); return true; });
            // Cancel reloads everything from the service and resets the pager to the first record,
            // dropping any unsaved edits.
            crud.CancelFunc =
                (() =>
                {
                    EnableDisable(true);
                    ReadOnly(true);
                    FillRecords("Normal");
                    ln_RecNo = 1;
                    myPager._CurrRec = 1;
                    myPager.IsEnabled = true;
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        ctxtTemplateCode.Focus();
                    });
                    return true;
                });
        }

        void InfoClick()
        {
            // Setting ShowShortcutKeyInfo displays the shortcut help built by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // STr1 to STr3 hold the action, the key and a description. STr4 is set only for Add,
            // Edit and Delete.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "FTPREFTEMPLATEADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "FTPREFTEMPLATEEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "FTPREFTEMPLATEDELETE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion

        #endregion

        #region Functions Declearation
        /// <summary>
        /// Checks the code first and then the name. The first empty field is reported with focus
        /// sent to it, and the method returns false.
        /// </summary>
        public bool Validations()
        {
            if (string.IsNullOrEmpty(ctxtTemplateCode.Text))
            {
                MessageHelper.Show("Template Code cannot be left Empty.", "Message", ctxtTemplateCode);
                return false;
            }
            else if (string.IsNullOrEmpty(ctxtTemplateName.Text))
            {
                MessageHelper.Show("Template Name cannot be left Empty.", "Message", ctxtTemplateName);
                return false;
            }
            else
                return true;
        }

        /// <summary>
        /// The caller's purpose ("Normal", "Browse" or "Excel") is passed to the service, but the
        /// completion handler decides what to do from CurrCRUDState.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                this.IsLoading = true;
                // Each fetch creates a new client and attaches the completion handler to it.
                mclient = ServiceFactory.CreateMasterClient();
                mclient.GetFTPrefrenceRiskTempMasterCompleted += new EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs>(mclient_GetFTPrefrenceRiskTempMasterCompleted);

                mclient.GetFTPrefrenceRiskTempMasterAsync(cCalledFor);
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace,
                             System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        //Event Handler 
        void mclient_GetFTPrefrenceRiskTempMasterCompleted(object sender, GetFTPrefrenceRiskTempMasterCompletedEventArgs e)
        {
            // Loading is cleared before the result is checked, so a failed fetch does not leave
            // the form stuck in the loading state.
            this.IsLoading = false;
            mclient.GetFTPrefrenceRiskTempMasterCompleted += mclient_GetFTPrefrenceRiskTempMasterCompleted;
            // The role buttons returned with the data decide which crud buttons are enabled.
            Helper.RoleButton(crud, e.RoleButton);
            _listFTRisk = new List<Model.ListContainer>();
            _listfinal = new List<Model.ModFTPrefRiskTemplate>();
            // The out parameter fills _listFTRisk only when there is no error and decompression
            // succeeds; otherwise the form keeps what it showed before.
            if (DeCompressor.ErrorHandle(e.Error,"",null,"") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _listFTRisk, true, "", ""))
            {
                _listfinal = DeCompressor.Execute<List<Model.ModFTPrefRiskTemplate>>(_listFTRisk[0].ListItem, "");
                // With no records the DataContext ends up null, which makes Edit, Delete, Browse
                // and Excel report that there is no record.
                if (_listfinal.Count == 0)
                {
                    if (Convert.ToString(CurrCRUDState) == "Deleted") LayoutRoot.DataContext = new List<Model.getRiskProfileMaster>();
                    LayoutRoot.DataContext = null;
                }
                else
                {
                    // The record count becomes the pager total; FetchRecords expects NROWNUMBER to
                    // run from 1 to this count.
                    if (_listfinal.Count > 0) LastRecordNumber = _listfinal.Count;
                    myPager.InitializePager(LastRecordNumber);
                    // In Browse and Excel modes the list goes only to the grid, and the form keeps
                    // its current record.
                    if (Convert.ToString(CurrCRUDState) == "Browse" || Convert.ToString(CurrCRUDState) == "Excel")
                    {
                        browsebox.ItemsSource = _listfinal;
                        browsebox.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;

                        if (Convert.ToString(CurrCRUDState) == "Browse")
                            AddTabItem(browsebox, string.Format("{0}-Browse Window", TitleHint));
                        else if (Convert.ToString(CurrCRUDState) == "Excel")
                        {
                            string strExcelHeader = "FT Preference Risk Template Master : ";
                            // Exports the grid with the columns set up in CreateBrowseWindow. A
                            // blank path means no confirmation is shown.
                            string filePath = TalteTra.ExportToExcel.ExportDataGrid(browsebox.GridControl, "FTPrefRiskTemplate", "FTPrefRiskTemplate", strExcelHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                            if (!string.IsNullOrWhiteSpace(filePath)) MessageHelper.Show(filePath, "Export Done", "");
                        }
                    }
                    else
                    {
                        // Normal mode always shows the first record, whatever ln_RecNo held
                        // before.
                        LayoutRoot.DataContext = _listfinal[0];
                        chkCommodity.IsChecked = true;
                        if (_listfinal[0].Commodity == 0) chkCommodity.IsChecked = false;
                        if (_listfinal[0].Applicable == 0) ccboApplicable.SelectedIndex = 0;
                        else if (_listfinal[0].Applicable == 1) ccboApplicable.SelectedIndex = 1;
                        if (_listfinal[0].AgeingClient == 0) ccboAgeingClient.SelectedIndex = 0;
                        else if (_listfinal[0].AgeingClient == 1) ccboAgeingClient.SelectedIndex = 1;
                        else if (_listfinal[0].AgeingClient == 2) ccboAgeingClient.SelectedIndex = 2;
                        if (_listfinal[0].AuthorizationType == 0) ccboAuthorizationType.SelectedIndex = 0;
                        else if (_listfinal[0].AuthorizationType == 1) ccboAuthorizationType.SelectedIndex = 1;
                        else if (_listfinal[0].AuthorizationType == 2) ccboAuthorizationType.SelectedIndex = 2;
                        if (_listfinal[0].NPOABENEFIT == 0) ccboNPOABENEFIT.SelectedIndex = 0;
                        else if (_listfinal[0].NPOABENEFIT == 1) ccboNPOABENEFIT.SelectedIndex = 1;
                        else if (_listfinal[0].NPOABENEFIT == 2) ccboNPOABENEFIT.SelectedIndex = 2;
                        if (_listfinal[0].InitialMargin == 0) ccboInitialMargin.SelectedIndex = 0;
                        else if (_listfinal[0].InitialMargin == 1) ccboInitialMargin.SelectedIndex = 1;
                        else if (_listfinal[0].InitialMargin == 2) ccboInitialMargin.SelectedIndex = 2;
                        if (_listfinal[0].LasClient == 0) ccboLASClient.SelectedIndex = 0;
                        else if (_listfinal[0].LasClient == 1) ccboLASClient.SelectedIndex = 1;
                        else if (_listfinal[0].LasClient == 2) ccboLASClient.SelectedIndex = 2;
                        if (_listfinal[0].Margin == 0) ccboMargin.SelectedIndex = 0;
                        else if (_listfinal[0].Margin == 1) ccboMargin.SelectedIndex = 1;
                        else if (_listfinal[0].Margin == 2) ccboMargin.SelectedIndex = 2;
                        if (_listfinal[0].MarginPlus == 0) ccboMarginPlus.SelectedIndex = 0;
                        else if (_listfinal[0].MarginPlus == 1) ccboMarginPlus.SelectedIndex = 1;
                        else if (_listfinal[0].MarginPlus == 2) ccboMarginPlus.SelectedIndex = 2;
                        if (_listfinal[0].NriClient == 0) ccboNRIClient.SelectedIndex = 0;
                        else if (_listfinal[0].NriClient == 1) ccboNRIClient.SelectedIndex = 1;
                        else if (_listfinal[0].NriClient == 2) ccboNRIClient.SelectedIndex = 2;
                        if (_listfinal[0].Ptst == 0) ccboPTST.SelectedIndex = 0;
                        else if (_listfinal[0].Ptst == 1) ccboPTST.SelectedIndex = 1;
                        else if (_listfinal[0].Ptst == 2) ccboPTST.SelectedIndex = 2;
                    }
                }
            }
        }

        /// <summary>
        /// Finds the cached row whose NROWNUMBER equals the requested number and shows it. If
        /// nothing matches, or the number is null, the form and pager stay as they were. For
        /// example, moving the pager to 3 shows the row with NROWNUMBER 3.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                // Focus is queued back to the template code box so that keyboard entry continues
                // after paging.
                this.Dispatcher.BeginInvoke(() => { ctxtTemplateCode.Focus(); });
                this.IsLoading = true;
                if (_listfinal.Count > 0)
                {
                    _listtemp = new List<Model.ModFTPrefRiskTemplate>();
                    _listtemp = _listfinal.Where(p => p.NROWNUMBER.Equals(RecordNumber)).ToList();

                    if (_listtemp.Count > 0)
                    {
                        LayoutRoot.DataContext = _listtemp[0];
                        ln_RecNo = RecordNumber;
                        // The pager position follows the record actually shown.
                        myPager._CurrRec = ln_RecNo.Value;

                        chkCommodity.IsChecked = true;
                        if (_listtemp[0].Commodity == 0) chkCommodity.IsChecked = false;
                        if (_listtemp[0].Applicable == 0) ccboApplicable.SelectedIndex = 0;
                        else if (_listtemp[0].Applicable == 1) ccboApplicable.SelectedIndex = 1;
                        if (_listtemp[0].AgeingClient == 0) ccboAgeingClient.SelectedIndex = 0;
                        else if (_listtemp[0].AgeingClient == 1) ccboAgeingClient.SelectedIndex = 1;
                        else if (_listtemp[0].AgeingClient == 2) ccboAgeingClient.SelectedIndex = 2;
                        if (_listtemp[0].AuthorizationType == 0) ccboAuthorizationType.SelectedIndex = 0;
                        else if (_listtemp[0].AuthorizationType == 1) ccboAuthorizationType.SelectedIndex = 1;
                        else if (_listtemp[0].AuthorizationType == 2) ccboAuthorizationType.SelectedIndex = 2;
                        if (_listtemp[0].NPOABENEFIT == 0) ccboNPOABENEFIT.SelectedIndex = 0;
                        else if (_listtemp[0].NPOABENEFIT == 1) ccboNPOABENEFIT.SelectedIndex = 1;
                        else if (_listtemp[0].NPOABENEFIT == 2) ccboNPOABENEFIT.SelectedIndex = 2;
                        if (_listtemp[0].InitialMargin == 0) ccboInitialMargin.SelectedIndex = 0;
                        else if (_listtemp[0].InitialMargin == 1) ccboInitialMargin.SelectedIndex = 1;
                        else if (_listtemp[0].InitialMargin == 2) ccboInitialMargin.SelectedIndex = 2;
                        if (_listtemp[0].LasClient == 0) ccboLASClient.SelectedIndex = 0;
                        else if (_listtemp[0].LasClient == 1) ccboLASClient.SelectedIndex = 1;
                        else if (_listtemp[0].LasClient == 2) ccboLASClient.SelectedIndex = 2;
                        if (_listtemp[0].Margin == 0) ccboMargin.SelectedIndex = 0;
                        else if (_listtemp[0].Margin == 1) ccboMargin.SelectedIndex = 1;
                        else if (_listtemp[0].Margin == 2) ccboMargin.SelectedIndex = 2;
                        if (_listtemp[0].MarginPlus == 0) ccboMarginPlus.SelectedIndex = 0;
                        else if (_listtemp[0].MarginPlus == 1) ccboMarginPlus.SelectedIndex = 1;
                        else if (_listtemp[0].MarginPlus == 2) ccboMarginPlus.SelectedIndex = 2;
                        if (_listtemp[0].NriClient == 0) ccboNRIClient.SelectedIndex = 0;
                        else if (_listtemp[0].NriClient == 1) ccboNRIClient.SelectedIndex = 1;
                        else if (_listtemp[0].NriClient == 2) ccboNRIClient.SelectedIndex = 2;
                        if (_listtemp[0].Ptst == 0) ccboPTST.SelectedIndex = 0;
                        else if (_listtemp[0].Ptst == 1) ccboPTST.SelectedIndex = 1;
                        else if (_listtemp[0].Ptst == 2) ccboPTST.SelectedIndex = 2;
                    }
                }
                this.IsLoading = false;
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The pipe-separated strings line up by position and describe 14 columns. For example,
        /// position 5 is header "LAS Client", type C, field strLasClient, visible, width 80.
        /// Applicable and Commodity are shown as numbers (type N), and the option combos through
        /// their str fields. NROWNUMBER is hidden with width 0 but kept so the row handlers can
        /// read it.
        /// </summary>
        public void CreateBrowseWindow()
        {
            try
            {
                // Clears any earlier filter so that a reused window shows every row.
                browsebox.GridControl.FilterString = null;
                browsebox.SetReportCode("512");
                browsebox.SearchTitle = "Browse FT Preference Risk Template Master Data";
                browsebox.SetFieldHeader(new String[]{"Template Code|Template Name|Applicable|Commodity|LAS Client|NRI Client|Ageing Client|Margin|PTST|Margin Plus|Initial Margin|Authorization Type|POA Benefit|NROWNUMBER"});
                browsebox.SetDataType(new String[] { "C|C|N|N|C|C|C|C|C|C|C|C|C|N" });
                browsebox.SetFieldName(new String[]{"TemplateCode|TemplateName|Applicable|Commodity|strLasClient|strNriClient|strAgeingClient|strMargin|strPtst|strMarginPlus|strInitialMargin|strAuthorizationType|strNPOABENEFIT|NROWNUMBER"});
                browsebox.SetColumnVisible(new String[] { "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N" });
                browsebox.SetColumnWidth(new string[] { "100|200|80|80|80|80|80|80|80|80|80|100|100|0" });
                browsebox.SetColumnSummary(new String[] { "N|N|N|N|N|N|N|N|N|N|N|N|N|N" });
                
                browsebox.ShowColumnChooser(false);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets IsEnabled on all thirteen input controls together; it is usually paired with
        /// ReadOnly.
        /// </summary>
        public void EnableDisable(bool status)
        {
            ctxtTemplateCode.IsEnabled = ctxtTemplateName.IsEnabled = chkCommodity.IsEnabled = ccboApplicable.IsEnabled = ccboAgeingClient.IsEnabled =
            ccboAuthorizationType.IsEnabled = ccboInitialMargin.IsEnabled = ccboLASClient.IsEnabled = ccboMargin.IsEnabled = ccboMarginPlus.IsEnabled =
            ccboNRIClient.IsEnabled = ccboPTST.IsEnabled = ccboNPOABENEFIT.IsEnabled = status;
        }

        /// <summary>
        /// Sets IsReadOnly on the same thirteen controls that EnableDisable covers.
        /// </summary>
        public void ReadOnly(bool status)
        {
            ctxtTemplateCode.IsReadOnly = ctxtTemplateName.IsReadOnly = chkCommodity.IsReadOnly = ccboApplicable.IsReadOnly = ccboAgeingClient.IsReadOnly =
            ccboAuthorizationType.IsReadOnly = ccboInitialMargin.IsReadOnly = ccboLASClient.IsReadOnly = ccboMargin.IsReadOnly = ccboMarginPlus.IsReadOnly =
            ccboNRIClient.IsReadOnly = ccboPTST.IsReadOnly = ccboNPOABENEFIT.IsReadOnly = status;
        }

        //Completed function for setting record
        void mclient_SetFTPrefrenceRiskTempMasterCompleted(object sender, SetFTPrefrenceRiskTempMasterCompletedEventArgs e)
        {
            mclient.SetFTPrefrenceRiskTempMasterCompleted += mclient_SetFTPrefrenceRiskTempMasterCompleted;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // A null result means the operation succeeded. Any other result leaves the form in
                // its current mode and only moves focus back to the code box.
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", ctxtTemplateCode);

                    // After an insert the form stays in insert mode and clears its fields for the
                    // next entry. The pager stays disabled, and nothing is reloaded until Cancel.
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        crud.CurrFormState = FormStates.FORMINSERT;
                        ctxtTemplateCode.Text = ctxtTemplateName.Text = string.Empty;
                        chkCommodity.IsChecked = false;
                        ccboApplicable.SelectedIndex = ccboAgeingClient.SelectedIndex = ccboAuthorizationType.SelectedIndex = ccboInitialMargin.SelectedIndex = ccboLASClient.SelectedIndex = ccboMargin.SelectedIndex =
                        ccboMarginPlus.SelectedIndex = ccboNRIClient.SelectedIndex = ccboPTST.SelectedIndex = ccboNPOABENEFIT.SelectedIndex = 0;
                        ReadOnly(false);
                        EnableDisable(true);
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        ReadOnly(true);
                        EnableDisable(true);
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        ReadOnly(true);
                        EnableDisable(true);
                        FillRecords("Normal");
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        myPager.IsEnabled = true;
                    }

                }
                else
                {
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        ctxtTemplateCode.Focus();
                    });
                }
            }
            else
            {
                // On a service error the form returns to its active mode before cancelling; any
                // state other than Inserted or Updated is treated as delete.
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.FORMINSERT;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.FORMUPDATE;
                else
                    crud.CurrFormState = FormStates.FORMDELETE;

                crud.CancelTransaction();
            }
        }

        public string GetTitle()
        {
            return "FT Preference Risk Template Master";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return ctxtTemplateCode; }
        }

        /// <summary>
        /// Aborts only the client held in mclient, removes the event hooks this class added, and
        /// nulls its lists and control references. Nothing here can be used after Dispose.
        /// </summary>
        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.GetFTPrefrenceRiskTempMasterCompleted -= mclient_GetFTPrefrenceRiskTempMasterCompleted;
                mclient.SetFTPrefrenceRiskTempMasterCompleted -= mclient_SetFTPrefrenceRiskTempMasterCompleted;
                mclient = null;
            }
            ccboAuthorizationType.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ccboAuthorizationType_PreviewLostKeyboardFocus);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            if (browsebox != null)
            {
                browsebox.GridRowDoubleClicked -= new MyBrowseWindow.RowDoubleClickEventHandler(browsebox_GridRowDoubleClicked);
                browsebox.GridEnterClicked -= new MyBrowseWindow.GridEnterClickHandler(browsebox_GridEnterClicked);
            }
            ln_RecNo = null;
            LastRecordNumber = 0;
            CurrCRUDState = null;
            _listfinal = null;
            _listConcate = null;
            _listte = null;
            _listCon = null;
            obj = null;
            lstShortcutInfo = null;
            _listtemp = null;
            _listFTRisk = null;
            browsebox = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
            crud = null;
            myPager = null;
            ctxtTemplateCode = null;
            ctxtTemplateName = null;
            chkCommodity = null;
            ccboApplicable = null;
            ccboLASClient = null;
            ccboNRIClient = null;
            ccboAgeingClient = null;
            ccboMargin = null;
            ccboPTST = null;
            ccboMarginPlus = null;
            ccboInitialMargin = null;
            ccboAuthorizationType = null;
            ccboNPOABENEFIT = null;
        }
        #endregion
    }
}
