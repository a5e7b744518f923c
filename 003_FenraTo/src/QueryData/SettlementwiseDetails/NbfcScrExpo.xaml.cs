/*
 * Backs a WPF screen that lists NBFC single scrip exposure rows in a DevExpress grid and can send
 * the same query to a print, file, DOS preview or window report path. The constructor builds the
 * grid columns, wires the toolbar delegates and starts an asynchronous load of branch, region and
 * zone masters; the completion handler for that load fills the filter editors. Refresh and the
 * print window's OK button both end in OptionSelect, which validates the filters and dates, stores
 * the zone, region and branch choice in shared fields, and starts one of three service calls. Each
 * completion handler re-enables the editors through TextEnable followed by CheckEditClick. The
 * print window adds an account filter (all accounts, alpha range, UDS list or code range), which
 * OkClick turns into the lcUdsSelection clause sent to the server, and Excel export later reuses
 * the stored filter fields for its header text.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Xml.Linq;
using System.IO;
using DevExpress.Data;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using TalteTra;
using FenraTo;
using Model;
using FenraTo.QueryDataProxy;
using FenraTo.AddonProxy;
using FenraTo.ReportDataProxy;
using AppControls;
using LDLogWriter = FenraTo.LDErrorWriter;
using FenraTo.Web.Reports;


namespace FenraTo.QueryData.SettlementwiseDetails
{
    public partial class Nbfcscrexpo : BaseControl, IBaseControl
    {
        /// <summary>
        /// Report-service client, created anew on each window-preview request; its completion
        /// handler downloads the result file and builds the NbfcReport. Dispose aborts only the
        /// instance held here last.
        /// </summary>
        MyServiceClient loRptBrokSrv = null;
        /// <summary>
        /// Query-data client, reassigned for the master load, for every OptionSelect call and for
        /// every filter click in the search window, so only the most recent instance is reachable
        /// for Dispose to abort and detach.
        /// </summary>
        QuanevoDataServiceClient loWebSrv = null;
        /// <summary>
        /// Add-on client used only to log option history on Excel export; its completion handler
        /// detaches itself.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Print option window, built again on every Print toolbar action; the window-preview
        /// completion hides it before showing the report.
        /// </summary>
        BaseDXWindow NbfcPrintFile = null;

        /// <summary>
        /// Search dialog shared by the UDS picker and both range pickers; its columns are cleared
        /// and rebuilt by GridUDSRangeColumnGenerator before each ShowDialog.
        /// </summary>
        private LDSearchWindow gcUds = new LDSearchWindow();
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Whole-set markers set by OptionSelect: 1 when the matching editor is disabled and its
        /// filter string is empty, 0 when the editor's text is sent as the filter. btnExport_Click
        /// reuses whatever values the last OptionSelect left here.
        /// </summary>
        int lnEntireZone = 0;
        int lnEntireRegion = 0;
        int lnEntireBranch = 0;
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// These pipe-separated column-definition strings are shared scratch fields, overwritten by
        /// GridColumnGenerator and GridUDSRangeColumnGenerator before each Generate call.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        /// <summary>
        /// Extra account clause sent to the server; OkClick rebuilds it from the account inputs on
        /// every OK.
        /// </summary>
        string lcUdsSelection = string.Empty;
        /// <summary>
        /// Filter texts captured by OptionSelect; empty means the whole set. They also supply the
        /// Excel header and the report header messages.
        /// </summary>
        string lcZoneFilter = string.Empty;
        string lcRegionFilter = string.Empty;
        string lcBranchFilter = string.Empty;
        string lcMsg = string.Empty;
        string ctxtDosFile = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcFilter = string.Empty;
        string lcBranchMessage = string.Empty;
        string lcZoneMessage = string.Empty;
        string lcRegionMessage = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        string SelectedText = string.Empty;
        string lcUdsSelected = string.Empty;
        string lcFile = string.Empty;
        string reportTypeName = string.Empty;
        string lcSelZone = string.Empty;
        string lcSelRegion = string.Empty;
        string lcSelBranch = string.Empty;
        string lcZoneMsg = string.Empty;
        string lcRegionMsg = string.Empty;
        string lcBranchMsg = string.Empty;
        string lcstartdateMsg = string.Empty;
        string lcenddateMsg = string.Empty;
        string lcmktdateMsg = string.Empty;

        /// <summary>
        /// Each flag is true while the matching whole-set checkbox is unchecked. CheckEditClick
        /// reads the flags to decide whether zone, region and branch editors stay enabled after
        /// TextEnable turns all of them on. Because the default is false, the editors begin
        /// disabled, which matches FillDetails.
        /// </summary>
        bool chkRegionFlag;
        bool chkZoneFlag;
        bool chkBranchFlag;

        /// <summary>
        /// Master lists decoded from the getNbfcDetails result. _Branchcode and _Regioncode feed
        /// the DataSelection cascade calls and chkRegion_Checked, and they stay null until that
        /// load succeeds.
        /// </summary>
        List<GetRegionMaster> _Regioncode = null;
        List<GetRegionMaster> _RegionFilterList = null;
        List<GetBranchMaster> _BranchFilterList = null;
        List<GetBranchMaster> _Branchcode = null;
        List<GetZonalMaster> _ZonalMaster = null;

        List<tbllds> lstShortcutInfo = null;
        List<tblld> Ecode = null;
        List<ListContainer> mList = null;
        List<GetBranchMaster> mobj = null;
        IList<getClientlisttable> loSelectedList = null;
        /// <summary>
        /// Holds the last decoded exposure rows from either the query or the report service.
        /// </summary>
        List<getNbfcScripDetails> lo = null;
        List<string> lcZone = null;
        List<string> lcRegion = null;
        List<string> lcBranch =null;
        List<getClientlisttable> lstClient = null;

        #region Constructor
        public Nbfcscrexpo()
        {

            // The order matters: the grid columns must exist before data can bind, the toolbar
            // delegates must be wired before any toolbar action, and FillDetails starts the
            // asynchronous master load last.
            try
            {
                InitializeComponent();
                _CurrActionControl = btnBasic;
                // Set before FillDetails calls getDefaultStream on the same view.
                grVwNbfcView.ReportCode = "763";
                GridColumnGenerator();
                CrudNavigation();
                ShortCutBind();
                FillDetails();
            }
            catch (Exception ex)
            {
                // Only logged; the control is still created with whichever setup steps finished
                // before the exception.
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Shortcut Key Action
        private void InfoClick()
        {
            // Flag on the base control; the text it displays is the list that ShortCutBind
            // supplies.
            ShowShortcutKeyInfo = true;
        }
        #endregion

        #region ShortCutInfo

        private void ShortCutBind()
        {
            // One row per toolbar shortcut, each given as name, key chord and description, and
            // handed to the base shortcut grid.
            lstShortcutInfo = new List<tbllds>();          
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });


            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region Controldisable
        public void ControlDisable()
        {
            try
            {
                // Text inputs become read-only so their values stay visible, while the radio
                // buttons and the range and UDS boxes are disabled outright.
                chkAccount.IsReadOnly = true;
                chkAlpha.IsReadOnly = true;
                chkPageSkip.IsReadOnly = true;
                ctxtFilename.IsReadOnly = true;
                ntxtFrom.IsReadOnly = true;
                ctxtRange.IsEnabled = false;
                ctxtRangeTo.IsEnabled = false;
                ntxtTo.IsReadOnly = true;
                spnCopies.IsReadOnly = true;
                radRange.IsEnabled = false;
                radUds.IsEnabled = false;
                ctxtUdsSelection.IsEnabled = false;

            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                // If any control setter throws, the output combo is at least left editable.
                cboOutPut.IsReadOnly = false;
            }
        }
        #endregion

        #region ControlEnable
        public void ControlEnable()
        {
            try
            {
                chkAccount.IsReadOnly = false;
                chkAlpha.IsReadOnly = false;
                chkPageSkip.IsReadOnly = false;
                ctxtFilename.IsReadOnly = false;
                ntxtFrom.IsReadOnly = false;
                ntxtTo.IsReadOnly = false;
                spnCopies.IsReadOnly = false;

                // Range and UDS choices apply only in alpha mode for selected accounts. With
                // account unchecked and alpha checked, both radios are enabled, and only the box
                // for the checked radio becomes editable. With account checked, all of them stay
                // disabled.
                radRange.IsEnabled = (chkAccount.IsChecked == false && chkAlpha.IsChecked == true) ? true : false;
                radUds.IsEnabled = (chkAccount.IsChecked == false && chkAlpha.IsChecked == true) ? true : false;
                ctxtRange.IsEnabled = (radRange.IsEnabled && radRange.IsChecked == true) ? true : false;
                ctxtRangeTo.IsEnabled = (radRange.IsEnabled && radRange.IsChecked == true) ? true : false;
                ctxtUdsSelection.IsEnabled = (radUds.IsEnabled && radUds.IsChecked == true) ? true : false;

                // The output combo is re-enabled whatever mode the account inputs are in.
                cboOutPut.IsEnabled = true;
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                cboOutPut.IsReadOnly = false;
            }
        }
        #endregion

        #region OkClick
        private void OkClick()
        {
            try
            {
                // Busy state and output locks are set first. Every validation exit below calls
                // ResetPrintBusy to undo them before returning.
                biNbfcSingle.IsBusy = true;
                cboOutPut.IsEnabled = false;
                spnCopies.IsEnabled = false;
                ctxtFilename.IsEnabled = false;
                // Both checkboxes cleared means code-range mode, which needs both the From and the
                // To code.
                if ((chkAlpha.IsChecked == false && chkAccount.IsChecked == false))
                {
                    if (ntxtFrom.Text == string.Empty || ntxtTo.Text == string.Empty)
                    {
                        AppControls.MessageHelper.Show("Start or End code cannot be Left Empty");
                        ResetPrintBusy();
                        return;
                    }
                }
                // Alpha mode for selected accounts checks only the box of the checked radio: both
                // range names, or a non-empty UDS list.
                if (chkAccount.IsChecked == false && chkAlpha.IsChecked == true)
                {
                    if (radRange.IsChecked == true)
                    {
                        if (ctxtRange.Text == string.Empty || ctxtRangeTo.Text == string.Empty)
                        {
                            AppControls.MessageHelper.Show("Start or End Account Names cannot be Left Empty");
                            ResetPrintBusy();
                            return;
                        }
                    }
                    else if (radUds.IsChecked == true)
                    {
                        if (ctxtUdsSelection.Text == string.Empty)
                        {
                            AppControls.MessageHelper.Show("Start or End Account Code cannot be Left Empty in Uds");
                            ResetPrintBusy();
                            return;
                        }
                    }

                }
                // The clause is built in a fixed order, and each later source overwrites an
                // earlier one: UDS list, then name range, then code range. If stale text remained
                // in more than one source, the code range would win.
                lcUdsSelection = string.Empty;
                if (ctxtUdsSelection.Text != "")
                {
                    // Single quotes are doubled first and then each comma becomes a quoted
                    // separator. For example, UDS text A01,B'2 becomes in('A01','B''2').
                    lcUdsSelection = "And Ldfibs.Oowncode in('" + ctxtUdsSelection.Text.Replace("'", "''").Replace(",", "','") + "')";
                }
                if (ctxtRange.Text != string.Empty && ctxtRangeTo.Text != string.Empty)
                {
                    // An inclusive range on the account name column, using the same quote doubling
                    // as the UDS list.
                    lcUdsSelection = "And (Ldfibs.Fibsacct >= '" + ctxtRange.Text.Replace("'", "''") + "' and Ldfibs.Fibsacct <= '" + ctxtRangeTo.Text.Replace("'", "''") + "')";
                }

                if (ntxtFrom.Text != string.Empty && ntxtTo.Text != string.Empty)
                {
                    // A From code that contains _ or % becomes a single LIKE pattern, and the To
                    // code is ignored. For example, From AB% gives like 'AB%'.
                    if (ntxtFrom.Text.Contains("_") | ntxtFrom.Text.Contains("%"))
                    {
                        lcUdsSelection = "And (Ldfibs.Oowncode like '" + ntxtFrom.Text.Trim().Replace("'", "''") + "')";
                    }
                    else
                    {
                        lcUdsSelection = "And (Ldfibs.Oowncode >= '" + ntxtFrom.Text.Trim().Replace("'", "''") + "' and Ldfibs.Oowncode <= '" + ntxtTo.Text.Trim().Replace("'", "''") + "')";
                    }
                }

                // Index 0 is Print, index 1 is File, index 2 is the item "Dos Preview", which goes
                // through the print path with report type Preview, and index 3 is "Window
                // Preview", which goes through the report-service Preview path.
                if (cboOutPut.SelectedIndex == 0)//Print
                {
                    OptionSelect("Print", "Print");
                }
                else if (cboOutPut.SelectedIndex == 1)//File
                {
                    // File output requires a name. The inputs are unlocked again and focus returns
                    // to the name box before leaving.
                    if (ctxtFilename.Text == "")
                    {
                        AppControls.MessageHelper.Show("File Name cannot be left empty");
                        ControlEnable();
                        ResetPrintBusy();
                        ctxtFilename.IsReadOnly = false;
                        cboOutPut.IsReadOnly = false;
                        // Focus is queued through the dispatcher so it runs after the current
                        // input handling has finished.
                        Dispatcher.BeginInvoke(() => ctxtFilename.Focus());
                        return;
                    }
                    else
                    {
                        OptionSelect("Print", "File");
                    }
                }
                else if (cboOutPut.SelectedIndex == 2)//Preview
                {
                    OptionSelect("Print", "Preview");
                }
                else if (cboOutPut.SelectedIndex == 3)//DosPreview
                {
                    OptionSelect("Preview", "");
                }
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);
               
            }
        }
        #endregion

        #region FillPrintOption
        private void FillPrintOption()
        {
            try
            {
                // The output list is rebuilt every time the print window opens. Its order must
                // match the SelectedIndex checks in OkClick and cboOutPut_SelectedIndexChanged.
                Ecode = new List<tblld>();
                Ecode.Add(new tblld { Str1 = "Print" });
                Ecode.Add(new tblld { Str1 = "File" });
                Ecode.Add(new tblld { Str1 = "Dos Preview" });
                Ecode.Add(new tblld { Str1 = "Window Preview" });


                cboOutPut.ValueMember = "Str1";
                cboOutPut.DisplayMember = "Str1";
                cboOutPut.SelectedIndex = 0;
                cboOutPut.ItemsSource = Ecode;
                Dispatcher.BeginInvoke(() => cboOutPut.Focus());

                // Each opening resets the account inputs to all-accounts mode, with range as the
                // default radio and both radios disabled until account is unchecked.
                chkPageSkip.Visibility = Visibility.Collapsed;
                radRange.IsChecked = true;
                chkAccount.IsChecked = true;
                chkAlpha.IsChecked = true;
                radRange.IsEnabled = false;
                radUds.IsEnabled = false;
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);
            }
        }
        #endregion

        #region TextDisable
        /// <summary>
        /// To Set Date control as readonly after click on OK in printing window until operation completion
        /// </summary>
        public void TextDisable()
        {
            // OptionSelect calls this just before it starts a service call. Every completion
            // handler undoes it with TextEnable followed by CheckEditClick.
            leBranch.IsEnabled = false;
            cbcZone.IsEnabled = false;
            cboOutPut.IsEnabled = false;
            spnCopies.IsEnabled = false;
            leRegion.IsEnabled = false;
            ddpEndto.IsEnabled = false;
            ddpFrom.IsEnabled = false;
            ddpMkt.IsEnabled = false;
        }
        #endregion

        #region TextEnable
        /// <summary>
        /// To Set Date control as Enable after click on OK in printing window when operation has completed
        /// </summary>
        public void TextEnable()
        {
            // This enables all three filter editors unconditionally. Callers follow it with
            // CheckEditClick so that editors whose whole-set checkbox is ticked are disabled
            // again.
            leBranch.IsEnabled = true;
            cbcZone.IsEnabled = true;
            cboOutPut.IsEnabled = true;
            spnCopies.IsEnabled = true;
            leRegion.IsEnabled = true;
            ddpEndto.IsEnabled = true;
            ddpFrom.IsEnabled = true;
            ddpMkt.IsEnabled = true;
        }
        #endregion

        #region FillDetails
        /// <summary>
        /// Service Call to get all master data and set current system date to Control
        /// </summary>
        public void FillDetails()
        {
            try
            {
                // The filter editors start disabled, which agrees with the false default of the
                // three flags.
                cbcZone.IsEnabled = false;
                leRegion.IsEnabled = false;
                leBranch.IsEnabled = false;
                // Company start and end dates must be in dd/MM/yyyy form. Otherwise ParseExact
                // throws, the catch below logs the exception, and the master load never starts.
                ddpFrom.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                ddpEndto.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // This parse succeeds only when the current culture's short date text has the
                // dd/MM/yyyy shape, because ToShortDateString follows the current culture.
                ddpMkt.EditValue = DateTime.ParseExact(DateTime.Now.Date.ToShortDateString(), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // Cleared by loWebSrv1_getNbfcDetailsCompleted once the masters arrive or fail.
                IsLoading = true;

                loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                grVwNbfcView.getDefaultStream();
                loWebSrv.getNbfcDetailsCompleted += new EventHandler<getNbfcDetailsCompletedEventArgs>(loWebSrv1_getNbfcDetailsCompleted);
                // The result is a list of packed lists that the completion handler reads by
                // position: branches first, then regions, then zones.
                loWebSrv.getNbfcDetailsAsync(null);

                this.DelayedExecute(() => { chkZone.Focus(); });
                // The orange border marks the zone checkbox as the starting point for keyboard
                // entry.
                chkZone.BorderBrush = new SolidColorBrush(Colors.Orange);
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region CrudNavigation
        /// <summary>
        /// To Navigate with Next Navigation Option buttons in print window
        /// </summary>
        private void CrudNavigation()
        {
            // The toolbar delegates call the click handlers with null sender and arguments, which
            // none of those handlers reads, and they always report success.
            btnBasic.RefreshFunc = () => {
                btnRfrsh_Click(null, null);
                return true;
            };
            btnBasic.ExportToExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            btnBasic.PrintFunc = () =>
            {
                btnBasic_PrintClick(null, null);
                return true;
            };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }
        #endregion

        #region CheckEditClick
        /// <summary>
        /// Checkbox click event to enable and disable controls in the form
        /// </summary>
        public void CheckEditClick()
        {
            try
            {
                // Editors follow the flags, while the three date pickers are always re-enabled.
                // This undoes the date lock that btnRfrsh_Click applies before a refresh.
                if (chkZoneFlag)
                {
                    cbcZone.IsEnabled = true;
                }
                else
                {
                    cbcZone.IsEnabled = false;
                }


                if (chkBranchFlag)
                {
                    leBranch.IsEnabled = true;
                }
                else
                {
                    leBranch.IsEnabled = false;
                }


                if (chkRegionFlag)
                {
                    leRegion.IsEnabled = true;
                }
                else
                {
                    leRegion.IsEnabled = false;
                }

                ddpFrom.IsEnabled = true;
                ddpEndto.IsEnabled = true;
                ddpMkt.IsEnabled = true;
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region OptionSelect
        public void OptionSelect(string UserState, string lcReportType = "")
        {
            // UserState selects the path: Print goes to the DOS file service, Screen to grid
            // binding, and Preview to the report service. Any other value passes validation and
            // disables the editors but starts no call.
            try
            {
                int lnSegment = 0;   
                lcMsg = string.Empty;
                int lnCopies = 0;

                // Convert.ToInt16 throws for copy counts above 32767, and the catch below logs the
                // exception.
                lnCopies = Convert.ToInt16(spnCopies.Value);
                ctxtDosFile = ctxtFilename.Text;

                // Only the first empty enabled editor is reported, checked in the order zone,
                // region, branch. Disabled editors mean the whole set and are not checked.
                if (cbcZone.Text == "" && cbcZone.IsEnabled == true)
                {
                    lcMsg = "Zone";
                }
                else if (leRegion.Text == "" && leRegion.IsEnabled == true)
                {
                    lcMsg = "Region";
                }
                else if (leBranch.Text == "" && leBranch.IsEnabled == true)
                {
                    lcMsg = "Branch";
                }
                if (lcMsg != "")
                {
                    AppControls.MessageHelper.Show("Please Select " + lcMsg);
                    ResetPrintBusy();
                    return;
                }
                // DisplayText is empty when a picker has no value. The grid is cleared so no
                // earlier rows remain beside the message.
                if (ddpFrom.DisplayText == "" || ddpEndto.DisplayText == "" || ddpMkt.DisplayText == "")
                {
                    AppControls.MessageHelper.Show("Start or End or Market Date cannot be left empty");
                    grConnbfcscripData.ItemsSource = null;
                    ResetPrintBusy();
                    return;
                }
                // Helper.year4Dig prepares the display text before the strict dd/MM/yyyy en-GB
                // parse.
                DateTime asondate = DateTime.ParseExact(Helper.year4Dig(ddpFrom.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime asondate2 = DateTime.ParseExact(Helper.year4Dig(ddpEndto.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // A negative day difference means From is later than To. For example, a From date
                // one day after the To date gives Days = -1 and the run stops.
                if ((asondate2 - asondate).Days < 0)
                {
                    AppControls.MessageHelper.Show("From Date can not be greater than To Date");
                    grConnbfcscripData.ItemsSource = null;
                    ResetPrintBusy();
                    return;
                }
                // The method returns here when Helper.DateCheck reports false for the From picker
                // against the company start and end dates.
                if (!(Helper.DateCheck(ddpFrom, ddpFrom, CurrentCompany.Startdate, CurrentCompany.Enddate))) return;

                // A disabled editor sends flag 1 with an empty filter, and an enabled editor sends
                // flag 0 with its text. For example, with zone enabled and text Z1,Z2, the call
                // receives 0 and Z1,Z2.
                if (cbcZone.IsEnabled == false)
                {
                    lnEntireZone = 1;
                    lcZoneFilter = string.Empty;
                }
                else if (cbcZone.IsEnabled == true)
                {
                    lnEntireZone = 0;
                    lcZoneFilter = cbcZone.Text;
                }

                if (leRegion.IsEnabled==false)
                {
                    lnEntireRegion = 1;
                    lcRegionFilter = string.Empty;
                }
                else if(leRegion.IsEnabled==true)
                {
                    lnEntireRegion = 0;
                    lcRegionFilter = leRegion.Text;
                }

                if (leBranch.IsEnabled==false)
                {
                    lnEntireBranch = 1;
                    lcBranchFilter = string.Empty;
                }
                else if (leBranch.IsEnabled == true)
                {
                    lnEntireBranch = 0;
                    lcBranchFilter = leBranch.Text;
                }


                // The market date is parsed the same way but is not range-checked against the From
                // and To dates.
                DateTime searchdate = DateTime.ParseExact(Helper.year4Dig(ddpMkt.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // The editors are locked only after every validation has passed, so early returns
                // leave them usable.
                TextDisable();


                loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                // The print path also sends the output file name, the copy count and the company
                // run date and time. Its completion handler chooses the print segment from the
                // output combo text.
                if (UserState == "Print")
                {
                    biNbfcSingle.IsBusy = true;
                    loWebSrv.getDosNbfcFileCompleted += new EventHandler<getDosNbfcFileCompletedEventArgs>(loWebSrv_getDosNbfcFileCompleted);
                    loWebSrv.getDosNbfcFileAsync(lnSegment, asondate, asondate2, searchdate, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, "", lcUdsSelection, lcXmlFileName, ctxtDosFile, lnCopies, CurrentCompany.Telnofen, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME, UserState);
                }
                else
                {
                    // The Screen path binds the result to the grid; the global loading flag covers
                    // the wait.
                    if (UserState == "Screen")
                    {
                        IsLoading = true;
                        loWebSrv.getNbfcExpoCompleted += new EventHandler<FenraTo.QueryDataProxy.getNbfcExpoCompletedEventArgs>(loWebSrv_getNbfcExpoCompleted);
                        loWebSrv.getNbfcExpoAsync(lnSegment, asondate, asondate2, searchdate, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, "", lcUdsSelection, UserState);
                    }
                    else if (UserState == "Preview")
                    {
                        biNbfcSingle.IsBusy = true;
                        loRptBrokSrv = ServiceFactory.CreateMyReportsClient();
                        loRptBrokSrv.getNbfcExpoCompleted += new EventHandler<FenraTo.ReportDataProxy.getNbfcExpoCompletedEventArgs>(loRptBrokSrv_getNbfcExpoCompleted);
                        loRptBrokSrv.getNbfcExpoAsync(lnSegment, asondate, asondate2, searchdate, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, "", lcUdsSelection, UserState);
                    }
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion 

        private void ResetPrintBusy()
        {
            // Undoes the locks that OkClick applies at the start, so the print window can be used
            // again after a validation message.
            biNbfcSingle.IsBusy = false;
            cboOutPut.IsEnabled = true;
            spnCopies.IsEnabled = true;
            ctxtFilename.IsEnabled = true;
        }

        #region GridColumnGenerator
        /// <summary>
        /// To generate grid coloum details
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // The main grid's columns are built once from parallel pipe-separated lists.
                // Position n in each string describes column n, so all six strings must keep the
                // same count and order.
                grdColumnGenerate = new SearchBox();
                // Forty-eight columns. For example, the eighth header "Value" pairs with field
                // Marketvalue, type N2, visible Y and summary Y.
                lcFieldHeader = "ISIN Code|Scrip Code|Security Name|Client Code|Client Name|Quantity|Rate|Value|Hair Cut|Hair Cut Value|Funding|Total Stk BHC|Total Stk AHC|Single Scrip|% Of Securities|Family|Branch Code|Sub Family|Terminal Code|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                lnColumnWidth = "90|85|200|90|200|100|100|100|100|100|120|100|100|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcDataType = "C|C|C|C|C|N2|N2|N2|N4|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcFieldName = "Isincode|Scripcode|Scripname|Clientcode|ClientName|DematQty|Market|Marketvalue|Haircut|MaxFactvalue|Finbalance|Stockvalue|Factorvalue|Singlescrip|Percent|Family|branchcode|SubFamily|termCode|DealerCode|Teamleadercode|IntroCode|RelationshipCode|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Crocode|Czoname|Cbranchname";
                // Only the first fifteen columns are visible. The family, hierarchy, region, zone
                // and branch columns are defined but hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Totals are requested only for Value, Hair Cut Value, Funding, Total Stk BHC and
                // Total Stk AHC.
                lcColumnSummary = "N|N|N|N|N|N|N|Y|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConnbfcscripData, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region GridUDSRangeColumnGenerator
        /// <summary>
        /// To generate uds range grid coloum details
        /// </summary>
        public void GridUDSRangeColumnGenerator()
        {
            try
            {
                // Columns are cleared first, because the same dialog alternates between the range
                // layout and the UDS layout.
                gcUds.Columns.Clear();
                grdColumnGenerate = new SearchBox();

                lcFieldHeader = string.Empty;
                lcFieldName = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;
                // The range layout has eight columns and single selection. The UDS layout adds a
                // leading NSelect column of type K, which gcUds_SearchDone reads to find the
                // ticked clients.
                if (radRange.IsChecked == true && chkAccount.IsChecked == false)
                {
                    gcUds.Title = "Range Window";
                    lcFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    lcFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                    lnColumnWidth = "100|250|100|120|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C";
                }
                else
                {
                    gcUds.Title = "UDS Window";
                    lcFieldHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                    lnColumnWidth = "70|100|250|100|120|100|100|100|100";
                    lcDataType = "K|C|C|C|C|C|C|C|C";
                }
                // These strings carry nine entries, so they cover the longer UDS layout as well as
                // the eight-column range layout.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcUds.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region RadioUdsChecked
        /// <summary>
        /// Radio Button Click event
        /// </summary>
        private void radUds_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Switching to UDS clears any range text, so a leftover range cannot overwrite the
                // UDS clause that OkClick builds.
                ctxtUdsSelection.IsReadOnly = false;
                ctxtUdsSelection.IsEnabled = true;
                ctxtRange.IsEnabled = false;
                ctxtRangeTo.IsEnabled = false;
                if (ctxtRange.Text != "" || ctxtRangeTo.Text != "")
                {
                    ctxtRange.Text = string.Empty; ctxtRangeTo.Text = string.Empty;
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region RadioChecked
        /// <summary>
        /// Radio Button Click
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // The filter comes from the Content text of the radio clicked in the search
                // window; "All" is sent as "Refresh". The segment value 23 is passed as it stands.
                lcFilter = ((System.Windows.Controls.ContentControl)sender).Content.ToString();
                int lnSegment = 23;
                if (lcFilter == "All")
                {
                    lcFilter = "Refresh";
                }
                loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                // The loading panel stays visible until loWebSrv1_getClientlistableCompleted turns
                // it off and fills the dialog.
                gcUds.GridControl.ShowLoadingPanel = true;
                loWebSrv.getClientlisttableCompleted += new EventHandler<FenraTo.QueryDataProxy.getClientlisttableCompletedEventArgs>(loWebSrv1_getClientlistableCompleted);
                loWebSrv.getClientlisttableAsync(lnSegment, lcFilter, null);
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Accountchecked
        /// <summary>
        /// Check Box Account Click
        /// </summary>
        private void chkAccount_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Account checked means every account. Alpha is forced on, and all code, range and
                // UDS inputs are emptied and disabled, so OkClick builds no account clause.
                chkAlpha.IsChecked = true;
                ntxtFrom.Text = string.Empty;
                ntxtTo.Text = string.Empty;
                chkAlpha.IsEnabled = false;
                radUds.IsEnabled = false;
                radRange.IsEnabled = false;
                ntxtFrom.IsEnabled = false;
                ntxtTo.IsEnabled = false;
                ctxtRange.Text = string.Empty;
                ctxtRangeTo.Text = string.Empty;
                ctxtUdsSelection.Text = string.Empty;
                ctxtRange.IsEnabled = false;
                ctxtRangeTo.IsEnabled = false;
                ctxtUdsSelection.IsEnabled = false;
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region AccountUnChecked
        /// <summary>
        /// check Box Account Unchecked
        /// </summary>
        private void chkAccount_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Only the box that belongs to the checked radio is enabled again, and the other
                // stays disabled.
                chkAlpha.IsEnabled = true;
                radUds.IsEnabled = true;
                radRange.IsEnabled = true;
                if (radRange.IsChecked == true)
                {
                    ctxtRange.IsEnabled = true;
                    ctxtRangeTo.IsEnabled = true;
                }
                else if (radUds.IsChecked == true)
                {
                    ctxtUdsSelection.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region AlphaChecked
        /// <summary>
        /// check Box Alpha Checked
        /// </summary>
        private void chkAlpha_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Alpha mode replaces code entry with the range or UDS choice, so the code boxes
                // are emptied and the radios are offered.
                ntxtFrom.IsEnabled = false;
                ntxtTo.IsEnabled = false;
                ntxtFrom.Text = string.Empty;
                ntxtTo.Text = string.Empty;
                radUds.IsEnabled = true;
                radRange.IsEnabled = true;
                ctxtUdsSelection.IsReadOnly = false;
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region AlphaUnchecked
        /// <summary>
        /// Chekbox alpha uncheck
        /// </summary>
        private void chkAlpha_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Without alpha, code From/To entry is used. Range and UDS text is cleared so it
                // cannot override the code clause in OkClick.
                ntxtFrom.IsEnabled = true;
                ntxtTo.IsEnabled = true;
                ctxtRange.Text = string.Empty;
                ctxtRangeTo.Text = string.Empty;
                ctxtUdsSelection.Text = string.Empty;
                radUds.IsEnabled = false;
                radRange.IsEnabled = false;
                ctxtUdsSelection.IsReadOnly = true;
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region SearchInfo_Click
        private void SearchInfo_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The picker opens only in UDS mode. The selection text is cleared first, and
                // gcUds_SearchDone then writes the chosen codes into it.
                if (radUds.IsChecked == true && radUds.IsEnabled == true)
                {
                    ctxtUdsSelection.Text = string.Empty;
                    ctxtUdsSelection.IsReadOnly = false;
                    gcUds.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                    gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                    GridUDSRangeColumnGenerator();
                    gcUds.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region SearchRangeFrom_Click
        private void SearchRangeFrom_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Focus returns to the start box only when specific accounts are being chosen.
                if (chkAccount.IsChecked == false)
                {
                    Dispatcher.BeginInvoke(() => ctxtRange.Focus());
                }
                gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                if (radRange.IsChecked == true && radRange.IsEnabled == true)
                {
                    // The start box is emptied because gcUds_SearchDone writes into the start box
                    // whenever it is empty, and otherwise into the end box.
                    if (!string.IsNullOrWhiteSpace(ctxtRange.Text))
                    {
                        ctxtRange.Text = string.Empty;
                    }
                    GridUDSRangeColumnGenerator();
                    gcUds.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region SearchRangeTo_Click
        private void SearchRangeTo_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkAccount.IsChecked == false)
                {
                    Dispatcher.BeginInvoke(() => ctxtRangeTo.Focus());
                }
                gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                if (radRange.IsChecked == true && radRange.IsEnabled == true)
                {
                    // Only the end box is cleared here. If the start box is also empty, the picked
                    // name lands in the start box instead.
                    if (ctxtRangeTo.Text != "")
                    {
                        ctxtRangeTo.Text = string.Empty;
                    }
                    GridUDSRangeColumnGenerator();
                    gcUds.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region radRange_Checked
        /// <summary>
        /// Radio Button Click event
        /// </summary>
        private void radRange_Checked(object sender, RoutedEventArgs e)
        {
            // Choosing range drops any UDS list and moves editing to the two range boxes.
            if (ctxtUdsSelection.Text != "")
            {
                ctxtUdsSelection.Text = string.Empty;
            }
            ctxtRange.IsEnabled = true;
            ctxtRangeTo.IsEnabled = true;
            ctxtUdsSelection.IsEnabled = false;
        }
        #endregion

        #region radRange_KeyDown
        private void radRange_KeyDown(object sender, KeyEventArgs e)
        {
            // Tab and Shift+Tab handling only moves a purple border that marks the next radio.
            // Shift+Tab from the range radio also sends focus back to the From code box.
            bool isShiftedTab = false;

            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                isShiftedTab = true;
            }
            if (isShiftedTab==false)
            {
                if (e.Key == Key.Tab)
                {
                    if (radRange.IsFocused == true)
                    {
                        radUds.BorderBrush = new SolidColorBrush(Colors.Purple);
                        radRange.BorderBrush = new SolidColorBrush(Colors.Transparent);
                    }
                    else
                    {
                    }
                }
            }
            else if(isShiftedTab==true)
            {
                if (e.Key == Key.Tab)
                {
                    radRange.BorderBrush = new SolidColorBrush(Colors.Transparent);
                    ntxtFrom.Focus();
                }
                else
                {
                }
            }
        }
        
        #endregion

        #region radUds_KeyDown
        /// <summary>
        /// Tab Event Occur
        /// </summary>
        private void radUds_KeyDown(object sender, KeyEventArgs e)
        {
            // Tab off the UDS radio clears both borders, and Shift+Tab moves the marker back to
            // the range radio.
            bool isShiftedTab = false;

            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                isShiftedTab = true;
            }

            if (isShiftedTab == false)
            {
                if (e.Key == Key.Tab)
                {
                    if (radUds.IsFocused == true)
                    {
                        radUds.BorderBrush = new SolidColorBrush(Colors.Transparent);
                        radRange.BorderBrush = new SolidColorBrush(Colors.Transparent);
                    }
                    else
                    {
                    }
                }
            }
            else if (isShiftedTab == true)
            {
                if (e.Key == Key.Tab)
                {
                    radRange.BorderBrush = new SolidColorBrush(Colors.Purple);
                    radUds.BorderBrush = new SolidColorBrush(Colors.Transparent);
                }
                else
                {
                }
            }
        }
        #endregion

        #region chkAccount_KeyDown
        /// <summary>
        /// Tab Event Occur
        /// </summary>
        private void chkAccount_KeyDown(object sender, KeyEventArgs e)
        {
            // Shift+Tab from the account checkbox moves the marker to the range radio.
            bool isShiftedTab = false;

            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                isShiftedTab = true;
            }

            if (isShiftedTab == true)
            {
                if (e.Key == Key.Tab)
                {
                    radRange.BorderBrush = new SolidColorBrush(Colors.Purple);
                    radUds.BorderBrush = new SolidColorBrush(Colors.Transparent);
                }
                else
                {
                }
            }
        }
        #endregion

        #region ctxtRange_KeyDown
        /// <summary>
        /// Tab Event Occur
        /// </summary>
        private void ctxtRange_KeyDown(object sender, KeyEventArgs e)
        {
            // Shift+Tab from the range start box moves the marker to the UDS radio.
            bool isShiftedTab = false;

            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                isShiftedTab = true;
            }

            if (isShiftedTab == true)
            {
                if (e.Key == Key.Tab)
                {
                    radUds.BorderBrush = new SolidColorBrush(Colors.Purple);
                    radRange.BorderBrush = new SolidColorBrush(Colors.Transparent);
                }
                else
                {
                }
            }
        }
        #endregion

        #region NbfcFile_Opened
        /// <summary>
        /// Event to set focus after Printing Option window is open
        /// </summary>
        private void NbfcFile_Opened(object sender, EventArgs e)
        {
            // Focus is delayed so it lands after the print window has finished opening.
            this.DelayedExecute(() => { cboOutPut.Focus(); });
        }
        #endregion

        #region cboOutPut_SelectedIndexChanged
        /// <summary>
        /// Change event after print type is changed
        /// </summary>
        private void cboOutPut_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // This is true for every one of the four items, so only an empty selection skips
                // it. Both range boxes are disabled here even when range is checked.
                if (cboOutPut.SelectedIndex == 0 || cboOutPut.SelectedIndex == 1 || cboOutPut.SelectedIndex == 2 || cboOutPut.SelectedIndex == 3)
                {
                    if (radRange.IsChecked == true)
                    {
                        ctxtRange.IsEnabled = false;
                        ctxtRangeTo.IsEnabled = false;
                        ctxtUdsSelection.IsEnabled = false;
                    }
                    else if (radUds.IsChecked == true)
                    {
                        ctxtUdsSelection.IsEnabled = true;
                        ctxtRange.IsEnabled = false;
                        ctxtRangeTo.IsEnabled = false;
                    }
                    // Copies and file name are editable only for File output (index 1).
                    if (cboOutPut.SelectedIndex == 1)
                    {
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
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region cboOutPut_KeyDown
        private void cboOutPut_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                // Space toggles the dropdown, so the list can be opened without a mouse.
                if (e.Key == Key.Space)
                {
                    if (cboOutPut.IsPopupOpen)
                    {
                        cboOutPut.ClosePopup();
                    }
                    else
                    {
                        cboOutPut.ShowPopup();
                    }
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                cboOutPut.IsReadOnly = false;
            }
        }
        #endregion

        #region Print_Click
        private void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {
            // A new window is built on every Print action and hosts the busy-indicator panel as
            // its content.
            NbfcPrintFile = new BaseDXWindow();
            NbfcPrintFile.Title = Title + " Print Window";
            NbfcPrintFile.ShowTitle = true;
            NbfcPrintFile.Top = 0;
            NbfcPrintFile.Left = 0;
            NbfcPrintFile.WindowStartupLocation = WindowStartupLocation.CenterScreen;
            NbfcPrintFile.ResizeMode = ResizeMode.NoResize;
            NbfcPrintFile.SizeToContent = SizeToContent.WidthAndHeight;
            NbfcPrintFile.HorizontalAlignment = HorizontalAlignment.Left;
            NbfcPrintFile.VerticalAlignment = VerticalAlignment.Center;
            NbfcPrintFile.Content = biNbfcSingle;
            // OK is bound to OkClick. The radUds and search-window Closed subscriptions are added
            // again on every Print action.
            navCrudOK.OkFunc = () => { OkClick(); return true; };
            radUds.Checked += radUds_Checked;
            gcUds.Closed += new EventHandler(SrchData_Closed);
            NbfcPrintFile._CurrActionControl = navCrudOK;
            FillPrintOption();
            // Modal; this call returns only after the window is closed.
            NbfcPrintFile.ShowDialog();
        }
        #endregion

        #region cbcZone_PopupClosed
        private void cbcZone_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                // An empty zone also clears region and branch, so no region or branch from another
                // zone survives. Otherwise the cascade is handed to DataSelection.
                if (cbcZone.Text == string.Empty)
                {
                    AppControls.MessageHelper.Show("Please Select Zone");
                    leRegion.Text = string.Empty;
                    leBranch.Text = string.Empty;
                    cbcZone.Focus();
                }
                else
                {
                    DataSelection.cbcZone_PopupClosed(sender, e, leRegion, leBranch, cbcZone);
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Refresh Click
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                // The dates are locked while the Screen query runs; CheckEditClick in the
                // completion handler enables them again.
                ddpFrom.IsEnabled = false;
                ddpEndto.IsEnabled = false;
                ddpMkt.IsEnabled = false;
                // The grid is cleared first so that no old rows show while the new query runs or
                // after it fails.
                grConnbfcscripData.ItemsSource = null;
                OptionSelect("Screen");
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Export
        private void btnExport_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                // Reads the dates from the pickers but takes the zone, region and branch values
                // that the last OptionSelect stored. It passes an empty account clause and
                // UserState Preview, and loWebSrv_getNbfcExpoCompleted binds only Screen results
                // to the grid.
                int lnSegment = 0;

                DateTime asondate = DateTime.ParseExact(Helper.year4Dig(ddpFrom.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime asondate2 = DateTime.ParseExact(Helper.year4Dig(ddpEndto.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime searchdate = DateTime.ParseExact(Helper.year4Dig(ddpMkt.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                prgrBar.Visibility = Visibility.Visible;
                QuanevoDataServiceClient loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                loWebSrv.getNbfcExpoCompleted += new EventHandler<FenraTo.QueryDataProxy.getNbfcExpoCompletedEventArgs>(loWebSrv_getNbfcExpoCompleted);
                loWebSrv.getNbfcExpoAsync(lnSegment, asondate, asondate2, searchdate, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, "", "", "Preview");
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region GridExport Click
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                DevExpress.Xpf.Grid.GridControl gc = grConnbfcscripData;
                // An empty stored filter is shown as the whole set, for example "All Branch". The
                // text comes from the last OptionSelect, not from the current editor text.
                lcBranchMessage = lcBranchFilter == string.Empty ? "All Branch" : lcBranchFilter;
                lcZoneMessage = lcZoneFilter == string.Empty ? "All Zone" : lcZoneFilter;
                lcRegionMessage = lcRegionFilter == string.Empty ? "All Region" : lcRegionFilter;

                // Header segments are separated by |: title with financial year, then the dates,
                // then the zone, region and branch.
                sRepHdr = "NBFC Single Scrip Exposure Details for the Financial Year: " + CurrentCompany.FinancialYear + "|Dates :" + ddpFrom.DisplayText + " To : " + ddpEndto.DisplayText + " -:- Market Date :" + ddpMkt.DisplayText + "|Zone :" + lcZoneMessage + " -:- Region :" + lcRegionMessage + " -:- Branch :" + lcBranchMessage;
                // Four fields paired with four colour names by position, for example Scripname
                // with Yellow.
                lcFieldname = "Scripname|ClientName|Finbalance|Percent";
                lcColorStyle = "Yellow|Cyan|Yellow|Pink";
                prgrBar.Visibility = Visibility.Visible;

                // Only a bound grid is exported; null ItemsSource means no query has produced rows
                // yet.
                if (gc.ItemsSource != null)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    // The option-history call runs asynchronously, and the export below does not
                    // wait for it.
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Settlement Wise Details - NBFC Single Scrip Exposure - Excel Click", 1857, null);
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(gc, "Nbfcsingle.xml", "NBFC Single Scrip Exposure", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
                    // A non-empty return string from the export is shown to the user under the
                    // Excel caption.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        AppControls.MessageHelper.Show(lcStr, "Excel");
                    }
                    prgrBar.Visibility = Visibility.Collapsed;
                }
                else
                {
                    AppControls.MessageHelper.Show("No records found for Export to Excel");
                    prgrBar.Visibility = Visibility.Collapsed;
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Checkbox_Click
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            // A checked whole-set box disables the editor and clears the flag, so CheckEditClick
            // keeps it disabled after later runs.
            leBranch.IsEnabled = (false);
            chkBranchFlag = false;
        }

        private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = (true);
            chkBranchFlag = true;
        }

        private void chkZone_Checked(object sender, RoutedEventArgs e)
        {
            cbcZone.IsEnabled = (false);
            chkZoneFlag = false;
        }

        private void chkZone_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcZone.IsEnabled = (true);
            chkZoneFlag = true;
        }

        private void chkRegion_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Checking whole-region also clears NSelect on every region item and rebuilds the
                // branch list from the branches of all regions in the list. For example, regions
                // R1 and R2 with branches B1 (R1), B2 (R2) and B3 (R9) leave B1 and B2, with text
                // B1.
                leRegion.IsEnabled = (false);
                chkRegionFlag = false;
                if (leRegion.ItemsSource != null)
                {
                    var RegionCode = leRegion.ItemsSource;
                    if (!String.IsNullOrWhiteSpace(RegionCode.ToString()))
                    {
                        mobj = new List<GetBranchMaster>();
                        foreach (var item in RegionCode as IEnumerable<GetRegionMaster>)
                        {
                            item.NSelect = false;
                            var leRegionSelectedItem = item;
                            // This needs _Branchcode from the master load. Before that load, the
                            // query throws, and the catch shows the message.
                            mobj.AddRange((from obj in _Branchcode where obj.CROCODE == leRegionSelectedItem.CROCODE select obj).ToList());
                            leBranch.ItemsSource = mobj;
                            // The text is reset on each pass, so after the loop it holds the first
                            // branch of the accumulated list, or empty when the list is empty.
                            leBranch.Text = mobj.Count == 0 ? "" : mobj.FirstOrDefault().BRANCHCODE;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);
            }

        }

        private void chkRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            leRegion.IsEnabled = (true);
            chkRegionFlag = true;
        }
        #endregion

        #region cbcZone_SelectedIndexChanged
        private void cbcZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Zone changes delegate the region and branch cascade to DataSelection. It needs
                // the master lists, which are already assigned by the time
                // loWebSrv1_getNbfcDetailsCompleted attaches this handler.
                DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _Branchcode, leBranch, _ZonalMaster);
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Leregion_PopupClosed
        private void leRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                // Region popup closing hands branch narrowing to DataSelection, using both master
                // lists.
                DataSelection.leRegionPopupClosed(leBranch, leRegion, _Branchcode, _Regioncode);
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region leBranch_PopupClosed
        private void leBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                // Branch popup closing is also delegated to DataSelection, using the branch master
                // list.
                DataSelection.leBranchPopupClosed(leBranch, leRegion, _Branchcode);
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);

            }
        }
        #endregion

        #region zone_leave
        private void cbcZone_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                // Space toggles the zone dropdown, the same way as the output combo.
                if (e.Key == Key.Space)
                {
                    if (cbcZone.IsPopupOpen)
                    {
                        cbcZone.ClosePopup();
                    }
                    else
                    {
                        cbcZone.ShowPopup();
                    }
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region region_leave
        private void leRegion_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                // Space toggles the region dropdown.
                if (e.Key == Key.Space)
                {
                    if (leRegion.IsPopupOpen)
                    {
                        leRegion.ClosePopup();
                    }
                    else
                    {
                        leRegion.ShowPopup();
                    }
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region branch_leave
        private void leBranch_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (leBranch.IsPopupOpen)
                    {
                        leBranch.ClosePopup();
                    }
                    else
                    {
                        leBranch.ShowPopup();
                    }
                }
                else if (e.Key == Key.Down)
                {
                    leBranch.ShowPopup();
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Closewindow
        public void SrchData_Closed(object sender, EventArgs e)
        {
            try
            {
                // Closing hides the shared dialog and detaches SearchDone, so the next picker
                // click starts with a single subscription.
                gcUds.Hide();
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Uds and Range From To Searchbox close Event
        /// <summary>
        /// Fetch values from grid when Selected value from Uds/Range Searchbox close Event 
        /// </summary>
        /// <param name="completedWork"></param>
        void gcUds_SearchDone(bool completedWork)
        {
            // The handler detaches itself before doing any work, because the range and UDS click
            // handlers attach it again on every opening.
            gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            try
            {
                if (completedWork)
                {
                    if (radRange.IsChecked == true)
                    {
                        // Range mode uses the single selected row. A null selection with
                        // completedWork true throws, and the catch logs the exception.
                        getClientlisttable SrchStr = gcUds.GridControl.SelectedItem as getClientlisttable;
                        // The first pick fills the start name. A later pick becomes the end name
                        // only if it does not sort before the start.
                        if (ctxtRange.Text == string.Empty)
                        {
                            ctxtRange.Text = SrchStr.FIBSACCT;
                        }
                        else if (ctxtRange.Text != null)
                        {
                            // String.Compare follows the current culture. For example, start BETA
                            // with pick ALPHA gives a positive result, so the end box is cleared
                            // and the message is shown.
                            if (String.Compare(ctxtRange.Text, SrchStr.FIBSACCT) > 0)
                            {
                                AppControls.MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                ctxtRangeTo.Text = string.Empty;
                            }
                            else
                            {
                                ctxtRangeTo.Text = SrchStr.FIBSACCT;
                            }
                        }
                        if (chkAccount.IsChecked == false)
                        {
                            Dispatcher.BeginInvoke(() => ctxtRange.Focus());
                        }
                    }
                    else if (radUds.IsChecked == true)
                    {
                        // Selected items are gathered from every entry in molSelectedItems, and
                        // each entry value holds a list of rows.
                        loSelectedList = new List<getClientlisttable>();
                        SelectedText = string.Empty;
                        for (Int16 lnI = 0; lnI < gcUds.molSelectedItems.Count; lnI++)
                        {
                            KeyValuePair<string, object> Temp = gcUds.molSelectedItems.ElementAt(lnI);
                            foreach (var selItem in Temp.Value as IList<object>)
                            {
                                loSelectedList.Add(selItem as getClientlisttable);
                            }
                        }
                        foreach (var record in loSelectedList)
                        {
                            if (record.NSelect)
                            {
                                // A row is appended only when it is ticked and its code does not
                                // already appear in the box, so re-picking does not repeat codes.
                                bool _exist = ctxtUdsSelection.Text.Contains(record.OOWNCODE);
                                if (_exist == false)
                                {
                                    SelectedText = SelectedText + record.OOWNCODE + ",";
                                }
                            }
                        }
                        // The trailing comma is removed and the codes are appended after the
                        // existing text. For example, existing A01 plus new B02 and C03 gives
                        // A01,B02,C03.
                        if (SelectedText.Length > 0)
                        {
                            lcUdsSelected = string.Empty;
                            if (ctxtUdsSelection.Text != "")
                            {
                                lcUdsSelected = ctxtUdsSelection.Text + ",";
                            }
                            ctxtUdsSelection.Text = lcUdsSelected + SelectedText.Substring(0, SelectedText.Length - 1);
                        }
                    }
                    // The dialog is hidden only when the search completed; otherwise it is left as
                    // it is.
                    gcUds.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // The handler detaches itself, so each Excel export subscribes once on a fresh client.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        #region Service Calls
        /// <summary>
        /// Service Call to get all the Master data
        /// </summary>
        private void loWebSrv1_getNbfcDetailsCompleted(object sender, getNbfcDetailsCompletedEventArgs e)
        {
            // The loading flag is cleared before decoding, so a failed load does not leave the
            // screen busy.
            IsLoading = false;
            mList = null;
            // Both helpers must return true before mList is read. Its entries are used by
            // position: 0 branches, 1 regions, 2 zones.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mList))
            {
                // Each master list is decoded twice, so the working list and the filter list are
                // built as separate objects.
                _Branchcode = DeCompressor.Execute< List<GetBranchMaster>> (mList[0].ListItem);
                _BranchFilterList = DeCompressor.Execute< List<GetBranchMaster>> (mList[0].ListItem);
                // FirstOrDefault on an empty list returns null, and reading BRANCHCODE from it
                // would throw; the region line below behaves the same way.
                leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;

                _Regioncode = DeCompressor.Execute< List<GetRegionMaster>> (mList[1].ListItem);
                _RegionFilterList = DeCompressor.Execute<List<GetRegionMaster>> (mList[1].ListItem);
                leRegion.Text = _Regioncode.FirstOrDefault().CROCODE;

                cbcZone.ItemsSource = DeCompressor.Execute<List<GetZonalMaster>>(mList[2].ListItem);
                _ZonalMaster = DeCompressor.Execute<List<GetZonalMaster>>(mList[2].ListItem);
                // The handler is attached only after the region and branch masters are assigned,
                // so the selection change on the next lines can drive the cascade with loaded
                // lists.
                cbcZone.SelectedIndexChanged += new RoutedEventHandler(cbcZone_SelectedIndexChanged);
                cbcZone.DisplayMember = "CZOCODE";
                cbcZone.ValueMember = "CZONAME";
                // Index 0 is selected and then every zone is selected, so the initial zone filter
                // covers all zones.
                cbcZone.SelectedIndex = 0;
                cbcZone.SelectAllItems();
            }
            // Attached whether or not the load succeeded, so an empty zone still gets the "Please
            // Select Zone" prompt.
            cbcZone.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcZone_PopupClosed);
        }

        void loRptBrokSrv_getNbfcExpoCompleted(object sender, FenraTo.ReportDataProxy.getNbfcExpoCompletedEventArgs e)
        {
            try
            {
                // The busy flag and editors are released before the result is checked, so an error
                // result still leaves the screen usable.
                biNbfcSingle.IsBusy = false;
                TextEnable();
                CheckEditClick();
                lo = null;
                if (DeCompressor.ErrorHandle(e.Error, "Error Window") && DeCompressor.Execute(e.Result, e.Error, out lo))
                {
                    // The report file name is the server result name with .txt replaced by .xml.
                    lcFile = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");
                    reportTypeName = string.Empty;    
                    lcZone = new List<string> (lcZoneFilter.Split(','));
                    lcSelZone = string.Empty;
                    // Lists with more than two entries are cut to the first three plus "...". For
                    // example, Z1,Z2,Z3,Z4 gives Z1,Z2,Z3..., while Z1,Z2 is shown as given. An
                    // empty filter splits to one empty entry and later becomes "All Zone".
                    if (lcZone.Count > 2)
                    {
                        lcSelZone = lcZone[0] + "," + lcZone[1]+"," + lcZone[2] + "...";
                    }
                    else
                    {
                        lcSelZone =lcZoneFilter;
                    }
                    lcRegion = new List<string> (lcRegionFilter.Split(','));
                    lcSelRegion = string.Empty;
                    if (lcRegion.Count > 2)
                    {
                        lcSelRegion = lcRegion[0] + "," + lcRegion[1] + "," + lcRegion[2] + "...";
                    }
                    else
                    {
                        lcSelRegion=lcRegionFilter;
                    }
                    lcBranch = new List<string> (lcBranchFilter.Split(','));
                    lcSelBranch = string.Empty;
                    if (lcBranch.Count > 2)
                    {
                        lcSelBranch = lcBranch[0] + "," + lcBranch[1] + "," + lcBranch[2]+"...";
                    }
                    else
                    {
                        lcSelBranch =lcBranchFilter;
                    }
                    // The header messages fall back to the whole-set wording when the stored
                    // filter is empty.
                    lcZoneMsg = lcZoneFilter == string.Empty ? "All Zone" : lcSelZone;
                    lcRegionMsg = lcRegionFilter == string.Empty ? "All Region" : lcSelRegion;
                    lcBranchMsg = lcBranchFilter == string.Empty ? "All Branch" : lcSelBranch;
                    lcstartdateMsg = ddpFrom.DisplayText;
                    lcenddateMsg = ddpEndto.DisplayText;
                    lcmktdateMsg = ddpMkt.DisplayText;
                    // Pipe-joined descriptor holding the prefix 454, the file name, the company
                    // fields, the three filter messages, the three dates and the run date and
                    // time.
                    reportTypeName = reportTypeName + "454|" + string.Format("{0}", lcFile) + "|" + CurrentCompany.Telnofen + "|" + CurrentCompany.FinancialYear + "|" + lcZoneMsg + "|" + lcRegionMsg + "|" + lcBranchMsg + "|" + lcstartdateMsg + "|" + lcenddateMsg + "|" + lcmktdateMsg + "|" + CurrentCompany.CRUNDATE + "|" + CurrentCompany.CRUNTIME;
                    CheckEditClick();
                    // The print window is hidden before the synchronous download, so the report
                    // appears without it.
                    NbfcPrintFile.Hide();
                    // Blocking download of the named file from the report service.
                    clsZipFile clsZip = loRptBrokSrv.DownloadFile(lcFile);
                    if (!string.IsNullOrWhiteSpace(lcFile))
                    {
                        if (clsZip != null)
                        {
                            DeCompressor.UnZipFile(clsZip, ".xml", false);
                            // After extraction, the file named after ZipName with .xml replaced by
                            // .zip is moved to lcFile in the download folder. FileInfo.MoveTo
                            // throws if that target already exists, and the catch below then
                            // resets the screen and no report is shown.
                            FileInfo lcMove = new FileInfo(bllBase.getDownloadPath() + clsZip.ZipName.Replace(".xml", ".zip"));
                            lcMove.MoveTo(bllBase.getDownloadPath() + lcFile);
                        }
                    }

                    NbfcReport loRptOnln = new NbfcReport();
                    // The report reads its data file name packed together with 454 and the run
                    // date and time, separated by commas.
                    loRptOnln.Parameters["lcFileName"].Value = lcFile + ",454," + CurrentCompany.CRUNDATE + "," + CurrentCompany.CRUNTIME;
                    loRptOnln.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    loRptOnln.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address1;
                    loRptOnln.Parameters["pcCompanyAdd2"].Value = CurrentCompany.address2;
                    loRptOnln.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    loRptOnln.Parameters["hdzone"].Value = lcZoneMsg;
                    loRptOnln.Parameters["hdregion"].Value = lcRegionMsg; 
                    loRptOnln.Parameters["hdbranch"].Value = lcBranchMsg;
                    loRptOnln.Parameters["hdstartdate"].Value = lcstartdateMsg;
                    loRptOnln.Parameters["hdtodate"].Value = lcenddateMsg;
                    loRptOnln.Parameters["hdmktdate"].Value = lcmktdateMsg;

                    // The constructor of ReportModel receives the report and this control; no
                    // reference is kept here.
                    new ReportModel(loRptOnln, this, null, true);
                }
            }
            catch (Exception ex)
            {
                // Every failure path releases the busy state and editors, just as a successful
                // path does.
                IsLoading = false;
                biNbfcSingle.IsBusy = false;
                TextEnable();
                CheckEditClick();
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);

            }
        }

        void loWebSrv_getNbfcExpoCompleted(object sender, FenraTo.QueryDataProxy.getNbfcExpoCompletedEventArgs e)
        {
            try
            {
                // The editors are restored before decoding, so an error result or a decode failure
                // still leaves the filters usable.
                IsLoading = false;
                TextEnable();
                CheckEditClick();
                lo = new List<getNbfcScripDetails>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lo))
                {
                    // Rows are sorted by client name before binding, which sets the grid's default
                    // order.
                    List<getNbfcScripDetails> lstNbfc = lo.OrderBy(lo1 => lo1.ClientName).ToList();
                    // Only Screen results reach the grid. btnExport_Click's call returns with
                    // UserState Preview and is decoded but not shown.
                    if (e.UserState.ToString() == "Screen")
                    {
                        grConnbfcscripData.ItemsSource = lstNbfc;
                        grVwNbfcView.ShowTotalSummary = true;
                        // The filter layout group is collapsed to give the grid more room once
                        // rows arrive.
                        lyoutgrp.IsCollapsed = true;
                        CheckEditClick();
                    }
                }
            }
            catch (Exception ex)
            {
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                grConnbfcscripData.ItemsSource = null;
                prgrBar.Visibility = Visibility.Collapsed;
                biNbfcSingle.IsBusy = false;
            }
        }

        void loWebSrv1_getClientlistableCompleted(object sender, FenraTo.QueryDataProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                // Old rows and the loading panel are cleared first, so a failed fetch leaves an
                // empty dialog instead of stale clients.
                gcUds.GridControl.ItemsSource = null;
                gcUds.GridControl.ShowLoadingPanel = false;
                lstClient = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lstClient))
                {
                    gcUds.ItemsSource = lstClient;
                }
            }
            catch (Exception ex)
            {
                prgrBar.Visibility = Visibility.Collapsed;
                biNbfcSingle.IsBusy = false;
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        void loWebSrv_getDosNbfcFileCompleted(object sender, getDosNbfcFileCompletedEventArgs e)
        {
            try
            {
                // All print-window inputs are unlocked before the result is checked, so an error
                // still leaves the window usable.
                ControlEnable();//To enable Textbox and other Controls once after search the details
                TextEnable();
                CheckEditClick();
                cboOutPut.IsEnabled = true;
                spnCopies.IsEnabled = true;
                ctxtFilename.IsEnabled = true;
                cboOutPut.IsReadOnly = false;
                biNbfcSingle.IsBusy = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // The segment comes from the output combo text: Print gives 1, File gives 2,
                    // Dos Preview gives 4, and any other text leaves 0.
                    int lnSegment = 0;
                    if (cboOutPut.Text == "Print")
                    {
                        lnSegment = 1;
                    }
                    else if (cboOutPut.Text == "File")
                    {
                        lnSegment = 2;
                    }
                    else if (cboOutPut.Text == "Dos Preview")
                    {
                        lnSegment = 4;
                    }

                    // The returned file name and stream are handed to PrintFactory together with
                    // the chosen segment.
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnSegment, null, true);
                }
            }
            catch (Exception ex)
            {
                cboOutPut.IsReadOnly = false;
                LDLogWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                prgrBar.Visibility = Visibility.Collapsed;
                biNbfcSingle.IsBusy = false;
                ControlEnable();
            }
        }
        #endregion

        public string GetTitle()
        {
            // Fixed title for this screen; btnBasic_PrintClick uses the Title property for the
            // print window caption.
            return "NBFC Single Scrip Exposure";
        }

        public Control DefaultFocusableControl
        {
			// No control is given for default focus; FillDetails and FillPrintOption set focus
			// explicitly instead.
			get  { return null; }
        }

        #region Dispose
        /// <summary>
        /// To unsubscribe all events and clear all controls in the form,services in the form and all variables used in the form
        /// </summary>
        public void Dispose()
        {
            // Each client is aborted first and then its handlers are detached. Only the instance
            // currently held in each field is reached.
            if (loRptBrokSrv != null)
            {
                loRptBrokSrv.Abort();
                loRptBrokSrv.getNbfcExpoCompleted -= new EventHandler<FenraTo.ReportDataProxy.getNbfcExpoCompletedEventArgs>(loRptBrokSrv_getNbfcExpoCompleted);
                loRptBrokSrv = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getDosNbfcFileCompleted -= new EventHandler<getDosNbfcFileCompletedEventArgs>(loWebSrv_getDosNbfcFileCompleted);
                loWebSrv.getNbfcExpoCompleted -= new EventHandler<FenraTo.QueryDataProxy.getNbfcExpoCompletedEventArgs>(loWebSrv_getNbfcExpoCompleted);
                loWebSrv.getClientlisttableCompleted -= new EventHandler<FenraTo.QueryDataProxy.getClientlisttableCompletedEventArgs>(loWebSrv1_getClientlistableCompleted);
                loWebSrv.getNbfcDetailsCompleted -= new EventHandler<getNbfcDetailsCompletedEventArgs>(loWebSrv1_getNbfcDetailsCompleted);
                loWebSrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            // The cached strings and lists are cleared so a later call cannot reuse filters or
            // rows from before disposal.
            lcXmlFileName = string.Empty;
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lcUdsSelection = string.Empty;
            lcZoneFilter = string.Empty;
            lcRegionFilter = string.Empty;
            lcBranchFilter = string.Empty;
            lcMsg = string.Empty;
            ctxtDosFile = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            lcFilter = string.Empty;
            lcBranchMessage = string.Empty;
            lcZoneMessage = string.Empty;
            lcRegionMessage = string.Empty;
            sRepHdr = string.Empty;
            lcFieldname = string.Empty;
            lcColorStyle = string.Empty;
            lcStr = string.Empty;
            SelectedText = string.Empty;
            lcUdsSelected = string.Empty;
            lcFile = string.Empty;
            reportTypeName = string.Empty;
            lcSelZone = string.Empty;
            lcSelRegion = string.Empty;
            lcSelBranch = string.Empty;
            lcZoneMsg = string.Empty;
            lcRegionMsg = string.Empty;
            lcBranchMsg = string.Empty;
            lcstartdateMsg = string.Empty;
            lcenddateMsg = string.Empty;
            lcmktdateMsg = string.Empty;
            _Regioncode = null;
            _RegionFilterList = null;
            _BranchFilterList = null;
            _Branchcode = null;
            _ZonalMaster = null;
            lstShortcutInfo = null;
            Ecode = null;
            mList = null;
            mobj = null;
            loSelectedList = null;
            lo = null;
            lcZone = null;
            lcRegion = null;
            lcBranch = null;
            lstClient = null;
            cboOutPut.ItemsSource = null;
            grConnbfcscripData.ItemsSource = null;
            leRegion.ItemsSource = null;
            leBranch.ItemsSource = null;
            cbcZone.ItemsSource = null;
            // Control event handlers are detached before the control references are set to null
            // below.
            radUds.Checked -= new RoutedEventHandler(radUds_Checked);
            radUds.KeyDown -= new KeyEventHandler(radUds_KeyDown);
            radRange.Checked -= new RoutedEventHandler(radRange_Checked);
            radRange.KeyDown -= new KeyEventHandler(radRange_KeyDown);
            cbcZone.KeyDown -= new KeyEventHandler(cbcZone_KeyDown);
            cbcZone.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcZone_PopupClosed);
            cbcZone.SelectedIndexChanged -= new RoutedEventHandler(cbcZone_SelectedIndexChanged);
            leBranch.KeyDown -= new KeyEventHandler(leBranch_KeyDown);
            leBranch.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leBranch_PopupClosed);
            leRegion.KeyDown -= new KeyEventHandler(leRegion_KeyDown);
            leRegion.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leRegion_PopupClosed);
            chkAccount.KeyDown -= new KeyEventHandler(chkAccount_KeyDown);
            chkAccount.Checked -= new RoutedEventHandler(chkAccount_Checked);
            chkAccount.Unchecked -= new RoutedEventHandler(chkAccount_Unchecked);
            chkAlpha.Checked -= new RoutedEventHandler(chkAlpha_Checked);
            chkAlpha.Unchecked -= new RoutedEventHandler(chkAlpha_Unchecked);
            chkBranch.Checked -= new RoutedEventHandler(chkBranch_Checked);
            chkBranch.Unchecked -= new RoutedEventHandler(chkBranch_Unchecked);
            chkRegion.Checked -= new RoutedEventHandler(chkRegion_Checked);
            chkRegion.Unchecked -= new RoutedEventHandler(chkRegion_Unchecked);
            chkZone.Checked -= new RoutedEventHandler(chkZone_Checked);
            chkZone.Unchecked -= new RoutedEventHandler(chkZone_Unchecked);
            NbfcFile.Opened -= new EventHandler(NbfcFile_Opened);
            cboOutPut.SelectedIndexChanged -= new RoutedEventHandler(cboOutPut_SelectedIndexChanged);
            cboOutPut.KeyDown -= new KeyEventHandler(cboOutPut_KeyDown);
            gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            // The search dialog reference is dropped after its SearchDone handler has been
            // detached.
            gcUds = null;
            navCrudOK = null;
            lytZone = null;
            lyoutCtrl = null;
            lygrpBranch = null;
            lyoutCtrl1 = null;
            lyoutgrp = null;
            lyoutgrp1 = null;
            btnBasic = null;
            biNbfcSingle = null;
            cbcZone = null;
            cboOutPut = null;
            chkAccount = null;
            chkAlpha = null;
            chkBranch = null;
            chkPageSkip = null;
            chkRegion = null;
            chkZone = null;
            ctxtFilename = null;
            ctxtRange = null;
            ctxtRangeTo = null;
            ctxtUdsSelection = null;
            ddpFrom = null;
            ddpEndto = null;
            ddpMkt = null;
            grConnbfcscripData = null;
            grVwNbfcView = null;
            leBranch = null;
            leRegion = null;
            NbfcFile = null;
            ntxtFrom = null;
            ntxtTo = null;
            prgrBar = null;
            radio1 = null;
            radRange = null;
            radUds = null;
            spnCopies = null;
            lblAccount = null;
            lblAcctSel = null;
            lblActRange = null;
            lblActRangeTo = null;
            lblAlpha = null;
            lblBranch = null;
            lbldtfrom = null;
            lbldtTo = null;
            lblFilename = null;
            lblFrom = null;
            lblMktfrom = null;
            lblNoOfCopies = null;
            lblOutPut = null;
            lblRegion = null;
            lblTos = null;
            lblUds = null;
            lblZone = null;
        }
        #endregion
    }
}
