/*
 * Drives a details screen that loads data through one of two asynchronous service clients, keeps a
 * start/end date pair within one week, lists its shortcut keys and opens a modal print-options
 * dialog. OptionName steers most branches: it picks the service call, whether Print appears among
 * the shortcuts, and which layout groups and default file name the print dialog shows. Opening the
 * print dialog disables the leDpdetails and dtDateUpto inputs. The dialog's Closed handler
 * re-enables them and drops the dialog, so each print request builds a new one. StatusUpdate keeps
 * pending, failed and success counters on three bound progress contexts.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails
{
    public partial class BeneficiaryAccounts : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region 'Created Dynamically Control'

        /// <summary>
        /// Counts a pending total down and the failed or successful totals up, refreshing each
        /// bound control. The pending total is seeded from MaxValue only while it is still zero, so
        /// a later MaxValue doesn't reset a batch in progress. For example, MaxValue 10 on the
        /// first call gives pending 10 and then 9, and the next call gives 8. A status other than
        /// "Failed" or "Success" only lowers the pending total.
        /// </summary>
        private void StatusUpdate(string Status, double MaxValue)
        {
            if (MaxValue > 0 && controlPendingContext != null && controlPendingContext.ProgressValue == 0)
                controlPendingContext.ProgressValue = MaxValue;

            controlPendingContext.ProgressValue -= 1;
            // Setting DataContext to null before reassigning the same object makes the bindings
            // re-read ProgressValue, because the context reference itself never changes.
            controlPending.DataContext = null;
            controlPending.DataContext = controlPendingContext;

            if (Status == "Failed")
            {
                controlFailedContext.ProgressValue += 1;
                controlFailed.DataContext = null;
                controlFailed.DataContext = controlFailedContext;
            }
            if (Status == "Success")
            {
                controlSuccessContext.ProgressValue += 1;
                controlSuccess.DataContext = null;
                controlSuccess.DataContext = controlSuccessContext;
            }
        }

        #endregion

        #region -:Function Source:-

        #region Shortcut Keys

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the rows of name, key and description shown in the shortcut help grid. The Print
        /// row is left out for "brInspection2757", so that option lists two rows and every other
        /// option lists three.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            if (OptionName != "brInspection2757")
                lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region Enable/Disable Controls
        /// <summary>
        /// Switches both inputs together. The print flow calls this with false before showing its
        /// dialog, and dxZoom_Closed calls it with true.
        /// </summary>
        private void Enabledisablecontrol(bool lbEnable)
        {
            leDpdetails.IsEnabled = lbEnable;
            dtDateUpto.IsEnabled = lbEnable;
        }
        #endregion

        #region Fill Grid details

        /// <summary>
        /// Starts the load, and results arrive in the completed handler of the chosen client. The
        /// two holding options ask the day-to-day client for pledge details and pass OptionName.
        /// Every other option calls GetBenid on the data client with an empty string.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                // In this method only the catch clears IsLoading, so after a successful start it
                // stays true here.
                IsLoading = true;

                if (OptionName.Equals("brHoldingDet1625") || OptionName == "brHoldingDet2909")
                {
                    // A new client is created and subscribed on each call, so a handler is never
                    // added twice to the same instance.
                    proxyday = ServiceFactory.CreateDayToDayClient();
                    proxyday.GetPledgeDetailsCompleted += new EventHandler<FenraTo.DayToDayProxy.GetPledgeDetailsCompletedEventArgs>(proxyday_GetPledgeDetailsCompleted);
                    proxyday.GetPledgeDetailsAsync(OptionName, null);
                }
                else
                {
                    loData = ServiceFactory.CreateQuanevoDataClient();
                    loData.GetBenidCompleted += new EventHandler<FenraTo.QueryDataProxy.GetBenidCompletedEventArgs>(loData_GetBenidCompleted);
                    loData.GetBenidAsync("",null);
                }
            }
            catch (System.Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }



        #endregion

        #region DxDate EndDate

        /// <summary>
        /// Sets the end date to the Saturday of the start date's week, counting weeks from Sunday:
        /// start + 5 − DayOfWeek + 1. A Wednesday (3) gives +3 days, a Sunday (0) gives +6, and a
        /// Saturday (6) gives the same day.
        /// </summary>
        private void tdStartdate_lostfocus(object sender, RoutedEventArgs e)
        {
            try
            {
                tdEnddate.EditValue = tdStartdate.DateTime.AddDays(5).AddDays(-(int)tdStartdate.DateTime.DayOfWeek + 1);
            }
            catch (System.Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Acts only on validation raised while the edit value is changing. The limit is the start
        /// date plus 6 days, which is seven calendar days counting the start.
        /// </summary>
        private void tdEnddate_lostfocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
                {
                    DateTime dt2 = tdStartdate.DateTime.AddDays(6);
                    // For example, a start of 1 March gives a limit of 7 March, so an end of 8
                    // March shows the message and returns with the entered value left in place.
                    // The comparison includes the time of day.
                    if (dt2 < tdEnddate.DateTime)
                    {
                        AppControls.MessageHelper.Show("End date should be within 7 days. ", "Message", tdEnddate);
                        return;
                    }
                    // An earlier end date is re-read from its displayed text through
                    // Helper.year4Dig and parsed as dd/MM/yyyy in en-GB. Text that doesn't fit
                    // throws and is logged by the catch. An end date equal to the limit is left
                    // untouched.
                    if (dt2 > tdEnddate.DateTime)
                    {
                        tdEnddate.EditValue = DateTime.ParseExact(Helper.year4Dig(tdEnddate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    }
                }
            }
            catch (System.Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Print



        /// <summary>
        /// Opens the print-options dialog modally. Both branches build it the same way and differ
        /// only in which layout groups are visible, whether chkAlphaSel is editable and the default
        /// file name.
        /// </summary>
        private void btnBasic_Printclick()
        {
            try
            {
                if (OptionName.Equals("brHoldingDet1625"))
                {
                    Enabledisablecontrol(false);
                    this.usrBillPrintOption = new BillPrintOption(" ");
                    // The output list is filtered once the dialog has loaded, removing the
                    // PDF-export and email choices. Focus is queued on the dispatcher so it runs
                    // after the current loading pass.
                    this.usrBillPrintOption.Loaded += delegate(object Src, RoutedEventArgs e)
                    {
                        usrBillPrintOption.ccboOutput.ItemsSource = (from Y in (this.usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC
                                                                     select Y).Where(Z => Z.CValueMember != (PrintOutputSC.ExportToPDF).ToString() && Z.CValueMember != (PrintOutputSC.Email).ToString()).ToList();
                        AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher,
                        new Action(() =>
                        {
                            this.usrBillPrintOption.ccboOutput.Focus();
                        }));
                    };
                    // For "brHoldingDet1625" the lytGrpClient, lytItemEntAcc and lytGrpSubClient
                    // groups show, the brokerage and report-output items hide, and the file name
                    // defaults to PLEDGE.
                    this.usrBillPrintOption.lytGrpClient.Visibility = System.Windows.Visibility.Visible;
                    this.usrBillPrintOption.lytItemEntAcc.Visibility = System.Windows.Visibility.Visible;
                    this.usrBillPrintOption.lytitmBrokageA.Visibility = System.Windows.Visibility.Collapsed;
                    this.usrBillPrintOption.lytitmBrokageB.Visibility = System.Windows.Visibility.Collapsed;
                    this.usrBillPrintOption.lytGrpCompany.Visibility = System.Windows.Visibility.Visible;
                    this.usrBillPrintOption.lytGrpSubClient.Visibility = System.Windows.Visibility.Visible;
                    this.usrBillPrintOption.lytGrpReportOutput.Visibility = System.Windows.Visibility.Collapsed;
                    // This overrides the Visible set a few lines up, so the company group ends up
                    // collapsed for this option.
                    this.usrBillPrintOption.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
                    ((DevExpress.Xpf.Editors.BaseEdit)(usrBillPrintOption.chkAlphaSel)).IsReadOnly = false;
                    ((DevExpress.Xpf.Editors.TextEditBase)(usrBillPrintOption.ctxtFilename)).Text = "PLEDGE";
                    // The OK and UDS handlers are attached to this dialog instance only. Since
                    // dxZoom_Closed drops the instance, the next request wires up a new one.
                    this.usrBillPrintOption.OkClickEvent += new System.EventHandler(this.usrBillPrintOption_OkClickEvent);
                    this.usrBillPrintOption.UDSClickEvent += new System.EventHandler(this.usrBillPrintOption_UDSClickEvent);
                    // The window opens at the top-left corner with navPrintOk as its action
                    // control and this control's title. ShowDialog blocks until the window closes.
                    this.dxZoom = new AppControls.BaseDXWindow
                    {
                        _CurrActionControl = this.usrBillPrintOption.navPrintOk,
                        Top = 0.0,
                        Left = 0.0,
                        KeepPosition = false,
                        AnimationType = AppControls.WindowAnimationType.FromBottom,
                        Title = base.Title,
                        Content = this.usrBillPrintOption
                    };
                    this.dxZoom.Closed += new System.EventHandler(this.dxZoom_Closed);
                    this.dxZoom.ShowDialog();
                }

                else
                {
                    Enabledisablecontrol(false);
                    this.usrBillPrintOption = new BillPrintOption(" ");
                    this.usrBillPrintOption.Loaded += delegate(object Src, RoutedEventArgs e)
                    {
                        usrBillPrintOption.ccboOutput.ItemsSource = (from Y in (this.usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC
                                                                     select Y).Where(Z => Z.CValueMember != (PrintOutputSC.ExportToPDF).ToString() && Z.CValueMember != (PrintOutputSC.Email).ToString()).ToList();
                        AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher,
                        new Action(() =>
                        {
                            this.usrBillPrintOption.ccboOutput.Focus();
                        }));
                    };
                    // For "brMISReports1367" the three client-side groups show and the company
                    // group hides, with chkAlphaSel editable and STOCKAGEING as the file name. Any
                    // other option shows only the company group and defaults to BENSUM.
                    this.usrBillPrintOption.lytGrpClient.Visibility = (OptionName.Equals("brMISReports1367") ? System.Windows.Visibility.Visible : System.Windows.Visibility.Collapsed);
                    this.usrBillPrintOption.lytItemEntAcc.Visibility = (OptionName.Equals("brMISReports1367") ? System.Windows.Visibility.Visible : System.Windows.Visibility.Collapsed);
                    this.usrBillPrintOption.lytitmBrokageA.Visibility = System.Windows.Visibility.Collapsed;
                    this.usrBillPrintOption.lytitmBrokageB.Visibility = System.Windows.Visibility.Collapsed;
                    this.usrBillPrintOption.lytGrpCompany.Visibility = System.Windows.Visibility.Visible;
                    this.usrBillPrintOption.lytGrpSubClient.Visibility = (OptionName.Equals("brMISReports1367") ? System.Windows.Visibility.Visible : System.Windows.Visibility.Collapsed);
                    this.usrBillPrintOption.lytGrpReportOutput.Visibility = System.Windows.Visibility.Collapsed;
                    if (OptionName.Equals("brMISReports1367"))
                    {
                        this.usrBillPrintOption.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
                        ((DevExpress.Xpf.Editors.BaseEdit)(usrBillPrintOption.chkAlphaSel)).IsReadOnly = false;
                        ((DevExpress.Xpf.Editors.TextEditBase)(usrBillPrintOption.ctxtFilename)).Text = "STOCKAGEING";
                    }

                    else
                        ((DevExpress.Xpf.Editors.TextEditBase)(usrBillPrintOption.ctxtFilename)).Text = "BENSUM";


                    this.usrBillPrintOption.OkClickEvent += new System.EventHandler(this.usrBillPrintOption_OkClickEvent);
                    this.usrBillPrintOption.UDSClickEvent += new System.EventHandler(this.usrBillPrintOption_UDSClickEvent);
                    this.dxZoom = new AppControls.BaseDXWindow
                    {
                        _CurrActionControl = this.usrBillPrintOption.navPrintOk,
                        Top = 0.0,
                        Left = 0.0,
                        KeepPosition = false,
                        AnimationType = AppControls.WindowAnimationType.FromBottom,
                        Title = base.Title,
                        Content = this.usrBillPrintOption
                    };
                    this.dxZoom.Closed += new System.EventHandler(this.dxZoom_Closed);
                    this.dxZoom.ShowDialog();

                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }



        /// <summary>
        /// Undoes the print setup: it drops the dialog reference, empties the window's content and
        /// re-enables the inputs that were disabled before ShowDialog.
        /// </summary>
        private void dxZoom_Closed(object sender, EventArgs e)
        {
            usrBillPrintOption = null;
            this.dxZoom.Content = null;
            this.dxZoom.Close();
            Enabledisablecontrol(true);
        }


        #endregion

        #endregion

    }
}
