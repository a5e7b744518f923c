/*
 * Manages scheduled mail jobs on a DevExpress screen: users pick a job type, fill in schedule and
 * mail fields, and save, update or delete the job through asynchronous service calls. The
 * constructor switches off editor validation, starts loading the firm list and the job list, binds
 * a fresh MailClientParameter to LayoutRoot and asks the server whether the Save button may be
 * enabled. Leaving the job name field looks up an existing job; a match replaces the bound model
 * and puts the form in update mode, and no match keeps insert mode. Save first checks for blank
 * fields and the end-date rules, then sends the model with a generated mail URL. After a
 * successful save or delete, the form resets to a new model and the grid reloads.
 */
#region Using Directives
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.IO.IsolatedStorage;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.PdfViewer;
using System.Data;
using AppControls;
using TalteTra;
using DevExpress.Xpf.Grid;
#endregion

namespace FenraTo.Mail
{
    public partial class JobMaster : BaseControl, IBaseControl 
    {
        #region Private Variables
        /// <summary>
        /// The application object supplies Host plus the user id, password and data string that
        /// every service call passes along.
        /// </summary>
        App _App = (App)System.Windows.Application.Current;
        /// <summary>
        /// Only CheckRole reuses this client. The Save, Clear and Delete clicks each replace it
        /// with a new client to log the option history, and Dispose aborts whichever client is
        /// current.
        /// </summary>
        AddonProxy.AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// This is the model bound to LayoutRoot. Each time it is replaced, LayoutRoot.DataContext
        /// must be set again, because the bindings point at the old object and not at the field.
        /// </summary>
        Model.MailClientParameter _MailClientParameter = new Model.MailClientParameter();
        /// <summary>
        /// This caches the full job list from the last getJobMaster result. The grid only ever
        /// shows a subset of it, filtered by job type.
        /// </summary>
        List<Model.MailClientParameter> _LstMailClientParameter = new List<Model.MailClientParameter>();
        /// <summary>
        /// Built once in the constructor from the host. It is the page address written into TempUrl
        /// and used as the base of MailURL.
        /// </summary>
        System.Uri uri = null;
        #endregion
        /// <summary>
        /// The setup order matters. Causes runs first so the empty form shows no error marks. The
        /// two loads are asynchronous and finish later, and the model is bound before the defaults
        /// that depend on it are used.
        /// </summary>
        public JobMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            uri = new Uri(_App.Host + "/AutoJob/ExecuteAutoMail.aspx");
            Causes();
            GetFirmDetails();
            GetMasterRecords();
            cboFeq.Text = "Daily";
            cboTransPeriod.Text = "Monthly";

            // Takes the part of the company financial year text before the first hyphen as an
            // integer, so "A-B" stores A. A text with no hyphen is converted whole, and it must be
            // numeric or Convert throws here.
            _MailClientParameter.FinancialYear = System.Convert.ToInt32(CurrentCompany.FinancialYear.Split('-')[0]);
            // Sets the default transaction report date to the first day of the current month, with
            // no time part.
            _MailClientParameter.TransReportDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, 1);

            LayoutRoot.DataContext = _MailClientParameter;
            // The completed-list handler filters the grid by this combo's text. The default
            // therefore decides which jobs appear when the list arrives.
            cboJobType.EditValue = "Contract";
            ThemeManager.ApplicationThemeChanged += ThemeManager_ApplicationThemeChanged;
            ShortCutBind();
            CheckRole();
        }
        #region GetMasterSetupRecords
        /// <summary>
        /// Each call creates its own client and subscribes proxy_getJobMasterCompleted. This method
        /// is called again after every save and delete, so the grid reflects server changes.
        /// </summary>
        private void GetMasterRecords()
        {
            try
            {
                FenraTo.ServiceProxy.ServiceAddonClient proxy = FenraTo.ServiceFactory.CreateAddonClient();
                proxy.getJobMasterCompleted += new EventHandler<FenraTo.ServiceProxy.getJobMasterCompletedEventArgs>(proxy_getJobMasterCompleted);
                {
                    proxy.getJobMasterAsync();
                    // Shows the loading panel. proxy_getJobMasterCompleted hides it again, whether
                    // the call succeeded or failed.
                    grJobs.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region proxy_grJobsRecords
        /// <summary>
        /// Converting e.Error to text and testing for empty is the same as testing e.Error for
        /// null. On failure the error text is shown and the cached list is left as it was.
        /// </summary>
        private void proxy_getJobMasterCompleted(object sender, FenraTo.ServiceProxy.getJobMasterCompletedEventArgs e)
        {
            try
            {
                grJobs.ShowLoadingPanel = false;
                if (string.IsNullOrEmpty(Convert.ToString(e.Error)))
                {
                    if (e.Result != null)
                    {
                        // The as cast stores null when the payload is not a list of
                        // MailClientParameter. The null checks here and in
                        // cboJobType_EditValueChanging then skip filtering.
                        _LstMailClientParameter = Serialization.Server.Deserialize(e.Result) as List<Model.MailClientParameter>;
                        if (_LstMailClientParameter != null)
                        {
                            // Comparison is case-sensitive, with the enum name against the combo's
                            // trimmed display text. For example, jobType UKProc matches only when
                            // the combo shows exactly "UKProc".
                            grJobs.ItemsSource = _LstMailClientParameter.Where(x => x.jobType.ToString() == cboJobType.Text.Trim()).ToList();
                        }
                    }
                }
                else
                {
                    AppControls.MessageHelper.Show(Convert.ToString(e.Error));
                }
                grJobs.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region GetFirmDetails
        /// <summary>
        /// Requests the firm list using the logged-in credentials. The result fills cboFirmName in
        /// proxy_GetFirmDetailsCompleted.
        /// </summary>
        private void GetFirmDetails()
        {
            try
            {
                FenraTo.ServiceProxy.ServiceAddonClient proxy = FenraTo.ServiceFactory.CreateAddonClient();
                proxy.GetFirmDetailsCompleted += new EventHandler<FenraTo.ServiceProxy.GetFirmDetailsCompletedEventArgs>(proxy_GetFirmDetailsCompleted);
                proxy.GetFirmDetailsAsync(_App.gcUserid, _App.gcUserPass, _App.gcDataString);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region proxy_GetFirmDetailsCompleted
        /// <summary>
        /// On success, the firm list becomes the combo's items and the current company's firm
        /// number is preselected. A payload that is not a FirmDetails list makes the direct cast
        /// throw, and the exception is logged.
        /// </summary>
        private void proxy_GetFirmDetailsCompleted(object sender, FenraTo.ServiceProxy.GetFirmDetailsCompletedEventArgs e)
        {
            try
            {
                if (e.Error == null)
                {
                    List<Model.FirmDetails> FirmDetailslist = (List<Model.FirmDetails>)(Serialization.Server.Deserialize(e.Result));
                    cboFirmName.ItemsSource = FirmDetailslist;
                    cboFirmName.EditValue = CurrentCompany.Firmnumber;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region EnableFun
        /// <summary>
        /// Switches the form between three layouts. UKProc disables the interval and enables
        /// transaction period and date. The two remittance types show the Lypetra group instead of
        /// the statement group. Every other type keeps the statement group with interval on and
        /// period and date off. Frequency is enabled in all three layouts.
        /// </summary>
        private void EnableFun(Model.JobType jobType)
        {
            try
            {
                if (Model.JobType.UKProc == jobType)
                {
                    txtInterval.IsEnabled = false;
                    cboFeq.IsEnabled = true;
                    cboTransPeriod.IsEnabled = true;
                    dtpTransactionDate.IsEnabled = true;
                    lyGroupStatment.Visibility = System.Windows.Visibility.Visible;
                    Lypetra.Visibility = System.Windows.Visibility.Collapsed;
                }
                else if (Model.JobType.RemittanceReportAuto1 == jobType || Model.JobType.RemittanceReportAuto2 == jobType)
                {
                    lyGroupStatment.Visibility = System.Windows.Visibility.Collapsed;
                    Lypetra.Visibility = System.Windows.Visibility.Visible;
                    txtInterval.IsEnabled = true;
                    cboFeq.IsEnabled = true;
                    cboTransPeriod.IsEnabled = false;
                    dtpTransactionDate.IsEnabled = false;
                }
                else
                {
                    lyGroupStatment.Visibility = System.Windows.Visibility.Visible;
                    Lypetra.Visibility = System.Windows.Visibility.Collapsed;
                    txtInterval.IsEnabled = true;
                    cboFeq.IsEnabled = true;
                    cboTransPeriod.IsEnabled = false;
                    dtpTransactionDate.IsEnabled = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        
        #endregion
        #region ShortCutBind
        /// <summary>
        /// Registers one shortcut entry, Save, under the "USUKPROCESS" key, the same key CheckRole
        /// sends for role lookup.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> lst = new List<tbllds>();
            lst.Add(new tbllds() { STr1 = "Save", STr3 = "Save Data", STr4 = "USUKPROCESS" });
            ShortcutKeyInfo.FillGrid(lst, true);
        }
        #endregion
        #region CheckRole
        /// <summary>
        /// Creates the addon client only if none exists yet. The completion handler removes its own
        /// subscription, so each call gets one result and repeated calls do not stack handlers.
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null)
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();

            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // Asks for the role rights under the "USUKPROCESS" key. The first element of the
            // result decides whether btnOK is enabled.
            _AddonProxy.GetRolesDetailsAsync("USUKPROCESS", "", "", null);

        }
        #endregion
        #region Button_Click ()
        /// <summary>
        /// Handles Save or Update. IsEmpty returns true when every required field is filled, so a
        /// false result means something is missing. In that case DoValidate marks the blank editors
        /// and the save stops.
        /// </summary>
        private void Button_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (!IsEmpty())
                {
                    DoValidate();
                    return;
                }
                // Requires the end date to be at least two days after the start date and later
                // than now. An end exactly 48 hours after the start gives 2.0 and passes; 47 hours
                // gives about 1.96 and is rejected. Validation is switched on for the end-date
                // editor first, so it can show the message from dtpJobEndDate_Validate.
                if (((Convert.ToDateTime(dtpJobEndDate.EditValue) - Convert.ToDateTime(dtpJobStartDate.EditValue)).TotalDays < 2) || Convert.ToDateTime(dtpJobEndDate.EditValue) < DateTime.Now)
                {
                    dtpJobEndDate.CausesValidation = true;
                    dtpJobEndDate.DoValidate();    
                }
                else
                {
                    // Logs the save click through a new addon client, which replaces the client
                    // used for the role check.
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    _AddonProxy.OptionHistoryAsync("Personal Addon I", "Parameters Setting - UK US Job Setting - Save Click", 2050);
                    DateTime dd = DateTime.Parse(dtpJobTime.Text);
                    // Stores the time editor's text as typed.
                    _MailClientParameter.JobStartTime = dtpJobTime.Text;
                    FenraTo.ServiceProxy.ServiceAddonClient proxy = FenraTo.ServiceFactory.CreateAddonClient();
                    proxy.InsertJobMasterCompleted += new EventHandler<FenraTo.ServiceProxy.InsertJobMasterCompletedEventArgs>(proxy_InsertJobMasterCompleted);
                    // TempUrl keeps the bare page address, while MailURL adds the query string the
                    // page is called with.
                    _MailClientParameter.TempUrl = uri.ToString();
                    // Only the user id, password, data string and job name are URL-escaped, so a
                    // job name "My Job" becomes "My%20Job". Job type, firm number and financial
                    // year go in unescaped through their ToString form.
                    _MailClientParameter.MailURL = string.Format("{0}?UserName={1}&Password={2}&DataString={3}&JobName={4}&JobType={5}&FirmNumber={6}&FinancialYear={7}", uri, Uri.EscapeDataString(_App.gcUserid), Uri.EscapeDataString(_App.gcUserPass), Uri.EscapeDataString(_App.gcDataString), Uri.EscapeDataString(_MailClientParameter.JobName), _MailClientParameter.jobType,CurrentCompany.Firmnumber,_MailClientParameter.FinancialYear);
                    // Sends the whole bound model, including UserAction, to the server.
                    // proxy_InsertJobMasterCompleted handles the reply.
                    proxy.InsertJobMasterAsync(_App.gcUserid, _App.gcUserPass, _App.gcDataString, _MailClientParameter);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region proxy_InsertJobMasterCompleted
        /// <summary>
        /// The success message reads "Inserted" only when UserAction is "I", which the job-name
        /// lookup sets when no job matched; any other value reads "Updated". The form is then reset
        /// to a new model with the financial year and firm set, returned to insert mode, and the
        /// grid is reloaded.
        /// </summary>
        private void proxy_InsertJobMasterCompleted(object sender, FenraTo.ServiceProxy.InsertJobMasterCompletedEventArgs e)
        {
            try
            {
                if (e.Error == null)
                {
                    AppControls.MessageHelper.Show(string.Format("Record {0} Successfully.", _MailClientParameter.UserAction == "I" ? "Inserted" : "Updated"));
                    _MailClientParameter = new Model.MailClientParameter();
                    _MailClientParameter.FinancialYear = System.Convert.ToInt32(CurrentCompany.FinancialYear.Split('-')[0]);
                    _MailClientParameter.FirmName = CurrentCompany.Firmnumber;

                    // Rebinds the form so the editors show the new, empty model instead of the
                    // saved one.
                    LayoutRoot.DataContext = _MailClientParameter;
                    btnDelete.Visibility = System.Windows.Visibility.Collapsed;//only visible when edit
                    btnOK.Content = "Save";
                    // Unlocks job type and name again. Edit mode locks them so the looked-up job's
                    // key cannot be changed before update.
                    cboJobType.IsReadOnly = false;
                    txtJobName.IsReadOnly = false;
                    GetMasterRecords();
                }
                else
                    AppControls.MessageHelper.Show(Convert.ToString(e.Error.Message));
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region  txtJobName_LostFocus
        /// <summary>
        /// Looks up an existing job by name, job type and firm once the name field loses focus. A
        /// blank or whitespace name is skipped. If cboJobType.EditValue is null, the ToString call
        /// throws and the exception is logged.
        /// </summary>
        private void txtJobName_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (txtJobName.Text == null) return;
                if (txtJobName.Text.Trim() == string.Empty) return;
                FenraTo.ServiceProxy.ServiceAddonClient proxy = FenraTo.ServiceFactory.CreateAddonClient();
                proxy.getJobMasterDetailsCompleted += new EventHandler<ServiceProxy.getJobMasterDetailsCompletedEventArgs>(proxy_getJobMasterDetailsCompleted);
                {
                    proxy.getJobMasterDetailsAsync(_App.gcUserid, _App.gcUserPass, _App.gcDataString, txtJobName.Text, cboJobType.EditValue.ToString(),CurrentCompany.Firmnumber);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region proxy_getJobMasterDetailsCompleted
        /// <summary>
        /// UserAction is set to "I" on the current model before checking the result. A match
        /// replaces the model and switches it to "U"; otherwise, including on a service error, the
        /// current model stays in insert mode.
        /// </summary>
        private void proxy_getJobMasterDetailsCompleted(object sender, FenraTo.ServiceProxy.getJobMasterDetailsCompletedEventArgs e)
        {
            try
            {
                _MailClientParameter.UserAction = "I";
                if (e.Error == null)
                {
                    // This local list shadows the field of the same name, so the lookup result
                    // never changes the cached grid list.
                    List<Model.MailClientParameter> _LstMailClientParameter = new List<Model.MailClientParameter>();
                    _LstMailClientParameter = (List<Model.MailClientParameter>)(Serialization.Server.Deserialize(e.Result));
                    if (_LstMailClientParameter != null)
                    {
                        if (_LstMailClientParameter.Count > 0)
                        {
                            // Only the first returned job is used, even if the server returns
                            // several.
                            _MailClientParameter = _LstMailClientParameter.ElementAt(0);
                            LayoutRoot.DataContext = _MailClientParameter;
                            _MailClientParameter.UserAction = "U";
                            // Switches the form to edit mode: an Update caption, Delete shown, and
                            // job type and name locked so they stay the key for the update or
                            // delete.
                            btnOK.Content = "Update";
                            btnDelete.Visibility = System.Windows.Visibility.Visible;
                            cboJobType.IsReadOnly = true;
                            txtJobName.IsReadOnly = true;
                        }
                        else
                        {
                            // No match returns the form to insert mode, which undoes any edit mode
                            // left from an earlier lookup.
                            btnDelete.Visibility = System.Windows.Visibility.Collapsed;
                            btnOK.Content = "Save";
                            cboJobType.IsReadOnly = false;
                            txtJobName.IsReadOnly = false;
                        }
                    }
                }
                else
                {
                    AppControls.MessageHelper.Show(Convert.ToString(e.Error.Message));
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region  butClear_Click
        /// <summary>
        /// Clears the form only after the user confirms. WorkDone reports the user's choice, and a
        /// false flag leaves everything unchanged.
        /// </summary>
        private void butClear_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                FenraTo.Common.ConfirmationWindow confirmationwindow = new FenraTo.Common.ConfirmationWindow("Do You Wish To Clear Data ?", "Confirmation Window");
                confirmationwindow.WorkDone += delegate(bool paraFlag)
                {
                    if (paraFlag)
                    {
                        _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                        _AddonProxy.OptionHistoryAsync("Personal Addon I", "Parameters Setting - UK US Job Setting - ClearData Click", 2050);

                        _MailClientParameter = new Model.MailClientParameter();
                        _MailClientParameter.FinancialYear = System.Convert.ToInt32(CurrentCompany.FinancialYear.Split('-')[0]);
                        // Unlike the reset after save and delete, which uses
                        // CurrentCompany.Firmnumber, the cleared model takes its firm from
                        // _App.gcFirmnumber.
                        _MailClientParameter.FirmName = _App.gcFirmnumber;
                        LayoutRoot.DataContext = _MailClientParameter;
                        btnDelete.Visibility = System.Windows.Visibility.Collapsed;
                        btnOK.Content = "Save";
                        cboJobType.IsReadOnly = false;
                        txtJobName.IsReadOnly = false;
                    }
                };
                confirmationwindow.Show();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region cboFirmName_KeyDown
        /// <summary>
        /// Space opens the drop-down of whichever combo raised the event. Dispose shows this
        /// handler attached to cboFeq, cboFirmName, cboFY, cboJobType and cboTransPeriod, so the
        /// sender is cast to ComboBoxEdit.
        /// </summary>
        private void cboFirmName_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
            }
        }
        /// <summary>
        /// Opens the mail-body popup on Space only while it is closed, so Space typed with the
        /// popup open is not intercepted.
        /// </summary>
        private void txtMailBody_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space && !txtMailBody.IsPopupOpen)
            {
                txtMailBody.ShowPopup();
            }
        }
        #endregion
        #region  btnDelete_Click
        /// <summary>
        /// Deletes by job type text and trimmed job name without asking for confirmation. The
        /// button is shown only in edit mode, after a lookup found the job.
        /// </summary>
        private void btnDelete_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                _AddonProxy.OptionHistoryAsync("Personal Addon I", "Parameters Setting - UK US Job Setting - Delete Click", 2050);
                FenraTo.ServiceProxy.ServiceAddonClient proxy = FenraTo.ServiceFactory.CreateAddonClient();
                proxy.deleteJobCompleted += new EventHandler<FenraTo.ServiceProxy.deleteJobCompletedEventArgs>(proxy_deleteJobCompleted);
                {
                    proxy.deleteJobAsync(cboJobType.Text, txtJobName.Text.Trim());
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region proxy_deleteJobCompleted
        /// <summary>
        /// On success, resets the form exactly as a successful save does and reloads the grid. On
        /// failure, only the error message is shown and the form keeps the deleted job's data.
        /// </summary>
        private void proxy_deleteJobCompleted(object sender, FenraTo.ServiceProxy.deleteJobCompletedEventArgs e)
        {
            try
            {
                if (e.Error == null)
                {
                    AppControls.MessageHelper.Show("Job Deleted Successfully.");
                    _MailClientParameter = new Model.MailClientParameter();
                    _MailClientParameter.FinancialYear = System.Convert.ToInt32(CurrentCompany.FinancialYear.Split('-')[0]);
                    _MailClientParameter.FirmName = CurrentCompany.Firmnumber;
                    LayoutRoot.DataContext = _MailClientParameter;
                    btnDelete.Visibility = System.Windows.Visibility.Collapsed;//only visible when edit
                    btnOK.Content = "Save";
                    cboJobType.IsReadOnly = false;
                    txtJobName.IsReadOnly = false;
                    GetMasterRecords();
                }
                else
                {
                    AppControls.MessageHelper.Show(e.Error.Message.ToString());
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region txtFilePath_Validate
        /// <summary>
        /// The file path is required only for the ETLSchemaPreviousDay and ETLSchemaTransactionDay
        /// job types. For every type it may hold at most 200 characters, so 201 fails and 200
        /// passes.
        /// </summary>
        private void txtFilePath_Validate_1(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
           
            try
            {
                if ((cboJobType.Text.Equals("ETLSchemaPreviousDay") && string.IsNullOrWhiteSpace(Convert.ToString(e.Value))) || (cboJobType.Text.Equals("ETLSchemaTransactionDay") && string.IsNullOrWhiteSpace(Convert.ToString(e.Value))))
                {
                    e.SetError("File Path Compulsary.", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical);
                    e.Handled = false;
                    e.IsValid = false;       
                }
                else if (Convert.ToString(e.Value).Length > 200)
                {
                    e.SetError("Maximum Length is 200 characters.", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical);
                    e.Handled = false;
                    e.IsValid = false;       
                }
                else
                {
                    e.Handled = true;
                    e.IsValid = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

         #region cboJobType_EditValueChanging
        /// <summary>
        /// Parses the new value as a JobType, ignoring case, then filters the cached list by enum
        /// equality and updates the layout. A value that is not a JobType name makes Enum.Parse
        /// throw; the exception is logged and the grid and layout stay as they were.
        /// </summary>
        private void cboJobType_EditValueChanging(object sender, DevExpress.Xpf.Editors.EditValueChangingEventArgs e)
        {
            try
            {
                Model.JobType jobType = (Model.JobType)Enum.Parse(typeof(Model.JobType), e.NewValue.ToString(), true);
                if (_LstMailClientParameter != null)
                {
                    grJobs.ItemsSource = _LstMailClientParameter.Where(x => x.jobType == jobType).ToList();
                }
                EnableFun(jobType);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region LayoutControl1_Loaded
        /// <summary>
        /// Applies the theme colours once the layout control has loaded.
        /// </summary>
        private void layoutControl1_Loaded(object sender, RoutedEventArgs e)
        {
            FenraTo.Common.ThemeHandler.ChangeColor(layoutControl1);
        }
        #endregion
        #region ThemeManager_ApplicationThemeChanged
        /// <summary>
        /// Reapplies the colours after every application theme change. Dispose removes this handler
        /// from the static ThemeManager event.
        /// </summary>
        void ThemeManager_ApplicationThemeChanged(DependencyObject sender, DevExpress.Xpf.Core.ThemeChangedRoutedEventArgs e)
        {
            FenraTo.Common.ThemeHandler.ChangeColor(layoutControl1);
        }
        #endregion

        #region Validation
        /// <summary>
        /// Rejects a blank or whitespace job name with "Enter Job Name".
        /// </summary>
        private void txtJobName_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {         
            try
            {
                if (!ValidationType(e.Value, FieldType.String))
                {
                    SetError("Enter Job Name",e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void cboTransPeriod_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (!ValidationType(e.Value, FieldType.String))
            {
                SetError("Enter Transaction Period!",e);
            }
        }

        /// <summary>
        /// Blank, zero and non-numeric values all fail. A non-numeric value throws inside
        /// ValidationType, which then returns false.
        /// </summary>
        private void cboFY_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (!ValidationType(e.Value, FieldType.Int))
            {
                SetError("Financial Year should not be blank", e);
            }
        }

        /// <summary>
        /// Fails when the value converts to DateTime.MinValue, which is what a null value gives, or
        /// when it cannot be converted.
        /// </summary>
        private void dtpJobStartDate_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (!ValidationType(e.Value, FieldType.Date))
            {
                SetError("Enter Proper Date",e);
            }
        }

        /// <summary>
        /// Checks only that the time text is not blank; the format is not checked here.
        /// </summary>
        private void dtpJobTime_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
           
            try
            {
                if (!ValidationType(e.Value, FieldType.String))
                {
                    SetError("Enter Job Time", e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Applies the same two-day rule as Button_Click, then requires the end to be later than
        /// now including the time of day. An end date of today at midnight therefore already counts
        /// as past. Both checks are skipped while the start date is blank.
        /// </summary>
        private void dtpJobEndDate_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (!ValidationType(e.Value, FieldType.Date))
                {
                    SetError("Enter Proper Date", e);
                }
                else
                {
                    if (dtpJobStartDate != null && dtpJobStartDate.Text != string.Empty)
                    {
                        if ((Convert.ToDateTime(e.Value) - Convert.ToDateTime(dtpJobStartDate.EditValue)).TotalDays < 2)
                        {
                            e.SetError("Job End date should be Greater than Job Start date atleast by two days.", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical);
                            e.Handled = false;
                            e.IsValid = false;
                        }
                        else if (Convert.ToDateTime(e.Value) < DateTime.Now)
                        {
                            e.SetError("Job End date should be Greater than current date.", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical);
                            e.Handled = false;
                            e.IsValid = false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void cboFeq_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (!ValidationType(e.Value, FieldType.String))
                {
                    SetError("Frequency should not be blank", e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The interval must convert to a non-zero integer, so 0, blank or text such as "5 min" are
        /// all rejected.
        /// </summary>
        private void txtInterval_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (!ValidationType(e.Value, FieldType.Int))
                {
                    SetError("Interval Time should not be blank", e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void DateEdit_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (!ValidationType(e.Value, FieldType.Date))
                {
                    SetError("Transaction Report Date should not be blank", e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void TextEdit_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (!ValidationType(e.Value, FieldType.String))
                {
                    SetError("Sender Address should not be blank", e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

       

        /// <summary>
        /// Rejects blank names and the exact value "CONTRACT". The comparison is case-sensitive, so
        /// "Contract" or "contract" pass.
        /// </summary>
        private void txtJobName_Validate_1(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {

            try
            {
                if (!ValidationType(e.Value, FieldType.String))
                {
                    SetError("Job Name should not be blank", e);
                }
                else if (e.Value.Equals("CONTRACT"))
                {
                    SetError("Job Name should not be CONTRACT", e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void cboFirmName_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (!ValidationType(e.Value, FieldType.String))
                {
                    SetError("Firm Name should not be blank", e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void txtMailSubject_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (!ValidationType(e.Value, FieldType.String))
                {
                    SetError("Mail Subject should not be blank", e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Marks the editor invalid with a critical error. Handled is set to false so the editor
        /// keeps showing the error text.
        /// </summary>
        private void SetError(string ErrorString, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                e.SetError(ErrorString, DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical);
                e.Handled = false;
                e.IsValid = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns true when the value is usable for the given field type. The string check treats
        /// null as empty. The integer check rejects blank and zero, and text such as "2.5" or "abc"
        /// throws and returns false through the catch. The date check rejects null, which converts
        /// to DateTime.MinValue, and unparseable text, which throws and returns false.
        /// </summary>
        private bool ValidationType(object value, FieldType fieldtype)
        {
            try
            {
                switch (fieldtype)
                {
                    case FieldType.String:
                        if (Convert.ToString(value).Trim() == string.Empty)
                            return false;
                        else
                            return true;
                    case FieldType.Int:
                        if (Convert.ToString(value).Trim() == string.Empty || Convert.ToInt32(value) == 0)
                            return false;
                        else
                            return true;
                    case FieldType.Date:
                        if (Convert.ToDateTime(value) == DateTime.MinValue)
                            return false;
                        else
                            return true;
                    default:
                        return false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// Setting this flag shows the shortcut list registered in ShortCutBind.
        /// </summary>
        private void btnInfo_Click(object sender, RoutedEventArgs e)
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion
        #region Events

        
        #region _AddonProxy_GetRolesDetailsCompleted
        /// <summary>
        /// Removes itself first so each CheckRole call yields one result. An empty or null result
        /// leaves btnOK in its current state, and an error is only shown to the user.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                btnOK.IsEnabled = Convert.ToBoolean(e.Result[0]);
        }
        #endregion
        #region IsEmpty
        /// <summary>
        /// Returns true only when every required field has text, both job dates are set, and, for
        /// the two ETL job types, the file path is filled. Mail body and transaction date are not
        /// checked here, although DoValidate validates them. Any exception makes it return false,
        /// which sends Button_Click down the validation path.
        /// </summary>
        private bool IsEmpty()
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtInterval.Text) || string.IsNullOrWhiteSpace(txtsenderAddress.Text) || string.IsNullOrWhiteSpace(txtJobName.Text) || string.IsNullOrWhiteSpace(cboFeq.Text) || string.IsNullOrWhiteSpace(Convert.ToString(dtpJobTime.EditValue))
                || string.IsNullOrWhiteSpace(cboFirmName.Text) || string.IsNullOrWhiteSpace(cboFY.Text) || string.IsNullOrWhiteSpace(cboTransPeriod.Text) || Convert.ToDateTime(dtpJobEndDate.EditValue) == DateTime.MinValue || Convert.ToDateTime(dtpJobStartDate.EditValue) == DateTime.MinValue || string.IsNullOrWhiteSpace(txtMailSubject.Text)
                 || (cboJobType.Text.Equals("ETLSchemaPreviousDay") && string.IsNullOrWhiteSpace(txtFilePath.Text.Trim())) || (cboJobType.Text.Equals("ETLSchemaTransactionDay") && string.IsNullOrWhiteSpace(txtFilePath.Text)))
                    return false;
                else return true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                return false;

            }
        }
        #endregion
        #region Causes
        /// <summary>
        /// Switches validation off on every editor so a fresh form shows no error marks while the
        /// user moves through empty fields. DoValidate switches it back on.
        /// </summary>
        private void Causes()
        {
            try
            {
                txtsenderAddress.CausesValidation = false;
                txtInterval.CausesValidation = false;
                txtJobName.CausesValidation = false;
                dtpJobEndDate.CausesValidation = false;
                dtpJobStartDate.CausesValidation = false;
                dtpJobTime.CausesValidation = false;
                cboFeq.CausesValidation = false;
                cboFirmName.CausesValidation = false;
                cboFY.CausesValidation = false;
                cboTransPeriod.CausesValidation = false;
                dtpTransactionDate.CausesValidation = false;
                txtMailBody.CausesValidation = false;
                txtMailSubject.CausesValidation = false;
                txtFilePath.CausesValidation = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region DoValidate
        /// <summary>
        /// Turns validation on for each editor, then runs each editor's check so every blank or
        /// invalid field shows its message at once. This is the same pairing Button_Click uses for
        /// the end-date editor alone.
        /// </summary>
        private void DoValidate()
        {
            try
            {
                txtInterval.CausesValidation = true;
                txtJobName.CausesValidation = true;
                dtpJobEndDate.CausesValidation = true;
                dtpJobStartDate.CausesValidation = true;
                dtpJobTime.CausesValidation = true;
                cboFeq.CausesValidation = true;
                cboFirmName.CausesValidation = true;
                cboFY.CausesValidation = true;
                cboTransPeriod.CausesValidation = true;
                txtInterval.CausesValidation = true;
                dtpTransactionDate.CausesValidation = true;
                txtsenderAddress.CausesValidation = true;
                txtMailBody.CausesValidation = true;
                txtMailSubject.CausesValidation = true;
                txtFilePath.CausesValidation = true;

                txtInterval.DoValidate();
                txtJobName.DoValidate();
                dtpJobEndDate.DoValidate();
                dtpJobStartDate.DoValidate();
                dtpJobTime.DoValidate();
                cboFeq.DoValidate();
                cboFirmName.DoValidate();
                cboFY.DoValidate();
                cboTransPeriod.DoValidate();
                dtpTransactionDate.DoValidate();
                txtsenderAddress.DoValidate();
                txtMailBody.DoValidate();
                txtMailSubject.DoValidate();
                txtFilePath.DoValidate();
               
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

       
        #endregion

        #region IBaseControl
        /// <summary>
        /// Title for the hosting screen, as required by IBaseControl.
        /// </summary>
        public string GetTitle()
        {
            return "UK US Job Setting";
        }

        /// <summary>
        /// The job type combo gets the first focus, since it decides the layout and the grid
        /// filter.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return cboJobType; }
        }
        #endregion
        #region Dispose
        /// <summary>
        /// Releases the model and cached list, aborts the current addon client, detaches event
        /// handlers including the static theme handler, and nulls control references. This must be
        /// the last call on the control, because any handler that runs afterwards finds these
        /// fields null.
        /// </summary>
        public void Dispose()
        {
            _MailClientParameter = null;
            if (_LstMailClientParameter != null)
            {
                _LstMailClientParameter.Clear();
                _LstMailClientParameter = null;
            }

            if (_AddonProxy != null)
            {
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy.Abort();
                _AddonProxy = null;
            }
            btnDelete.Click -= btnDelete_Click;
            btnOK.Click -= Button_Click;
            butClear.Click -= butClear_Click;
            btnInfo.Click -= btnInfo_Click;
            btnInfo = null;
            butClear = btnDelete = btnOK = null;
            cboFeq.Validate -= cboFeq_Validate;
            cboFeq.KeyDown -= cboFirmName_KeyDown;
            cboFirmName.Validate -= cboFirmName_Validate;
            cboFirmName.KeyDown -= cboFirmName_KeyDown;
            cboFY.Validate -= cboFY_Validate;
            cboFY.KeyDown -= cboFirmName_KeyDown;
            cboJobType.EditValueChanging -= cboJobType_EditValueChanging;
            cboJobType.KeyDown -= cboFirmName_KeyDown;
            cboTransPeriod.Validate -= cboTransPeriod_Validate;
            cboTransPeriod.KeyDown -= cboFirmName_KeyDown;

            cboFeq.DataContext = cboFirmName.DataContext = cboFY.DataContext = cboJobType.DataContext = cboTransPeriod.DataContext = null;
            cboFeq.ItemsSource = cboFirmName.ItemsSource = cboFY.ItemsSource = cboJobType.ItemsSource = cboTransPeriod.ItemsSource = null;
            cboFeq = null;
            cboTransPeriod = cboJobType = cboFY = cboFirmName = null;
            chkIsSingle = null;
            ColJobName = ColjobType = ColJobStartDate = ColJobTime = ColSenderAddress = ColMailSubject = ColMailBody = ColTransReportDate = ColTransReportPeriod = ColJobEndDate = null;
            ContentReportCriteria.Template = null;
            ContentReportCriteria = null;
            dtpJobEndDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtpJobEndDate_Validate);
            dtpJobStartDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtpJobStartDate_Validate);
            dtpTransactionDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.DateEdit_Validate);
            dtpJobEndDate.DataContext = dtpJobStartDate.DataContext = dtpTransactionDate.DataContext = null;
            dtpTransactionDate = dtpJobStartDate = dtpJobEndDate = null;
            dtpJobTime.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtpJobTime_Validate);
            dtpJobTime.DataContext = null;
            dtpJobTime = null;
            Frequency = null;
            grJobs.Columns.Clear();
            grJobs.ItemsSource = null;
            grJobs = null;
            vwJobs = null;
            ThemeManager.ApplicationThemeChanged -= ThemeManager_ApplicationThemeChanged;
            layoutControl1.Loaded -= new RoutedEventHandler(this.layoutControl1_Loaded);
            layoutControl1 = null;
            layoutItem8 = layoutItem6 = layoutItem5 = layoutItem4 = layoutItem3 = layoutItem2 = layoutItem1 = null;
            lyGroupStatment = Lypetra = null;
            txtMailBody.KeyDown -= new System.Windows.Input.KeyEventHandler(this.txtMailBody_KeyDown);
            txtMailBody.DataContext = null;
            txtMailBody = null;
            txtMailSubject.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.txtMailSubject_Validate);
            txtsenderAddress.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.TextEdit_Validate);
            txtFilePath.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtFilePath_Validate_1);
            txtInterval.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.txtInterval_Validate);
            txtJobName.LostFocus -= new RoutedEventHandler(this.txtJobName_LostFocus);
            txtJobName.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.txtJobName_Validate_1);
            txtMailSubject.DataContext = txtsenderAddress.DataContext = txtFilePath.DataContext = txtInterval.DataContext = txtJobName.DataContext = null;
            txtInterval = txtFilePath = txtsenderAddress = txtMailSubject = txtJobName = null;
            if (uri != null)
            {
                uri = null;
            }

            _App = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }
        #endregion

        #region FieldType
        /// <summary>
        /// Selects which check ValidationType applies to a value.
        /// </summary>
        public enum FieldType
        {
            String,
            Int,
            Date
        }
        #endregion

    }
}
