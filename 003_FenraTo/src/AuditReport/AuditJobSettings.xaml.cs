/*
 * Runs a job-setting audit report: the user picks one or more operators and a date range, and the
 * matching rows are shown in grdAuditDomicile. The constructor loads the operator list
 * asynchronously and wires the navCrud Refresh, Excel and Info buttons to private handlers. A
 * refresh checks the inputs, disables them and FillGrid starts an async service call. The
 * completion handler then re-enables the inputs and binds the deserialized rows. The "group"
 * checkboxes switch off the operator and date editors, and EnableDisable respects that state.
 * Dispose unhooks events, aborts the shared add-on client and releases the controls.
 */
#region Namespaces
using System;
using System.Configuration;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.ServiceModel;
using System.Reflection;

using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Accordion;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Ribbon;
using DevExpress.Mvvm.ModuleInjection;
using DevExpress.Xpf.Editors;

using FenraTo;
using FenraTo.Common;
using FenraTo.LDErrorWriter;
using FenraTo.AuditReport;
using Serialization;
using AppControls;
using Model;
using FenraTo.AddonProxy;
using FenraTo.ServiceProxy;
#endregion

namespace FenraTo.AuditReport
{
    /// <summary>
    /// Interaction logic for AuditJobSettings.xaml
    /// </summary>
    public partial class AuditJobSettings : BaseControl, IBaseControl
    {

        /// <summary>
        /// Rows from the last completed refresh and the grid's ItemsSource. Each completion
        /// replaces it with a new list, and Dispose clears it.
        /// </summary>
        List<AuditUsUkjobdetails> _lstAuditUsUkjobdetails = null;
        /// <summary>
        /// Operator names bound to cboOperators. It is reset to an empty list each time the
        /// operator call completes.
        /// </summary>
        List<string> lstOperator = null;
        #region Constructor

        /// <summary>
        /// Supplies the default date range (gcStartdate, gcEnddate) and the endpoint URL used by
        /// CheckRole.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Shared add-on client. ExcelClick and FillGrid replace it with a new client on every
        /// call, while CheckRole creates one only when it is still null. Dispose aborts whatever
        /// instance is current.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        public AuditJobSettings()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            // Points the base control at navCrud as its action bar. ButtonFuncCall below then
            // assigns that bar's handlers.
            _CurrActionControl = navCrud;
            // Subscribed on the static ThemeManager, so Dispose must remove it, or the static
            // event keeps this control alive.
            ThemeManager.ApplicationThemeChanged += new ThemeChangedRoutedEventHandler(ThemeManager_ApplicationThemeChanged);
            // Both editors start at the current date and time, so the first refresh covers a
            // single day until the user changes them.
            dtDateFrom.DateTime = dtDateTo.DateTime = DateTime.Now;

            // FillOperators only starts the request, and cboOperators stays empty until
            // o_getOperatorCompleted runs.
            FillOperators();
            ShortCutBind();
            ButtonFuncCall();
        }
    
        #endregion

        #region Events

        private void ThemeManager_ApplicationThemeChanged(DependencyObject sender, ThemeChangedRoutedEventArgs e)
        {
            changeTheme();
        }

        private void LayoutRoot_Loaded(object sender, RoutedEventArgs e)
        {
            #region Implementation

            changeTheme();

            #endregion
        }

        private void chkGrpOperator_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // A checked group box turns off the operator combo. RefreshClick then no longer
            // requires an operator to be chosen.
            cboOperators.IsEnabled = !((bool)e.NewValue);
        }

        private void chkGrpdate_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            try
            {
                // The editors are enabled again when the box is unchecked. The range is still
                // reset to the application's start and end dates in both cases.
                dtDateTo.IsEnabled = dtDateFrom.IsEnabled = !((bool)e.NewValue);
                // The application dates must be dd/MM/yyyy text. A parse failure is logged, and
                // the editors keep their previous values.
                dtDateFrom.EditValue = DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy",new CultureInfo("en-GB"));
                dtDateTo.EditValue = DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Methods

        private void RefreshClick()
        {
            try
            {
                // IsChecked == false is true only for an explicit false, so an indeterminate
                // (null) checkbox also skips this check.
                if(string.IsNullOrWhiteSpace(cboOperators.Text) && chkGrpOperator.IsChecked==false)
                {
                    MessageHelper.Show("Please Select Operator.");
                    return;
                }

                // Compares the dates parsed from the displayed text as dd/MM/yyyy in en-GB, the
                // same as FillGrid. An equal From and To passes, and the report covers that single
                // day.
                if (DateTime.ParseExact(Helper.year4Dig(dtDateTo.DisplayText), "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB")) < DateTime.ParseExact(Helper.year4Dig(dtDateFrom.DisplayText), "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB")))
                {
                    MessageHelper.Show("Please Select Proper DateTime.");
                    return;
                }
                // Dashboard and Info stay disabled until the service call completes. The
                // completion handler enables Info again, and enables Dashboard only when rows were
                // returned.
                navCrud.EnableButton(ButtonType.DASHBOARD, false);
                navCrud.EnableButton(ButtonType.INFO, false);
                EnableDisable(false);
                FillGrid();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void ExcelClick()
        {
            try
            {
                // The usage is logged through a fresh client before the export. The log call is
                // not awaited, so the export runs whether it succeeds or not.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Personal Addon I", "Personal Addon I - Audit Reports - Job Setting Reports - Excel Click", 2043, null);
                // Semicolon separators from the combo text become commas, so "A;B" is passed as
                // "A,B", matching the text FillGrid sends to the service.
                string _operator = cboOperators.Text.Replace(';', ',');
                // Unlike FillGrid, the range here comes from the editors' DateTime values rather
                // than from the parsed display text.
                ExportDataGrLocal _exportDataGrLocal = new ExportDataGrLocal(this.grdAuditDomicile, dtDateFrom.DateTime, dtDateTo.DateTime, "Audit Report Job Setting", _operator, "auditJobSetting.xml");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void InfoClick()
        {
            #region Implemenation

            // Shows the shortcut list built by ShortCutBind.
            this.ShowShortcutKeyInfo = true;

            #endregion
        }

        private void CheckRole()
        {
            #region Implementation
            // A new client is built only when none exists, and only then is its endpoint set to
            // app.Current_Url. An existing client keeps the address it already has.
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress _endPoint = new EndpointAddress(app.Current_Url);
                mOptionHistory.Endpoint.Address = _endPoint;
            }
            // Subscribed on every call, and the completion handler unsubscribes itself. This way
            // each request runs the handler once.
            mOptionHistory.GetRolesDetailsCompleted+=new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("USUKPROCESSVIEW", "", "", null);
            #endregion
        }

        void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // Removing the handler first means a later CheckRole call does not fire it twice.
            mOptionHistory.GetRolesDetailsCompleted-=new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                this.navCrud.EnableButton(ButtonType.INFO, Convert.ToBoolean(e.Result[0]));
        }

        #region Button Event Call

        private void ButtonFuncCall()
        {
            #region Implementation

            // Each delegate runs its handler and always returns true, even when the handler
            // stopped early on a validation message.
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };

            #endregion
        }
        #endregion

        private void changeTheme()
        {
            #region Implementation

            // Applied both on load and on every application theme change.
            ThemeHandler.ChangeColor(LayoutRoot);
            #endregion
        }

        private void FillOperators()
        {
            #region Implementation
            // A local client, so its completion handler is never unsubscribed. Dispose only deals
            // with mOptionHistory.
            ServiceAddonClient _service = ServiceFactory.CreateAddonClient();
            _service.getOperatorCompleted += new EventHandler<getOperatorCompletedEventArgs>(o_getOperatorCompleted);
            _service.getOperatorAsync();
            #endregion
        }

        private void o_getOperatorCompleted(object sender, getOperatorCompletedEventArgs e)
        {
            try
            {
                // The list is replaced before the error check, so after a failed call lstOperator
                // is empty while the combo keeps its old ItemsSource.
                lstOperator = new List<string>();
                if (e.Error == null)
                {
                    // If the result does not deserialize to a List<string>, the as cast yields
                    // null and the combo is left with no items.
                    lstOperator = Server.Deserialize(e.Result) as List<string>;
                    cboOperators.ItemsSource = lstOperator;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// p_Opt false locks the editors during a refresh, and true unlocks them afterwards.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            try
            {
                // Editors whose group box is checked are left alone, so they stay disabled when
                // the refresh completes.
                if (this.chkGrpOperator.IsChecked == false)
                {
                    cboOperators.IsEnabled = p_Opt;
                }
                if (this.chkGrpdate.IsChecked == false)
                {
                    dtDateFrom.IsEnabled = p_Opt;
                    dtDateTo.IsEnabled = p_Opt;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void FillGrid()
        {
            try
            {
                // The loading panel stays visible until o_getAuditReportUsUkJobSettingCompleted
                // hides it, or until the catch below does.
                this.grdAuditDomicile.ShowLoadingPanel = true;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Personal Addon I", "Personal Addon I - Audit Reports - Job Setting Reports - Refresh Click", 2043, null);
                ServiceAddonClient _service = ServiceFactory.CreateAddonClient();
                string _operator = cboOperators.Text.Replace(';', ',');
                _service.getAuditReportUsUkJobSettingCompleted += new EventHandler<getAuditReportUsUkJobSettingCompletedEventArgs>(o_getAuditReportUsUkJobSettingCompleted);
                // Both dates are parsed from the editors' display text in en-GB dd/MM/yyyy form,
                // the same parsing RefreshClick used for its order check.
                _service.getAuditReportUsUkJobSettingAsync(DateTime.ParseExact(Helper.year4Dig(dtDateFrom.DisplayText), "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB")), DateTime.ParseExact(Helper.year4Dig(dtDateTo.DisplayText), "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB")), _operator);
            }
            catch (Exception ex)
            {
                // If building or sending the request throws, no completion will come. So the UI
                // state that RefreshClick and the loading panel changed is restored here.
                this.grdAuditDomicile.ShowLoadingPanel = false;
                this.navCrud.EnableButton(ButtonType.INFO, true);
                EnableDisable(true);
                MessageHelper.Show(ex.Message);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void o_getAuditReportUsUkJobSettingCompleted(object sender, getAuditReportUsUkJobSettingCompletedEventArgs e)
        {
            try
            {
                // These UI restores come first so they happen whatever the result is, including
                // the empty-result return below.
                this.grdAuditDomicile.ShowLoadingPanel = false;
                this.navCrud.EnableButton(ButtonType.INFO, true);
                EnableDisable(true);
                // The list is replaced before the error check, so a failed call leaves an empty
                // list. The grid is cleared of the rows from the previous refresh.
                _lstAuditUsUkjobdetails = new List<AuditUsUkjobdetails>();
                grdAuditDomicile.ItemsSource = null;
                if (e.Error == null)
                {
                    _lstAuditUsUkjobdetails = Server.Deserialize(e.Result) as List<AuditUsUkjobdetails>;
                    // Judge empty
                    if (_lstAuditUsUkjobdetails == null || _lstAuditUsUkjobdetails.Count == 0)
                    {
                        MessageHelper.Show("Data does not exist for Criteria Specified.");
                        return;
                    }
                    grdAuditDomicile.ItemsSource = _lstAuditUsUkjobdetails;
                    // Dashboard is enabled only here, after rows have been bound. An error or an
                    // empty result leaves it disabled from RefreshClick.
                    navCrud.EnableButton(ButtonType.DASHBOARD, true);
                }
                else
                {
                    MessageHelper.Show(e.Error);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void ShortCutBind()
        {
            #region Implementation
            // Lists the two shortcuts with their key combinations for the panel that InfoClick
            // shows.
            List<tbllds> _lstSC = new List<tbllds>();
            _lstSC.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            _lstSC.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(_lstSC, true);
            #endregion
        }

        #endregion

        public string GetTitle()
        {
            return "Job Setting Reports";
        }

        #region Public Methods

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                // The operator group checkbox receives focus when the control is activated.
                return chkGrpOperator;
            }
        }

        public void Dispose()
        {
            #region implementation

            if (mOptionHistory != null)
            {
                // Removing the handler before Abort keeps a pending role result from running
                // against a control that is being torn down.
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // The list is cleared before the grid is unbound further down. Clearing it empties the
            // rows the grid is still bound to.
            if (_lstAuditUsUkjobdetails != null)
            {
                _lstAuditUsUkjobdetails.Clear();
                _lstAuditUsUkjobdetails = null;
            }

            if (lstOperator != null)
            {
                lstOperator.Clear();
                lstOperator = null;
            }

            // Unhooks the static theme event subscribed in the constructor.
            ThemeManager.ApplicationThemeChanged -= new ThemeChangedRoutedEventHandler(ThemeManager_ApplicationThemeChanged);

            app = null;

            navCrud = null;
            vwAuditDomicile = null;
            // The ItemsSource is released before the field is nulled, because the control cannot
            // be reached afterwards.
            cboOperators.ItemsSource = null;
            cboOperators = null;
            // The checkbox handlers are detached before their fields are nulled, so no change
            // event can run after disposal.
            chkGrpdate.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.chkGrpdate_EditValueChanged);
            chkGrpdate = null;
            chkGrpOperator.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.chkGrpOperator_EditValueChanged);
            chkGrpOperator = null;
            dtDateFrom = dtDateTo = null;
            // Columns and ItemsSource are cleared while the grid reference still exists. The field
            // is nulled only after that.
            grdAuditDomicile.Columns.Clear();
            grdAuditDomicile.ItemsSource = null;
            grdAuditDomicile = null;
            grpDate = grpOperators = null;
            lyoutgroup = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;

            #endregion
        }

        #endregion
    }
}
