/*
 * Drives the print dialog of the trial balance screen. A print click opens a modal window whose
 * content is the busy-indicator panel. Either the zoom branch or FillPrintOption sets the report
 * number, default file name and visible controls for the current OptionType, and GetOutputType
 * fills the output, status, segment and sort combo boxes. When the user confirms, navCrudOK's
 * OkFunc calls OkClick, which turns the sort choice into tnReportOutput through SortingSelection
 * and passes the chosen output to ZoomSelect or OptionSelect. The remaining handlers control which
 * fields each output choice enables, drive the branch and region lookups, and move focus between
 * the report combo and the OK button.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using Model;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using DevExpress.Utils;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Core;
using MessageBox = AppControls.MessageHelper;
using System.Windows.Threading;
using System.Security.Permissions;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for TrialBalance.xaml
    /// </summary>
    public partial class TrialBalance : BaseControl, IBaseControl
    {
        /// <summary>
        /// Builds and shows the print window for the current OptionType. PeriodicBlZoom gets a
        /// centred, fixed-size window sized to its content with file name BLREPORT, and only its
        /// combo lists are filled. Every other type except FinancialS203 first runs
        /// FillPrintOption. FinancialS203 opens no window at all.
        /// </summary>
        private void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {
            CallOptionHistory(OptionType, "Print Click");
            if (OptionType == "PeriodicBlZoom")
            {
                TrialBalancePrintFile = new BaseDXWindow();
                TrialBalancePrintFile.Title = Title + " Print Window";
                TrialBalancePrintFile.Top = 0;
                TrialBalancePrintFile.Left = 0;
                TrialBalancePrintFile.WindowStartupLocation = WindowStartupLocation.CenterScreen;
                TrialBalancePrintFile.ResizeMode = System.Windows.ResizeMode.NoResize;
                TrialBalancePrintFile.SizeToContent = SizeToContent.WidthAndHeight;
                TrialBalancePrintFile.HorizontalAlignment = HorizontalAlignment.Left;
                TrialBalancePrintFile.VerticalAlignment = VerticalAlignment.Center;
                // The existing busy-indicator panel instance becomes the window content, so each
                // print window shows the same controls and their current values.
                TrialBalancePrintFile.Content = bsyIndctrs;
                ctxtFilename.Text = "BLREPORT";
                // BeginInvoke queues the focus call. It runs once the dialog's message loop is
                // going inside ShowDialog, after the combo box is part of the shown window.
                Dispatcher.BeginInvoke(() =>
                {
                    cboOutPut.Focus();
                });
                GetOutputType();
                // OkFunc must be set before ShowDialog because ShowDialog blocks until the window
                // closes, and the OK button has to call OkClick while the dialog is open.
                navCrudOK.OkFunc = () => { OkClick(); return true; };
                // ShowDialog blocks, so the statements after it run only after the dialog has been
                // closed.
                TrialBalancePrintFile.ShowDialog();
                TrialBalancePrintFile.Closed += (Object Sender, EventArgs Res) => { TrialBalancePrintFile = null; };
                navCrudOK.OkFunc = () => { OkClick(); return true; };
                TrialBalanceFile.Closed += TrialBalanceFile_Closed;
                TrialBalanceFile._CurrActionControl = navCrudOK;
            }
            else
            {
                if (OptionType != "FinancialS203")
                {
                    // FillPrintOption sets the report number and file name and calls GetOutputType
                    // before the window is created, so the dialog opens with its lists already
                    // filled.
                    FillPrintOption();
                    TrialBalancePrintFile = new BaseDXWindow();
                    TrialBalancePrintFile._CurrActionControl = navCrudOK;
                    TrialBalancePrintFile.Title = Title + " Print Window";
                    TrialBalancePrintFile.Content = bsyIndctrs;
                    navCrudOK.OkFunc = () => { OkClick(); return true; };
                    TrialBalancePrintFile.ShowDialog();
                    TrialBalancePrintFile.Closed += (Object Sender, EventArgs Res) => { TrialBalancePrintFile = null; };
                }
            }
        }

        /// <summary>
        /// Resets the screen after the report window closes. It clears the busy flag, re-enables
        /// text input, and stops the flipper timer only when a flipper exists. It then runs
        /// CheckEditClick, DisposeDos and re-enables the DOS options.
        /// </summary>
        private void TrialBalanceFile_Closed(object sender, EventArgs e)
        {
            bsyIndctrs.IsBusy = false;
            TextEnable();
            if (myFlipper != null)
                myFlipper.StopTimer();
            CheckEditClick();
            DisposeDos();
            DosOptionEnable(true);
        }
        /// <summary>
        /// Maps the status text and the sort index to the report key in tnReportOutput. For
        /// example, status "Debtors" with index 2 ("Decreasing Balance") gives "DebtorsBal". "All
        /// Clients" or any other text falls to the plain keys, so index 2 gives "De". An index
        /// outside 0 to 2, such as -1 with nothing selected, leaves tnReportOutput at its previous
        /// value.
        /// </summary>
        private void SortingSelection()
        {
            if (cbcStatus.Text == "Debtors")
            {
                if (cbcReport.SelectedIndex == 0)
                {
                    tnReportOutput = "DebtorsAlpha";
                }
                else if (cbcReport.SelectedIndex == 2)
                {
                    tnReportOutput = "DebtorsBal";
                }
                else if (cbcReport.SelectedIndex == 1)
                {
                    tnReportOutput = "DebtorsCode";
                }
            }
            else if (cbcStatus.Text == "Creditors")
            {
                if (cbcReport.SelectedIndex == 0)
                {
                    tnReportOutput = "CreditorsAlpha";
                }
                else if (cbcReport.SelectedIndex == 2)
                {
                    tnReportOutput = "CreditorsBal";
                }
                else if (cbcReport.SelectedIndex == 1)
                {
                    tnReportOutput = "CreditorsCode";
                }
            }
            else
            {
                if (cbcReport.SelectedIndex == 0)
                {
                    tnReportOutput = "Alpha";
                }

                if (cbcReport.SelectedIndex == 1)
                {
                    tnReportOutput = "Code";
                }

                if (cbcReport.SelectedIndex == 2)
                {
                    tnReportOutput = "De";
                }
            }
        }
        /// <summary>
        /// Runs when the dialog's OK is confirmed. The zoom type trims and upper-cases the output
        /// text, so "Window Preview" in any case maps to "Preview" and every other choice maps to
        /// "Print". Other types check the file name, resolve the sort key and dispatch on the
        /// output index.
        /// </summary>
        private void OkClick()
        {
            try
            {
                if (OptionType == "PeriodicBlZoom")
                {
                    SortingSelection();
                    ZoomSelect(cboOutPut.Text.Trim().ToUpper() == "WINDOW PREVIEW" ? "Preview" : "Print", "");
                }
                else
                {
                    // The comparison is exact and case-sensitive. The busy flag is cleared before
                    // returning so the indicator does not stay on after the rejected click.
                    if (ctxtFilename.Text == string.Empty && cboOutPut.Text == "File")
                    {
                        MessageBox.Show("File Name cannot be left Empty", "Message", ctxtFilename);
                        bsyIndctrs.IsBusy = false;
                        return;
                    }
                    if (ctxtFilename.Text == string.Empty)
                    {
                        // For non-file outputs an empty name falls back to CLFARPT, so
                        // OptionSelect always receives a name.
                        ctxtFilename.Text = "CLFARPT";
                    }
                    // This must run before OptionSelect so the report key matches the combos as
                    // they stand at the moment OK is pressed.
                    SortingSelection();
                    // The indexes follow the list order in GetOutputType: 0 Print gives
                    // ("Print","Print"), 1 File gives ("Print","File"), 2 Dos Preview gives
                    // ("Print","Preview") and 3 Window Preview gives ("Preview",""). Any other
                    // index does nothing.
                    if (cboOutPut.SelectedIndex == 0)
                    {
                        OptionSelect("Print", "Print");
                    }
                    else if (cboOutPut.SelectedIndex == 1)
                    {
                        OptionSelect("Print", "File");
                    }
                    else if (cboOutPut.SelectedIndex == 2)
                    {
                        OptionSelect("Print", "Preview");
                    }
                    else if (cboOutPut.SelectedIndex == 3)
                    {
                        OptionSelect("Preview", "");
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure is shown to the user, and the busy indicator is switched off so the
                // screen stays usable.
                MessageBox.Show(ex.Message);
                bsyIndctrs.IsBusy = false;
            }
        }

        /// <summary>
        /// Configures the dialog for the current OptionType. Each case sets lcReportNo and the
        /// default file name, and most also toggle the status label and the breakup check box. A
        /// type with no matching case keeps whatever values were set before, but the combo lists
        /// are still filled.
        /// </summary>
        private void FillPrintOption()
        {
            try
            {
                // The file name starts read-only. cboOutPut_SelectedIndexChanged unlocks it only
                // when File is chosen.
                ctxtFilename.IsReadOnly = true;
                switch (OptionType)
                {
                    case "MainReport538":
                        lcReportNo = "272";
                        lblStatus.Visibility = Visibility.Collapsed;
                        chkBreakup.Visibility = Visibility.Visible;
                        lblBreakup.Visibility = Visibility.Visible;
                        ctxtFilename.Text = "TBREPORT";
                        break;
                    case "PersonalAd2670":
                        lcReportNo = "400";
                        lblStatus.Visibility = Visibility.Collapsed;
                        chkBreakup.Visibility = Visibility.Visible;
                        lblBreakup.Visibility = Visibility.Visible;
                        ctxtFilename.Text = "TBREPORT";
                        break;
                    case "MultiFirmC1136":
                        lcReportNo = "271";
                        lblStatus.Visibility = Visibility.Collapsed;
                        chkBreakup.Visibility = Visibility.Collapsed;
                        lblBreakup.Visibility = Visibility.Collapsed;
                        ctxtFilename.Text = "MULTITRIAL";
                        break;
                    case "FinancialS200":
                        lcReportNo = "266";
                        lblStatus.Visibility = Visibility.Visible;
                        chkBreakup.Visibility = Visibility.Visible;
                        lblBreakup.Visibility = Visibility.Visible;
                        ctxtFilename.Text = "CLFARPT";
                        break;
                    case "SubBrokerW438":
                        lcReportNo = "1001";
                        lblStatus.Visibility = Visibility.Visible;
                        chkBreakup.Visibility = Visibility.Visible;
                        lblBreakup.Visibility = Visibility.Visible;
                        ctxtFilename.Text = "CLFARPT";
                        break;
                    case "FinancialS202":
                    case "CashBankDe946":
                        // These two types share one case and are told apart inside it. Each sets
                        // its own report number, file name and main heading, and both show the
                        // segment selector. The breakup controls keep their current visibility.
                        if (OptionType == "FinancialS202")
                        {
                            lcReportNo = "267";
                            ctxtFilename.Text = "CUFODRCR";
                            lcMainHeading = "CLIENT'S";
                        }
                        else
                        {
                            lcReportNo = "270";
                            ctxtFilename.Text = "BANKDRCR";
                            lcMainHeading = "BANK ACCOUNT'S";
                        }
                        lblStatus.Visibility = Visibility.Visible;
                        segselection.Visibility = Visibility.Visible;
                        break;
                    case "AccountGro441":
                        lcReportNo = "269";
                        lblStatus.Visibility = Visibility.Visible;
                        chkBreakup.Visibility = Visibility.Visible;
                        lblBreakup.Visibility = Visibility.Visible;
                        ctxtFilename.Text = "ACFARPT";
                        break;
                    case "StockExcha169":
                        lcReportNo = "036";
                        lblStatus.Visibility = Visibility.Visible;
                        chkBreakup.Visibility = Visibility.Visible;
                        lblBreakup.Visibility = Visibility.Visible;
                        ctxtFilename.Text = "EXFARPT";
                        break;
                    case "FinancialS1203":
                        // Only the report number and file name change for this type. GetOutputType
                        // also gives it "Debit-Credit" as its third sort choice.
                        lcReportNo = "268";
                        ctxtFilename.Text = "CLFAEX";
                        break;
                }
                Dispatcher.BeginInvoke(() =>
                  {
                      cboOutPut.Focus();
                  });
                // The lists are filled after the switch, so every type, matched or not, gets fresh
                // combo contents.
                GetOutputType();
            }
            catch (Exception ex)
            {
                bsyIndctrs.IsBusy = false;
                MessageBox.Show(ex.Message);
            }
        }
        /// <summary>
        /// Adjusts the dialog to the chosen output. The outer check ignores -1 and any index above
        /// 3. Print and File enable the copies spinner, and only File makes the file name editable.
        /// The two previews disable copies and do not update lcReportSelect, so it keeps its
        /// previous value.
        /// </summary>
        private void cboOutPut_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboOutPut.SelectedIndex == 0 || cboOutPut.SelectedIndex == 1 || cboOutPut.SelectedIndex == 2 || cboOutPut.SelectedIndex == 3)
                {
                    if (cboOutPut.SelectedIndex == 0)
                    {
                        lcReportSelect = "Print";
                        lblNoOfCopies.IsEnabled = true;
                        spnCopies.IsEnabled = true;
                        ctxtFilename.IsReadOnly = true;
                    }
                    else if (cboOutPut.SelectedIndex == 1)
                    {
                        lcReportSelect = "File";
                        lblNoOfCopies.IsEnabled = true;
                        spnCopies.IsEnabled = true;
                        ctxtFilename.IsReadOnly = false;
                    }
                    else
                    {
                        lblNoOfCopies.IsEnabled = false;
                        spnCopies.IsEnabled = false;
                        ctxtFilename.IsReadOnly = true;
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors here are written to the error log, not shown, so a selection change never
                // raises a dialog.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Fills the four combo boxes from tblld rows. The output list uses Str1 and the other
        /// lists use Str2. Defaults are Print, All Clients, Both Segment (index 2) and
        /// Alphabetical.
        /// </summary>
        public void GetOutputType()
        {
            List<tblld> outPut = new List<tblld>();
            outPut.Add(new tblld { Str1 = "Print" });
            outPut.Add(new tblld { Str1 = "File" });
            outPut.Add(new tblld { Str1 = "Dos Preview" });
            outPut.Add(new tblld { Str1 = "Window Preview" });
            cboOutPut.ValueMember = "Str1";
            cboOutPut.DisplayMember = "Str1";
            // This item order is the index contract used by OkClick and
            // cboOutPut_SelectedIndexChanged. Reordering the items changes which output each index
            // triggers.
            cboOutPut.SelectedIndex = 0;
            cboOutPut.ItemsSource = outPut;

            List<tblld> outPut1 = new List<tblld>();
            outPut1.Add(new tblld { Str2 = "All Clients" });
            outPut1.Add(new tblld { Str2 = "Debtors" });
            outPut1.Add(new tblld { Str2 = "Creditors" });

            cbcStatus.ValueMember = "Str2";
            cbcStatus.DisplayMember = "Str2";
            cbcStatus.SelectedIndex = 0;
            cbcStatus.ItemsSource = outPut1;

            List<tblld> outPut2 = new List<tblld>();
            outPut2.Add(new tblld { Str2 = "Cash Segment" });
            outPut2.Add(new tblld { Str2 = "Derivatives Segment" });
            outPut2.Add(new tblld { Str2 = "Both Segment" });

            cbcSegement.ValueMember = "Str2";
            cbcSegement.DisplayMember = "Str2";
            cbcSegement.ItemsSource = outPut2;
            cbcSegement.SelectedIndex = 2;

            List<tblld> outPut3 = new List<tblld>();
            outPut3.Add(new tblld { Str2 = "Alphabetical" });
            outPut3.Add(new tblld { Str2 = "Codewise" });
            // Only the label of the third sort item changes. It stays at index 2, so
            // SortingSelection still maps it to the balance-order keys.
            if (OptionType == "FinancialS1203")
                outPut3.Add(new tblld { Str2 = "Debit-Credit" });
            else
                outPut3.Add(new tblld { Str2 = "Decreasing Balance" });

            cbcReport.ValueMember = "Str2";
            cbcReport.DisplayMember = "Str2";
            cbcReport.SelectedIndex = 0;
            cbcReport.ItemsSource = outPut3;
            this.Dispatcher.BeginInvoke(() =>
            {
                cboOutPut.Focus();
            });
        }
        /// <summary>
        /// Copies the branch list with ToList before handing it to DataSelection. A null
        /// ItemsSource makes ToList throw, and a different list type makes the cast throw.
        /// </summary>
        private void leBranch_PopupOpened(object sender, RoutedEventArgs e)
        {
            var _BranchData = ((List<GetBranchMaster>)leBranch.ItemsSource).ToList();
            DataSelection.leBranchPopupClosed(leBranch, leRegion, _BranchData);
        }
        private void leBranch_PartSorting(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
        }
        private void leRegion_Part_Sorting(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
        }
        /// <summary>
        /// Clears NSelect on every branch in _Branchcode before the region handling runs, so no
        /// earlier branch choice carries over. The query is evaluated during the foreach.
        /// </summary>
        private void leRegion_PopupOpened(object sender, RoutedEventArgs e)
        {
            var mSelectNone = from item in _Branchcode
                              where item.NSelect == true
                              select item;
            foreach (var item in mSelectNone)
                item.NSelect = false;
            DataSelection.leRegionPopupClosed(leBranch, leRegion, _Branchcode, _Regioncode);
        }
        /// <summary>
        /// Down opens the region popup and fills the text with the first region code. First throws
        /// if _Regioncode is empty. Handled stops the key from being processed any further.
        /// </summary>
        private void leRegion_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Down)
            {
                edit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                ((PopupBaseEdit)edit).ShowPopup();
                leRegion.Text = _Regioncode.First().CROCODE;
                e.Handled = true;
            }
        }
        /// <summary>
        /// Does the same for branches, using the first branch code in _Branchcode. This also throws
        /// when the list is empty.
        /// </summary>
        private void leBranch_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Down)
            {
                edit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                ((PopupBaseEdit)edit).ShowPopup();
                leBranch.Text = _Branchcode.First().BRANCHCODE;
                e.Handled = true;
            }
        }

        /// <summary>
        /// When the status label is not visible, as with MainReport538, PersonalAd2670 or
        /// MultiFirmC1136, leaving the report combo moves focus to OK and colours its text orange
        /// to mark it.
        /// </summary>
        private void cbcReport_LostFocus(object sender, RoutedEventArgs e)
        {
            if (lblStatus.IsVisible == false)
            {
                this.Dispatcher.BeginInvoke(() =>
                {
                    navCrudOK.Focus();
                });
                navCrudOK.Foreground = new SolidColorBrush(Colors.Orange);
            }
        }

        /// <summary>
        /// This is the other half of that focus loop: leaving OK sends focus back to the output
        /// combo and makes the OK text transparent again.
        /// </summary>
        private void navCrudOK_LostFocus(object sender, RoutedEventArgs e)
        {
            if (lblStatus.IsVisible == false)
            {
                this.Dispatcher.BeginInvoke(() =>
                {
                    cboOutPut.Focus();
                });
                navCrudOK.Foreground = new SolidColorBrush(Colors.Transparent);
            }

        }
        /// <summary>
        /// Only sets ShowShortcutKeyInfo to true.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
    }
}
