/*
 * Holds the constructor, the toolbar wiring, the client search and the edit entry point of a
 * DevExpress WPF screen for client UCC, FATCA and KYC details, plus the handlers for the foreign
 * address, tax reason and nationality fields. The constructor starts the screen read-only and
 * hands the toolbar delegates in CrudNavigation to the crud control. Search opens a reused dialog
 * whose radio buttons start an async master-service query; picking a row loads the client through
 * FetchingRecord. The field handlers act only while CurrCRUDState is "Updated", which the edit
 * delegate sets and the cancel delegate replaces with "Cancel".
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Popups;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using FenraTo;
using FenraTo.ClientMaster;
using FenraTo.ClientMaster.Helper;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Ribbon;
using System.Windows.Media.Animation;
using FenraTo.AddonProxy;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class cliUccDetails : BaseControl
    {
        /// <summary>
        /// Getter casts the KYC layout's DataContext; a null context gives null and a context of
        /// another type throws InvalidCastException.
        /// </summary>
        public CentralKycDetailsSC CentralKycDetailContext
        {
            get { return (CentralKycDetailsSC)LayoutRootCentralKycDetail.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// Same cast rule as above, for the non-individual FATCA layout.
        /// </summary>
        public NonIndFatcaDetailsSC NonIndFatcaDetailsContext
        {
            get { return (NonIndFatcaDetailsSC)LayoutRootNonIndividual.DataContext; }
            set { LayoutRootNonIndividual.DataContext = value; }
        }
        #region variable Declaration

        private int? ln_RecNo = 1;
        private int ln_MaxRecNo = 0;
        private LDSearchWindow gcSearch = new LDSearchWindow();
        /// <summary>
        /// Toolbar state as plain text, compared with == throughout; "Updated" turns on every field
        /// handler in this part and "Cancel" turns them off.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        string lo_MsgStr = string.Empty;
        bool lb_ReturnValue = false;

        int MaxRecordNumber = 0;

        /// <summary>
        /// Replaced with a fresh client on each radio button click; the completion handler detaches
        /// itself from whatever client this field holds when the reply arrives.
        /// </summary>
        MasterServiceClient loWebSrv = null;

        bool loClientCodeCheck = false;
        bool Pageload = false;
        StaticCollection _static = new StaticCollection();
        List<ClientUccCategoryMasterSC> _fatcaCategory = new List<ClientUccCategoryMasterSC>();
        /// <summary>
        /// Lookup rows read by the country and state handlers: _citystate is filtered by country to
        /// build the state list and _cityper by state to build the city list.
        /// </summary>
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();

        #endregion

        string _loFatherSpouseCode = string.Empty;
        string _loPrefixCode = string.Empty;
        string _loIdProofCode = string.Empty;
        string _loOccupationCode = string.Empty;
        List<OccupationDetailsSC> _lstOccupation = null;
        #region Constructor
        /// <summary>
        /// Order matters: InitializeComponent must run before any step that touches named controls.
        /// Any exception is logged and swallowed, so a later step can be skipped and the screen
        /// left part set up.
        /// </summary>
        public cliUccDetails()
        {
            try
            {
                AllowMultipleInstance = false;
                InitializeComponent();
                ShortCutBind();
                // The one search window is hooked here once and reused for every search.
                gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                gcSearch.Closed += new EventHandler(gcSearch_Closed);
                // Starts the screen in view mode; edit unlocks the fields and cancel locks them
                // again.
                TextIsReadOnly(true);
                gcSearch.Title = "Account Search";
                ToolTips();
                FillComobo();
                CrudNavigation();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Acts only while editing with the foreign country exactly "INDIA" (case-sensitive):
        /// "12345" (5 characters) shows the message and "123456" does not. The value is left in the
        /// box either way.
        /// </summary>
        private void nForeignmobile_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Updated")
            {
                if (!string.IsNullOrWhiteSpace(nForeignmobile.Text) && FatcaDetailsContext.ForeignCountry == "INDIA")
                {
                    string val = Convert.ToString(nForeignmobile.Text);
                    int length = val.Length;
                    if (length < 6) MessageHelper.Show("Mobile Number has to be 10 digits in length", "Messagebox", nForeignmobile);
                }
            }
        }

        /// <summary>
        /// For "INDIA" a non-empty pincode shorter than 6 characters is flagged, e.g. "56001". An
        /// empty pincode in an editable box is flagged for any country. A non-empty pincode for
        /// another country is not checked.
        /// </summary>
        private void nForeignpincode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Updated")
            {
                if (!string.IsNullOrWhiteSpace(nForeignpincode.Text) && FatcaDetailsContext.ForeignCountry == "INDIA")
                {
                    string val = Convert.ToString(nForeignpincode.Text);
                    int length = val.Length;
                    if (length < 6) MessageHelper.Show("Pincode should be 6 digit", "Messagebox", nForeignpincode);
                }
                else if (string.IsNullOrWhiteSpace(nForeignpincode.Text) && !nForeignpincode.IsReadOnly)
                {
                    MessageHelper.Show("Pincode cannot be left empty", "Message Box", nForeignpincode);
                }
                else { }
            }
        }

        /// <summary>
        /// Switches the foreign address between lookup combos for "India" and free text for other
        /// countries. The match is case-sensitive, so the lookup must spell the country exactly
        /// "India".
        /// </summary>
        private void cbcCountry_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (CurrCRUDState == "Updated")
            {
                getCityStateLookupSC _objCountry = cbcForeignCountry.SelectedItem as getCityStateLookupSC;
                if (_objCountry != null)
                {
                    if (_objCountry.Ccountry == "India")
                    {
                        // The state list holds only this country's states and the first one is
                        // preselected.
                        var state = _citystate.Where((i) => i.Ccountry == _objCountry.Ccountry);
                        List<getCityStateLookupSC> _stat = new List<getCityStateLookupSC>();
                        _stat.AddRange(state.ToList());
                        cbcForeignState.ItemsSource = _stat;
                        cbcForeignState.SelectedIndex = 0;

                        _stat = new List<getCityStateLookupSC>();
                        // Cities are filtered by the trimmed state combo text, so this depends on
                        // the combo already showing the state just selected above.
                        var cities = _cityper.Where((i) => i.Cstate == cbcForeignState.Text.Trim());
                        _stat.AddRange(cities.ToList());
                        cbcForeignCity.ItemsSource = _stat;
                        cbcForeignCity.SelectedIndex = 0;
                        lytForeignCitycmb.Visibility = Visibility.Visible;
                        lytCitytxt.Visibility = Visibility.Collapsed;
                        lytForeignStatecmb.Visibility = Visibility.Visible;
                        lytForeignStatetxt.Visibility = Visibility.Collapsed;
                        // Indian mobiles allow up to 10 digits; the branch below allows up to 12
                        // for other countries.
                        nForeignmobile.MaxLength = 10;
                        nForeignmobile.Mask = "\\d{0,10}";
                        nForeignmobile.MaskType = MaskType.RegEx;
                    }
                    else
                    {
                        lytForeignCitycmb.Visibility = Visibility.Collapsed;
                        lytCitytxt.Visibility = Visibility.Visible;
                        // The free-text city and state boxes are cleared so values typed for an
                        // earlier country are not carried over.
                        txtForeignCity.Text = string.Empty;
                        lytForeignStatecmb.Visibility = Visibility.Collapsed;
                        lytForeignStatetxt.Visibility = Visibility.Visible;
                        txtForeignState.Text = string.Empty;
                        nForeignmobile.MaxLength = 12;
                        nForeignmobile.Mask = "\\d{0,12}";
                        nForeignmobile.MaskType = MaskType.RegEx;
                    }
                }
            }
        }

        /// <summary>
        /// Rebuilds the city list for the chosen state and preselects the first city; nothing
        /// happens when the selection is not a lookup row.
        /// </summary>
        private void cbcState_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (CurrCRUDState == "Updated")
            {
                getCityStateLookupSC _objState = cbcForeignState.SelectedItem as getCityStateLookupSC;
                if (_objState != null)
                {
                    var cities = _cityper.Where((i) => i.Cstate == cbcForeignState.Text.Trim());
                    List<getCityStateLookupSC> _stat = new List<getCityStateLookupSC>();
                    _stat.AddRange(cities.ToList());
                    cbcForeignCity.ItemsSource = _stat;
                    cbcForeignCity.SelectedIndex = 0;
                }
            }
        }

        private void leTaxPayReason1_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    // The condition uses ||. When e.EditValue is non-null, the body runs even if
                    // FatcaDetailsIContext is null, so the assignment below checks the context again.
                    // The other three reason handlers have no context check at all.
                    if (FatcaDetailsIContext != null || e.EditValue != null)
                    {
                        // A whitespace-only pick is stored as an empty string, not as the raw
                        // value.
                        if (e.EditValue != null && FatcaDetailsIContext != null) FatcaDetailsIContext.TaxPayReason1 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                        // Convert.ToString returns an empty string for a null object, so only "B"
                        // unlocks the reason text box and any other pick, including none, locks
                        // it.
                        if (Convert.ToString(e.EditValue) == "B") txtTaxPayReason1.IsReadOnly = false;
                        else txtTaxPayReason1.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Same storing and locking rule as the first reason handler, for the second reason and its
        /// text box.
        /// </summary>
        private void leTaxPayReason2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    if (e.EditValue != null) FatcaDetailsIContext.TaxPayReason2 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                    if (Convert.ToString(e.EditValue) == "B") txtTaxPayReason2.IsReadOnly = false;
                    else txtTaxPayReason2.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Same rule again, for the third reason.
        /// </summary>
        private void leTaxPayReason3_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    if (e.EditValue != null) FatcaDetailsIContext.TaxPayReason3 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                    if (Convert.ToString(e.EditValue) == "B") txtTaxPayReason3.IsReadOnly = false;
                    else txtTaxPayReason3.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Same rule again, for the fourth reason.
        /// </summary>
        private void leTaxPayReason4_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    if (e.EditValue != null) FatcaDetailsIContext.TaxPayReason4 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                    if (Convert.ToString(e.EditValue) == "B") txtTaxPayReason4.IsReadOnly = false;
                    else txtTaxPayReason4.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Unlike the reason handlers, a null or blank pick is written as an empty string and
        /// clears the stored code.
        /// </summary>
        private void cbcNationalityse_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    if (FatcaDetailsIContext != null) FatcaDetailsIContext.Cnationalitycodese = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }
            }
        }

        private void cbcNationalityth_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    if (FatcaDetailsIContext != null) FatcaDetailsIContext.Cnationalitycodeth = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }
            }
        }

        private void cbcNationalityGur_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    if (FatcaDetailsIContext != null) FatcaDetailsIContext.Cnationalitycodegur = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }
            }
        }
        #endregion

        #region CrudOperations

        /// <summary>
        /// Hands each toolbar action to the crud control as a delegate; each delegate returns true
        /// once its work has run.
        /// </summary>
        void CrudNavigation()
        {
            _CurrCRUDControl = crud;

            crud.EditFunc = () =>
            {
                // The state is set before btnBasic_EditClick runs its checks, so the field
                // handlers treat the form as being edited from this point on.
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);

                return true;
            };
            crud.SearchFunc = () =>
            {
                btnBasic_SearchClick(null, null);

                return true;
            };
            crud.SaveFunc = () =>
            {
                btnBasic_SaveClick(null, null);

                return true;
            };
            // Cancel refills the combos, unlocks the client code box, re-enables navigation,
            // reloads with the "Normal" argument and returns the fields to read-only.
            crud.CancelFunc = () =>
            {
                IsLoading = false;
                CurrCRUDState = "Cancel";
                FillComobo();
                IsLoading = false;
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                // Focus calls go through the dispatcher so they run after the current work. Both
                // are queued at the same priority and run in order, so txtcode ends up with focus.
                Dispatcher.BeginInvoke(() => { txtClientcode.Focus(); });
                FetchingRecord(null, "Normal");
                TextIsReadOnly(true);
                Dispatcher.BeginInvoke(() => { txtcode.Focus(); });
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();

                return true;
            };
        }
        #endregion
        #region Private Methods
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid; each row is name, key, description, and only the Edit row
        /// sets the fourth column.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstshortcutkeyinfo = new List<tbllds>();
            lstshortcutkeyinfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "SETUPACCOUNTEDT" });
            lstshortcutkeyinfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstshortcutkeyinfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstshortcutkeyinfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(lstshortcutkeyinfo, false);
        }

        /// <summary>
        /// The clicked radio button's caption becomes the search value; "All" is sent as "Refresh".
        /// The other arguments are fixed.
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string value = ((ContentControl)sender).Content.ToString();
                int type = 58;
                if (value == "All")
                {
                    value = "Refresh";
                }

                loWebSrv = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                // The handler is attached to the client created just above, which is why the
                // completion handler detaches from loWebSrv.
                loWebSrv.getSearchMasterCompleted += new EventHandler<MasterProxy.getSearchMasterCompletedEventArgs>(loWebSrv_getSearchMasterCompleted);
                loWebSrv.getSearchMasterAsync(type, value, 1382, "", null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Detaches first so this client's handler runs once, then clears the grid and turns off
        /// its loading panel before showing the new result.
        /// </summary>
        private void loWebSrv_getSearchMasterCompleted(object sender, FenraTo.MasterProxy.getSearchMasterCompletedEventArgs e)
        {
            try
            {
                loWebSrv.getSearchMasterCompleted -= loWebSrv_getSearchMasterCompleted;
                gcSearch.GridControl.ItemsSource = "";
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getClientlisttable> _lst = new List<getClientlisttable>();
                // && short-circuits, so the result is unpacked only after ErrorHandle returns
                // true. If either call returns false the grid stays cleared.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getClientlisttable>>(e.Result, e.Error, out _lst))
                {
                    // An empty list gets a message and an empty grid instead of showing no rows
                    // with no explanation.
                    if (_lst.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.GridControl.ShowLoadingPanel = false;
                        gcSearch.ItemsSource = "";
                        return;
                    }
                    gcSearch.ItemsSource = _lst;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when the search window reports completion; an unfinished search or no selected row
        /// leaves the screen as it is.
        /// </summary>
        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    getClientlisttable objfetchdetail = gcSearch.GridControl.SelectedItem as getClientlisttable;

                    if (objfetchdetail != null)
                    {
                        // The code passed to FetchingRecord comes from the focused row's OOWNCODE
                        // cell, and the text box gets the selected item's OOWNCODE; these normally
                        // name the same row.
                        string _lscode = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, "OOWNCODE");
                        txtClientcode.Text = objfetchdetail.OOWNCODE;
                        FetchingRecord(null, _lscode);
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
                gcSearch.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        SearchBox grdColumnGenerate = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Each click creates a new add-on client and records a history entry with fixed labels,
        /// then builds the grid columns before opening the dialog so they are there when it shows.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master", "Client Master - Split Modification - UCC Details - Search Click", 1382, null);
                gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                GridColumnGenerator();
                gcSearch.ShowDialog();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaching with a new delegate instance works because delegates compare equal on target
        /// and method, so the history client raises this only once.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // A blank client code commits the crud transaction, shows a message and stops
                // before anything is unlocked.
                if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                {
                    crud.CommitTransaction();
                    MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);
                    return;
                }

                // Exact, case-sensitive matches on the firm number; any match shows the message
                // and leaves every field read-only.
                if (CurrentCompany.Firmnumber == "TBS-000001" || CurrentCompany.Firmnumber == "TBC-000001" || CurrentCompany.Firmnumber == "REN-000001" ||
                    CurrentCompany.Firmnumber == "SHD-000001" || CurrentCompany.Firmnumber == "KCP-000001" || CurrentCompany.Firmnumber == "RMSB-00001" ||
                    CurrentCompany.Firmnumber == "RMC-000001" || CurrentCompany.Firmnumber == "NSB-000001" || CurrentCompany.Firmnumber == "NSC-000001" ||
                    CurrentCompany.Firmnumber == "RSC-000001" || CurrentCompany.Firmnumber == "PUR-000001" || CurrentCompany.Firmnumber == "ASK-000001" ||
                    CurrentCompany.Firmnumber == "ASK-000002" || CurrentCompany.Firmnumber == "LMS-000001" || CurrentCompany.Firmnumber == "ASK-000004" ||
                    CurrentCompany.Firmnumber == "AAS-000001" || CurrentCompany.Firmnumber == "AASM-00001" || CurrentCompany.Firmnumber == "VCO-000001" ||
                    CurrentCompany.Firmnumber == "SRC-000001" || CurrentCompany.Firmnumber == "SRS-000001" || CurrentCompany.Firmnumber == "LKP-000002" ||
                    CurrentCompany.Firmnumber == "ICC-000001" || CurrentCompany.Firmnumber == "IND-000001" || CurrentCompany.Firmnumber == "INC-000001" ||
                    CurrentCompany.Firmnumber == "GEPL-00001" || CurrentCompany.Firmnumber == "ACPL-00001" || CurrentCompany.Firmnumber == "GEPLFIN-01")
                {
                    MessageHelper.Show("Record Modification has been disabled at your End.", "Client Modification");
                    return;
                }

                txtEntity.Validate += new ValidateEventHandler(txtEntity_Validate);
                // Unlocks the fields, then disables name, code and terminal again, and locks the
                // client code so the record being edited cannot change under the form.
                TextIsReadOnly(false);
                txtclname.IsEnabled = false;
                txtcode.IsEnabled = false;
                txtterminal.IsEnabled = false;
                txtClientcode.IsReadOnly = true;
                navCrudOK.IsEnabled = false;

                // Switches these boxes to regex masks and shows the masked text while not editing;
                // the patterns come from elsewhere.
                txtEntity.MaskType = MaskType.RegEx;
                txtEntity.MaskUseAsDisplayFormat = true;

                txtFatherName.MaskType = MaskType.RegEx;
                txtFatherName.MaskUseAsDisplayFormat = true;

                txtpAppNo.MaskType = MaskType.RegEx;
                txtpAppNo.MaskUseAsDisplayFormat = true;

                txtpComOtherDetail.MaskType = MaskType.RegEx;
                txtpComOtherDetail.MaskUseAsDisplayFormat = true;

                txtmainaddproofid.MaskType = MaskType.RegEx;
                txtmainaddproofid.MaskUseAsDisplayFormat = true;

                txtcorraddproofid.MaskType = MaskType.RegEx;
                txtcorraddproofid.MaskUseAsDisplayFormat = true;

                txtincorplace.MaskType = MaskType.RegEx;
                txtincorplace.MaskUseAsDisplayFormat = true;

                txtanyother.MaskType = MaskType.RegEx;
                txtanyother.MaskUseAsDisplayFormat = true;

                txtPersonIPV.MaskType = MaskType.RegEx;
                txtPersonIPV.MaskUseAsDisplayFormat = true;

                txtDesigIpv.MaskType = MaskType.RegEx;
                txtDesigIpv.MaskUseAsDisplayFormat = true;

                txtorgname.MaskType = MaskType.RegEx;
                txtorgname.MaskUseAsDisplayFormat = true;

                txtpanclientcode.MaskType = MaskType.RegEx;
                txtpanclientcode.MaskUseAsDisplayFormat = true;

                txtnameasperpan.MaskType = MaskType.RegEx;
                txtnameasperpan.MaskUseAsDisplayFormat = true;

                // When the entity is "N" nationality stays read-only; any other value unlocks it.
                if (txtEntity.Text == "N") cbopNationality.IsReadOnly = true;
                else cbopNationality.IsReadOnly = false;

                // Any category other than exactly "Individual" unlocks the four UCC fields.
                if (cboClientCat.Text != "Individual")
                {
                    txtuccname.IsReadOnly = false;
                    txtuccperson.IsReadOnly = false;
                    dttxtuccagree.IsReadOnly = false;
                    dttxtuccdob.IsReadOnly = false;
                }

                if (FatcaDetailsIContext != null)
                {
                    // Here | on two bools gives the same result as ||. "A" or "C" locks the reason
                    // text box; any other value, including "B", empty or null, leaves it editable.
                    if (FatcaDetailsIContext.TaxPayReason1 == "A"
                    | FatcaDetailsIContext.TaxPayReason1 == "C") txtTaxPayReason1.IsReadOnly = true;
                    else txtTaxPayReason1.IsReadOnly = false;

                    if (FatcaDetailsIContext.TaxPayReason2 == "A"
                    | FatcaDetailsIContext.TaxPayReason2 == "C") txtTaxPayReason2.IsReadOnly = true;
                    else txtTaxPayReason2.IsReadOnly = false;

                    if (FatcaDetailsIContext.TaxPayReason3 == "A"
                    | FatcaDetailsIContext.TaxPayReason3 == "C") txtTaxPayReason3.IsReadOnly = true;
                    else txtTaxPayReason3.IsReadOnly = false;

                    if (FatcaDetailsIContext.TaxPayReason4 == "A"
                    | FatcaDetailsIContext.TaxPayReason4 == "C") txtTaxPayReason4.IsReadOnly = true;
                    else txtTaxPayReason4.IsReadOnly = false;
                }
                cboClientCat.PopupClosed += new ClosePopupEventHandler(cboClientCat_PopupClosed);

                IsLoading = false;
                // Focus moves to the PAN box through the dispatcher, after the unlocking above has
                // been applied.
                Dispatcher.BeginInvoke(() => { txtpanno.Focus(); });
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
    }
}
