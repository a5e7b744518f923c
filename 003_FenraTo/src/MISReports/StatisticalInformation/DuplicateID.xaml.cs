/*
 * Lists clients who share a duplicate demat ID, filtered by branch and family. The results can be
 * shown in a grid, exported to Excel, or sent to a printer, a file, a DOS preview or a window
 * preview. Branch and family master lists are fetched only when a user unchecks an "entire" box
 * while the matching cached list is still empty. Each request creates a new service client and
 * subscribes a completion handler that detaches itself; that handler then restores the controls,
 * the buttons and the loading flag. The shared flags lnchkBranch and lnchkFamily decide whether
 * the lookup text is sent as a filter or replaced by an empty string, and Dispose aborts the live
 * clients and drops every reference the screen holds.
 */
#region NameSpaces
using AppControls;
using TalteTra;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using FenraTo.ReportDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
#endregion

namespace FenraTo.MISReports.StatisticalInformation
{
    /// <summary>
    /// DuplicateID.xaml
    /// </summary>
    public partial class DuplicateID : BaseControl, IBaseControl
    {
        #region Declaration

       // Client Service 
        MyServiceClient loWebSrv = null;
        /// <summary>
        /// MIS reports client shared by the master-list, grid and DOS/file requests. Each request
        /// overwrites it with a new client, so Dispose can only abort the most recently created
        /// one.
        /// </summary>
        MISReportsServiceClient mMasterList = null;

        #region Initialize
        /// <summary>
        /// Runs the setup in a fixed order: grid columns first, then empty caches and disabled
        /// lookups, then toolbar callbacks and shortcut rows. An exception is only logged, so the
        /// screen can still open with only part of this done.
        /// </summary>
        public DuplicateID()
        {
            try
            {
                InitializeComponent();
                _CurrActionControl = btnBasic;
                GridColumnGenerator();
                Pageload();
                Actionfunction();
                ShortCutBind();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion Initialize

        /// <summary>
        /// Add-on client used only to record that the Excel export was run.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Popup window that hosts the print options control while a print is being set up. Its
        /// Closed handler unlocks the screen again.
        /// </summary>
        BaseDXWindow dxZoom = null;
        List<ListContainer> mContainer = null;
        List<GetFamilyMaster> mtemplist = null;
        List<tblDuplicateID> mList = null;

        /// <summary>
        /// Print settings returned by the options popup. On OK it is replaced by the object the
        /// popup passes as sender.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Cached branch master. An empty list means it has not been fetched yet, and unchecking
        /// the entire-branch box then triggers FillDetails.
        /// </summary>
        List<GetBranchMaster> _Branchcode;
        /// <summary>
        /// Cached family master. An empty list triggers a family-only fetch when the entire-family
        /// box is unchecked.
        /// </summary>
        List<GetFamilyMaster> _FamilyCode;
        /// <summary>
        /// 1 while every branch is selected, which sends an empty branch filter; 0 when the user
        /// picks branches, which sends the lookup text.
        /// </summary>
        private int lnchkBranch = 1;
        /// <summary>
        /// Same rule as lnchkBranch, applied to families.
        /// </summary>
        private int lnchkFamily = 1;
        /// <summary>
        /// Fixed value passed as the first argument of every duplicate-ID request; nothing in this
        /// class changes it.
        /// </summary>
        private int tnAngleselection = 2;
        string gcFileName = string.Empty;
        private string lcXmlFileName = string.Empty;
        string OpeningWP = string.Empty;
        /// <summary>
        /// Comma-separated branch codes actually sent to the server, or empty when all branches are
        /// selected. It is re-read from the lookup before every refresh or print, so the completed
        /// handlers and the report header see the values used for that request.
        /// </summary>
        private string lcBranchFilter = string.Empty;
        private String lcFamilyFilter = string.Empty;
        string tcDbfalias = string.Empty;
        string tcFileName = string.Empty;
        /// <summary>
        /// Tells the shared master-list handler how to unpack its result: an empty string means
        /// branches and families together, "FAMILY" means families only.
        /// </summary>
        string gcOption = string.Empty;
        BillPrintOption usrBillPrintOption = null;
        List<string> lcBranch = null;
        List<string> lcFamily = null;
        string lcfilename = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        /// <summary>
        /// Grid handed to the Excel exporter; it is set to grConIDDetails just before each export.
        /// </summary>
        DevExpress.Xpf.Grid.GridControl dGrid;
        SearchBox grdColumnGenerate = null;
        string lcBranchMessage = string.Empty;
        string lcFamilyMessage = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcSelBranch = string.Empty;
        string lcSelFamily = string.Empty;
        #endregion Declaration

        #region Methods

        /// <summary>
        /// Starts with empty lists rather than null so the Count checks in the checkbox handlers
        /// work on first use. Both lookups start disabled, matching flags that start at 1
        /// (everything selected).
        /// </summary>
        private void Pageload()
        {
            _Branchcode = new List<GetBranchMaster>();
            _FamilyCode = new List<GetFamilyMaster>();
            leBranch.IsEnabled = false;
            leFamily.IsEnabled = false;
        }

        /// <summary>
        /// Function to do Action Buttons
        /// </summary>
        private void Actionfunction()
        {
            // Each toolbar callback runs the click logic and then returns true.
            btnBasic.RefreshFunc = () => { btnBasic_RefreshClick(); return true; };
            btnBasic.ExportToExcelFunc = () => { btnBasic_ExcelClick(); return true; };
            btnBasic.PrintFunc = () => { btnBasic_Printclick(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
            // Argument order is Excel, Refresh, Print. Excel starts off because the grid has no
            // data to export yet.
            EnableDisableButtons(false,true,true);
        }

        /// <summary>
        /// Close print and recall button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void dxZoom_Closed(object sender, EventArgs e)
        {
            // Runs whenever the popup closes, including after OK, so it clears the popup and
            // re-enables the selection controls. Excel is re-enabled only if the grid already
            // holds data.
            usrBillPrintOption = null;
            dxZoom.Content = null;
            dxZoom.Close();
            EnabledisableAllcontrol(true);
            if (grConIDDetails.ItemsSource != null)
            {
                EnableDisableButtons(true, true, true);
            }
            else
                EnableDisableButtons(false, true, true);
        }


        /// <summary>
        /// Popup Close of Print Option usercontrol
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            try
            {
                // The sender is the print options object itself, not a UI control.
                _PrintOptionsSC = (PrintOptionsSC)sender;
                dxZoom.Content = null;
                dxZoom.Close();
                //To Find Print Type in Server side
                _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
                if (_PrintOptionsSC.PrintOption != null)
                {
                    // Locks the selection controls and all three buttons while the request runs;
                    // the matching completed handler unlocks them.
                    IsLoading = true;
                    chkentireFamily.IsEnabled = leBranch.IsEnabled = chkentireBranch.IsEnabled = leFamily.IsEnabled = false;
                    EnableDisableButtons(false, false, false);
                    // Filters are captured here, after the popup closes, so the completed handlers
                    // build labels from the same values sent to the server.
                    lcBranchFilter = (lnchkBranch == 1) ? string.Empty : leBranch.Text;
                    lcFamilyFilter = (lnchkFamily == 1) ? string.Empty : leFamily.Text;
                    // Window Preview goes to the report-data service, and its result is rendered
                    // locally as a report. Printer, File and Dos Preview go to the service that
                    // returns a zipped output, and any other text falls through to the grid
                    // request.
                    if (_PrintOptionsSC.PrintOption.Equals("Window Preview"))
                    {
                        loWebSrv = ServiceFactory.CreateMyReportsClient();
                        loWebSrv.getDuplicateIDCompleted += new EventHandler<FenraTo.ReportDataProxy.getDuplicateIDCompletedEventArgs>(loWebSrv_getDuplicateIDCompleted);
                        // The print option is passed twice; the last argument becomes UserState,
                        // which the completed handler checks before rendering.
                        loWebSrv.getDuplicateIDAsync(tnAngleselection, lnchkBranch, lcBranchFilter, lnchkFamily, lcFamilyFilter, _PrintOptionsSC.PrintOption,_PrintOptionsSC.PrintOption);
                    }
                    else if (_PrintOptionsSC.PrintOption.Equals("Printer") || _PrintOptionsSC.PrintOption.Equals("File") || _PrintOptionsSC.PrintOption.Equals("Dos Preview"))
                    {
                        mMasterList = ServiceFactory.CreateMISReportsClient();
                        mMasterList.getDuplicateIDDosFileCompleted += new EventHandler<getDuplicateIDDosFileCompletedEventArgs>(mMasterList_getDuplicateIDDosFileCompleted);
                        // The last argument is the print option text, which comes back as
                        // UserState and chooses the print type in the completed handler.
                        mMasterList.getDuplicateIDDosFileAsync(tnAngleselection, lnchkBranch, lcBranchFilter, lnchkFamily, lcFamilyFilter, 0, tcDbfalias, string.Empty, string.Empty, _PrintOptionsSC.cFileName, _PrintOptionsSC.cFileName, _PrintOptionsSC.NoofCopies, "Oracle",CurrentCompany.Telnofen, _PrintOptionsSC.PrintOption,_PrintOptionsSC.PrintOption);
                    }
                    else
                    {
                        mMasterList = ServiceFactory.CreateMISReportsClient();
                        mMasterList.getDuplicateIDCompleted += new EventHandler<FenraTo.MISReportProxy.getDuplicateIDCompletedEventArgs>(mMasterList_getDuplicateIDCompleted);
                        // Uses the grid handler, so whatever comes back replaces the grid
                        // contents.
                        mMasterList.getDuplicateIDAsync(tnAngleselection, lnchkBranch, lcBranchFilter, lnchkFamily, lcFamilyFilter, _PrintOptionsSC.PrintOption,_PrintOptionsSC.PrintOption);
                    }
                }
                else
                    MessageHelper.Show("Output Type not Selected");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Enable and Disable checkbox for All Client
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkentireFamily_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Checking selects all families by setting the flag to 1, disabling the lookup and
            // resetting buttons for a new refresh. Unchecking sets the flag to 0 and fetches
            // families only the first time, while the cache is empty.
            if ((bool)e.NewValue)
            {
                lnchkFamily = 1;
                leFamily.IsEnabled = false;
                EnableDisableButtons(false, true,true);
            }
            else
            {
                lnchkFamily = 0;
                leFamily.IsEnabled = true;
                if (_FamilyCode.Count == 0)
                {
                    FillDetails("FAMILY");
                }
            }
        }

        /// <summary>
        /// Enable and Disable checkbox for All Branch
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkentireBranch_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Checking selects every branch item. If families are already loaded, it rebinds the
            // full family list sorted by FIBSACCT, so the family lookup is no longer limited to a
            // chosen branch subset.
            if ((bool)e.NewValue)
            {
                lnchkBranch = 1;
                leBranch.IsEnabled = false;
                leBranch.SelectAllItems();
                EnableDisableButtons(false, true,true);
                if (_FamilyCode.Count > 0)
                {
                    leFamily.ItemsSource = null;
                    var list = _FamilyCode.OrderBy(p => p.FIBSACCT);
                    _FamilyCode = new List<GetFamilyMaster>(list);
                    leFamily.ItemsSource = _FamilyCode;
                    // The Count check above guarantees FirstOrDefault returns an item here.
                    leFamily.Text = _FamilyCode.FirstOrDefault().OOWNCODE;
                }
            }
            else
            {
                lnchkBranch = 0;
                if (_Branchcode.Count == 0)
                {
                    // An empty option asks the server for branch and family lists in one call; the
                    // master-list handler fills both lookups from it.
                    string lcOption = string.Empty;
                    FillDetails(lcOption);
                }
                leBranch.IsEnabled = true;

            }
        }

        /// <summary>
        /// To Open Branch LookUp Editor
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void leBranch_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the popup only when the lookup is enabled. Tab turns Excel off and
            // refresh and print on, since the branch choice may have changed since the last
            // refresh.
            if (e.Key == Key.Space)
            {
                if (((MyLookUp)sender).IsEnabled)
                    ((MyLookUp)sender).ShowPopup();
            }
            else if (e.Key == Key.Tab)
            {
                EnableDisableButtons(false, true, true);
            }
        }

        /// <summary>
        /// Closed Event of Family Lookup Editor
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void leFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // Passes both lookups and both caches to DataSelection, which reconciles the
                // family choice with the selected branches.
                DataSelection.lefamilyPopupclosed(leFamily, _FamilyCode,leBranch,_Branchcode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Closed Event of Branch Lookup Editor
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // Same delegation for the branch popup; the family lookup is passed along so a
                // branch change can affect it.
                DataSelection.leBranchwithFamPopupClosed(leBranch,leFamily,_Branchcode,_FamilyCode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Event to Print Duplicate ID Across Client
        /// </summary>
        private void btnBasic_Printclick()
        {
            // Locks the selection and every button while the print popup is open; dxZoom_Closed
            // unlocks them.
            chkentireFamily.IsEnabled = leBranch.IsEnabled = chkentireBranch.IsEnabled = leFamily.IsEnabled = false;
            EnableDisableButtons(false,false,false);
            lcBranchFilter = (lnchkBranch == 1) ? string.Empty : leBranch.Text;
            lcFamilyFilter = (lnchkFamily == 1) ? string.Empty : leFamily.Text;
            usrBillPrintOption = new BillPrintOption(" ");
            usrBillPrintOption.Loaded += (Src, e) =>
                {
                    // Removes PDF export and email from the output choices once the control has
                    // loaded. Focus is set through the dispatcher so it happens after the popup's
                    // own loading work.
                    usrBillPrintOption.ccboOutput.ItemsSource = (usrBillPrintOption.Resources["ComboFill"] as PrintComboSC)
                    .PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString()
                    && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
                    this.Dispatcher.BeginInvoke(() =>
                        {
                            usrBillPrintOption.ccboOutput.Focus();
                        });
                };
            // Hides the groups of the shared print options control that this report does not use.
            usrBillPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
            // Default output file name offered in the popup.
            usrBillPrintOption.ctxtFilename.Text = "DUPDEMATID";
            // OK runs the chosen output request; closing the window restores the controls.
            usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);
            dxZoom = new BaseDXWindow()
            {
                AnimationType = WindowAnimationType.Bounce,
                Title = "Duplicate Demat ID",
                Content = usrBillPrintOption,
                _CurrActionControl = usrBillPrintOption.navPrintOk
            };
            dxZoom.Closed += new EventHandler(dxZoom_Closed);
            dxZoom.Show();
        }

        /// <summary>
        /// Event to Refresh Duplicate ID Across Client
        /// </summary>
        private void btnBasic_RefreshClick()
        {
            // Clears the old rows first, so a failed request leaves the grid empty and
            // CheckRefresh then blocks export.
            if (grConIDDetails.ItemsSource != null)
            {
                grConIDDetails.ItemsSource = null;
            }  IsLoading = true;
            EnableDisableButtons(false,false ,false);
            try
            {
                chkentireFamily.IsEnabled = leBranch.IsEnabled = chkentireBranch.IsEnabled = leFamily.IsEnabled = false;
                lcBranchFilter = (lnchkBranch == 1) ? string.Empty : leBranch.Text;
                lcFamilyFilter = (lnchkFamily == 1) ? string.Empty : leFamily.Text;
                mMasterList = ServiceFactory.CreateMISReportsClient();
                mMasterList.getDuplicateIDCompleted += new EventHandler<FenraTo.MISReportProxy.getDuplicateIDCompletedEventArgs>(mMasterList_getDuplicateIDCompleted);
                // Sends "Screen" as the output type with no UserState; the completed handler binds
                // the rows to the grid.
                mMasterList.getDuplicateIDAsync(tnAngleselection, lnchkBranch, lcBranchFilter, lnchkFamily, lcFamilyFilter, "Screen",null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                // Only failures raised while starting the call land here; errors from the service
                // arrive in the completed handler.
                EnabledisableAllcontrol(true);
                EnableDisableButtons(false, true, true);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Function to Export To Excel (grid content)
        /// </summary>
        private void btnBasic_ExcelClick()
        {
            try
            {
                lcfilename = "DUPLICATEDEMAT";
                // CheckRefresh shows its own message and returns false when no refresh has filled
                // the grid.
                if (CheckRefresh())
                {
                    IsLoading = true;
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Cyan";
                    dGrid = grConIDDetails;
                    if (grConIDDetails.ItemsSource != null)
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                        // Records the export in option history; the call is not awaited, so the
                        // export below runs right away.
                        mOptionHistory.OptionHistoryAsync("MISReports", "Client Statistical Information - Duplicate Demat ID - Excel Click", 1356, null);
                        sRepHdr = GetReportheader();
                        // A non-empty return string from the exporter is shown to the user as an
                        // Excel message.
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(dGrid, lcfilename, "DuplicateID", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                        if (!string.IsNullOrWhiteSpace(lcStr))
                        {
                            MessageHelper.Show(lcStr, "Excel");

                        }
                    }
                    else
                    {
                        MessageHelper.Show("No records found for Export to Excel");
                        IsLoading = false;
                    }
                }
                // Reached on every path that does not throw, including when CheckRefresh fails, so
                // the loading indicator is always cleared.
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// To build report header
        /// </summary>
        /// <returns></returns>
        private string GetReportheader()
        {
            // An empty filter is shown as "All Branch" or "All Family". For example, branch filter
            // "B1,B2" with an empty family filter gives "...Branch :B1,B2 -:- Family :All Family"
            // after the year part.
            lcBranchMessage = (lcBranchFilter == string.Empty) ? "All Branch" : lcBranchFilter;
            lcFamilyMessage = (lcFamilyFilter == string.Empty) ? "All Family" : lcFamilyFilter;
            sRepHdr = "Duplicate Demat ID Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Branch :" + lcBranchMessage + " -:- Family :" + lcFamilyMessage;
            return sRepHdr;
        }

        /// <summary>
        /// Function to Check Refresh
        /// </summary>
        /// <returns></returns>
        private bool CheckRefresh()
        {
            // ItemsSource is set only after a successful grid request, so null means there is
            // nothing to print or export.
            if (grConIDDetails.ItemsSource == null)
            {
                MessageHelper.Show("Data Not Found. Please Click Refresh first");
                return false;
            }
            else
                return true;
        }

        /// <summary>
        /// to Show ShortCut Key
        /// </summary>
        private void InfoClick()
        {
            // Setting this property shows the shortcut key grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// To Bind All Branch and All FamilyMaster
        /// </summary>
        /// <param name="lcOption"></param>
        private void FillDetails(string lcOption)
        {
            // gcOption is stored before the call because the shared completion handler reads it to
            // decide how to unpack the result.
            IsLoading = true;
            gcOption = lcOption;
            mMasterList = ServiceFactory.CreateMISReportsClient();
            mMasterList.getDupIDMasterCompleted += new EventHandler<getDupIDMasterCompletedEventArgs>(mMasterList_getDupIDMastercompleted);
            mMasterList.getDupIDMasterAsync(lcOption,null);
        }

        /// <summary>
        /// To Determine Branch and Family are clicked or not
        /// </summary>
        /// <param name="lbAction"></param>
        private void EnabledisableAllcontrol(bool lbAction)
        {
            // The checkboxes follow lbAction, but each lookup is enabled only when its entire box
            // is unchecked, whatever lbAction is.
            chkentireFamily.IsEnabled = chkentireBranch.IsEnabled = lbAction;
            leBranch.IsEnabled = (chkentireBranch.IsChecked == true) ? false : true;
            leFamily.IsEnabled = (chkentireFamily.IsChecked == true) ? false : true;
        }

        /// <summary>
        /// To Clear Data when Branch and Family Lookupediter change
        /// </summary>
        /// <param name="lcCalledfrom"></param>
        /// <param name="lbEnable"></param>
        private void ClearData(Object lcCalledfrom, bool lbEnable)
        {
            // Asks before discarding shown rows. Yes clears the grid and disables Excel; No keeps
            // the rows with Excel enabled and refresh disabled.
            if (grConIDDetails.ItemsSource != null)
            {
                ErrorWindow.Result lcngrid = MessageHelper.Show("Do you want to Refresh the Data? ", "", MsgBoxBtnType.YesNo, "Refresh");
                if (lcngrid == ErrorWindow.Result.OK)
                {
                    grConIDDetails.ItemsSource = null;
                    EnableDisableButtons(false, true, true);
                }
                else
                {
                    EnableDisableButtons(true, false,true);
                }
            }
            // lcCalledfrom is compared by reference to the lookup controls, so only those two
            // instances change anything.
            if (lcCalledfrom == leFamily)
            {
                leFamily.IsEnabled = lbEnable;
            }
            else if (lcCalledfrom == leBranch)
            {
                leBranch.IsEnabled = lbEnable;
            }
        }

        /// <summary>
        /// To bind fields in Grid
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();
                // The six pipe lists line up by position. The third entry of each, for example,
                // gives header "Branch Code", field CBRANCHCODE, width 100, type C, hidden and no
                // summary. Only Client Code, Client Name, DP Code, DP Id and Dp Created By start
                // visible, and only Client Code has the summary flag. Adding a column means adding
                // an entry at the same position in every list.
                lcFieldHeader = "Client Code|Client Name|Branch Code|Family|Sub Code|Terminal Code |Sub Family|Dealer Code|Team Leader|Introducer|DP Code|DP Id|Dp Created By|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                lnColumnWidth = "120|200|100|100|90|90|90|90|90|90|90|90|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CCLIENTDPCODE|CCLIENTDPID|CDPIDCREATEDBY|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
                lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConIDDetails, string.Empty,false);
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Parameter order is Excel, Refresh, Print, which differs from the order in which the
        /// buttons are set below.
        /// </summary>
        private void EnableDisableButtons(bool lbExcel,bool lbRefresh,bool lbPrint)
        {
            btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
            btnBasic.EnableButton(ButtonType.ExportToExcel, lbExcel);
            btnBasic.EnableButton(ButtonType.Print, lbPrint);
        }

        /// <summary>
        /// ShortCutKey Binding
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        private void ShortCutBind()
        {
            // Each row gives the action name, its key and a description for the shortcut info
            // grid.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Refresh",
                STr2 = "Alt + R",
                STr3 = "Refresh Data",
                STr4 = ""
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Print",
                STr2 = "Alt + P",
                STr3 = "Print Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Excel",
                STr2 = "Alt + X",
                STr3 = "Export to Excel"
            });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion Methods

        #region Event
        #region Completed
    
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Detaching with a new delegate instance works because delegates compare equal by
            // target and method.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

        }

        /// <summary>
        /// To Open Data pdf and excel for Duplicate ID across client
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mMasterList_getDuplicateIDDosFileCompleted(object sender, getDuplicateIDDosFileCompletedEventArgs e)
        {
            try
            {
                // Controls and buttons are restored before the result is checked, so the screen
                // unlocks even when the service reports an error.
                EnabledisableAllcontrol(true);
                if (grConIDDetails.ItemsSource != null)
                    EnableDisableButtons(true, true, true);
                else
                    EnableDisableButtons(false, true, true);
                IsLoading = false;
                mMasterList.getDuplicateIDDosFileCompleted -= new EventHandler<getDuplicateIDDosFileCompletedEventArgs>(mMasterList_getDuplicateIDDosFileCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // UserState holds the print option text: "File" gives 2, "Printer" gives 1,
                    // and anything else (Dos Preview here) gives 4. The zip name and stream are
                    // then handed to PrintFactory.
                    int lnPrintType = (e.UserState.Equals("File"))? 2:(e.UserState.Equals("Printer"))? 1: 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnPrintType, null, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// For Fillin Branch and FAmily 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mMasterList_getDupIDMastercompleted(object sender, getDupIDMasterCompletedEventArgs e)
        {
            // Loading is cleared first, so it is off on every outcome.
            IsLoading = false;
            try
            {
                mMasterList.getDupIDMasterCompleted -= new EventHandler<getDupIDMasterCompletedEventArgs>(mMasterList_getDupIDMastercompleted);
                mContainer = null;
                // Continues only when the error check passes and the result unpacks into
                // mContainer.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    // An empty option means both lists came back: container 0 holds branches,
                    // container 1 holds families.
                    if (string.IsNullOrWhiteSpace(gcOption))
                    {
                        _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[0].ListItem);
                        _Branchcode[0].NSelect = true;
                        leBranch.ItemsSource = _Branchcode;
                        if (_Branchcode.Count > 0)
                        {
                            // Shows the first branch code in the lookup text.
                            leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                        }
                        leFamily.ItemsSource = (DeCompressor.Execute<List<GetFamilyMaster>>(mContainer[1].ListItem));
                        _FamilyCode = DeCompressor.Execute<List<GetFamilyMaster>>(mContainer[1].ListItem);
                        _FamilyCode.OrderBy(p => p.BRCODE).ThenBy(p => p.FIBSACCT).ToList();
                        if (_FamilyCode.Count > 0)
                        {
                            leFamily.SelectedItem = _FamilyCode.FirstOrDefault().OOWNCODE;
                        }
                    }
                    else if (gcOption == "FAMILY")
                    {
                        // For the "FAMILY" option, container 0 holds the families.
                        _FamilyCode = DeCompressor.Execute<List<GetFamilyMaster>>(mContainer[0].ListItem);
                        // When specific branches are chosen, only families whose BRCODE matches
                        // one of the comma-separated codes in the branch lookup are offered,
                        // grouped in the order the codes appear. For example, "B2,B1" lists B2's
                        // families and then B1's. _FamilyCode keeps the full list.
                        if (chkentireBranch.IsChecked == false && _Branchcode.Count > 0)
                        {
                            var lcstr = leBranch.Text.Split(',');
                            mtemplist = new List<GetFamilyMaster>();
                            for (int lncount = 0; lncount < lcstr.Count(); lncount++)
                            {
                                mtemplist.AddRange(_FamilyCode.Where(p => p.BRCODE.Equals(lcstr[lncount])).ToList());
                            }

                            mtemplist.OrderBy(p => p.BRCODE).ThenBy(p => p.FIBSACCT).ToList();
                            leFamily.ItemsSource = mtemplist;
                            if (mtemplist.Count > 0)
                            {
                                leFamily.SelectedItem = mtemplist.FirstOrDefault().OOWNCODE;
                            }
                        }
                        else
                        {
                            // With every branch selected, all families are offered.
                            leFamily.ItemsSource = (DeCompressor.Execute<List<GetFamilyMaster>>(mContainer[0].ListItem));
                            _FamilyCode.OrderBy(p => p.BRCODE).ThenBy(p => p.FIBSACCT).ToList();
                            if (_FamilyCode.Count > 0)
                            {
                                leFamily.SelectedItem = _FamilyCode.FirstOrDefault().OOWNCODE;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// To Open Duplicate ID Print
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void loWebSrv_getDuplicateIDCompleted(object sender, FenraTo.ReportDataProxy.getDuplicateIDCompletedEventArgs e)
        {
            try
            {
                // Detaches itself and unlocks the screen before inspecting the result, so errors
                // also leave the controls usable.
                loWebSrv.getDuplicateIDCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDuplicateIDCompletedEventArgs>(loWebSrv_getDuplicateIDCompleted);
                mList = null;
                EnabledisableAllcontrol(true);
                IsLoading = false;
                if (grConIDDetails.ItemsSource != null)
                    EnableDisableButtons(true, true, true);
                else
                    EnableDisableButtons(false, true, true); if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mList))
                {
                    // Only a Window Preview result is rendered here; UserState carries the option
                    // chosen at OK.
                    if (e.UserState.Equals("Window Preview"))
                    {

                        // The result is unzipped as text, and its zip name without ".txt" is
                        // passed to the report as pcZipFileName.
                        DeCompressor.UnZipFile(e.Result, ".txt", false);
                        FenraTo.Web.Reports.DuplicateID rep = new FenraTo.Web.Reports.DuplicateID();
                        string lcZip = e.Result.ZipName.ToString().Replace(".txt", "");
                        string lcAddr = CurrentCompany.address1 +" "+ CurrentCompany.address2;

                        // Report parameters come from company settings and from the flags and
                        // filters captured when OK was pressed.
                        rep.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        rep.Parameters["lcAddress1"].Value = lcAddr;
                        rep.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        rep.Parameters["tnBranch"].Value = lnchkBranch;
                        // More than two codes are cut to the first three plus "...". So
                        // "B1,B2,B3,B4" and "B1,B2,B3" both become "B1,B2,B3...", while "B1,B2"
                        // stays as is. A flag of 1 overrides this with "All Branch".
                        string[] lcstr = lcBranchFilter.Split(',');
                        lcBranch = new List<string>(lcstr);
                        lcSelBranch = string.Empty;
                        if (lcBranch.Count > 2)
                        {
                            lcSelBranch = lcstr[0] + "," + lcstr[1] + "," + lcstr[2] + "...";
                        }
                        else
                        {
                            lcSelBranch = lcBranchFilter;
                        }
                        if (lnchkBranch == 1)
                        {
                            rep.Parameters["tcBranch"].Value = "All Branch";
                        }
                        else
                        {
                            rep.Parameters["tcBranch"].Value = lcSelBranch;
                        }
                        // Same shortening rule for the family label, with "All Family" when every
                        // family is selected.
                        string[] lcfamily = lcFamilyFilter.Split(',');
                        lcFamily = new List<string>(lcfamily);
                        lcSelFamily = string.Empty;
                        if (lcFamily.Count > 2)
                        {
                            lcSelFamily = lcfamily[0] + "," + lcfamily[1] + "," + lcfamily[2] + "...";
                        }
                        else
                        {
                            lcSelFamily = lcFamilyFilter;
                        }
                        if (lnchkFamily == 1)
                        {
                            rep.Parameters["tcFamily"].Value = "All Family";
                        }
                        else
                        {
                            rep.Parameters["tcFamily"].Value = lcSelFamily;
                        }
                        rep.Parameters["tnFamily"].Value = lnchkFamily;
                        rep.Parameters["tcfirmnumber"].Value = CurrentCompany.Firmnumber;
                        rep.Parameters["pcZipFileName"].Value = lcZip;
                        rep.Parameters["Rundate"].Value = CurrentCompany.CRUNDATE;
                        rep.Parameters["Runtime"].Value = CurrentCompany.CRUNTIME;
                        // The report is handed to ReportModel together with this screen; no
                        // reference is kept here.
                        new ReportModel(rep, this, null);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
               
            }
        }

        /// <summary>
        /// To Fill Duplicate ID in grid
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mMasterList_getDuplicateIDCompleted(object sender, FenraTo.MISReportProxy.getDuplicateIDCompletedEventArgs e)
        {
            try
            {
                mMasterList.getDuplicateIDCompleted -= new EventHandler<FenraTo.MISReportProxy.getDuplicateIDCompletedEventArgs>(mMasterList_getDuplicateIDCompleted);
                // Starts as an empty list. If the error check fails, the && skips Execute, mList
                // stays empty, and the Count test below disables Excel and print.
                mList = new List<tblDuplicateID>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mList))
                {
                    // The grid header is rebuilt from the filters used for this request.
                    grConIDDetails.ItemsSource = mList;
                    grVwIDDetails.CustomReportHeader = GetReportheader();
                }
                EnabledisableAllcontrol(true);
                // Rows found enables all three buttons; no rows leaves only refresh.
                if (mList.Count > 0)
                {
                    EnableDisableButtons(true, true, true);
                }
                else
                {
                    EnableDisableButtons(false, true, false);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                EnabledisableAllcontrol(true);
                EnableDisableButtons(false, true, false);
            }
            // Runs after both the success path and the catch, so loading always ends.
            IsLoading = false;
        }
        #endregion Completed

        /// <summary>
        /// To get the Title of Window
        /// </summary>
        public string GetTitle()
        {
            return "Duplicate ID Across Clients";
        }

        /// <summary>
        /// Focus starts on the entire-branch checkbox.
        /// </summary>
        public Control DefaultFocusableControl { get { return chkentireBranch; } }
        #endregion Event

        #region DisposeFunction
        /// <summary>
        /// Each live client is aborted before its handlers are detached, so a late completion does
        /// not reach this screen.
        /// </summary>
        public void Dispose()
        {
            if (mMasterList != null)
            {
                mMasterList.Abort();
                mMasterList.getDupIDMasterCompleted -= new EventHandler<getDupIDMasterCompletedEventArgs>(mMasterList_getDupIDMastercompleted);
                mMasterList.getDuplicateIDCompleted -= new EventHandler<FenraTo.MISReportProxy.getDuplicateIDCompletedEventArgs>(mMasterList_getDuplicateIDCompleted);
                mMasterList.getDuplicateIDDosFileCompleted -= new EventHandler<getDuplicateIDDosFileCompletedEventArgs>(mMasterList_getDuplicateIDDosFileCompleted);
                mMasterList = null;
            }

            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getDuplicateIDCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDuplicateIDCompletedEventArgs>(loWebSrv_getDuplicateIDCompleted);
                loWebSrv = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            // Detaches the lookup and checkbox handlers so they no longer reference this screen.
            leFamily.PopupClosed -= new ClosePopupEventHandler(leFamily_PopupClosed);
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            leBranch.KeyDown -= new KeyEventHandler(leBranch_KeyDown);
            chkentireBranch.EditValueChanged -= new EditValueChangedEventHandler(chkentireBranch_EditValueChanged);
            chkentireFamily.EditValueChanged -= new EditValueChangedEventHandler(chkentireFamily_EditValueChanged);
            // Clears the string state, the cached lists and the lookup sources.
            lcXmlFileName = tcFileName = gcOption = OpeningWP = gcFileName = lcBranchFilter = lcFamilyFilter = tcDbfalias = null;
            lcfilename = lcFieldname = lcColorStyle = lcBranchMessage = lcFamilyMessage = null;
            sRepHdr = lcStr = lcFieldHeader = lnColumnWidth = lcDataType = lcFieldName = lcColumnVisible = null;
            lcColumnSummary = lcSelBranch = lcSelFamily = null;
            _Branchcode = null;
            _FamilyCode = null;
            mContainer = null;
            mtemplist = null;
            mList = null;
            lcBranch = null;
            lcFamily = null;
            leBranch.ItemsSource = null;
            leFamily.ItemsSource = null;

           
            if(lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            _PrintOptionsSC = null;
            // Named controls are set to null, so any event or call that reaches this screen after
            // Dispose will throw.
            grVwIDDetails = null;
            grConIDDetails = null;
            dxZoom = null;
            usrBillPrintOption = null;
            dGrid = null;
            grdColumnGenerate = null;
            LayoutDupliacteID = null;
            grpBranchdetails = null;
            chkentireBranch = null;
            leBranch = null;
            grpFamilydetails = null;
            chkentireFamily = null;
            leFamily = null;
            btnBasic = null;
            _CurrActionControl = null;

        }
        #endregion DisposeFunction
    }
}
