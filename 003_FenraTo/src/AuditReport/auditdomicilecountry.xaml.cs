/*
 * Loads audit rows about domicile country for a chosen operator set and date range from an addon
 * service into a grid, and exports them. The constructor sets both dates to today, wires the nav
 * bar's Refresh, Export and Info callbacks, and starts an asynchronous load of the operator list.
 * RefreshClick checks the filters, disables the buttons and filters, then calls FillGrid. The
 * service reply re-enables Refresh, and enables Export only when rows came back. Dispose removes
 * event handlers, aborts the service client and sets the control fields to null.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Core;
using Model;
using FenraTo.ServiceProxy;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo;
using DevExpress.Xpf.Editors.Settings;
using System.Globalization;
using System.ServiceModel;
using System.Diagnostics;
using System.Reflection;
using FenraTo.Common;
using AppControls;
using DevExpress.Mvvm.Native;

namespace FenraTo.AuditReport
{
    /// <summary>
    /// Interaction logic for AuditDomicileCountry.xaml
    /// </summary>
    public partial class AuditDomicileCountry : BaseControl
    {
        /// <summary>
        /// Null if the running application object is not an App; the date-group handler and
        /// CheckRole read session values from it.
        /// </summary>
        App app = Application.Current as App;
        #region "Variable Declaration"
        bool gcClose = false;
        /// <summary>
        /// Holds the last deserialized service result; it is also the grid's ItemsSource after a
        /// successful load.
        /// </summary>
        List<Auditdomicilecountry> _lstAuditdomicilecountry = null;
        /// <summary>
        /// One client field serves both the role check and the option-history call; ExcelClick
        /// replaces it with a new client on every export.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        List<string> lstOperator = null;
        #endregion

        #region "Constractor For UserControl"
        public AuditDomicileCountry()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrActionControl = navCrud;
            ThemeManager.ApplicationThemeChanged += new ThemeChangedRoutedEventHandler(ThemeManager_ApplicationThemeChanged);
            // Both pickers start at today, so a first Refresh asks for a single day.
            dtDateFrom.DateTime = dtDateTo.DateTime = DateTime.Now;
            ShortCutBind();
            ButtonFuncCall();
            // Export stays disabled until FillGrid receives at least one row.
            navCrud.EnableButton(ButtonType.Export, false);
            FillOperators();
        }
        #endregion

        #region "Event Part"
        private void ThemeManager_ApplicationThemeChanged(DependencyObject sender, ThemeChangedRoutedEventArgs e)
        {
            changeTheme();
        }
        private void LayoutRoot_Loaded(object sender, RoutedEventArgs e)
        {
            changeTheme();
        }
        private void chkGrpOperator_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // When the box is checked the combo is disabled, and RefreshClick then accepts an
            // empty operator text.
            cboOperators.IsEnabled = (bool)e.NewValue == false ? true : false;
        }
        private void chkGrpdate_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            try
            {
                // The date boxes are loaded from the application's gcStartdate and gcEnddate in
                // both states of the check box; a value not in dd/MM/yyyy form throws and is only
                // logged.
                dtDateTo.IsEnabled = dtDateFrom.IsEnabled = (bool)e.NewValue == false ? true : false;
                dtDateFrom.EditValue = DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtDateTo.EditValue = DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "User Defined Funtions"
        /// <summary>
        /// To Check Privileges
        /// </summary>
        private void CheckRole()
        {
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress add = new EndpointAddress(app.Current_Url);
                mOptionHistory.Endpoint.Address = add;
            }

            // A handler is added on each call; the completion handler removes itself so repeated
            // calls do not stack handlers.
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("USUKPROCESSVIEW", "", "", null);

        }
        /// <summary>
        /// To Call ActionControl Button Events
        /// </summary>
        private void ButtonFuncCall()
        {
            // Each callback runs its action and always returns true, whatever the action's
            // outcome.
            navCrud.RefreshFunc = () =>
            {
                RefreshClick();
                return true;
            };
            navCrud.ExportToExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }
        /// <summary>
        /// To Change UserControl Theme
        /// </summary>
        private void changeTheme()
        {
            FenraTo.Common.ThemeHandler.ChangeColor(LayoutRoot);
        }
        /// <summary>
        /// To Enable And Disable Filters
        /// </summary>
        /// <param name="p_Opt"></param>
        private void EnableDisable(bool p_Opt)
        {
            try
            {
                // Only controls whose group check box is checked are changed; controls of
                // unchecked groups keep their current enabled state.
                if (chkGrpOperator.IsChecked == true)
                {
                    cboOperators.IsEnabled = p_Opt;
                }
                if (chkGrpdate.IsChecked == true)
                {
                    dtDateFrom.IsEnabled = p_Opt;
                    dtDateTo.IsEnabled = p_Opt;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// To FillGrid
        /// </summary>
        private void FillGrid()
        {
            try
            {
                grdAuditDomicile.ShowLoadingPanel = true;
                // This runs before the asynchronous call is made, not when it completes.
                EnableDisable(true);
                ServiceAddonClient o = ServiceFactory.CreateAddonClient();
                // The combo shows several selections separated by semicolons; the service receives
                // them comma-separated, e.g. "A;B" becomes "A,B".
                string Operators = cboOperators.Text.Replace(';', ',');
                o.getAuditReportDomicileCountryLookUpCompleted += (src, res)
                    =>
                {
                    // Dispose sets grdAuditDomicile to null, so a reply that arrives after
                    // disposal is ignored here.
                    if (grdAuditDomicile == null) return;
                    grdAuditDomicile.ShowLoadingPanel = false;
                    // The list is replaced before the result is checked. On a failed result, the
                    // grid keeps its previous ItemsSource while this field no longer matches it.
                    _lstAuditdomicilecountry = new List<Auditdomicilecountry>();
                    if (res.Error == null)
                    {
                        _lstAuditdomicilecountry = Serialization.Server.Deserialize(res.Result) as List<Auditdomicilecountry>;
                        // The "as" cast yields null if the payload is not a
                        // List<Auditdomicilecountry>; null and an empty list are handled the same,
                        // and Export stays disabled.
                        if (_lstAuditdomicilecountry == null || _lstAuditdomicilecountry.Count == 0)
                        {
                            grdAuditDomicile.ItemsSource = _lstAuditdomicilecountry;
                            MessageHelper.Show("Data does not exist for Criteria Specified");
                            navCrud.EnableButton(ButtonType.Refresh, true);
                        }
                        else
                        {
                            grdAuditDomicile.ItemsSource = _lstAuditdomicilecountry;
                            navCrud.EnableButton(ButtonType.Refresh, true);
                            navCrud.EnableButton(ButtonType.Export, true);
                        }
                    }
                    else
                    {
                        MessageHelper.Show(res.Error);
                        navCrud.EnableButton(ButtonType.Refresh, true);
                    }
                };  //Audit Domicile Country Analysis
                // The dates come from DisplayText, passed through Helper.year4Dig, then parsed as
                // dd/MM/yyyy under en-GB; a parse failure throws before the call is made and falls
                // into the catch below.
                o.getAuditReportDomicileCountryLookUpAsync(DateTime.ParseExact(Helper.year4Dig(dtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")), DateTime.ParseExact(Helper.year4Dig(dtDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")), Operators);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                // Restores the loading panel and Refresh button because a failure here means the
                // completion handler will not run.
                grdAuditDomicile.ShowLoadingPanel = false;
                navCrud.EnableButton(ButtonType.Refresh, true);
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// To Execute Refresh
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                // An operator is required unless the operator group box is checked.
                if (string.IsNullOrWhiteSpace(cboOperators.Text) && chkGrpOperator.IsChecked == false)
                {
                    MessageHelper.Show("Please Select Operator.");
                    return;
                }
                // This check parses the text as dd/MM/yyyy under en-GB, the same way FillGrid does.
                if (DateTime.ParseExact(Helper.year4Dig(dtDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")) < DateTime.ParseExact(Helper.year4Dig(dtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")))
                {
                    MessageHelper.Show("Please Select Proper DateTime.");
                    return;
                }
                // Both buttons stay disabled until FillGrid's reply or its catch block re-enables
                // Refresh.
                navCrud.EnableButton(ButtonType.Refresh, false);
                navCrud.EnableButton(ButtonType.Export, false);
                EnableDisable(false);
                FillGrid();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// To Fill Operator Combo Values
        /// </summary>
        private void FillOperators()
        {
            try
            {
                ServiceAddonClient o = ServiceFactory.CreateAddonClient();
                // Set for a new client on each call, so there is only one subscription per
                // request.
                o.getOperatorCompleted += new EventHandler<getOperatorCompletedEventArgs>(o_getOperatorCompleted);
                o.getOperatorAsync();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// To Export To Excel
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

                // This is Used Maintain the user Transaction History.So don't remove.
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "Personal Addon II - Audit Reports - Domicile Country Reports - Excel Click", 2042, null);

                string Operators = cboOperators.Text.Replace(';', ',');
                // The export takes the pickers' DateTime values rather than re-parsing DisplayText
                // as FillGrid does, and passes the comma-separated operator text. The instance is
                // not stored.
                ExportDataGrLocal obj = new ExportDataGrLocal(grdAuditDomicile, dtDateFrom.DateTime, dtDateTo.DateTime, "Audit Domicile Country", Operators, "auditDomicileCountryLookup.xml");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// To Show Short Cut Key Info
        /// </summary>
        private void InfoClick()
        {
            // Sets a base-control property to bring up the shortcut list that ShortCutBind filled.
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// To Fill Info Grid
        /// </summary>
        private void ShortCutBind()
        {
            // Each row gives the action name, the key combination and a description for the info
            // grid; two rows are listed.
            List<tbllds> lstOpt = new List<tbllds>();
            lstOpt.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstOpt.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstOpt, true);
        }

        #endregion

        #region "Sevices"
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Removes the handler after one reply so that a client reused for later calls does not
            // run it again.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Removed before the result is read, so the handler runs once per request even if it
            // throws later.
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            }
            else if (e.Result != null && e.Result.Count > 0)
            {
                // The first element of the result, converted to bool, decides whether Refresh is
                // enabled; an empty or null result leaves the button unchanged.
                navCrud.EnableButton(ButtonType.Refresh, Convert.ToBoolean(e.Result[0]));
            }
        }
        void o_getOperatorCompleted(object sender, getOperatorCompletedEventArgs e)
        {
            try
            {
                // If the reply has an error, the list stays empty and the combo keeps its previous
                // ItemsSource; a payload that is not a List<string> makes the "as" cast give null,
                // which becomes the combo's source.
                lstOperator = new List<string>();
                if (e.Error == null)
                {
                    lstOperator = Serialization.Server.Deserialize(e.Result) as List<string>;
                    cboOperators.ItemsSource = lstOperator;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "UI Interface"
        public string GetTitle()
        {
            return "Domicile Country Reports";
        }

        public Control DefaultFocusableControl
        {
            // The operator group check box gets focus first.
            get { return chkGrpOperator; }
        }
        #endregion

        #region "Dispose"
        public void Dispose()
        {
            // A new delegate instance removes the earlier subscription because delegates compare
            // equal by target and method.
            ThemeManager.ApplicationThemeChanged -= new ThemeChangedRoutedEventHandler(ThemeManager_ApplicationThemeChanged);
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                // Abort ends the client at once, without waiting for any pending role or history
                // call.
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (_lstAuditdomicilecountry != null)
            {
                _lstAuditdomicilecountry.Clear();
                _lstAuditdomicilecountry = null;
            }
            if (lstOperator != null)
            {
                lstOperator.Clear();
                lstOperator = null;
            }
            app = null;
            // Fields are set to null after their handlers are removed; later code that reaches
            // them, such as a late service reply, must check for null first, as FillGrid's handler
            // does for the grid.
            cboOperators.ItemsSource = null; cboOperators = null;
            chkGrpdate.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkGrpdate_EditValueChanged); chkGrpdate = null;
            chkGrpOperator.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkGrpOperator_EditValueChanged); chkGrpOperator = null;
            dtDateFrom = dtDateTo = null;
            grdAuditDomicile.Columns.Clear();
            grdAuditDomicile.ItemsSource = null; grdAuditDomicile = null;
            grpDate = grpOperators = null;
            lyoutgroup = null;
            navCrud = null;
            vwAuditDomicile = null;
            // The data context is cleared on both the layout root and the control before the
            // content is removed.
            LayoutRoot.DataContext = null; LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }
        #endregion
    }
}
