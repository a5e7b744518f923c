/*
 * Maintains branch master records in a WPF user control that talks to a WCF master service through
 * asynchronous calls. Each call first replaces mClient with a new client and subscribes a
 * completion handler, and that handler removes itself from whatever mClient holds when the reply
 * arrives. The string CurrCRUDState ("Inserted", "Updated", "Deleted" or "") is set by the toolbar
 * delegates and steers the input handlers, the service replies and the user-action letter sent on
 * save. Replies come back as lists of containers whose slots are read by position, and the view
 * reply is routed by the mode string passed as user state: Normal, Search, Browse, Excel or
 * Fetching. Add and Edit reload the lookup details first, and that reply is what unlocks the form,
 * so Save relies on the state those two left behind.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using FenraTo.ClientMaster.Helper;
using FenraTo.LDErrorWriter;
using Model;
using System.Windows.Threading;
using System.Reflection;

namespace FenraTo.Master.BranchMaster
{
    public partial class BranchMaster : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// ln_RecNo is the record number shown in the pager; it is set by pager moves, search-box
        /// picks and the NRECORDNO of each displayed record. ln_MaxRecNo takes vCount from view
        /// replies that return rows, and Normal-mode replies use it to size the pager.
        /// </summary>
        int? ln_RecNo = 1; int ln_MaxRecNo = 0;
        /// <summary>
        /// Copied from CurrentCompany when the control loads, and sent with every save by Assign as
        /// the firm and year keys.
        /// </summary>
        string lcFirmumber = string.Empty;
        string lcFinancialYear = string.Empty;
        /// <summary>
        /// Only the first letter reaches the service (I, U or D) through Assign, so the full words
        /// must keep distinct first letters. The empty string means browsing: the details reply
        /// reapplies role buttons only then, and the grid columns stay locked.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Holds the pincode text only while its length is checked on lost focus.
        /// </summary>
        string getvalue = string.Empty;
        /// <summary>
        /// Server IP groups from container slot 8 of the details reply. Save looks up both the CTCL
        /// branch code and the IP address text in this list before it sends anything.
        /// </summary>
        public List<Model.GetCtclipgroup> picsIPAddress = null;
        /// <summary>
        /// CTCL branch code of the row picked in the IP address lookup, mirrored into
        /// ctxtCTCLBranch so that Save's branch-code lookup can find it.
        /// </summary>
        string lcCTCLBranch = string.Empty;
        /// <summary>
        /// Branch code picked in the Find lookup; FillRecords sends it with SearchRecord true to
        /// load that one branch.
        /// </summary>
        string lcBranchCode = string.Empty;
        /// <summary>
        /// sRepHdr, lcFieldname and lcColorStyle feed the Excel export. The field and colour lists
        /// are pipe-separated and paired by position, so BRANCHNAME goes with Cyan and DEFAULTCODE
        /// with Yellow.
        /// </summary>
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty; 
        /// <summary>
        /// Collects validation messages, each ending in a newline. Validation fails exactly when
        /// this ends up non-empty.
        /// </summary>
        string lo_MsgStr = string.Empty;
        string lcSql = string.Empty;
        /// <summary>
        /// The address combo texts saved just before the details reply rebinds the country, state
        /// and city combos. When the state is Updated they are written back, so an edit keeps the
        /// record's address.
        /// </summary>
        string lcxCountry = string.Empty;  string lcxState = string.Empty;  string lcxCity = string.Empty;
        /// <summary>
        /// Gives access to app.lcLicVal, which the country and state handlers compare to pick how
        /// the city list is filtered.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Replaced before every service call, so it always points to the client of the latest
        /// request. Dispose aborts it and sets it to null, and the details reply checks for that
        /// null before it does anything.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Role button list from the details reply; Helper.RoleButton applies it to the crud
        /// toolbar on first load and again after each successful update.
        /// </summary>
        List<string> RolesDet = new List<string>();
        /// <summary>
        /// Shared helper that Text_Validate and PopupOpenedEvent forward to. Dispose sets it to
        /// null, and both forwarders check for null first.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Branch rows from slot 0 of the latest view reply. Browse and Excel only proceed when it
        /// has rows, and FillRecords reuses it without a service call when it holds more than one
        /// row.
        /// </summary>
        public List<Model.BranchMasterSC> loBranch = null;
        /// <summary>
        /// _cityper keeps the full city list (slot 12) and _citystate the full state list (slot
        /// 11). The country and state handlers filter these copies instead of the combos' current
        /// sources.
        /// </summary>
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        /// <summary>
        /// Country row selected in cbcCorCountry; its Ccountry value filters _citystate.
        /// </summary>
        getCityStateLookupSC _objCorCountry = null;
        /// <summary>
        /// Scratch list reused for the filtered state list and then the filtered city list in the
        /// country handler; each ends up as a combo's ItemsSource.
        /// </summary>
        List<Model.getCityStateLookupSC> mobj = null;
        /// <summary>
        /// State row selected in cbcCorrState; its Cstate value filters _cityper.
        /// </summary>
        getCityStateLookupSC _objState = null;

        /// <summary>
        /// Shortcut rows shown by the info panel. Only Add, Edit and Delete carry an STr4 key.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Decoded container list from the details reply, read by slot index.
        /// </summary>
        private List<ListContainer> mListContainer = null;
        /// <summary>
        /// Fixed branch type and sub-type choices, rebuilt on every details reply and bound to
        /// cbBranchType and cbBranchSubType.
        /// </summary>
        List<Model.BranchType> loBranchType = new List<Model.BranchType>();
        List<Model.BranchSubType> loBranchSubType = new List<Model.BranchSubType>();
        /// <summary>
        /// Browse and Excel window. It is replaced by a new instance each time browsing or export
        /// starts, and its grid's loading panel is switched off at the end of every view reply.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        #region  Local Variables For Search Control - 1
        /// <summary>
        /// Pipe-separated column specs for the segment activation grid. Each string holds one entry
        /// per column in the same order, and GridColumnGenerator passes them to SearchBox.Generate.
        /// </summary>
        private string _FieldHeader = string.Empty;
        private string _FieldName = string.Empty;
        private string _ColumnVisible = string.Empty;
        private string _Datatype = string.Empty;
        private string _Summary = string.Empty;
        private string _ColumnWidth = string.Empty;
        #endregion
        /// <summary>
        /// Decoded container list from the blank segment activation reply; slot 0 holds the blank
        /// rows.
        /// </summary>
        List<ListContainer> lo_FamilyActivationList = null;
        /// <summary>
        /// Rows of the segment activation grid: blank rows for a new branch, or the stored rows
        /// from slot 1 of a view reply.
        /// </summary>
        List<getSegmentActivation> ListSegmentActivation = null;
        /// <summary>
        /// The two Flag choices, Y and N, offered by the Flag column combo.
        /// </summary>
        List<getSegmentActivation> lstOpnType = null;
        /// <summary>
        /// Combo editor for the Flag column. It is only attached and made editable while the state
        /// is Inserted or Updated.
        /// </summary>
        ComboBoxEditSettings OpnTypeCombo = new ComboBoxEditSettings();
        /// <summary>
        /// Date editor first given to the agreement and closure columns during Insert or Update.
        /// lcNewDate1 replaces it on columns 3 and 4 later in the same handlers.
        /// </summary>
        DateEditSettings OpnTypeDate = new DateEditSettings();
        /// <summary>
        /// Per-row values read while Save builds lcSgmntDtls, the joined segment string that Assign
        /// sends as icSegmentdetails.
        /// </summary>
        string lcExch = string.Empty; string lcSgmnt = string.Empty; string lcFlag = string.Empty;
        string lcArgmntDt = string.Empty; string lcClsrDt = string.Empty; string lcSgmntDtls = string.Empty;
        /// <summary>
        /// Decoded container list of the view reply: slot 0 holds branch rows and slot 1 holds
        /// segment activation rows.
        /// </summary>
        List<ListContainer> lo_BranchList = null;
        /// <summary>
        /// Masked dd/MM/yyyy date editor, recreated each time before it is assigned to grid columns
        /// 3 and 4, the agreement and closure dates.
        /// </summary>
        DateEditSettings lcNewDate1 = new DateEditSettings();

        /// <summary>
        /// Builds the grid columns before anything touches grdFmlyMast by name or index, then
        /// starts the details request and the first page request. Both replies arrive later while
        /// CurrCRUDState is still empty, so the form stays read-only and role buttons are applied.
        /// CrudAction runs last to wire the toolbar.
        /// </summary>
        public BranchMaster()
        {
            // Only one instance of this screen may be open at a time.
            AllowMultipleInstance = false;
            InitializeComponent();
            GridColumnGenerator();
            OpnTypeCombo.DisplayMember = "Flag";
            OpnTypeCombo.ValueMember = "Flag";
            OpnTypeCombo.AutoComplete = true;
            // The details reply fills every lookup and combo from container slots and sets the
            // toolbar role buttons.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetBranchMasterDetailsCompleted += new EventHandler<MasterProxy.GetBranchMasterDetailsCompletedEventArgs>(mClient_GetBranchMasterDetailsCompleted);
            mClient.GetBranchMasterDetailsAsync("");
            // Shortcut rows are set and the fields reset to their defaults before the first record
            // arrives.
            ShortCutBind();
            ClearControls();
            // Normal mode with SearchRecord false sends a null record number; the reply fills the
            // form and sizes the pager from vCount.
            FillRecords("Normal", false, "");
            // Branch code is marked not required, while open date, branch type and sub-type are
            // marked required.
            MyControlManager.SetIsRequired(ctxtBranchCode, false);
            MyControlManager.SetIsRequired(ddpOpenDate, true);
            MyControlManager.SetIsRequired(cbBranchType, true);
            MyControlManager.SetIsRequired(cbBranchSubType, true);
            // Must run after InitializeComponent, since it binds the crud control and its target
            // text box.
            CrudAction();
        }

        /// <summary>
        /// Wires the crud toolbar to this screen. Add, Edit and Delete set CurrCRUDState before
        /// calling their handler, because the handlers, Assign and the async replies branch on it.
        /// Save sets no state and sends whatever Add or Edit left. Every delegate returns true; a
        /// failed check cancels through crud.CancelTransaction instead of returning false.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = this.crud;
            crud.control = ctxtBranchCode;
            // The "Inserted" state later makes Assign send "I" and makes the details reply clear
            // the form and unlock it for entry.
            crud.AddFunc = () =>
            {
                this.CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;

            };
            crud.EditFunc = () =>
            {
                this.CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };
            // "Deleted" gives user action "D". The delete request is sent straight away with
            // Assign's current values.
            crud.DeleteFunc = () =>
            {
                this.CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };
            crud.ValidateFunc = this.ValidateControls;
            // Validation runs through ValidateFunc, which cancels the transaction and shows the
            // messages when a required value is missing.
            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                btnFind_Click(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                btnBrws_Click(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Locks the fields, reloads the first page in Normal mode and resets the pager to
            // record 1. Focus is queued on the dispatcher so that it runs after the current input
            // work finishes.
            crud.CancelFunc = () =>
            {
                EnableDisableControls(true);
                FillRecords("Normal", false, "");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                MyExtendedMethods.BeginInvoke(Dispatcher, () => ctxtBranchCode.Focus());
                return true;
            };
        }

        private void InfoClick()
        {
            // Setting this flag shows the shortcut grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Warns, without blocking, when a pincode entered during Add or Edit has fewer than six
        /// characters: "56001" (5 chars) warns and "560001" does not. Longer input is not checked
        /// here, and only validations raised by lost focus are handled.
        /// </summary>
        private void ntxtpincode_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                if (CurrCRUDState != null)
                {
                    if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                    {
                        if (!string.IsNullOrWhiteSpace(ntxtpincode.Text))
                        {
                           getvalue = Convert.ToString(ntxtpincode.Text);
                            Int32 va = getvalue.Length;
                            // The warning passes ntxtpincode so that the message is tied to that
                            // editor.
                            if (va < 6)
                                MessageHelper.Show("Pincode should be 6 digit", "Messagebox",ntxtpincode);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Space opens the combo's dropdown, so the list can be reached from the keyboard.
        /// </summary>
        private void cbBranchType_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void cbBranchSubType_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        /// <summary>
        /// A pager move clears CurrCRUDState before fetching, so the view reply treats the record
        /// as read-only and locks grid columns 2 to 4.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            CurrCRUDState = "";
            FetchingRecord(ln_RecNo);
        }

        #region  Branch Code Events

        /// <summary>
        /// Cuts the branch code to its first four characters as soon as the text grows longer:
        /// typing "12345" leaves "1234" and shows a message.
        /// </summary>
        private void ctxtBranchCode_KeyUp(object sender, KeyEventArgs e)
        {
            if (ctxtBranchCode.Text.Length > 4)
            {
                ctxtBranchCode.Text = ctxtBranchCode.Text.Substring(0, 4);
                MessageHelper.Show("Mobile number has to be 4 digits in length");
            }
        }

        #endregion

        /// <summary>
        /// Same truncation for the branch name, capped at 20 characters.
        /// </summary>
        private void txtBranchName_KeyUp(object sender, KeyEventArgs e)
        {
            if (ctxtBranchName.Text.Length > 20)
            {
                ctxtBranchName.Text = ctxtBranchName.Text.Substring(0, 20);
                MessageHelper.Show("Mobile number has to be 20 digits in length");
            }
        }

        /// <summary>
        /// Same truncation for the mobile number, capped at 10 characters; ValidateControls also
        /// rejects more than 10.
        /// </summary>
        private void ctxtMobileNo_KeyUp(object sender, KeyEventArgs e)
        {
            if (ctxtMobileNo.Text.Length > 10)
            {
                ctxtMobileNo.Text = ctxtMobileNo.Text.Substring(0, 10);
                MessageHelper.Show("Mobile number has to be 10 digits in length");
            }
        }

        /// <summary>
        /// Copies the CTCL branch code of the chosen IP row into ctxtCTCLBranch. Save later
        /// requires that code to exist in picsIPAddress.
        /// </summary>
        private void lkpIPAddress_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (lkpIPAddress.SelectedItem != null)
            {
                lcCTCLBranch = (lkpIPAddress.SelectedItem as GetCtclipgroup).CTCLBRANCHCODE;
                ctxtCTCLBranch.Text = lcCTCLBranch;
            }
        }

        /// <summary>
        /// When a branch is picked in the Find lookup, that branch is loaded through a Search
        /// request and the plain code box is shown again in place of the lookup. Errors are only
        /// written to the error log.
        /// </summary>
        private void lkpBranchCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (lkpBranchCode.SelectedItem != null)
                {
                    lcBranchCode = (lkpBranchCode.SelectedItem as GetBranchMaster).BRANCHCODE;
                    // Search mode sends record number 0 with the picked code; the reply fills the
                    // form but does not resize the pager.
                    FillRecords("Search",true,lcBranchCode);
                    lkpBranchCode.Visibility = System.Windows.Visibility.Collapsed;
                    ctxtBranchCode.Visibility = System.Windows.Visibility.Visible;
                    // The zero-based index stored here is replaced by the record's NRECORDNO when
                    // the Search reply arrives.
                    int myIndex = lkpBranchCode.SelectedIndex;
                    ln_RecNo = myIndex;
                }
              }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Switches back to the first tab and fetches the record whose NRECORDNO sits in the
        /// double-clicked row, keeping the pager text in step.
        /// </summary>
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            this.TabControl.SelectedIndex = 0;
            // The row handle from the search grid reads the NRECORDNO cell, which is converted to
            // int for the fetch.
            int lnRecordNo = Convert.ToInt32(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "NRECORDNO"));
            ln_RecNo = lnRecordNo;
            myPager.TxtTop.Text = Convert.ToString(lnRecordNo);
            FetchingRecord(lnRecordNo);
        }

        /// <summary>
        /// The firm and year are read on load rather than in the constructor, and Assign sends them
        /// on every save.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            this.lcFirmumber = CurrentCompany.Firmnumber;
            this.lcFinancialYear = CurrentCompany.FinancialYear;
        }

        #region CRUD Operations

        /// <summary>
        /// Prepares the form for a new branch. It rebinds the grid's two date columns to AgrmntDate
        /// and ClsrDate because Save reads cells by those names, then requests blank segment rows
        /// and reloads the lookups. The details reply, seeing "Inserted", clears the fields,
        /// defaults the country and open date, and unlocks the form.
        /// </summary>
        private void btnAdd_Click(object sender, AppControls.BasicButtonArgs e)
        {
            myPager.IsEnabled = false;
            // The first time, the column still has the generated field name cAgrmntDate and is
            // found by it; after the rename it is found as AgrmntDate instead.
            if (grdFmlyMast.Columns["cAgrmntDate"] != null)
            (grdFmlyMast.Columns["cAgrmntDate"]).FieldName = "AgrmntDate";
                else
            (grdFmlyMast.Columns["AgrmntDate"]).FieldName = "AgrmntDate";
            if (grdFmlyMast.Columns["cClsrDate"] != null)
                (grdFmlyMast.Columns["cClsrDate"]).FieldName = "ClsrDate";
            else
                (grdFmlyMast.Columns["ClsrDate"]).FieldName = "ClsrDate"; 
            // The blank-rows reply binds the grid and, because the state is Inserted, makes Flag
            // and both date columns editable.
            GetBlankFamilyActivation();
            // Columns 3 and 4 are the agreement and closure dates, given a dd/MM/yyyy mask whose
            // caret moves past the separators while typing.
            lcNewDate1 = new DateEditSettings();
            lcNewDate1.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
            lcNewDate1.Mask = "dd/MM/yyyy";
            lcNewDate1.DisplayFormat = "dd/MM/yyyy";
            lcNewDate1.MaskUseAsDisplayFormat = true;
            (grdFmlyMast.Columns[3]).EditSettings = lcNewDate1;
            (grdFmlyMast.Columns[4]).EditSettings = lcNewDate1;
            // A fresh details request; its reply is what unlocks the fields, so nothing here
            // enables editing directly.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetBranchMasterDetailsCompleted += new EventHandler<MasterProxy.GetBranchMasterDetailsCompletedEventArgs>(mClient_GetBranchMasterDetailsCompleted);
            mClient.GetBranchMasterDetailsAsync("");
        }

        /// <summary>
        /// Does nothing but show a message when no branch is loaded. Otherwise it reuses the grid's
        /// current segment rows, or asks for blank ones when there are none. It then makes Flag and
        /// the date columns editable, renames the date fields for Save, and reloads the lookups.
        /// The "Updated" details reply restores the address, unlocks the form except the branch
        /// code, and focuses the name.
        /// </summary>
        private void btnEdit_Click(object sender, AppControls.BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(ctxtBranchCode.Text))
            {
                MessageHelper.Show("No Record To Edit.", "Edit Record", MsgBoxBtnType.btnOk, "Edit");
            }
            else
            {
                myPager.IsEnabled = false;
                // Works only while the grid is bound to a List of getSegmentActivation, which is
                // what both the view and blank replies assign.
                ListSegmentActivation = grdFmlyMast.ItemsSource as List<getSegmentActivation>;
                if (ListSegmentActivation.Count == 0)
                    GetBlankFamilyActivation();
                grdFmlyMast.ItemsSource = ListSegmentActivation;
                // The Flag combo offers exactly Y and N, shown and stored by the Flag property.
                lstOpnType = new List<getSegmentActivation>();
                lstOpnType.Add(new getSegmentActivation { Flag = "Y" });
                lstOpnType.Add(new getSegmentActivation { Flag = "N" });
                OpnTypeCombo.DisplayMember = "Flag";
                OpnTypeCombo.ValueMember = "Flag";
                OpnTypeCombo.AutoComplete = true;
                OpnTypeCombo.ImmediatePopup = true;
                OpnTypeCombo.AutoComplete = true;
                OpnTypeCombo.ItemsSource = lstOpnType;
                // Reached from the Edit toolbar button with "Updated", so this block runs on that
                // path.
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    (grdFmlyMast.Columns["Flag"]).EditSettings = OpnTypeCombo;
                    (grdFmlyMast.Columns["Flag"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    (grdFmlyMast.Columns["Flag"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    (grdFmlyMast.Columns["Flag"]).ReadOnly = false;
                    (grdFmlyMast.Columns["Flag"]).EditSettings = OpnTypeCombo;
                    if (grdFmlyMast.Columns["cClsrDate"] != null)
                    {
                        (grdFmlyMast.Columns["cClsrDate"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFmlyMast.Columns["cClsrDate"]).ReadOnly = false;
                        (grdFmlyMast.Columns["cClsrDate"]).EditSettings = OpnTypeDate;
                    }
                    else
                    {
                        (grdFmlyMast.Columns["ClsrDate"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFmlyMast.Columns["ClsrDate"]).ReadOnly = false;
                        (grdFmlyMast.Columns["ClsrDate"]).EditSettings = OpnTypeDate;
                    }
                    if (grdFmlyMast.Columns["cAgrmntDate"] != null)
                    {
                        (grdFmlyMast.Columns["cAgrmntDate"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFmlyMast.Columns["cAgrmntDate"]).ReadOnly = false;
                        (grdFmlyMast.Columns["cAgrmntDate"]).EditSettings = OpnTypeDate;
                    }
                    else
                    {
                        (grdFmlyMast.Columns["AgrmntDate"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFmlyMast.Columns["AgrmntDate"]).ReadOnly = false;
                        (grdFmlyMast.Columns["AgrmntDate"]).EditSettings = OpnTypeDate;
                    }
                }
                // Rebinds the date columns to AgrmntDate and ClsrDate, the names Save reads with
                // GetCellValue.
                if (grdFmlyMast.Columns["cAgrmntDate"] != null)
                    (grdFmlyMast.Columns["cAgrmntDate"]).FieldName = "AgrmntDate";
                else
                    (grdFmlyMast.Columns["AgrmntDate"]).FieldName = "AgrmntDate";
                if (grdFmlyMast.Columns["cClsrDate"] != null)
                    (grdFmlyMast.Columns["cClsrDate"]).FieldName = "ClsrDate";
                else
                    (grdFmlyMast.Columns["ClsrDate"]).FieldName = "ClsrDate";
                // This masked editor replaces OpnTypeDate on columns 3 and 4, so both date columns
                // end with the dd/MM/yyyy mask.
                lcNewDate1 = new DateEditSettings();
                lcNewDate1.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                lcNewDate1.Mask = "dd/MM/yyyy";
                lcNewDate1.DisplayFormat = "dd/MM/yyyy";
                lcNewDate1.MaskUseAsDisplayFormat = true;
                (grdFmlyMast.Columns[3]).EditSettings = lcNewDate1;
                (grdFmlyMast.Columns[4]).EditSettings = lcNewDate1;
                // The details reply restores lcxCountry, lcxState and lcxCity after rebinding the
                // combos, so the edited record keeps its address.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBranchMasterDetailsCompleted += new EventHandler<MasterProxy.GetBranchMasterDetailsCompletedEventArgs>(mClient_GetBranchMasterDetailsCompleted);
                mClient.GetBranchMasterDetailsAsync("");
            }
        }

        /// <summary>
        /// Sends a delete with the current form values and user action "D" once a branch code is
        /// shown; the outcome is reported by the update reply.
        /// </summary>
        private void btnDelete_Click(object sender, AppControls.BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(ctxtBranchCode.Text))
            {
                MessageHelper.Show("Branch Master Does Not Contain Any Records For Deletion.", "Delete Record");
            }
            else
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBranchMasterUpdateCompleted += new EventHandler<MasterProxy.GetBranchMasterUpdateCompletedEventArgs>(mClient_GetBranchMasterUpdateCompleted);
                // Assign reads CurrCRUDState, which the Delete delegate has just set to "Deleted".
                mClient.GetBranchMasterUpdateAsync(Assign(), Convert.ToString(CurrCRUDState));
            }
        }

        /// <summary>
        /// Hides the code text box and shows the branch lookup, prefilled with the current code.
        /// Picking a row is handled in lkpBranchCode_PopupClosed.
        /// </summary>
        private void btnFind_Click(object sender, AppControls.BasicButtonArgs e)
        {
            ctxtBranchCode.Visibility = System.Windows.Visibility.Collapsed;
            lkpBranchCode.Visibility = System.Windows.Visibility.Visible;
            lkpBranchCode.Text = ctxtBranchCode.Text;
            lkpBranchCode.Focus();
        }

        /// <summary>
        /// Opens the browse window when at least one branch row is loaded. Double-clicking a row
        /// there fetches that record through mSearchBox_GridDoubleClickHandler.
        /// </summary>
        private void btnBrws_Click(object sender, AppControls.BasicButtonArgs e)
        {
            if (loBranch != null && loBranch.Count > 0)
            {
                IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                GenerateBrowseWindow("Browse");
                mSearchBox.Open(true);
                mSearchBox.GridControl.ShowLoadingPanel = true;
                // With more than one cached row the grid is bound at once. With exactly one, for
                // example after a Search reply, the full list is requested and bound by the view
                // reply.
                FillRecords("Browse", false, "");
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }

        private void btnRfrsh_Click(object sender, AppControls.BasicButtonArgs e)
        {
            FillRecords("Normal", false, "");  
        }

        /// <summary>
        /// Sends an insert or update only when the CTCL branch code and the IP address text each
        /// match a row in picsIPAddress. The two lookups are separate, so they may match different
        /// rows. It then joins the grid rows into the segment string and posts Assign's parameters
        /// with the current state.
        /// </summary>
        private void btnSave_Click(object sender, AppControls.BasicButtonArgs e)
        {
            // Matches ctxtCTCLBranch against CTCLBRANCHCODE; a null result cancels the
            // transaction.
            GetCtclipgroup loPrintlocation = picsIPAddress.Find(delegate (GetCtclipgroup bk) { return bk.CTCLBRANCHCODE == ctxtCTCLBranch.Text; });
            if (loPrintlocation == null)
            {
                var loe = MessageHelper.Show("Server IP Address and CTCL Branch Code does not exist in the Master", "IP Address Error");
                // The save is abandoned here and the crud transaction is cancelled.
                crud.CancelTransaction();
            }
            else
            {
                // Matches the lookup's display text against CTCLIPADDRESS.
                GetCtclipgroup loServer = picsIPAddress.Find(delegate (GetCtclipgroup bk) { return bk.CTCLIPADDRESS == lkpIPAddress.Text; });
                if (loServer == null)
                {
                    var loe = MessageHelper.Show("Server IP Address and CTCL Branch Code does not exist in the Master", "IP Address Error");
                    crud.CancelTransaction();
                }
                else
                {
                    lcSgmntDtls = string.Empty;
                    // Walks visible indexes and turns each into a row handle, so rows hidden by a
                    // filter are not sent and group rows are skipped.
                    for (int lnRow = 0; lnRow <= grdFmlyMast.VisibleRowCount - 1; lnRow++)
                    {
                        int lcRwhnd = grdFmlyMast.GetRowHandleByVisibleIndex(lnRow);
                        if (!grdFmlyMast.IsGroupRowHandle(lcRwhnd))
                        {
                            lcExch = Convert.ToString(grdFmlyMast.GetCellValue(lcRwhnd, "Exchange"));
                            lcSgmnt = Convert.ToString(grdFmlyMast.GetCellValue(lcRwhnd, "Segment"));
                            lcFlag = Convert.ToString(grdFmlyMast.GetCellValue(lcRwhnd, "Flag"));
                            // A null cell converts to DateTime.MinValue, which prints as
                            // 01/01/0001 under a day/month/year culture; the checks below turn
                            // that into an empty field.
                            lcArgmntDt = Convert.ToDateTime(grdFmlyMast.GetCellValue(lcRwhnd, "AgrmntDate")).ToShortDateString();
                            lcClsrDt = Convert.ToDateTime(grdFmlyMast.GetCellValue(lcRwhnd, "ClsrDate")).ToShortDateString();
                            if (lcArgmntDt == "01/01/0001")
                            {
                                lcArgmntDt = string.Empty;
                            }
                            if (lcClsrDt == "01/01/0001")
                            {
                                lcClsrDt = string.Empty;
                            }
                            // Each row adds "Exchange~Segment~Flag~AgreementDate~ClosureDate~|". A
                            // row EX, "SEG ", Y with no dates adds "EX~SEG~Y~~~|", with the
                            // segment trimmed and both dates empty.
                            lcSgmntDtls = lcSgmntDtls + lcExch + "~" + lcSgmnt.Trim() + "~" + lcFlag + "~"
                                        + lcArgmntDt + "~" + lcClsrDt + "~" + "|";
                        }
                    }
                    // The update reply shows the outcome and relocks the form, and it cancels the
                    // transaction on error.
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetBranchMasterUpdateCompleted += new EventHandler<MasterProxy.GetBranchMasterUpdateCompletedEventArgs>(mClient_GetBranchMasterUpdateCompleted);
                    mClient.GetBranchMasterUpdateAsync(Assign(), Convert.ToString(CurrCRUDState));

                }
            }   
        }

        /// <summary>
        /// Export goes through a search box grid built in GenerateExcelFile.
        /// </summary>
        private void btnExcel_Click(object sender, AppControls.BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        #endregion

        /// <summary>
        /// After the last e-pay lookup loses focus, the caret goes back to the branch code in
        /// Insert or to the branch name in Update. It is queued on the dispatcher so that it runs
        /// after the focus change finishes.
        /// </summary>
        private void YES_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                if (CurrCRUDState == "Inserted")
                {
                    MyExtendedMethods.BeginInvoke(Dispatcher, () => ctxtBranchCode.Focus());
                }
                else if (CurrCRUDState == "Updated")
                {
                    MyExtendedMethods.BeginInvoke(Dispatcher, () => ctxtBranchName.Focus());
                }
            }
        }

        /// <summary>
        /// During Add or Edit, choosing INDIA fills the state combo with that country's states and
        /// the city combo with matching cities, and shows the combos. Any other country clears and
        /// shows the free-text state and city boxes. Assign reads whichever pair is visible.
        /// </summary>
        private void cbcCorCountry_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState.ToString() == "Inserted" | CurrCRUDState.ToString() == "Updated")
                {
                    _objCorCountry = cbcCorCountry.SelectedItem as getCityStateLookupSC;
                    if (_objCorCountry != null)
                    {
                        // INDIA is the only country that uses the lookup lists; every other
                        // country uses typed text.
                        if (_objCorCountry.Ccountry == "INDIA")
                        {
                            // Filters the full state list kept in _citystate, so earlier filtering
                            // of the combo does not narrow it.
                            var csy = _citystate.Where(i => i.Ccountry == _objCorCountry.Ccountry);
                            mobj = new List<getCityStateLookupSC>();
                            mobj.AddRange(csy.ToList());
                            cbcCorrState.ItemsSource = mobj;
                            cbcCorrState.SelectedIndex = 0;
                             mobj = new List<getCityStateLookupSC>();
                            // One specific license value in app.lcLicVal offers every city in
                            // _cityper. Otherwise cities are filtered by the state combo's current
                            // text.
                            if (app.lcLicVal == "WELTEZA-000001")
                            {
                                mobj.AddRange(_cityper);
                            }
                            else
                            {
                                // Filters by cbcCorrState.Text, which reflects the first state
                                // just selected.
                                var cty = _cityper.Where(i => i.Cstate == cbcCorrState.Text);
                                mobj.AddRange(cty.ToList());
                            }

                            cbcCorrCity.ItemsSource = mobj;
                            cbcCorrCity.SelectedIndex = 0;
                            // The visibility of these layout groups is what Assign tests to choose
                            // between the combo text and the typed text.
                            lytCorCitycmb.Visibility = System.Windows.Visibility.Visible;
                            lytCorCitytxt.Visibility = System.Windows.Visibility.Collapsed;
                            lytCorStatecmb.Visibility = System.Windows.Visibility.Visible;
                            lytCorStatetxt.Visibility = System.Windows.Visibility.Collapsed;   
                        }
                        else
                        {
                            // The text boxes are emptied so no state or city from an earlier
                            // country is saved with the new one.
                            txtCorCity.Text = string.Empty;
                            txtCorState.Text = string.Empty;
                            lytCorCitycmb.Visibility = System.Windows.Visibility.Collapsed;
                            lytCorCitytxt.Visibility = System.Windows.Visibility.Visible;
                            lytCorStatecmb.Visibility = System.Windows.Visibility.Collapsed;
                            lytCorStatetxt.Visibility = System.Windows.Visibility.Visible; 
                        }

                    }
                }
            }
        }

        /// <summary>
        /// During Add or Edit, picking a state refills the city combo with that state's cities, or
        /// with all cities under the special license value, and selects the first. A null selection
        /// leaves the city list as it is.
        /// </summary>
        private void cbcCorrState_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState.ToString() == "Inserted" | CurrCRUDState.ToString() == "Updated")
                {
                    _objState = cbcCorrState.SelectedItem as getCityStateLookupSC;
                    List<getCityStateLookupSC> loCity = new List<getCityStateLookupSC>();                   
                    if (_objState != null)
                    {
                        // Same license comparison as in the country handler, so both paths give
                        // the same city list.
                        if (app.lcLicVal == "WELTEZA-000001")
                        {
                            loCity.AddRange(_cityper);
                        }
                        else
                        {
                            var cty = _cityper.Where(i => i.Cstate == _objState.Cstate);
                            loCity.AddRange(cty.ToList());
                        }
                        cbcCorrCity.ItemsSource = loCity;
                        cbcCorrCity.SelectedIndex = 0;
                     }

                }

            }
        }

        /// <summary>
        /// Delegates editor validation to the shared helper; does nothing once Dispose has cleared
        /// _static.
        /// </summary>
        private void Text_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (_static != null)
            {
              _static.Text_Validate(sender, e);
            }
        }

        /// <summary>
        /// Delegates popup-opened handling to the same helper with the same null guard.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            if(_static != null)
                _static.PopupOpened(sender, e);
        }

        /// <summary>
        /// Fills the shortcut info grid with eight entries in display order: name, key chord and
        /// description.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "BRANCHMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "BRANCHMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "BRANCHMASTERDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            // The false argument is passed through to FillGrid unchanged.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        #region CustomMethods
        //Assign Values for saving - Add and Edit together
        private Model.BranchMasterParam Assign()
        {
            // Builds the service parameter from the form. Blank optional text fields become a
            // single space " ". Dates become dd-MMM-yyyy text, or "" when the editor text is
            // empty, and the user action is the first letter of CurrCRUDState. CurrCRUDState must
            // be non-empty here, since Substring(0, 1) throws on an empty string.
            string icbranchcode = ctxtBranchCode.Text;
            string icbranchname = ctxtBranchName.Text;
            // IsChecked.Value requires the checkbox to hold true or false; a null third state
            // would throw here.
            string icdefaultcode = (chkDefaultBranch.IsChecked.Value == true ? "Y" : "N");
            // Uses IsNullOrWhiteSpace, so text of only spaces is also sent as a single space.
            string icemail = string.IsNullOrWhiteSpace(ctxtEmailAddress.Text) == true ? " " : ctxtEmailAddress.Text;
            string icftpdir = ctxtFTPDirectory.Text.Trim() == string.Empty ? " " : ctxtFTPDirectory.Text;
            string icauthsign1 = ctxtSignatory1.Text.Trim() == string.Empty ? " " : ctxtSignatory1.Text;
            string icauthsign2 = ctxtSignatory2.Text.Trim() == string.Empty ? " " : ctxtSignatory2.Text;
            string icaddress1 = ctxtAddress1.Text.Trim() == string.Empty ? " " : ctxtAddress1.Text;
            string icaddress2 = ctxtAddress2.Text.Trim() == string.Empty ? " " : ctxtAddress2.Text;
            string icaddress3 = ctxtAddress3.Text.Trim() == string.Empty ? " " : ctxtAddress3.Text;
            string icctclbranchcode = ctxtCTCLBranch.Text;
            string icctcldealercode = ctxtDealerCode.Text;
            string icfofrontcode = ctxtCTCLFOCode.Text;
            string iccurfrontcode = ctxtCTCLCurrFOCode.Text;
            string icrocode = lkpRegion.Text;
            string icservicebranch = ctxtServiceBranch.Text.Trim() == string.Empty ? " " : ctxtServiceBranch.Text;
            string icPrintBranch = ctxtPrintBranch.Text.Trim() == string.Empty ? " " : ctxtPrintBranch.Text;
            string ichdfcprintlocation = lkpHDFC.Text;
            string icutiprintlocation = lkpUTI.Text;
            string iccitiprintlocation = lkpCITI.Text;
            string icbranchactive = (chkBranchStatusActive.IsChecked.Value == true ? "Y" : "N");
            string ictelephone1 = ctxtTelephoneNo.Text;
            string icbranchtype = cbBranchType.Text;
            string iccontactperson = ctxtContactPerson.Text;
            DateTime idopendate = ddpOpenDate.DateTime;
            DateTime idclosedate = ddpCloseDate.DateTime;
            string iciciciprintlocation = lkpICICI.Text;
            string icscbprintlocation = lkpSCB.Text;
            string icidbiprintlocation = lkpIDBI.Text;
            string icmobileno = ctxtMobileNo.Text;
            // A blank No. Of Copies is sent as 0, the same default ClearControls puts there.
            double innoofcopies = string.IsNullOrWhiteSpace(ntxtNoOfCopies.Text) ? 0 : Convert.ToDouble(ntxtNoOfCopies.Text);
            string icctclipaddress = lkpIPAddress.Text.Trim() == string.Empty ? " " : lkpIPAddress.Text;
            // "Inserted" gives "I", "Updated" gives "U" and "Deleted" gives "D".
            string icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1);
            string icyesbankprintlocation = lkpYES.Text;
            string icsubbranchtype = cbBranchSubType.Text;
            string icbranchcountry = cbcCorCountry.Text;
            // Takes the combo text when the combo layout group is visible, otherwise the free-text
            // box, matching what the country handler showed.
            string icbranchstate = (((UIElement)lytCorStatecmb).Visibility == Visibility.Visible) ? cbcCorrState.Text : txtCorState.Text;
            string icbranchcity = (((UIElement)lytCorCitycmb).Visibility == Visibility.Visible) ? cbcCorrCity.Text : txtCorCity.Text;
            double inbranchpincode = Convert.ToDouble(string.IsNullOrWhiteSpace(ntxtpincode.Text) ? 0 : Convert.ToDouble(ntxtpincode.Text));
            
            Model.BranchMasterParam loNew = new Model.BranchMasterParam();
            loNew.icfirmnumber = lcFirmumber;
            loNew.icfinancialyear = lcFinancialYear;
            loNew.icbranchcode = icbranchcode;
            loNew.icbranchname = icbranchname;
            loNew.icdefaultcode = icdefaultcode;
            loNew.icemail = icemail;
            loNew.icftpdir = icftpdir;
            loNew.icauthsign1 = icauthsign1;
            loNew.icauthsign2 = icauthsign2;
            loNew.icaddress1 = icaddress1;
            loNew.icaddress2 = icaddress2;
            loNew.icaddress3 = icaddress3;
            // The CTCL, region, e-pay and contact values are blank-checked again here, so
            // whitespace-only input also becomes " ".
            loNew.icctclbranchcode = string.IsNullOrWhiteSpace(icctclbranchcode) ? " " : icctclbranchcode;
            loNew.icctcldealercode = string.IsNullOrWhiteSpace(icctcldealercode) == true ? " " : icctcldealercode;
            loNew.icrocode = string.IsNullOrWhiteSpace(icrocode) ? " " : icrocode;
            loNew.ichdfcprintlocation = string.IsNullOrWhiteSpace(ichdfcprintlocation) ? " " : ichdfcprintlocation;
            loNew.icutiprintlocation = string.IsNullOrWhiteSpace(icutiprintlocation) ? " " : icutiprintlocation;
            loNew.iccitiprintlocation = string.IsNullOrWhiteSpace(iccitiprintlocation) ? " " : iccitiprintlocation;
            loNew.icbranchactive = icbranchactive;
            loNew.ictelephone1 = string.IsNullOrWhiteSpace(ictelephone1) ? " " : ictelephone1;
            loNew.icbranchtype = icbranchtype;
            loNew.iccontactperson = string.IsNullOrWhiteSpace(iccontactperson) ? " " : iccontactperson;
            // Day 5 of March prints as "05-Mar-" followed by the four-digit year; the month
            // abbreviation comes from the current culture.
            loNew.idopendate = ddpOpenDate.Text != string.Empty ? ddpOpenDate.DateTime.ToString("dd-MMM-yyyy") : "";
            loNew.idclosedate = ddpCloseDate.Text != string.Empty ? ddpCloseDate.DateTime.ToString("dd-MMM-yyyy") : "";
            loNew.iciciciprintlocation = string.IsNullOrWhiteSpace(iciciciprintlocation) ? " " : iciciciprintlocation;
            loNew.icscbprintlocation = string.IsNullOrWhiteSpace(icscbprintlocation) ? " " : icscbprintlocation;
            loNew.icidbiprintlocation = string.IsNullOrWhiteSpace(icidbiprintlocation) ? " " : icidbiprintlocation;
            loNew.icmobileno = string.IsNullOrWhiteSpace(icmobileno) ? " " : icmobileno;
            loNew.icctclipaddress = string.IsNullOrWhiteSpace(icctclipaddress) ? " " : icctclipaddress;
            // Same first-letter rule as icuseraction above.
            loNew.icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1);
            loNew.icyesbankprintlocation = string.IsNullOrWhiteSpace(icyesbankprintlocation) ? " " : icyesbankprintlocation;
            loNew.icsubbranchtype = icsubbranchtype;
            loNew.icservicebranch = string.IsNullOrWhiteSpace(icservicebranch) ? " " : icservicebranch;
            loNew.icFoFrontCode = string.IsNullOrWhiteSpace(icfofrontcode) ? " " : icfofrontcode;
            loNew.icCurFrontCode = string.IsNullOrWhiteSpace(iccurfrontcode) ? " " : iccurfrontcode;
            loNew.icPrintBranch = string.IsNullOrWhiteSpace(icPrintBranch) ? " " : icPrintBranch;
            loNew.innoofcopies = innoofcopies;
            loNew.inbranchpincode = inbranchpincode;
            loNew.icbranchcity = icbranchcity;
            loNew.icbranchstate = icbranchstate;
            loNew.icbranchcountry = icbranchcountry;
            loNew.icPannumber = string.IsNullOrWhiteSpace(ctxtPAN.Text) == true ? " " : ctxtPAN.Text;
            loNew.icApregistrationno = string.IsNullOrWhiteSpace(ctxtApRegNo.Text) == true ? " " : ctxtApRegNo.Text;
            // The segment string built in btnSave_Click, one "~"-separated group per grid row
            // ending in "|".
            loNew.icSegmentdetails = lcSgmntDtls;
            return loNew;
        }

        //Generating Search Control
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            // Always starts from a new search box. The five arrays are read by position: the i-th
            // header, width, type, field name and visibility all describe column i, so an edit
            // must keep all five the same length and order.
            mSearchBox = new SearchBox();
            mSearchBox.SetTitle("Browse Branch Master");
            // Only Browse hooks the double-click handler, so picking a row in the Excel window
            // loads nothing.
            if (lcBrExcel == "Browse")
            {
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox.SetFieldHeader(new[] { "Branch Code", "Branch/H.O Name", "Default", "R.C.", "Active", "Service Branch", "Email Id", "FTP Directory", "CTCL Branch", "CTCL Dealer Code", "IP Address", "Open Date", "Close Date",
                    "Branch Type", "Tele.#", "Mobile #", "Contact Person", "Sub-Type", "Signatory (1)", "Signatory (2)", "Address (1)", "Address (2)", "Address (3)", "HDFC E-Pay Location", "UTI E-Pay Location", "SCB E-Pay Location", "CITI E-Pay Location",
                    "ICICI E-Pay Location", "IDBI E-Pay Location", "YES E-Pay Location", "CTCL F&O code", "CURR F&O code", "Country", "State", "City", "Pincode", "AP Pan No.", "AP Reg. No." });
                mSearchBox.SetColumnWidth(new[] { "80", "200", "50", "60", "50", "100", "180", "120", "150", "150", "100", "90", "90", "80", "80", "80", "150", "150", "150", "150", "200", "200", "200",
                    "100", "100", "100", "100", "100", "100", "100", "100", "100", "150", "150", "150", "100", "100", "100" });
                // In Browse, the Default and Active columns are typed "K" and bound to
                // NDEFAULTCODE and NACTIVE. The Excel layout types them "C" and binds DEFAULTCODE
                // and ACTIVE.
                mSearchBox.SetDataType(new[] { "C", "C", "K", "C", "K", "C", "C", "C", "C", "C", "C", "D", "D", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C",
                    "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "N", "C", "C" });
                // Zero-based positions 2 and 4 are Default and Active, the two columns the view
                // reply makes non-editable in Browse.
                mSearchBox.SetFieldName(new[] { "BRANCHCODE", "BRANCHNAME", "NDEFAULTCODE", "CROCODE", "NACTIVE", "CSERVICEBRANCH", "EMAIL", "FTPDIR", "CTCLBRANCHCODE", "CTCLDEALERCODE", "CTCLIPADDRESS", "OPENDATE", "CLOSEDATE",
                    "BRANCHTYPE", "TEL1", "MOBILENO", "CONTACTPERSON", "BRANCHSUBTYPE", "AUTHSIGN1", "AUTHSIGN2", "ADDRESS1", "ADDRESS2", "ADDRESS3", "HDFCPRINTLOCATION", "UTIPRINTLOCATION", "SCBPRINTLOCATION", "CITIPRINTLOCATION",
                    "ICICIPRINTLOCATION", "IDBIPRINTLOCATION", "YESPRINTLOCATION", "CFOFRONTCODE", "CCURFRONTCODE", "Ccountry", "Cstate", "Ccity", "NPINCODE", "cPanno", "cApregistrationno" });
                mSearchBox.SetColumnVisible(new[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y",
                    "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            }
            else
            {
                // The Excel layout matches Browse except for the Default and Active bindings and
                // the swapped widths of the Email and CTCL Branch columns.
                mSearchBox.SetFieldHeader(new[] { "Branch Code", "Branch/H.O Name", "Default", "R.C.", "Active", "Service Branch", "Email Id", "FTP Directory", "CTCL Branch", "CTCL Dealer Code", "IP Address", "Open Date", "Close Date",
                    "Branch Type", "Tele.#", "Mobile #", "Contact Person", "Sub-Type", "Signatory (1)", "Signatory (2)", "Address (1)", "Address (2)", "Address (3)", "HDFC E-Pay Location", "UTI E-Pay Location", "SCB E-Pay Location",
                    "CITI E-Pay Location", "ICICI E-Pay Location", "IDBI E-Pay Location", "YES E-Pay Location", "CTCL F&O code", "CURR F&O code", "Country", "State", "City", "Pincode", "AP Pan No.", "AP Reg. No." });
                mSearchBox.SetColumnWidth(new[] { "80", "200", "50", "60", "50", "100", "150", "120", "180", "150", "100", "90", "90", "80", "80", "80", "150", "150", "150", "150", "200", "200", "200",
                    "100", "100", "100", "100", "100", "100", "100", "100", "100", "150", "150", "150", "100", "100", "100" });
                mSearchBox.SetDataType(new[] { "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "D", "D", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C",
                    "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "N", "C", "C" });
                mSearchBox.SetFieldName(new[] { "BRANCHCODE", "BRANCHNAME", "DEFAULTCODE", "CROCODE", "ACTIVE", "CSERVICEBRANCH", "EMAIL", "FTPDIR", "CTCLBRANCHCODE", "CTCLDEALERCODE", "CTCLIPADDRESS", "OPENDATE", "CLOSEDATE",
                "BRANCHTYPE", "TEL1", "MOBILENO", "CONTACTPERSON", "BRANCHSUBTYPE", "AUTHSIGN1", "AUTHSIGN2", "ADDRESS1", "ADDRESS2", "ADDRESS3", "HDFCPRINTLOCATION", "UTIPRINTLOCATION", "SCBPRINTLOCATION", "CITIPRINTLOCATION",
                "ICICIPRINTLOCATION", "IDBIPRINTLOCATION", "YESPRINTLOCATION", "CFOFRONTCODE", "CCURFRONTCODE", "Ccountry", "Cstate", "Ccity", "NPINCODE", "cPanno", "cApregistrationno" });
                mSearchBox.SetColumnVisible(new[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y",
                    "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            }
        }

        //Export to Excel
        public void GenerateExcelFile()
        {
            // Exports only when branch rows are loaded. It builds a fresh search box in the Excel
            // layout, opens it and calls FillRecords in Excel mode. That call exports at once from
            // the cached rows when there are more than one, or after the view reply otherwise.
            try
            {                
                if (loBranch != null && loBranch.Count > 0)
                {
                    mSearchBox = new SearchBox();
                    // Proceeds only while the new box's grid has no items source.
                    if (mSearchBox.GridControl.ItemsSource == null)
                    {
                        GenerateBrowseWindow("Excel");
                        mSearchBox.Open(true);
                        FillRecords("Excel", false, "");
                    }
                }
                else
                    MessageHelper.Show("No Record Found for Export to Excel.");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// True makes every field read-only and false opens them all for editing; the segment grid
        /// is not touched. Callers that need the code locked during Edit set ctxtBranchCode
        /// afterwards. The return value is always null.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            // Covers both the text boxes and the lookups, so a new input control must be added
            // here to follow the lock.
            ctxtBranchCode.IsReadOnly = tcEnable;
            chkDefaultBranch.IsReadOnly = tcEnable;
            ctxtBranchName.IsReadOnly = tcEnable;
            lkpRegion.IsReadOnly = tcEnable;
            ctxtServiceBranch.IsReadOnly = tcEnable;
            ctxtPrintBranch.IsReadOnly = tcEnable;
            chkBranchStatusActive.IsReadOnly = tcEnable;
            ctxtEmailAddress.IsReadOnly = tcEnable;
            ctxtFTPDirectory.IsReadOnly = tcEnable;
            ctxtCTCLBranch.IsReadOnly = tcEnable;
            ctxtDealerCode.IsReadOnly = tcEnable;
            ctxtCTCLFOCode.IsReadOnly = tcEnable;
            ctxtCTCLCurrFOCode .IsReadOnly = tcEnable;
            lkpIPAddress.IsReadOnly = tcEnable;
            ddpOpenDate .IsReadOnly = tcEnable;
            ddpCloseDate .IsReadOnly = tcEnable;
            cbBranchType .IsReadOnly = tcEnable;
            cbBranchSubType .IsReadOnly = tcEnable;
            ctxtTelephoneNo .IsReadOnly = tcEnable;
            ctxtMobileNo .IsReadOnly = tcEnable;
            ntxtNoOfCopies .IsReadOnly = tcEnable;
            ctxtContactPerson .IsReadOnly = tcEnable;
            ctxtSignatory1 .IsReadOnly = tcEnable;
            ctxtSignatory2 .IsReadOnly = tcEnable;
            ctxtAddress1 .IsReadOnly = tcEnable;
            ctxtAddress2 .IsReadOnly = tcEnable;
            ctxtAddress3 .IsReadOnly = tcEnable;
            lkpHDFC .IsReadOnly = tcEnable;
            lkpUTI .IsReadOnly = tcEnable;
            lkpSCB .IsReadOnly = tcEnable;
            lkpCITI .IsReadOnly = tcEnable;
            lkpICICI .IsReadOnly = tcEnable;
            lkpIDBI .IsReadOnly = tcEnable;
            lkpYES .IsReadOnly = tcEnable;

            cbcCorCountry .IsReadOnly = tcEnable;
            cbcCorrState .IsReadOnly = tcEnable;
            txtCorState .IsReadOnly = tcEnable;
            cbcCorrCity .IsReadOnly = tcEnable;
            txtCorCity .IsReadOnly = tcEnable;
            ntxtpincode .IsReadOnly = tcEnable;

            ctxtPAN.IsReadOnly = tcEnable;
            ctxtApRegNo.IsReadOnly = tcEnable;
            // Returns null on every call.
            return null;
        }

        /// <summary>
        /// Resets every field to its empty or default value: region "R.O.", branch type SELF,
        /// sub-type NONE, copies "0" and both checkboxes cleared. The segment grid and the cached
        /// lookup lists are left as they are, and any exception is only logged.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                ctxtBranchCode.Text = string.Empty;
                chkDefaultBranch.IsChecked = false;
                ctxtBranchName.Text = string.Empty;
                // "R.O." is the region default, sent as icrocode unless the user picks another.
                lkpRegion.Text = "R.O.";
                ctxtServiceBranch.Text = string.Empty;
                ctxtPrintBranch.Text = string.Empty;
                chkBranchStatusActive.IsChecked = false;
                ctxtEmailAddress.Text = string.Empty;
                ctxtFTPDirectory.Text = string.Empty;
                ctxtCTCLBranch.Text = string.Empty;
                ctxtDealerCode.Text = string.Empty;
                ctxtCTCLFOCode.Text = string.Empty;
                ctxtCTCLCurrFOCode.Text = string.Empty;
                lkpIPAddress.Text = string.Empty;
                ddpOpenDate.Text = string.Empty;
                ddpCloseDate.Text = string.Empty;
                cbBranchType.Text = "SELF";
                cbBranchSubType.Text = "NONE";
                ctxtTelephoneNo.Text = string.Empty;
                ctxtMobileNo.Text = string.Empty;
                // "0" matches the 0 that Assign sends when the copies box is blank.
                ntxtNoOfCopies.Text = "0";
                ctxtContactPerson.Text = string.Empty;
                ctxtSignatory1.Text = string.Empty;
                ctxtSignatory2.Text = string.Empty;
                ctxtAddress1.Text = string.Empty;
                ctxtAddress2.Text = string.Empty;
                ctxtAddress3.Text = string.Empty;
                lkpHDFC.Text = string.Empty;
                lkpUTI.Text = string.Empty;
                lkpSCB.Text = string.Empty;
                lkpCITI.Text = string.Empty;
                lkpICICI.Text = string.Empty;
                lkpIDBI.Text = string.Empty;
                lkpYES.Text = string.Empty;

                cbcCorCountry.Text = string.Empty;
                cbcCorrState.Text = string.Empty;
                txtCorState.Text = string.Empty;
                cbcCorrCity.Text = string.Empty;
                txtCorCity.Text = string.Empty;
                ntxtpincode.Text = string.Empty;                
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Validate Fields
        public bool ValidateControls()
        {
            // Always ends true or false by the lo_MsgStr test below, whatever the early
            // assignments.
            bool isValid = false;
            lo_MsgStr = string.Empty;

            isValid = true;

            if (ctxtBranchCode.Text.Trim() == string.Empty)
            {
                lo_MsgStr = "Branch Code Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtBranchName.Text.Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Branch Name Cannot be Left Empty" + Environment.NewLine;
            }
            // Adds the open-date message only when EditValue is non-null but blank; a null
            // EditValue adds nothing.
            if (ddpOpenDate.EditValue != null && ddpOpenDate.EditValue.ToString().Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Branch Opening Date Cannot be Empty" + Environment.NewLine;
            }
           // Compares dates only, ignoring time. An open date on day 10 and a close date on day 9
           // of the same month gives Compare > 0 and a message, while the same day passes.
           if (ddpCloseDate.EditValue != null && ddpCloseDate.EditValue.ToString().Trim() != string.Empty)
            {
                // Open and close dates are read from the editors' DateTime values.
                if(DateTime.Compare(ddpOpenDate.DateTime.Date, ddpCloseDate.DateTime.Date)>0)
                {
                    lo_MsgStr = lo_MsgStr + "Branch Close Date Cannot be Less than Start Date" + Environment.NewLine;
                }
            }
            // Trims first, so surrounding spaces do not count toward the 10-character limit.
            if (ctxtMobileNo.Text.Trim().Length > 10)
            {
                lo_MsgStr = lo_MsgStr + ("Mobile number has to be 10 digits in length" + Environment.NewLine);
            }
            // Any message cancels the crud transaction before showing them all together, one per
            // line.
            if(lo_MsgStr!="")
            {
                
                crud.CancelTransaction();
                MessageHelper.Show(lo_MsgStr);
                isValid = false;
            }
            else
            {
                isValid = true;
            }
            return isValid;
        }

        /// <summary>
        /// Loads branch rows in one of four modes. Browse and Excel bind the cached loBranch and
        /// return when it has more than one row; otherwise a view request goes out with the mode as
        /// user state, and the reply finishes the work. Every call first locks the fields, and
        /// errors are only logged.
        /// </summary>
        public void FillRecords(string cCalledFor, bool SearchRecord,string lcOowncode)
        {
            try
            {
                lcSql = string.Empty;
                bool _showLoadingPanel = false;
                IsLoading = true;
                // Every load starts read-only, so a reload during Add or Edit also locks the form.
                EnableDisableControls(true);
                // Callers reach Browse and Excel only after checking that loBranch has rows.
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    
                        // Exactly one cached row, as after a Search, falls through to a service
                        // request for the full list.
                        if(loBranch.Count>1)
                    {
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loBranch;
                        if (cCalledFor == "Browse")
                        {
                            if (!ContainsTab(string.Format("{0}-Browse Window", (TitleHint))))
                                AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", (TitleHint)));
                        }
                        else if(cCalledFor=="Excel")
                        {
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                            mSearchBox.GridControl.ItemsSource = loBranch;
                            sRepHdr = "Branch Master Details For F.Y." + CurrentCompany.FinancialYear;
                            lcFieldname = "BRANCHNAME|DEFAULTCODE|";
                            lcColorStyle = "Cyan|Yellow|";
                            lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "BranchMaster", "BranchMaster",
                                                              sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                            if (!string.IsNullOrWhiteSpace(lcStr))
						        MessageHelper.Show(lcStr, "Export Done", "");
                        }
                        return;
                     }
                   // The search box's loading panel stays on until the view reply ends.
                   mSearchBox.GridControl.ShowLoadingPanel = true;
                    _showLoadingPanel = true;
                }
                else if(cCalledFor=="Search" || cCalledFor== "Browse" || cCalledFor == "Excel")
                {
                    _showLoadingPanel = true;
                }
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBranchMasterViewCompleted += new EventHandler<MasterProxy.GetBranchMasterViewCompletedEventArgs>(mClient_GetBranchMasterViewCompleted);
                // A search sends record number 0 with the branch code, while other modes send null
                // and an empty code. cCalledFor is sent as both the mode and the user state that
                // comes back as e.UserState.
                if (SearchRecord)
                {
                    // The last argument becomes the reply's UserState, which selects the Browse,
                    // Excel or form-fill path.
                    mClient.GetBranchMasterViewAsync(0, _showLoadingPanel, cCalledFor, SearchRecord, lcOowncode, cCalledFor);
                }
                else
                {
                    mClient.GetBranchMasterViewAsync(null, _showLoadingPanel, cCalledFor, SearchRecord, lcOowncode, cCalledFor);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests one record by its number and shows it read-only. The user state "Fetching"
        /// makes the reply fill the form without resizing the pager, though ln_MaxRecNo still takes
        /// vCount when rows come back.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBranchMasterViewCompleted += new EventHandler<MasterProxy.GetBranchMasterViewCompletedEventArgs>(mClient_GetBranchMasterViewCompleted);
                // Mode "View", no loading panel and no branch code.
                mClient.GetBranchMasterViewAsync(nRecordNo, false, "View", false, "", "Fetching");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion

        #region WCF Service Events

        /// <summary>
        /// Handles the details reply by binding every lookup and combo and setting the toolbar
        /// roles. The Add or Edit steps at the end run whether or not the reply decoded.
        /// </summary>
        private void mClient_GetBranchMasterDetailsCompleted(object sender, MasterProxy.GetBranchMasterDetailsCompletedEventArgs e)
        {
            // A null mClient means Dispose has run, so a reply arriving after disposal is ignored.
            if (mClient == null)
                return;
            mClient.GetBranchMasterDetailsCompleted -= new EventHandler<MasterProxy.GetBranchMasterDetailsCompletedEventArgs>(mClient_GetBranchMasterDetailsCompleted);
            mListContainer = null;
            // Proceeds only when the call had no error and the result decoded into the container
            // list.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mListContainer, true, "", ""))
            {
                // An empty state means the initial load or a reload outside Add and Edit, the only
                // time role buttons are applied here.
                if (CurrCRUDState == "")
                {
                    RolesDet = e.RoleButton;
                    Helper.RoleButton(crud, RolesDet);
                }
                // Saved before the combos are rebound below, which can clear their text; they are
                // restored when the state is Updated.
                lcxCountry = cbcCorCountry.Text;
                lcxState = cbcCorrState.Text;
                lcxCity = cbcCorrCity.Text;
                // Branch types and sub-types are fixed lists built here, not read from the reply.
                loBranchType = new List<BranchType>();
                loBranchType.Add(new BranchType() { BRANCHTYPE = "SELF" });
                loBranchType.Add(new BranchType() { BRANCHTYPE = "SUB-BROKER" });
                loBranchType.Add(new BranchType() { BRANCHTYPE = "BRANCH" });
                loBranchType.Add(new BranchType() { BRANCHTYPE = "JT.VENTURE" });
                loBranchType.Add(new BranchType() { BRANCHTYPE = "AP" });
                cbBranchType.ItemsSource = loBranchType;
                cbBranchType.ValueMember = "BRANCHTYPE";
                cbBranchType.DisplayMember = "BRANCHTYPE";
                loBranchSubType = new List<BranchSubType>();
                loBranchSubType.Add(new BranchSubType() { BRANCHSUBTYPE = "PCG" });
                loBranchSubType.Add(new BranchSubType() { BRANCHSUBTYPE = "CCG" });
                loBranchSubType.Add(new BranchSubType() { BRANCHSUBTYPE = "NORMAL" });
                loBranchSubType.Add(new BranchSubType() { BRANCHSUBTYPE = "BANK-INVEST" });
                loBranchSubType.Add(new BranchSubType() { BRANCHSUBTYPE = "PLATINUM" });
                loBranchSubType.Add(new BranchSubType() { BRANCHSUBTYPE = "GOLD" });
                loBranchSubType.Add(new BranchSubType() { BRANCHSUBTYPE = "SILVER" });
                loBranchSubType.Add(new BranchSubType() { BRANCHSUBTYPE = "NON-BORKING" });
                loBranchSubType.Add(new BranchSubType() { BRANCHSUBTYPE = "NONE" });
                loBranchSubType.Add(new BranchSubType() { BRANCHSUBTYPE = "DMA Branch" });
                cbBranchSubType.ItemsSource = loBranchSubType;
                cbBranchSubType.ValueMember = "BRANCHSUBTYPE";
                cbBranchSubType.DisplayMember = "BRANCHSUBTYPE";
                cbBranchType.ItemsSource = loBranchType;
                cbBranchType.ValueMember = "BRANCHTYPE";
                cbBranchType.DisplayMember = "BRANCHTYPE";

                // Slots 0 to 6 feed the seven e-pay lookups in a fixed order, each showing
                // LOCATIONCODE and storing LOCATIONNAME. Slot 7 is regions, 8 IP groups, 9
                // branches, 10 countries, 11 states and 12 cities.
                if (mListContainer != null && mListContainer.Count >= 0)
                {
                    lkpHDFC.ItemsSource = DeCompressor.Execute<List<Model.GetEpayLookup>>(mListContainer[0].ListItem);
                    lkpHDFC.DisplayMember = "LOCATIONCODE";
                    lkpHDFC.ValueMember = "LOCATIONNAME";
                    lkpHDFC.PopupWidth = 515;
                    lkpHDFC.PopupHeight = 300;

                }
                if (mListContainer != null && mListContainer.Count >= 1)
                {
                    lkpUTI.ItemsSource = DeCompressor.Execute<List<Model.GetEpayLookup>>(mListContainer[1].ListItem);
                    lkpUTI.DisplayMember = "LOCATIONCODE";
                    lkpUTI.ValueMember = "LOCATIONNAME";
                    lkpUTI.PopupWidth = 515;
                    lkpUTI.PopupHeight = 300;
                }
                if (mListContainer != null && mListContainer.Count >= 2)
                {
                    lkpSCB.ItemsSource = DeCompressor.Execute<List<Model.GetEpayLookup>>(mListContainer[2].ListItem);
                    lkpSCB.DisplayMember = "LOCATIONCODE";
                    lkpSCB.ValueMember = "LOCATIONNAME";
                    lkpSCB.PopupWidth = 515;
                    lkpSCB.PopupHeight = 300;
                }
                if (mListContainer != null && mListContainer.Count >= 3)
                {
                    lkpCITI.ItemsSource = DeCompressor.Execute<List<Model.GetEpayLookup>>(mListContainer[3].ListItem);
                    lkpCITI.DisplayMember = "LOCATIONCODE";
                    lkpCITI.ValueMember = "LOCATIONNAME";
                    lkpCITI.PopupWidth = 515;
                    lkpCITI.PopupHeight = 300;
                }
                if (mListContainer != null && mListContainer.Count >= 4)
                {
                    lkpICICI.ItemsSource = DeCompressor.Execute<List<Model.GetEpayLookup>>(mListContainer[4].ListItem);
                    lkpICICI.DisplayMember = "LOCATIONCODE";
                    lkpICICI.ValueMember = "LOCATIONNAME";
                    lkpICICI.PopupWidth = 515;
                    lkpICICI.PopupHeight = 300;
                }
                if (mListContainer != null && mListContainer.Count >= 5)
                {
                    lkpIDBI.ItemsSource = DeCompressor.Execute<List<Model.GetEpayLookup>>(mListContainer[5].ListItem);
                    lkpIDBI.DisplayMember = "LOCATIONCODE";
                    lkpIDBI.ValueMember = "LOCATIONNAME";
                    lkpIDBI.PopupWidth = 515;
                    lkpIDBI.PopupHeight = 300;
                }
                if (mListContainer != null && mListContainer.Count >= 6)
                {
                    lkpYES.ItemsSource = DeCompressor.Execute<List<Model.GetEpayLookup>>(mListContainer[6].ListItem);
                    lkpYES.DisplayMember = "LOCATIONCODE";
                    lkpYES.ValueMember = "LOCATIONNAME";
                    lkpYES.PopupWidth = 515;
                    lkpYES.PopupHeight = 300;
                }
                if (mListContainer != null && mListContainer.Count >= 7)
                {
                    lkpRegion.ItemsSource = DeCompressor.Execute<List<Model.GetRegionMaster>>(mListContainer[7].ListItem);
                    lkpRegion.DisplayMember = "CROCODE";
                    lkpRegion.ValueMember = "CROCODE";
                    lkpRegion.PopupWidth = 415;
                    lkpRegion.PopupHeight = 300;
                }
                if (mListContainer != null && mListContainer.Count >= 8)
                {
                    // The IP lookup shows CTCLIPADDRESS, the text Save matches against
                    // picsIPAddress.
                    lkpIPAddress.ItemsSource = DeCompressor.Execute<List<Model.GetCtclipgroup>>(mListContainer[8].ListItem);
                    lkpIPAddress.DisplayMember = "CTCLIPADDRESS";
                    lkpIPAddress.ValueMember = "CTCLIPBRANCH";
                    lkpIPAddress.PopupWidth = 415;
                    lkpIPAddress.PopupHeight = 300;
                    // The same slot is decoded again into picsIPAddress, giving the lookup and
                    // Save's checks separate lists.
                    picsIPAddress = DeCompressor.Execute<List<Model.GetCtclipgroup>>(mListContainer[8].ListItem);
                }
                if (mListContainer != null && mListContainer.Count >= 9)
                {
                    // Rows for the Find lookup, whose PopupClosed reads BRANCHCODE from the
                    // selected row.
                    lkpBranchCode.ItemsSource = DeCompressor.Execute<List<Model.GetBranchMaster>>(mListContainer[9].ListItem);
                    lkpBranchCode.PopupWidth = 650;
                    lkpBranchCode.PopupHeight = 350;
                }
                if (mListContainer != null && mListContainer.Count >= 10)
                {
                    cbcCorCountry.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(mListContainer[10].ListItem);
                    cbcCorCountry.DisplayMember = "Ccountry";
                    cbcCorCountry.ValueMember = "Ccountry";
                    // Outside Edit the country defaults to INDIA; during Edit the saved country is
                    // written back below.
                    if (CurrCRUDState != "Updated")
                        cbcCorCountry.Text = "INDIA";
                }
                if (mListContainer != null && mListContainer.Count >= 11)
                {
                    _citystate = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(mListContainer[11].ListItem);
                    cbcCorrState.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(mListContainer[11].ListItem);
                    cbcCorrState.ValueMember = "Cstate";
                    cbcCorrState.DisplayMember = "Cstate";
                }
                if (mListContainer != null && mListContainer.Count >= 12)
                {
                    _cityper = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(mListContainer[12].ListItem);
                    cbcCorrCity.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(mListContainer[12].ListItem);
                    cbcCorrCity.ValueMember = "Ccity";
                    cbcCorrCity.DisplayMember = "Ccity";
                }

                // Restores the address texts saved before rebinding, so editing keeps the record's
                // country, state and city.
                if (CurrCRUDState == "Updated")
                {
                    cbcCorCountry.Text = lcxCountry;
                    cbcCorrState.Text = lcxState;
                    cbcCorrCity.Text = lcxCity;
                }
            }                
            // For a new branch: clear the fields, default the country to INDIA and the open date
            // to today, unlock everything and focus the branch code.
            if (CurrCRUDState == "Inserted")
            {
                ClearControls();
                cbcCorCountry.Text = "INDIA";
                // Round-trips today through dd/MM/yyyy with the en-GB culture, giving today's date
                // at midnight.
                ddpOpenDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                EnableDisableControls(false);
                ctxtBranchCode.Focus();
            }
            else if (CurrCRUDState == "Updated")
            {
                // Unlocks the form but keeps the branch code read-only, since the code identifies
                // the record being edited.
                EnableDisableControls(false);
                ctxtBranchCode.IsReadOnly = true;
                ctxtBranchName.SelectAll();
                ctxtBranchName.Focus();
            }
        }

        /// <summary>
        /// Handles the result of an insert, update or delete. On error it shows the error,
        /// re-enables the pager and cancels the transaction. On success it shows "Record Updated
        /// Successfully" (or Inserted or Deleted), locks the form and grid, and reapplies the role
        /// buttons. The displayed record is not reloaded here.
        /// </summary>
        private void mClient_GetBranchMasterUpdateCompleted(object sender, MasterProxy.GetBranchMasterUpdateCompletedEventArgs e)
        {
            mClient.GetBranchMasterUpdateCompleted -= new EventHandler<MasterProxy.GetBranchMasterUpdateCompletedEventArgs>(mClient_GetBranchMasterUpdateCompleted);
            // Checks e.Error directly rather than decoding a result, so only the call's error
            // decides the outcome.
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
            }
            else
            {
                // CurrCRUDState is used as shown, so its words appear in the message.
                MessageHelper.Show("Record " + CurrCRUDState + " Successfully", CurrCRUDState + " Successfully", MsgBoxBtnType.btnOk);
                // Grid columns 2 to 4 (Flag, agreement and closure dates) are locked too, since
                // EnableDisableControls does not reach the grid.
                EnableDisableControls(true);
                (grdFmlyMast.Columns[2]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                (grdFmlyMast.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                (grdFmlyMast.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                myPager.IsEnabled = true;
                Helper.RoleButton(crud, RolesDet);
            }
        }
        /// <summary>
        /// Routes the view reply by the user state sent with the request. Browse binds and shows
        /// the browse tab, Excel exports, and every other mode shows the first returned row on the
        /// form. Whatever the result, the loading flags are cleared at the end.
        /// </summary>
        private void mClient_GetBranchMasterViewCompleted(object sender, MasterProxy.GetBranchMasterViewCompletedEventArgs e)
        {
            mClient.GetBranchMasterViewCompleted -= new EventHandler<MasterProxy.GetBranchMasterViewCompletedEventArgs>(mClient_GetBranchMasterViewCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lo_BranchList, true, "", ""))
            {
                // Slot 0 holds branch rows and slot 1 that branch's segment activation rows.
                loBranch = DeCompressor.Execute<List<Model.BranchMasterSC>>(lo_BranchList[0].ListItem);
                ListSegmentActivation = DeCompressor.Execute<List<getSegmentActivation>>(lo_BranchList[1].ListItem);
                // Search replies leave the record count and pager alone, so a single found branch
                // does not resize paging.
                if (!e.UserState.Equals("Search"))
                {
                    if (loBranch.Count > 0)
                        ln_MaxRecNo = e.vCount;
                    // Only Normal replies rebuild the pager, using the vCount taken above.
                    if (Convert.ToString(e.UserState) == "Normal")
                        myPager.InitializePager(ln_MaxRecNo);
                }
                if (e.UserState.Equals("Browse"))
                {
                    IsLoading = false;
                    // Columns 2 and 4 are Default and Active in the Browse layout, and both are
                    // locked.
                    mSearchBox.GridControl.ItemsSource = loBranch;
                    (mSearchBox.GridControl.Columns[2]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    (mSearchBox.GridControl.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    if (!ContainsTab(string.Format("{0}-Browse Window", (TitleHint))))
                        AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", (TitleHint)));
                }
                else if (e.UserState.Equals("Excel"))
                {
                    // The Excel layout's grid receives the rows before ExportDataGrid reads it; a
                    // non-empty result string is shown as the export message.
                    mSearchBox.GridControl.ItemsSource = loBranch;
                    sRepHdr = "Branch Master Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "BRANCHNAME|DEFAULTCODE|";
                    lcColorStyle = "Cyan|Yellow|";
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "BranchMaster", "BranchMaster",
                                                      sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(lcStr))
					    MessageHelper.Show(lcStr, "Export Done", "");
                }
                else
                {
                    // No rows means the form keeps what it showed before.
                    if (loBranch != null && loBranch.Count > 0)
                    {
                        IsLoading = false;
                        grdFmlyMast.ItemsSource = ListSegmentActivation;
                        // The record number comes from the row itself, so a Search or Fetching
                        // reply also moves the pager to it.
                        ln_RecNo = Convert.ToInt32(loBranch[0].NRECORDNO);
                        myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                        myPager._CurrRec = ln_RecNo.Value;
                        // The form's bindings read from the first returned row.
                        LayoutRoot.DataContext = loBranch[0];
                        // "Y" checks the box and any other value clears it.
                        chkDefaultBranch.IsChecked = loBranch[0].DEFAULTCODE == "Y" ? true : false;
                        chkBranchStatusActive.IsChecked = loBranch[0].ACTIVE == "Y" ? true : false;
                        // Round-trips the open date through dd/MM/yyyy with the en-GB culture,
                        // keeping the date part only.
                        ddpOpenDate.EditValue = DateTime.ParseExact(loBranch[0].OPENDATE.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        lkpIPAddress.Text = loBranch[0].CTCLIPADDRESS;

                        // An unset close date is DateTime.MinValue, whose text starts "01/01/0001"
                        // under a day/month/year culture; the editor is then left blank.
                        if (loBranch[0].CLOSEDATE.ToString().Substring(0, 10) == "01/01/0001")
                            ddpCloseDate.EditValue = "";
                        else
                            ddpCloseDate.EditValue = DateTime.ParseExact(loBranch[0].CLOSEDATE.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        lstOpnType = new List<getSegmentActivation>();
                        lstOpnType.Add(new getSegmentActivation { Flag = "Y" });
                        lstOpnType.Add(new getSegmentActivation { Flag = "N" });
                        OpnTypeCombo.ImmediatePopup = true;
                        OpnTypeCombo.AutoComplete = true;
                        OpnTypeCombo.ItemsSource = lstOpnType;
                        // Column 3 takes the shared masked editor, while column 4 gets its own,
                        // which also shows a DateTime.MinValue cell as blank text.
                        lcNewDate1 = new DateEditSettings();
                        lcNewDate1.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                        lcNewDate1.Mask = "dd/MM/yyyy";
                        lcNewDate1.DisplayFormat = "dd/MM/yyyy";
                        lcNewDate1.MaskUseAsDisplayFormat = true;
                        (grdFmlyMast.Columns[3]).EditSettings = lcNewDate1;
                        (grdFmlyMast.Columns[4]).EditSettings = new DateEditSettings();
                        (grdFmlyMast.Columns[4]).EditSettings.DisplayFormat = "dd/MM/yyyy";
                        ((DateEditSettings)(grdFmlyMast.Columns[4]).EditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                        ((DateEditSettings)(grdFmlyMast.Columns[4]).EditSettings).MaskUseAsDisplayFormat = true;
                        ((DateEditSettings)(grdFmlyMast.Columns[4]).EditSettings).NullValue = DateTime.MinValue;
                        (grdFmlyMast.Columns[4]).EditSettings.NullText = String.Empty;

                        // Flag is editable only during Add or Edit; otherwise Flag and both dates
                        // are locked for the shown record.
                        if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                        {
                            (grdFmlyMast.Columns["Flag"]).EditSettings = OpnTypeCombo;
                            (grdFmlyMast.Columns["Flag"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        else
                        {
                            (grdFmlyMast.Columns[2]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            (grdFmlyMast.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            (grdFmlyMast.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }                            
                    }
                }
            }
            // Runs for every reply, including failed ones, so the loading indicators never stay
            // on.
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }
        #endregion

        #region Grid Columns Generation Method

        /// <summary>
        /// Rebuilds the segment activation grid's five columns from the pipe strings. Their order
        /// fixes the indexes used everywhere else: 0 Exchange, 1 Segment, 2 Flag, 3 agreement date,
        /// 4 closure date.
        /// </summary>
        private void GridColumnGenerator()
        {
            grdFmlyMast.Columns.Clear();
            // The date columns start bound to cAgrmntDate and cClsrDate; Add and Edit rebind them
            // to AgrmntDate and ClsrDate.
            _FieldHeader = "Exchange|Segment Activated|Flag|Agreement Date|Closure Date";
            _FieldName = "Exchange|Segment|Flag|cAgrmntDate|cClsrDate";
            _ColumnVisible = "Y|Y|Y|Y|Y";
            _Datatype = "C|C|C|D|D";
            _Summary = "N|N|N|N|N";
            _ColumnWidth = "70|128|45|78|78";
            // The temporary search box only generates columns into grdFmlyMast and is disposed at
            // the end of the using block.
            using (SearchBox loSearchBox = new SearchBox())
            {
                loSearchBox.Generate(_FieldHeader, _FieldName, _ColumnVisible, _ColumnWidth, _Datatype, _Summary, grdFmlyMast, "", false, "", "");
            }
        }

        /// <summary>
        /// Asks the service for empty segment activation rows; the reply binds them to the grid.
        /// Errors are only logged.
        /// </summary>
        public void GetBlankFamilyActivation()
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBlankFamilySegmentActivationCompleted += new EventHandler<MasterProxy.GetBlankFamilySegmentActivationCompletedEventArgs>(mClient_GetBlankFamilySegmentActivationCompleted);
                mClient.GetBlankFamilySegmentActivationAsync(null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the blank rows from slot 0. During Add or Edit it also makes Flag a Y/N combo and
        /// the two date columns editable with the dd/MM/yyyy mask.
        /// </summary>
        private void mClient_GetBlankFamilySegmentActivationCompleted(object sender, MasterProxy.GetBlankFamilySegmentActivationCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetBlankFamilySegmentActivationCompleted -= new EventHandler<MasterProxy.GetBlankFamilySegmentActivationCompletedEventArgs>(mClient_GetBlankFamilySegmentActivationCompleted);
            lo_FamilyActivationList = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lo_FamilyActivationList, true, "", ""))
            {
                // An empty container list leaves the grid as it was.
                if (lo_FamilyActivationList.Count() > 0)
                {
                    ListSegmentActivation = DeCompressor.Execute<List<getSegmentActivation>>(lo_FamilyActivationList[0].ListItem);
                    grdFmlyMast.ItemsSource = ListSegmentActivation;
                    lstOpnType = new List<getSegmentActivation>();
                    lstOpnType.Add(new getSegmentActivation { Flag = "Y" });
                    lstOpnType.Add(new getSegmentActivation { Flag = "N" });
                    OpnTypeCombo.DisplayMember = "Flag";
                    OpnTypeCombo.ValueMember = "Flag";
                    OpnTypeCombo.AutoComplete = true;
                    OpnTypeCombo.ImmediatePopup = true;
                    OpnTypeCombo.AutoComplete = true;
                    OpnTypeCombo.ItemsSource = lstOpnType;
                    // Outside Add and Edit the blank rows are shown without editors being changed.
                    if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                    {
                        (grdFmlyMast.Columns["Flag"]).EditSettings = OpnTypeCombo;
                        (grdFmlyMast.Columns["Flag"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFmlyMast.Columns["Flag"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFmlyMast.Columns["Flag"]).ReadOnly = false;
                        (grdFmlyMast.Columns["Flag"]).EditSettings = OpnTypeCombo;
                        if (grdFmlyMast.Columns["cClsrDate"] != null)
                        {
                            (grdFmlyMast.Columns["cClsrDate"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            (grdFmlyMast.Columns["cClsrDate"]).ReadOnly = false;
                            (grdFmlyMast.Columns["cClsrDate"]).EditSettings = OpnTypeDate;
                        }
                        else
                        {
                            (grdFmlyMast.Columns["ClsrDate"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            (grdFmlyMast.Columns["ClsrDate"]).ReadOnly = false;
                            (grdFmlyMast.Columns["ClsrDate"]).EditSettings = OpnTypeDate;
                        }
                        if (grdFmlyMast.Columns["cAgrmntDate"] != null)
                        {
                            (grdFmlyMast.Columns["cAgrmntDate"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            (grdFmlyMast.Columns["cAgrmntDate"]).ReadOnly = false;
                            (grdFmlyMast.Columns["cAgrmntDate"]).EditSettings = OpnTypeDate;
                        }
                        else
                        {
                            (grdFmlyMast.Columns["AgrmntDate"]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            (grdFmlyMast.Columns["AgrmntDate"]).ReadOnly = false;
                            (grdFmlyMast.Columns["AgrmntDate"]).EditSettings = OpnTypeDate;
                        }
                        // Replaces OpnTypeDate on columns 3 and 4 with the masked editor, as Add
                        // and Edit do.
                        lcNewDate1 = new DateEditSettings();
                        lcNewDate1.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                        lcNewDate1.Mask = "dd/MM/yyyy";
                        lcNewDate1.DisplayFormat = "dd/MM/yyyy";
                        lcNewDate1.MaskUseAsDisplayFormat = true;
                        (grdFmlyMast.Columns[3]).EditSettings = lcNewDate1;
                        (grdFmlyMast.Columns[4]).EditSettings = lcNewDate1;
                    }
                }
            }
        }
        #endregion

        /// <summary>
        /// Returns the Title of the UserControl
        /// </summary>
        public string GetTitle()
        {
            // Fixed title shown for this screen.
            return "Branch Creation";
        }

        /// <summary>
        /// The branch code box is the control that receives focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return ctxtBranchCode;
            }
        }
        /// <summary>
        /// Detaches the service handlers, aborts and drops the client, unhooks the UI event
        /// handlers and clears the cached state and content. Setting mClient to null is what makes
        /// a late details reply return early.
        /// </summary>
        public void Dispose()
        {

            // The service handlers are detached from whichever client was created last, before it
            // is aborted.
            if (mClient != null)
            {
                mClient.GetBranchMasterDetailsCompleted -= new EventHandler<MasterProxy.GetBranchMasterDetailsCompletedEventArgs>(mClient_GetBranchMasterDetailsCompleted);
                mClient.GetBranchMasterUpdateCompleted -= new EventHandler<MasterProxy.GetBranchMasterUpdateCompletedEventArgs>(mClient_GetBranchMasterUpdateCompleted);
                mClient.GetBranchMasterViewCompleted -= new EventHandler<MasterProxy.GetBranchMasterViewCompletedEventArgs>(mClient_GetBranchMasterViewCompleted);
                mClient.Abort();
                mClient = null;
            }
            // Each -= uses the same handler method, so the subscription made for that event is
            // removed.
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpBranchCode.PopupClosed -= new ClosePopupEventHandler(lkpBranchCode_PopupClosed);
            lkpIPAddress.SelectedIndexChanged -= lkpIPAddress_SelectedIndexChanged;
            ((UIElement)cbBranchType).KeyDown -= new System.Windows.Input.KeyEventHandler(cbBranchType_KeyDown);
            ((UIElement)cbBranchSubType).KeyDown -= new System.Windows.Input.KeyEventHandler(cbBranchSubType_KeyDown);
            this.Loaded -= new System.Windows.RoutedEventHandler(UserControl_Loaded);
            // The search box's handler is detached before the reference is dropped.
            if (mSearchBox != null)
            {
            mSearchBox.GridDoubleClickHandler -= new AppControls.SearchBox.GridRowSelected(this.mSearchBox_GridDoubleClickHandler);
            mSearchBox = null;
            }            
            ntxtpincode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.ntxtpincode_LostFocus);
            ctxtBranchCode.KeyUp -= new System.Windows.Input.KeyEventHandler(this.ctxtBranchCode_KeyUp);
            ctxtBranchName.KeyUp -= new System.Windows.Input.KeyEventHandler(this.txtBranchName_KeyUp);
            ctxtMobileNo.KeyUp -= new System.Windows.Input.KeyEventHandler(this.ctxtMobileNo_KeyUp);
            lkpYES.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(YES_LostFocus);
            cbcCorCountry.EditValueChanged -= new EditValueChangedEventHandler(this.cbcCorCountry_EditValueChanged);
            cbcCorrState.EditValueChanged -= new EditValueChangedEventHandler(this.cbcCorrState_EditValueChanged);
            // Record counters go to 0 and the string fields to null.
            ln_RecNo = ln_MaxRecNo = 0;
            lcFirmumber = lcFinancialYear = CurrCRUDState = getvalue = lcCTCLBranch = lcBranchCode = sRepHdr = lcFieldname = lcColorStyle = lcStr = lo_MsgStr = lcSql = lcxCountry = lcxState = lcxCity = null;
            picsIPAddress = null;
            loBranch = null;
            RolesDet = null;
            _static = null;
            _cityper = null;
            _citystate = null;
            _objCorCountry = null;
            mobj = null;
            _objState = null;
            lstShortcutInfo = null;
            mListContainer = null;
            loBranchType = null;
            loBranchSubType = null;
            _FieldHeader = _FieldName = _ColumnVisible = _Datatype = _Summary = _ColumnWidth = null;
            lo_FamilyActivationList = null;
            ListSegmentActivation = null;
            lstOpnType = null;
            OpnTypeCombo = null;
            // OpnTypeDate gets a new editor instead of null, unlike the other cleared fields.
            OpnTypeDate = new DateEditSettings();
            lcExch = lcSgmnt = lcFlag = lcArgmntDt = lcClsrDt = lcSgmntDtls = null;
            lo_BranchList = null;
            _CurrCRUDControl = null;
            // Clearing LayoutRoot, DataContext and Content drops the visual tree and the bound
            // record.
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }
    }
}
