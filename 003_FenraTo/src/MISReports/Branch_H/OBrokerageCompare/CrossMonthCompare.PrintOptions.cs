/*
 * Runs the print dialog for a brokerage comparison report screen, where the string OptionType
 * selects which report variant is active. PrintClick logs a usage-history entry for that variant,
 * calls FillPrintOption to preset a fixed output file name and fill the column and output combo
 * boxes, and then shows a modal window whose OK action runs OkClick. OkClick checks the file name,
 * applies sorting and passes the chosen output to OptionSelect as a pair of strings. When the
 * window closes, CrossMonthPrintFile_Closed undoes the print state and clears the shared window
 * field CrossMonthPrintFile so the next PrintClick builds a fresh one.
 */
#region Namespaces

#region System

using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;

#endregion System

#region DevExpress

using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;

#endregion DevExpress

#region LDAddon


#endregion LDAddon

using AppControls;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.ReportDataProxy;
using FenraTo.MISReports;

#endregion Namespaces

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    /// <summary>
    /// Interaction logic for CrossMonthCompare.xaml 
    /// </summary>
    public partial class CrossMonthCompare : BaseControl
    {
        #region Methods

        /// <summary>
        /// Entry point for printing: logs the click, prepares the options, and then blocks in
        /// ShowDialog until the window closes, so CrossMonthPrintFile_Closed has already run by the
        /// time this method returns.
        /// </summary>
        private void PrintClick()
        {
            #region AddonHistory
            // Each block below compares OptionType with a different literal, so at most one of
            // them fires. An OptionType that matches none of them, such as DealerBrok1371, sends
            // no history entry, but the dialog still opens.
            if (OptionType == "PersonalAd2565")
            {
                // A new addon service client is created for every logged click and stored in
                // mOptionHistory, replacing any earlier one. The call is started asynchronously
                // with a null user state, and nothing here waits for it or handles its result.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Personal AddonII", "Extra Charges : Brokerage - Print Click", 2565, null);
            }
            if (OptionType == "ClientBrok913")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Client Brokerage Compare - Cash + derivatives - Print Click", 913, null);
            }
            if (OptionType == "ClientBrok915")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Client Brokerage Compare - Segment Wise TurnOver - Print Click", 915, null);
            }
            if (OptionType == "ClientBrok1120")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Client Brokerage Compare - Client Wise Cross Month TurnOver Camparison - Print Click", 1120, null);
            }
            if (OptionType == "ClientBrok1274")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Client Brokerage Compare - Extra Charges : Levis - Print Click", 1274, null);
            }
            if (OptionType == "ClientBrok1646")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Client Brokerage Compare - Scrip Wise Brokerage - Print Click", 1646, null);
            }
            if (OptionType == "ClientBrok1706")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Client Brokerage Compare - Instrument Wise Brokerage - Print Click", 1706, null);
            }
            if (OptionType == "MISReports547")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Scrip Brokerage Compare - Print Click", 547, null);
            }
            if (OptionType == "BranchHOBr927")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Branch-HO Brokerage Compare - Cash + Derivatives - Print Click", 927, null);
            }
            if (OptionType == "BranchHOBr929")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Branch-HO Brokerage Compare - Segment Wise TurnOver - Print Click", 929, null);
            }
            if (OptionType == "BranchHOBr1004")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Branch-HO Brokerage Compare - Daily Cumulative Comparision - Print Click", 1004, null);
            }
            if (OptionType == "BranchHOBr1122")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Branch-HO Brokerage Compare - Cross Month Comparison - Print Click", 1004, null);
            }
            if (OptionType == "famcomp991")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Family Brokerage Compare - Cash+Derivatives - Print Click", 991, null);
            }

            if (OptionType == "famcomp993")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Family Brokerage Compare - Segment Wise TurnOver - Print Click", 993, null);
            }
            if (OptionType == "famcomp1378")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Family Brokerage Compare - Cross Month Comparison - Print Click", 1378, null);
            }

            if (OptionType == "RegionalBr1320")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Regional Brokerage Compare - Cash+Derivatives - Print Click", 1320, null);
            }

            if (OptionType == "RegionalBr1322")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Regional Brokerage Compare - Segment Wise TurnOver - Print Click", 1322, null);
            }
            if (OptionType == "RegionalBr1324")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Regional Brokerage Compare - Daily Cumulative Comparison - Print Click", 1324, null);
            }
            if (OptionType == "RegionalBr1326")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Regional Brokerage Compare - Cross Month Comparison - Print Click", 1326, null);
            }
            if (OptionType == "zonebrok1332")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Zonal Brokerage Comparison - Cash + Derivatives - Print Click", 1332, null);
            }
            if (OptionType == "zonebrok1342")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Zonal Brokerage Comparison - Segment Wise Zonal Turnover - Print Click", 1342, null);
            }
            #endregion AddonHistory

            // The option lists and the file name must be filled before the window is built,
            // because the window shows bsyIndctr, and the combo boxes cbcData and cboOutPut that
            // FillPrintOption fills are set up before the user sees them.
            FillPrintOption();
            // A new window is created on every click. The field is set back to null in the Closed
            // handler, so no window object is reused between prints.
            CrossMonthPrintFile = new AppControls.BaseDXWindow();
            CrossMonthPrintFile.Title = Title + " Print Window";
            CrossMonthPrintFile.Top = 0;
            CrossMonthPrintFile.Left = 0;
            CrossMonthPrintFile.WindowStartupLocation = WindowStartupLocation.CenterScreen;
            CrossMonthPrintFile.ResizeMode = ResizeMode.NoResize;
            CrossMonthPrintFile.SizeToContent = SizeToContent.WidthAndHeight;
            CrossMonthPrintFile.HorizontalAlignment = HorizontalAlignment.Left;
            CrossMonthPrintFile.VerticalAlignment = VerticalAlignment.Center;
            // The busy indicator control becomes the window content, and
            // SizeToContent.WidthAndHeight sizes the non-resizable window to fit it.
            CrossMonthPrintFile.Content = bsyIndctr;

            CrossMonthMainFile.AnimationType = WindowAnimationType.Fade;
            // Links the OK control to this window so that the OK action belongs to the print
            // dialog.
            CrossMonthPrintFile._CurrActionControl = navCrudOK;
            // The OK callback always returns true after OkClick returns, whether OkClick produced
            // output or only showed the empty-file-name message.
            navCrudOK.OkFunc = () =>
            {
                OkClick();
                return true;
            };

            // Cleanup is subscribed before ShowDialog, because ShowDialog does not return until
            // the window has closed.
            CrossMonthPrintFile.Closed += CrossMonthPrintFile_Closed;
            CrossMonthPrintFile.ShowDialog();
        }

        /// <summary>
        /// Restores the screen after the print window closes, whatever the outcome of the print. It
        /// resets the busy flag, the timer and the copy count, and removes the report-service
        /// completion handlers so that a late reply from a previous print no longer reaches this
        /// screen.
        /// </summary>
        private void CrossMonthPrintFile_Closed(object sender, EventArgs e)
        {
            // Clears the busy state that a running print may have set, so that the indicator does
            // not stay busy the next time the window is opened.
            bsyIndctr.IsBusy = false;
            myFlipper.StopTimer();
            // Resets the copy count to one, so each new print dialog starts from a single copy.
            spnCopies.Text = "1";

            // The service client may never have been created if no report request was made, so the
            // handlers are only detached when it exists. Removing a handler that was never
            // attached has no effect.
            if (loRptCmnthSrv != null)
            {
                loRptCmnthSrv.getCrossmonthCompleted -= new EventHandler<getCrossmonthCompletedEventArgs>(loRptCmnthSrv_getCrossmonthCompleted);
                loRptCmnthSrv.getExtraLeviesCompleted -= new EventHandler<getExtraLeviesCompletedEventArgs>(loRptLevies_getExtraLeviesCompleted);
                loRptCmnthSrv.GetTurnoverCompleted -= new EventHandler<GetTurnoverCompletedEventArgs>(loRptSrv_GetTurnoverCompleted);
            }
            // Re-enables both print buttons and the input fields, and CheckEditClick re-applies
            // whatever the current check-box state requires.
            BtnBasic.EnableButton(ButtonType.FirstPrintButton, true);
            BtnBasic.EnableButton(ButtonType.PrintButton, true);
            TextEnableDisable(true);
            CheckEditClick();
            // Dropping the reference lets the next PrintClick build a new window.
            CrossMonthPrintFile = null;
        }


        /// <summary>
        /// Runs when OK is pressed in the print window. It requires a file name and then maps the
        /// selected index of cboOutPut to a pair of mode strings for OptionSelect.
        /// </summary>
        private void OkClick()
        {

            #region AddonHistory

            // Only the MISReports547 variant logs which output was picked. All the other variants
            // log only the earlier print click.
            if (OptionType.Equals("MISReports547"))
            {
                // Maps index 0 to "Printer", 1 to "File" and 2 to "Windows Preview". Any other
                // index, including -1 when nothing is selected, gives "DOS Preview".
                string PrintChoice = ((cboOutPut.SelectedIndex == 0) ? "Printer" : (cboOutPut.SelectedIndex == 1) ? "File" : (cboOutPut.SelectedIndex == 2) ? "Windows Preview" : "DOS Preview");
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Scrip Brokerage Compare - Print - " + PrintChoice + " Click", 547, null);
            }
            #endregion AddonHistory

            // FillPrintOption normally fills this read-only box. An OptionType that reaches its
            // default case leaves the earlier text unchanged, so the box can still be empty here,
            // which stops the print and shows a message focused on the box.
            if (ctxtFilename.Text == string.Empty)
            {
                MessageHelper.Show("File Name cannot be left Empty", "Message", ctxtFilename);
            }
            else
            {
                // Sorting is applied before OptionSelect, so the chosen sort is in place when the
                // output is produced.
                SelectSorting();
                // Index 0 sends ("Printer", "Printer"), 1 sends ("Printer", "File"), 2 sends
                // ("Printer", "Preview") and 3 sends ("Preview", ""). An index outside 0 to 3,
                // such as -1, matches no branch, so OK does nothing beyond the optional history
                // call.
                if (cboOutPut.SelectedIndex == 0)
                {
                    OptionSelect("Printer", "Printer");
                }
                else if (cboOutPut.SelectedIndex == 1)
                {
                    OptionSelect("Printer", "File");
                }
                else if (cboOutPut.SelectedIndex == 2)
                {
                    OptionSelect("Printer", "Preview");
                }
                else if (cboOutPut.SelectedIndex == 3)
                {
                    OptionSelect("Preview", "");
                }
            }
        }

        /// <summary>
        /// Builds the two print-option lists for the current OptionType and presets the output file
        /// name. Ecode2 holds the column and sort choices shown in cbcData, and Ecode holds the
        /// four output targets shown in cboOutPut. Both lists are created anew on each call, so
        /// repeated prints do not build up duplicate entries.
        /// </summary>
        public void FillPrintOption()
        {
            try
            {
                // The file name is fixed by the report variant below, and the user cannot edit it.
                ctxtFilename.IsReadOnly = true;
                Ecode2 = new List<Model.tblld>();
                // Each case sets a fixed file name and adds the first, variant-specific entries to
                // Ecode2. Several cases share a body, and inner checks on OptionType then pick the
                // name that differs between them.
                switch (OptionType)
                {
                    case "BranchHOBr1122":
                    case "BranchHOBr1004":

                        ctxtFilename.Text = "BRCRDET";
                        Ecode2.Add(new Model.tblld { Str1 = "Branch" });
                        break;

                    // For ClientBrok1706, tnReportOutput is read from cbcData before cbcData is
                    // refilled further down. It therefore takes the selection from the list as it
                    // stood before this call: index 0 gives "CodeWise" and 1 gives "NameWise". Any
                    // other index leaves tnReportOutput unchanged.
                    case "ClientBrok1706":

                        ctxtFilename.Text = "INSTTURN";
                        Ecode2.Add(new Model.tblld { Str1 = "Code Wise" });
                        Ecode2.Add(new Model.tblld { Str1 = "Client Name" });

                        if (cbcData.SelectedIndex == 0)
                        {
                            tnReportOutput = "CodeWise";
                            break;
                        }
                        else if (cbcData.SelectedIndex == 1)
                        {
                            tnReportOutput = "NameWise";
                        }

                        break;

                    case "DealerBrok1371":
                        ctxtFilename.Text = "DRCRDET";
                        Ecode2.Add(new Model.tblld { Str1 = "Dealer" });
                        break;

                    case "RegionalBr1324":
                    case "RegionalBr1326":
                        ctxtFilename.Text = "RGCRDET";
                        Ecode2.Add(new Model.tblld { Str1 = "Region" });
                        break;

                    case "zonebrok1344":
                    case "zonebrok1346":
                        ctxtFilename.Text = "ZOCRDET";
                        Ecode2.Add(new Model.tblld { Str1 = "Zone" });
                        break;

                    case "famcomp1378":
                        ctxtFilename.Text = "FACRDET";
                        Ecode2.Add(new Model.tblld { Str1 = "Family" });
                        break;

                    case "Introducer1988":
                        ctxtFilename.Text = "INCRDET";

                        Ecode2.Add(new Model.tblld { Str1 = "Introducer" });
                        break;

                    case "Teambrok1992":
                        ctxtFilename.Text = "TECRDET";
                        Ecode2.Add(new Model.tblld { Str1 = "Team Leader" });
                        break;

                    case "ClientBrok1120":
                        ctxtFilename.Text = "CLCRDET";
                        Ecode2.Add(new Model.tblld { Str1 = "Client Code" });
                        Ecode2.Add(new Model.tblld { Str1 = "Client Name" });
                        break;

                    // These five variants share the same trailing column list and differ only in
                    // their file name and first column. For example, ClientTurn582 gives "SCBIFUR"
                    // and seven entries: Company Name, Jobbing, Delivery, Futures, Options, Total
                    // Volume and Code Wise.
                    case "ClientTurn580":
                    case "ClientTurn582":
                    case "ClientTurn1654":
                    case "FamilyWise377":
                    case "SubGroupWi930":
                        // These are separate checks rather than an else chain, but each compares
                        // OptionType with different literals, so exactly one of them sets the name
                        // and first column for each of the five cases.
                        if ((OptionType == "ClientTurn580") || OptionType == "ClientTurn1654")
                        {
                            ctxtFilename.Text = "CLBIFUR";
                            Ecode2.Add(new Model.tblld { Str1 = "Client Name" });
                        }
                        if (OptionType == "FamilyWise377")
                        {
                            ctxtFilename.Text = "FABIFUR";
                            Ecode2.Add(new Model.tblld { Str1 = "Client Name" });
                        }
                        if (OptionType == "SubGroupWi930")
                        {
                            ctxtFilename.Text = "SUBIFUR";
                            Ecode2.Add(new Model.tblld { Str1 = "Client Name" });
                        }
                        if (OptionType == "ClientTurn582")
                        {
                            ctxtFilename.Text = "SCBIFUR";
                            Ecode2.Add(new Model.tblld { Str1 = "Company Name" });
                        }
                        // The shared columns are added after the variant-specific first entry, so
                        // that entry is always at index 0.
                        Ecode2.Add(new Model.tblld { Str1 = "Jobbing" });
                        Ecode2.Add(new Model.tblld { Str1 = "Delivery" });
                        Ecode2.Add(new Model.tblld { Str1 = "Futures" });
                        Ecode2.Add(new Model.tblld { Str1 = "Options" });
                        Ecode2.Add(new Model.tblld { Str1 = "Total Volume" });
                        Ecode2.Add(new Model.tblld { Str1 = "Code Wise" });
                        break;

                    case "ClientBrok913":
                        ctxtFilename.Text = "CLBRCOMP";
                        Ecode2.Add(new Model.tblld { Str1 = "Client Name" });
                        break;

                    case "MISReports547":
                        ctxtFilename.Text = "SCBRCOMP";
                        Ecode2.Add(new Model.tblld { Str1 = "Company Name" });
                        break;

                    case "BranchHOBr927":
                        ctxtFilename.Text = "BRBIFUR";
                        Ecode2.Add(new Model.tblld { Str1 = "Branch Name" });
                        break;

                    case "famcomp991":
                        ctxtFilename.Text = "FABRFUR";
                        Ecode2.Add(new Model.tblld { Str1 = "Family Name" });
                        break;

                    case "RegionalBr1320":
                        ctxtFilename.Text = "ROBRBIFR";
                        Ecode2.Add(new Model.tblld { Str1 = "Region Name" });
                        break;

                    case "zonebrok1332":
                        ctxtFilename.Text = "ZOBRBIFR";
                        Ecode2.Add(new Model.tblld { Str1 = "Zone Name" });
                        break;

                    case "DealerBrok1369":
                        ctxtFilename.Text = "DEBRFUR";
                        Ecode2.Add(new Model.tblld { Str1 = "Dealer Name" });
                        break;

                    case "ClientBrok2924":
                    case "ClientBrok2924Zoom":
                        ctxtFilename.Text = "DELRPER";
                        Ecode2.Add(new Model.tblld { Str1 = "Dealer Name" });
                        break;

                    case "Teambrok1990":
                        ctxtFilename.Text = "TEBRFUR";
                        Ecode2.Add(new Model.tblld { Str1 = "Team Leader Name" });
                        break;

                    case "Introducer1986":
                        ctxtFilename.Text = "INBRFUR";
                        Ecode2.Add(new Model.tblld { Str1 = "Introducer Name" });
                        break;

                    case "Introducer1407":
                        ctxtFilename.Text = "INBRFUR";
                        Ecode2.Add(new Model.tblld { Str1 = "Introducer Name" });
                        break;

                    case "Teambrok1412":
                        ctxtFilename.Text = "TEBRFUR";
                        Ecode2.Add(new Model.tblld { Str1 = "Team Leader" });
                        break;

                    case "FirmBroker555":
                        ctxtFilename.Text = "FBBRCOMP";

                        Ecode2.Add(new Model.tblld { Str1 = "Datewise" });
                        Ecode2.Add(new Model.tblld { Str1 = "Gross Turnover" });
                        Ecode2.Add(new Model.tblld { Str1 = "Net Turnover" });
                        Ecode2.Add(new Model.tblld { Str1 = "Brokerage" });
                        Ecode2.Add(new Model.tblld { Str1 = "Yield" });
                        break;

                    case "FirmBroker557":
                        ctxtFilename.Text = "DTTUBR";
                        Ecode2.Add(new Model.tblld { Str1 = "Datewise" });
                        Ecode2.Add(new Model.tblld { Str1 = "Client Name" });
                        break;

                    case "FirmBroker922":
                        ctxtFilename.Text = "DTSEG";
                        Ecode2.Add(new Model.tblld { Str1 = "Date" });
                        Ecode2.Add(new Model.tblld { Str1 = "Cash Purchases" });
                        Ecode2.Add(new Model.tblld { Str1 = "Cash Sales" });
                        Ecode2.Add(new Model.tblld { Str1 = "Cash Total" });
                        Ecode2.Add(new Model.tblld { Str1 = "Cash Brok" });
                        Ecode2.Add(new Model.tblld { Str1 = "Der Purchases" });
                        Ecode2.Add(new Model.tblld { Str1 = "Der Sales" });
                        Ecode2.Add(new Model.tblld { Str1 = "Der Total" });
                        Ecode2.Add(new Model.tblld { Str1 = "Der Brok" });
                        Ecode2.Add(new Model.tblld { Str1 = "Total Turnover" });
                        Ecode2.Add(new Model.tblld { Str1 = "Total Brok" });
                        break;

                    // These four segment-wise variants each get one name column followed by ten
                    // cash, derivative and total columns and then "Code Wise". For example,
                    // BranchHOBr929 gives "BRSEFUR" and twelve entries. The else branch covers
                    // ClientBrok915 with "SETUFUR".
                    case "BranchHOBr929":
                    case "ClientBrok915":
                    case "RegionalBr1322":
                    case "zonebrok1342":

                        if (OptionType == "BranchHOBr929")
                        {
                            ctxtFilename.Text = "BRSEFUR";
                            Ecode2.Add(new Model.tblld { Str1 = "Branch Name" });
                        }
                        else if (OptionType == "RegionalBr1322")
                        {
                            ctxtFilename.Text = "RGSEFUR";
                            Ecode2.Add(new Model.tblld { Str1 = "Region Name" });
                        }
                        else if (OptionType == "zonebrok1342")
                        {
                            ctxtFilename.Text = "ZOSEFUR";
                            Ecode2.Add(new Model.tblld { Str1 = "Zonal Name" });
                        }
                        else
                        {
                            ctxtFilename.Text = "SETUFUR";
                            Ecode2.Add(new Model.tblld { Str1 = "Client Name" });
                        }
                        Ecode2.Add(new Model.tblld { Str1 = "Cash Purchases" });
                        Ecode2.Add(new Model.tblld { Str1 = "Cash Sales" });
                        Ecode2.Add(new Model.tblld { Str1 = "Cash Total" });
                        Ecode2.Add(new Model.tblld { Str1 = "Cash Brok" });
                        Ecode2.Add(new Model.tblld { Str1 = "Der Purchases" });
                        Ecode2.Add(new Model.tblld { Str1 = "Der Sales" });
                        Ecode2.Add(new Model.tblld { Str1 = "Der Total" });
                        Ecode2.Add(new Model.tblld { Str1 = "Der Brok" });
                        Ecode2.Add(new Model.tblld { Str1 = "Total Turnover" });
                        Ecode2.Add(new Model.tblld { Str1 = "Total Brok" });
                        Ecode2.Add(new Model.tblld { Str1 = "Code Wise" });
                        break;

                    case "ClientBrok1646":
                        ctxtFilename.Text = "CLSCDET";
                        Ecode2.Add(new Model.tblld { Str1 = "Client Name" });
                        break;

                    // The two levies variants share the file name "EXLEV" and two client columns.
                    case "ClientBrok1274":
                    case "PersonalAd2565":
                        ctxtFilename.Text = "EXLEV";
                        Ecode2.Add(new Model.tblld { Str1 = "Client Code" });
                        Ecode2.Add(new Model.tblld { Str1 = "Client Name" });
                        break;

                    case "MISReports1002":
                        ctxtFilename.Text = "TETODET";
                        Ecode2.Add(new Model.tblld { Str1 = "Terminal" });
                        Ecode2.Add(new Model.tblld { Str1 = "Gross Purchase" });
                        Ecode2.Add(new Model.tblld { Str1 = "Gross Sales" });
                        Ecode2.Add(new Model.tblld { Str1 = "Net Valuation" });
                        Ecode2.Add(new Model.tblld { Str1 = "Total Volume" });
                        Ecode2.Add(new Model.tblld { Str1 = "Brokerage" });
                        break;

                    case "famcomp993":
                        ctxtFilename.Text = "FABRFUR";
                        Ecode2.Add(new Model.tblld { Str1 = "Family Name" });
                        break;

                    // An unlisted OptionType leaves the file name as it was and adds nothing here.
                    // Because it is not in the exclusion list below, it still gets the six generic
                    // entries.
                    default:
                        break;
                }
                // Every OptionType not named in this list gets six generic columns appended after
                // its variant-specific entries. For example, MISReports547 ends with seven entries
                // (Company Name plus the six), while ClientBrok1120 is listed and keeps only
                // Client Code and Client Name.
                if (OptionType != "BranchHOBr1122" && OptionType != "DealerBrok1371" && OptionType != "RegionalBr1326" && OptionType != "zonebrok1346" && OptionType != "famcomp1378" && OptionType != "Introducer1988" && OptionType != "Teambrok1988" && OptionType != "ClientBrok1120" && OptionType != "ClientBrok915" && OptionType != "BranchHOBr929" && OptionType != "zonebrok1342" && OptionType != "RegionalBr1322" && OptionType != "FirmBroker555" && OptionType != "ClientBrok1706" && OptionType != "ClientBrok1274" && OptionType != "PersonalAd2565" && OptionType != "ClientTurn580" && OptionType != "MISReports1002" && OptionType != "ClientTurn582" && OptionType != "FamilyWise377" && OptionType != "SubGroupWi930" && OptionType != "ClientTurn1654" && OptionType != "BranchHOBr1004" && OptionType != "RegionalBr1324" && OptionType != "zonebrok1344" && OptionType != "FirmBroker922")
                {
                    Ecode2.Add(new Model.tblld { Str1 = "Gross Purchase" });
                    Ecode2.Add(new Model.tblld { Str1 = "Gross Sales" });
                    Ecode2.Add(new Model.tblld { Str1 = "Net Valuation" });
                    Ecode2.Add(new Model.tblld { Str1 = "Total Volume" });
                    Ecode2.Add(new Model.tblld { Str1 = "Brokerage" });
                    Ecode2.Add(new Model.tblld { Str1 = "Code Wise" });
                }
                // Both the stored value and the shown text come from Str1, so the selection is
                // identified by its label.
                cbcData.ValueMember = "Str1";
                cbcData.DisplayMember = "Str1";
                // The selected index is set before ItemsSource is assigned from the new list.
                cbcData.SelectedIndex = 0;
                cbcData.ItemsSource = Ecode2;

                
                // The output list is rebuilt on each call with four fixed entries in a fixed
                // order. OkClick acts on the index, not on the text, so the order of these entries
                // decides which OptionSelect arguments are used.
                Ecode = new List<Model.tblld>();
                Ecode.Add(new Model.tblld { Str1 = "Printer" });
                Ecode.Add(new Model.tblld { Str1 = "File" });
                Ecode.Add(new Model.tblld { Str1 = "Dos Preview" });
                Ecode.Add(new Model.tblld { Str1 = "Window Preview" });
                cboOutPut.ValueMember = "Str1";
                cboOutPut.DisplayMember = "Str1";
                cboOutPut.SelectedIndex = 0;
                cboOutPut.ItemsSource = Ecode;
                // Focus is queued on the dispatcher rather than set directly, so it runs after the
                // current work finishes, when the print window has been shown.
                Dispatcher.BeginInvoke(() => cboOutPut.Focus());
            }
            catch (Exception err)
            {
                // Any exception while filling the lists is shown as a message and not rethrown.
                // The lists and the file name may then be only partly set when the window opens.
                MessageHelper.Show(err.Message);
            }
        }


        #endregion Methods


    }
}
