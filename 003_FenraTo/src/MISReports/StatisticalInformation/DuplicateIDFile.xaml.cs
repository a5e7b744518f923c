/*
 * Shows a print-options form for a duplicate-ID report and sends the chosen output to the reports
 * service or to a report preview window. The constructor stores the branch and family flags, the
 * filter strings and the angle selection, fills the output list with four choices and wires the OK
 * button. Changing the output choice turns the file-name and copies fields on or off. Pressing OK
 * checks the input, locks the form, asks for confirmation, and then branches. Print, File and DOS
 * preview call the service asynchronously, and the completion handler passes the returned zip to
 * PrintFactory. Window Preview builds a report model directly.
 */
using AppControls;
using DevExpress.DocumentServices.ServiceModel.Client;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;

namespace FenraTo.MISReports.StatisticalInformation
{
    public partial class DuplicateIDFile : BaseControl, IBaseControl
    {
        #region Class Variables

        /// <summary>
        /// The fields from here on hold the filters, flags and connection values sent with each
        /// service request; SetRecord and the constructor fill them, and Dispose resets them.
        /// </summary>
        string lcFileName = string.Empty;
        string gcFileName = string.Empty;
        string lcXmlFileName = string.Empty;
        string OpeningWP = string.Empty;
        string gcOption = string.Empty;
        string lcBranchFilter = string.Empty;
        string lcFamilyFilter = string.Empty;
        int tnAngleselection = 0;
        string tcDbfalias = string.Empty;
        string tcMainString = string.Empty;
        string tcSubString = string.Empty;
        int tnDatasessionid = 0;
        /// <summary>
        /// Backend name sent unchanged as an argument in every getDuplicateIDDosFileAsync call.
        /// </summary>
        string tcBackend = "Oracle";
        string p_OutputType = string.Empty;
        string p_Error = string.Empty;
        /// <summary>
        /// A value of 1 makes Window Preview show "All Branch" instead of the branch list; the
        /// constructor overwrites this default.
        /// </summary>
        int lnchkBranch = 1;
        int lnchkFamily = 1;
        /// <summary>
        /// A new client is created on each OK press, and the completion handler reads this field to
        /// detach itself.
        /// </summary>
        private MISReportsServiceClient loSvc1 = null;
        #endregion

        #region IBaseControl implementation
        /// <summary>
        /// Title text the host shows for this form.
        /// </summary>
        public string GetTitle()
        {
            return "Duplicate ID Across Clients : Printing Options";
        }

        /// <summary>
        /// Returns null, so no default control is named here; SetRecord moves focus to the output
        /// combo instead.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion
        /// <summary>
        /// Builds the output list, stores the filters and flags, and wires the OK button. A branch or
        /// family flag of 1 is read by the window preview as "All Branch" or "All Family".
        /// </summary>
        public DuplicateIDFile(int lnchkBranch, string lcBranch, int lnchkFamily, string lcFamily, int lnAngleselection)
        {
            InitializeComponent();
            // Registers btnBasic as the base control's current action control before the OK
            // function is attached in Actionfunction.
            _CurrActionControl = btnBasic;
            this.lnchkBranch = lnchkBranch;
            this.lnchkFamily = lnchkFamily;
            // Must run after InitializeComponent, because it sets the combo, file-name and copies
            // controls created there.
            SetRecord(lcBranch, lcFamily, lnAngleselection);
            Actionfunction();
        }

        private void Actionfunction()
        {
            // The OK delegate always returns true after OkButton_Click, even when validation fails
            // and shows a message.
            btnBasic.OkFunc = () =>
            {
                OkButton_Click();
                return true;
            };
        }

        private void ccboOutputdevice_Keydown(object sender, KeyEventArgs e)
        {
            // Space opens the drop-down list so the output can be chosen from the keyboard.
            if (e.Key == Key.Space)
            {
                ccboOutputdevice.ShowPopup();
            }
        }

        /// <summary>
        ///Event occurs when output combo index change
        /// </summary>
        private void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Any new choice re-enables OK, which Enabledisablecontrol(true) may have turned
                // off.
                btnBasic.EnableButton(ButtonType.Ok, true);
                // Indices match the order of the items added in SetRecord: 0 Print, 1 File, 2
                // Window Preview, 3 Dos Preview.
                if (ccboOutputdevice.SelectedIndex == 0)
                {
                    // If print
                    ctxtfilename.IsReadOnly = true;
                    ctxtfilename.IsEnabled = false;
                    nspnTotcopies.IsReadOnly = false;
                    nspnTotcopies.IsEnabled = true;
                }
                else if (ccboOutputdevice.SelectedIndex == 1)
                {
                    // If file
                    ctxtfilename.IsReadOnly = false;
                    ctxtfilename.IsEnabled = true;
                    nspnTotcopies.IsReadOnly = false;
                    nspnTotcopies.IsEnabled = true;

                }
                else if (ccboOutputdevice.SelectedIndex == 2 || ccboOutputdevice.SelectedIndex == 3)
                {
                    // If windows preview
                    ctxtfilename.IsReadOnly = true;
                    ctxtfilename.IsEnabled = false;
                    // For the two preview choices the copies spinner becomes read-only but stays
                    // enabled, while the file name is disabled.
                    nspnTotcopies.IsReadOnly = true;
                }
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        ///  All validateion occur here for Output Combo,File Name Text,and Number of copies
        /// </summary>
        private void OkButton_Click()
        {
            try
            {
                // Checks run in this order and each failure shows a message and returns before
                // anything is locked or any service client is created.
                if (string.IsNullOrWhiteSpace(ccboOutputdevice.Text))
                {
                    MessageHelper.Show("Output type cannot be left empty"); return;
                }
                if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrWhiteSpace(ctxtfilename.Text))
                {
                    MessageHelper.Show("File name cannot be left empty"); return;
                }
                // A copies value outside the Int16 range throws here, and the catch at the end
                // logs it and unlocks the form.
                int count = Convert.ToInt16(nspnTotcopies.Value);
                if (count == 0) { MessageHelper.Show("01~Error Description : No. of Copies can not be 0" + "Method : " + MethodBase.GetCurrentMethod().Name); return; }
                lcXmlFileName = ctxtfilename.Text;
                prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
                string StrOPt = string.Empty;
                int totcopy = Convert.ToInt32(nspnTotcopies.Value);
                // Locks the form before the confirmation prompt, so every branch below must either
                // finish the request or call Enabledisablecontrol(false) to unlock it again.
                Enabledisablecontrol(true);
                string FileName = string.Empty;
                // A fresh client is created for each press and stored in loSvc1 so the completion
                // handler can reach it.
                loSvc1 = ServiceFactory.CreateMISReportsClient();
                switch (ccboOutputdevice.SelectedIndex)
                {
                    // if print
                    case 0:
                        ErrorWindow.Result ln1 = MessageHelper.Show("Do you want to Print the report? ", "Duplicate Demat ID", MsgBoxBtnType.OkCancel);
                        // Only Yes1 continues; any other answer falls to the else branch, which
                        // unlocks the form.
                        if (ln1 == ErrorWindow.Result.Yes1)
                        {
                            StrOPt = "Print";
                            prgrBar.Visibility = Visibility.Visible;
                            prgrBar.Margin = new Thickness(0);
                            FileName = ctxtfilename.Text;
                            lcXmlFileName = "Print";
                            totcopy = Convert.ToInt16(nspnTotcopies.Value);
                            // The handler is attached before the asynchronous call, and
                            // loSvc1_getDuplicateIDDosFileCompleted removes it again when the call
                            // ends.
                            loSvc1.getDuplicateIDDosFileCompleted += new EventHandler<getDuplicateIDDosFileCompletedEventArgs>(loSvc1_getDuplicateIDDosFileCompleted);
                            // Sends the stored angle, branch and family flags and filters, session
                            // values, file name, copy count and backend; StrOPt tells the service
                            // which output is wanted.
                            loSvc1.getDuplicateIDDosFileAsync(tnAngleselection, lnchkBranch, lcBranchFilter, lnchkFamily, lcFamilyFilter, tnDatasessionid, tcDbfalias, tcMainString, tcSubString, ctxtfilename.Text, ctxtfilename.Text, totcopy, tcBackend, CurrentCompany.Telnofen, StrOPt);
                        }
                        else
                        {
                            Enabledisablecontrol(false);
                        }
                        break;

                    // if file
                    case 1:
                        ErrorWindow.Result ln2 = MessageHelper.Show("Do you want to Create the file ? ", "Duplicate Demat ID", MsgBoxBtnType.OkCancel);
                        if (ln2 == ErrorWindow.Result.Yes1)
                        {
                            StrOPt = "Preview";
                            prgrBar.Visibility = Visibility.Visible;
                            prgrBar.Margin = new Thickness(0);
                            lcXmlFileName = "Preview";
                            FileName = ctxtfilename.Text;
                            totcopy = Convert.ToInt16(nspnTotcopies.Value);
                            loSvc1.getDuplicateIDDosFileAsync(tnAngleselection, lnchkBranch, lcBranchFilter, lnchkFamily, lcFamilyFilter, tnDatasessionid, tcDbfalias, tcMainString, tcSubString, ctxtfilename.Text, ctxtfilename.Text, totcopy, tcBackend, CurrentCompany.Telnofen, StrOPt);
                            loSvc1.getDuplicateIDDosFileCompleted += new EventHandler<getDuplicateIDDosFileCompletedEventArgs>(loSvc1_getDuplicateIDDosFileCompleted);
                        }
                        else
                        {
                            Enabledisablecontrol(false);
                        }
                        break;

                    // windows preview
                    case 2:
                        ErrorWindow.Result ln3 = MessageHelper.Show("Do you want to Load the Windows Preview? ", "Duplicate Demat ID", MsgBoxBtnType.OkCancel);
                        if (ln3 == ErrorWindow.Result.Yes1)
                        {
                            btnBasic.EnableButton(ButtonType.Ok, true);
                            ccboOutputdevice.IsEnabled = true;
                            // This branch makes no service call: it fills a ReportPreviewModel
                            // from company data and the stored filters and opens it straight away.
                            StrOPt = "WindowPreview";
                            totcopy = Convert.ToInt16(nspnTotcopies.Value);
                            var previewModel = new ReportPreviewModel();
                            previewModel.ServiceClientFactory = ReportServiceFactory.Instance;
                            previewModel.ReportName = "FenraTo.Web.Reports.DuplicateID";
                            previewModel.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                            // The two address lines are joined with a comma into one report
                            // parameter.
                            var address = CurrentCompany.address1 + "," + CurrentCompany.address2;
                            previewModel.Parameters["lcAddress"].Value = address;
                            previewModel.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                            previewModel.Parameters["tnBranch"].Value = lnchkBranch;
                            var branchfilter = lcBranchFilter;
                            // Shortens a long filter for the report header, e.g. "B1,B2,B3,B4"
                            // splits into 4 entries, which is more than 2, so the header shows
                            // "B1,B2,B3..."; "B1,B2" has 2 entries and is shown in full.
                            string[] branchStringSplit = branchfilter.Split(',');
                            List<string> branchStringList = new List<string>(branchStringSplit);
                            string Branch_filterstring = string.Empty;
                            if (branchStringList.Count > 2)
                            {
                                Branch_filterstring = branchStringSplit[0] + "," + branchStringSplit[1] + "," + branchStringSplit[2] + "...";
                            }
                            else
                            {
                                Branch_filterstring = lcBranchFilter;
                            }

                            // A branch flag of 1 overrides the filter text, so the shortened
                            // string is used only when the flag is not 1.
                            if (lnchkBranch == 1)
                            {
                                previewModel.Parameters["tcBranch"].Value = "All Branch";
                            }
                            else
                            {
                                previewModel.Parameters["tcBranch"].Value = Branch_filterstring;
                            }

                            var filter = lcFamilyFilter;
                            string[] family_filter = filter.Split(',');
                            List<string> familyfilter = new List<string>(family_filter);
                            string family_filterstring = string.Empty;
                            // Same shortening as for branches, e.g. "F1,F2,F3,F4" becomes
                            // "F1,F2,F3...".
                            if (familyfilter.Count > 2)
                            {
                                family_filterstring = family_filter[0] + "," + family_filter[1] + "," + family_filter[2] + "...";
                            }
                            else
                            {
                                family_filterstring = lcFamilyFilter;
                            }
                            if (lnchkFamily == 1)
                            {
                                previewModel.Parameters["tcFamily"].Value = "All Family";
                            }
                            else
                            {
                                previewModel.Parameters["tcFamily"].Value = family_filterstring;
                            }

                            previewModel.Parameters["tnFamily"].Value = lnchkFamily;
                            previewModel.Parameters["tcfirmnumber"].Value = CurrentCompany.Firmnumber;
                            previewModel.Parameters["hdReportNo"].Value = 323;
                            // Hides the parameters panel, so the report runs with only the values
                            // set above.
                            previewModel.AutoShowParametersPanel = false;
                            PrintFactory.ShowReportWindow(previewModel);
                            // There is no completion callback for the preview, so the bar is
                            // hidden and the form unlocked right after the window is requested.
                            prgrBar.Visibility = Visibility.Hidden;
                            Enabledisablecontrol(false);
                        }
                        else { Enabledisablecontrol(false); }
                        break;

                    // dos preview
                    case 3:
                        ErrorWindow.Result ln4 = MessageHelper.Show("Do you want to Create DOS Preview? ", "Duplicate Demat ID", MsgBoxBtnType.OkCancel);
                        // Uses the same service call and completion handler as Print and File,
                        // with StrOPt set to "Preview".
                        if (ln4 == ErrorWindow.Result.Yes1)
                        {
                            StrOPt = "Preview";
                            prgrBar.Visibility = Visibility.Visible;
                            prgrBar.Margin = new Thickness(0);
                            lcXmlFileName = "Preview";
                            FileName = ctxtfilename.Text;
                            totcopy = Convert.ToInt16(nspnTotcopies.Value);
                            loSvc1.getDuplicateIDDosFileCompleted += new EventHandler<getDuplicateIDDosFileCompletedEventArgs>(loSvc1_getDuplicateIDDosFileCompleted);
                            loSvc1.getDuplicateIDDosFileAsync(tnAngleselection, lnchkBranch, lcBranchFilter, lnchkFamily, lcFamilyFilter, tnDatasessionid, tcDbfalias, tcDbfalias, tcMainString, ctxtfilename.Text, ctxtfilename.Text, totcopy, tcBackend, CurrentCompany.Telnofen, StrOPt);

                        }
                        else
                        {
                            Enabledisablecontrol(false);
                        }
                        break;
                }

            }
            catch (Exception ex)
            {
                // Any exception in the OK path is logged, then the form is unlocked and the
                // progress bar hidden, so the user can try again.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                Enabledisablecontrol(false);
                prgrBar.Visibility = Visibility.Hidden;
            }
        }

        /// <summary>
        /// This function fills the output device list and stores the branch, family and angle selection
        /// </summary>
        private void SetRecord(string lcBranchstr, string lcFamilystr, int Angleselection)
        {
            // Each item shows and returns its Str1 text, and the order of these four items fixes
            // the indices tested in the switch and the selection handler.
            List<tblld> LocboData = new List<tblld>();
            LocboData.Add(new tblld { Str1 = "Print" });
            LocboData.Add(new tblld { Str1 = "File" });
            LocboData.Add(new tblld { Str1 = "Window Preview" });
            LocboData.Add(new tblld { Str1 = "Dos Preview" });
            ccboOutputdevice.ValueMember = "Str1";
            ccboOutputdevice.DisplayMember = "Str1";
            ccboOutputdevice.SelectedIndex = 0;
            ccboOutputdevice.ItemsSource = LocboData;
            // The focus call is queued on the dispatcher rather than made at once, so it runs
            // after the constructor work queued ahead of it.
            this.Dispatcher.BeginInvoke(() => { ccboOutputdevice.Focus(); });
            ctxtfilename.IsEnabled = false;
            // Copies start at 1 and stay disabled until a choice in the output combo enables them.
            nspnTotcopies.Text = "1";
            nspnTotcopies.IsEnabled = false;
            // These stored values are read later by OkButton_Click for both the service call and
            // the preview parameters.
            lcBranchFilter = lcBranchstr;
            lcFamilyFilter = lcFamilystr;
            tnAngleselection = Angleselection;
        }

        /// <summary>
        /// This functio is used To Disable/Enable the control on EnDisable
        /// </summary>
        /// <param name="EnDisable">EnDisable</param>
        private void Enabledisablecontrol(bool EnDisable)
        {
            // true locks the form: OK is disabled and the combo and copies spinner become
            // read-only. false undoes this. The file-name box is not changed here.
            btnBasic.EnableButton(ButtonType.Ok, !EnDisable);
            ccboOutputdevice.IsReadOnly = EnDisable;
            nspnTotcopies.IsReadOnly = EnDisable;
        }

        private void loSvc1_getDuplicateIDDosFileCompleted(object sender, getDuplicateIDDosFileCompletedEventArgs e)
        {
            try
            {
                // Detaches the handler attached before the call, so one request produces one run
                // of this handler.
                loSvc1.getDuplicateIDDosFileCompleted -= new EventHandler<getDuplicateIDDosFileCompletedEventArgs>(loSvc1_getDuplicateIDDosFileCompleted);
                // OK is turned back on here, before the error check, so it is available whether or
                // not the call succeeded.
                btnBasic.EnableButton(ButtonType.Ok, true);
                prgrBar.Visibility = Visibility.Hidden;
                // The zip is handed on only when DeCompressor.ErrorHandle returns true for the
                // call's error.
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    prgrBar.Visibility = Visibility.Hidden;
                    // Passes the returned zip name and stream with the current combo index, so the
                    // output chosen at OK time goes to PrintData.
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, ccboOutputdevice.SelectedIndex);
                }
                // Unlocks the combo and copies spinner whether or not the result was printed.
                Enabledisablecontrol(false);
            }
            catch (Exception err)
            {
                prgrBar.Visibility = Visibility.Hidden;

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches the combo handlers and resets the fields; the flags return to 1 and the backend
        /// to its initial value, while the strings become null.
        /// </summary>
        public void Dispose()
        {
            ccboOutputdevice.KeyDown -= new KeyEventHandler(ccboOutputdevice_Keydown);
            ccboOutputdevice.SelectedIndexChanged -= new RoutedEventHandler(ccboOutputdevice_SelectedIndexChanged);

            lcFileName = null;
            gcFileName = null;
            lcXmlFileName = null;
            OpeningWP = null;
            gcOption = null;
            lcBranchFilter = null;
            lcFamilyFilter = null;
            tnAngleselection = 0;
            tcDbfalias = null;
            tcMainString = null;
            tcSubString = null;
            tnDatasessionid = 0;
            tcBackend = "Oracle";
            p_OutputType = null;
            p_Error = null;
            lnchkBranch = 1;
            lnchkFamily = 1;
            loSvc1 = null;
        }
    }
}
