/*
 * Shows audit "rules to deliver" rows for a chosen operator set and date range in a DevExpress
 * grid. The constructor wires the navigation bar's Refresh, Excel and Info callbacks, builds the
 * shortcut help and starts an asynchronous operator lookup that later fills the combo. Refresh
 * checks the operator choice and the date order, then FillGrid logs the action, calls the addon
 * service and binds the deserialized rows when the reply arrives. The field mOptionHistory is
 * shared by ExcelClick, FillGrid, CheckRole and Dispose. After Dispose the named controls are
 * null, so the instance cannot be reused.
 */
#region Using Directives

using AppControls;
using DevExpress.Xpf.Core;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using FenraTo.AddonProxy;
using FenraTo.ServiceProxy;
using System.ServiceModel;
using System.Globalization;
using System.Reflection;
using System.Windows;
using System.Linq;
using DevExpress.Xpf.Grid;

#endregion

namespace FenraTo.AuditReport
{
    /// <summary>
    /// Interaction logic for AuditRulesToDeliver.xaml
    /// </summary>
    public partial class AuditRulesToDeliver : BaseControl, IBaseControl
    {

        #region Private Variables.

        /// <summary>
        /// Rows from the latest report reply, replaced on each completion and bound to
        /// grdAuditDomicile only when non-empty.
        /// </summary>
        private List<Auditruletodeliver> _lstAuditruletodeliver = null;

        /// <summary>
        /// Operator names deserialized from the getOperator reply and used as the combo's items.
        /// </summary>
        private List<string> lstOperator = null;

        private App app = ((App)App.Current);

        /// <summary>
        /// ExcelClick and FillGrid replace this client on every call, while CheckRole creates one
        /// only when it is null, so a handler attached by CheckRole stays on whichever client was
        /// current at that moment.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;

        #endregion

        #region Constractor

        /// <summary>
        /// Constructor
        /// </summary>
        public AuditRulesToDeliver()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            // Named XAML fields such as navCrud are assigned inside InitializeComponent, so this
            // assignment has to come after it.
            _CurrActionControl = this.navCrud;

            // ThemeManager.ApplicationThemeChanged is a static event and keeps this control
            // referenced until Dispose removes the handler.
            ThemeManager.ApplicationThemeChanged += new ThemeChangedRoutedEventHandler(ThemeManager_ApplicationThemeChanged);
            //Default dates
            dtDateFrom.DateTime = dtDateTo.DateTime = System.DateTime.Now;
            // Returns before the reply arrives; the combo stays empty until o_getOperatorCompleted
            // runs.
            FillOperators();
            ShortCutBind();
            // Each callback returns true whatever the click handler did, including when it logged
            // an exception.
            ButtonFuncCall();
        }

        #endregion

        #region Events

        /// <summary>
        ///load Theme Tone
        /// </summary>
        private void ThemeManager_ApplicationThemeChanged(DependencyObject sender, ThemeChangedRoutedEventArgs e)
        {
            changeTheme();
        }
        /// <summary>
        /// Loaded event of layout root.
        /// used to changeTheme
        /// </summary>
        private void LayoutRoot_Loaded(object sender, RoutedEventArgs e)
        {
            changeTheme();
        }
        /// <summary>
        /// CheckChange event of chkGrpOperator.
        /// disables/enables cboOperators control.
        /// </summary>
        private void chkGrpOperator_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // A checked box disables the combo, and RefreshClick then accepts an empty operator
            // text.
            cboOperators.IsEnabled = (bool)e.NewValue ? false : true;
        }
        /// <summary>
        /// CheckChange event of chkGrpdate
        /// disables/enables the two date controls
        /// </summary>
        private void chkGrpdate_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            try
            {
                // Either state change resets both pickers to the application's start and end
                // dates.
                bool IsEnabled = (bool)e.NewValue ? false : true;
                dtDateTo.IsEnabled = dtDateFrom.IsEnabled = IsEnabled;
                // The application strings are read day first in en-GB; text in another layout
                // throws, the error is logged, and the enabled state set above remains.
                dtDateFrom.EditValue = System.DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtDateTo.EditValue = System.DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        ///Add refresh button control
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                // Only an empty operator text with the operator checkbox unchecked blocks the
                // refresh.
                if (string.IsNullOrWhiteSpace(cboOperators.Text) && chkGrpOperator.IsChecked == false)
                {
                    MessageHelper.Show("Please Select Operator.");
                    return;
                }
                // The display text is parsed as dd/MM/yyyy, the same as FillGrid. If the text
                // cannot be parsed, the exception is logged and nothing is fetched.
                if (DateTime.ParseExact(Helper.year4Dig(dtDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")) < DateTime.ParseExact(Helper.year4Dig(dtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")))
                {
                    // Equal From and To dates pass this check; only a To date earlier than From is
                    // rejected.
                    MessageHelper.Show("Please Select Proper DateTime.");
                    return;
                }
                FillGrid();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        ///Add excel button control
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Records the Excel action under the fixed id without a completion handler, so the
                // result of the call is not observed.
                mOptionHistory.OptionHistoryAsync("Personal Addon I", "Personal Addon I - Audit Reports - Rules To Deliver Reports - Excel Click", 2044);
                // Any ';' in the combo text becomes ',', so "A;B" is passed as "A,B"; FillGrid
                // applies the same conversion.
                string Op = cboOperators.Text.Replace(';', ',');
                // The export takes the pickers' DateTime values rather than their parsed display
                // text, and it uses the rows currently bound to the grid.
                ExportDataGrLocal e = new ExportDataGrLocal(this.grdAuditDomicile, dtDateFrom.DateTime, dtDateTo.DateTime, "Audit Report Rules to Deliver", Op, "auditRulesToDeliver.xml");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// FillOperators
        /// </summary>
        private void FillOperators()
        {
            try
            {
                ServiceAddonClient op = ServiceFactory.CreateAddonClient();
                // The handler is attached before the call is started so the completion event
                // cannot fire without it.
                op.getOperatorCompleted += new EventHandler<getOperatorCompletedEventArgs>(o_getOperatorCompleted);
                op.getOperatorAsync();

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        ///Add info button control
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        ///implement CheckRole.
        /// </summary>
        private void CheckRole()
        {
            // The endpoint address is set only when a new client is created here; a client already
            // made by ExcelClick or FillGrid keeps its factory address.
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                var endpointAddress = new System.ServiceModel.EndpointAddress(app.Current_Url);
                mOptionHistory.Endpoint.Address = endpointAddress;
            }
            // Each call adds the handler again; the completion handler removes it after one reply.
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("USUKPROCESSVIEW", "", "");
        }
        /// <summary>
        /// To call button functions 
        /// </summary>
        private void ButtonFuncCall()
        {
            // navCrud calls these delegates for its Refresh, Excel and Info buttons.
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }
        /// <summary>
        ///Theam tone 
        /// </summary>
        private void changeTheme()
        {
            FenraTo.Common.ThemeHandler.ChangeColor(this.LayoutRoot);
        }

        #endregion

        #region Private helper functions....

        /// <summary>
        ///Fill grid with selected criteria
        /// </summary>
        private void FillGrid()
        {
            try
            {
                // The completion handler hides the loading panel again when the reply arrives.
                grdAuditDomicile.ShowLoadingPanel = true;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Records the refresh under the same id that ExcelClick uses, again without
                // waiting for the result.
                mOptionHistory.OptionHistoryAsync("Personal Addon I", "Personal Addon I - Audit Reports - Rules To Deliver Reports - Refresh Click", 2044);
                ServiceAddonClient op = ServiceFactory.CreateAddonClient();
                string Op = cboOperators.Text.Replace(';', ',');
                op.getAuditReportRulesToDeliverCompleted += (src, res) =>
                {
                    // After Dispose the grid field is null, so a reply that arrives late is
                    // ignored here.
                    if (grdAuditDomicile == null) return;
                    grdAuditDomicile.ShowLoadingPanel = false;
                    // The list is reset before the error check, so a failed call leaves an empty
                    // list. The grid is cleared of whatever it showed before.
                    _lstAuditruletodeliver = new List<Auditruletodeliver>();
                    grdAuditDomicile.ItemsSource = null;
                    if (res.Error == null)
                    {
                        // If the result does not deserialize to this list type, "as" yields null
                        // and the code shows the no-data message.
                        _lstAuditruletodeliver = Serialization.Server.Deserialize(res.Result) as List<Auditruletodeliver>;
                        if (_lstAuditruletodeliver == null || _lstAuditruletodeliver.Count == 0)
                        {
                            MessageHelper.Show("Data does not exist for Criteria Specified.");
                        }
                        else
                        {
                            // The grid is only rebound when rows came back; otherwise it stays
                            // cleared.
                            grdAuditDomicile.ItemsSource = _lstAuditruletodeliver;
                        }
                    }
                    else
                    {
                        // The grid remains cleared and the service error is shown.
                        MessageHelper.Show(res.Error);
                    }
                };

                // The dates are parsed from the display text exactly as RefreshClick parsed them,
                // so the range it validated is the range sent.
                op.getAuditReportRulesToDeliverAsync(
                    DateTime.ParseExact(Helper.year4Dig(dtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")),
                    DateTime.ParseExact(Helper.year4Dig(dtDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")),
                    Op);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        ///Binds the shortcut key info
        /// </summary>
        private void ShortCutBind()
        {
            // Each row holds the action name, its key combination and a description, in that
            // order.
            List<tbllds> vTaskInfos = new List<tbllds>();
            vTaskInfos.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            vTaskInfos.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            // The true argument is passed on to ShortcutKeyInfo.FillGrid unchanged.
            this.ShortcutKeyInfo.FillGrid(vTaskInfos, true);
        }
        /// <summary>
        /// Enables the info button from the role details
        /// </summary>
        private void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // The handler removes itself so that each CheckRole call gets exactly one callback; an
            // equal delegate with the same target and method removes the earlier subscription.
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // The first result item is converted to bool and enables or disables the Info button;
            // a null or empty result leaves the button unchanged.
            if (e.Error != null) MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0) navCrud.EnableButton(ButtonType.Info, Convert.ToBoolean(e.Result[0]));
        }
        /// <summary>
        /// o_get Operator Completed
        /// </summary>
        private void o_getOperatorCompleted(object sender, getOperatorCompletedEventArgs e)
        {
            try
            {
                // On a service error the list is left empty and the combo keeps its previous
                // items.
                lstOperator = new List<string>();
                if (e.Error == null)
                {
                    lstOperator = Serialization.Server.Deserialize(e.Result) as List<string>;
                    // After Dispose cboOperators is null, so a late reply throws here and the
                    // catch logs it.
                    cboOperators.ItemsSource = lstOperator;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion


        #region IBaseControl Members

        public string GetTitle()
        {
            // The title that GetTitle returns to the IBaseControl caller.
            return "Rules To Deliver Reports";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                // chkGrpOperator is the control named for default focus, so focus begins on the
                // operator checkbox.
                return chkGrpOperator;
            }
        }

        #endregion


        /// <summary>
        /// Releases the static theme subscription and the service client, then drops the references
        /// to data and controls; handlers are removed before the controls they belong to are
        /// nulled.
        /// </summary>
        public void Dispose()
        {
            ThemeManager.ApplicationThemeChanged -= new ThemeChangedRoutedEventHandler(ThemeManager_ApplicationThemeChanged);
            if (mOptionHistory != null)
            {
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                // Abort closes the client at once without waiting for calls in progress, whose
                // completions are then not delivered as normal results.
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (_lstAuditruletodeliver != null)
            {
                _lstAuditruletodeliver.Clear();
                _lstAuditruletodeliver = null;
            }
            cboOperators.ItemsSource = null;
            cboOperators = null;
            chkGrpdate.EditValueChanged -= chkGrpdate_EditValueChanged;
            chkGrpdate = null;
            chkGrpOperator.EditValueChanged -= chkGrpOperator_EditValueChanged;
            chkGrpOperator = null;
            dtDateFrom = dtDateTo = null;
            // Columns and ItemsSource are cleared before the field is nulled, so the grid no
            // longer holds the rows.
            this.grdAuditDomicile.Columns.Clear();
            this.grdAuditDomicile.ItemsSource = null;
            this.grdAuditDomicile = null;
            grpDate = grpOperators = null;
            if (lstOperator != null)
            {
                lstOperator.Clear();
                lstOperator = null;
            }
            app = null;
            navCrud = null;
            vwAuditDomicile = null;
            lyoutgroup = null;
            // The layout root's DataContext is cleared before the field is set to null, because
            // the reference is needed to reach it.
            LayoutRoot.DataContext = null;
            LayoutRoot = null;

            this.DataContext = null;
            this.Content = null;
        }
    }
}
