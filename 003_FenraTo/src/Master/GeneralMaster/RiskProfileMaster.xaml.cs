/*
 * Maintains risk-profile records, each made of a code plus three "before haircut" and three "after
 * haircut" breach levels, shown one at a time in bound text boxes. LoadData wires the CRUD toolbar
 * to lambdas that first set CurrCRUDState and then call the matching click handler. Save and
 * Delete both go through SetRiskProfileAsync, with CurrCRUDState as the action. Loading for the
 * form, the browse grid or an Excel export goes through GetRiskProfileAsync, with a mode string
 * that comes back as UserState. Each completion handler unsubscribes itself, and records are
 * cached in _listfinal and paged by NROWNUMBER.
 */
#region Namespace Import Directives
using System.Linq;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.MasterProxy;
using AppControls;
using FenraTo.ReportDataProxy;
using TalteTra;
using Model; 
using DevExpress.XtraReports;
using System.Reflection;
using System.ServiceModel.Channels;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Data;
#endregion

namespace FenraTo.Master.GeneralMaster
{
    public partial class RiskProfileMaster : BaseControl, IBaseControl
    {
        #region Class Level Variable Declaration
        /// <summary>
        /// Master service client; Save, Delete and FillRecords each replace it with a new one, so
        /// completion handlers and Dispose act on whichever client was created last.
        /// </summary>
        private MasterServiceClient mclient = null;
        /// <summary>
        /// Report service client, created anew for each print request in getRisk.
        /// </summary>
        private MyServiceClient objService = null;
        /// <summary>
        /// Search grid shared by Browse and Excel; ExcelClick always builds a new one, BrowseClick
        /// reuses an existing one.
        /// </summary>
        private SearchBox browsebox = null;
        /// <summary>
        /// Modal print-options window, created in PrintClick and closed by
        /// objService_getRiskProfileDosFileCompleted once the report call returns.
        /// </summary>
        public BaseDXWindow RiskProfilePrint = null;
        /// <summary>
        /// Current 1-based record number, matched against NROWNUMBER; set back to 1 after Cancel or
        /// Delete, and nullable so Dispose can clear it.
        /// </summary>
        private int? ln_RecNo = 1;
        /// <summary>
        /// Total record count taken from e.count of the last non-empty GetRiskProfile result and
        /// used to size the pager.
        /// </summary>
        private int LastRecordNumber = 0;
        /// <summary>
        /// "Inserted", "Updated", "Deleted" or empty; set by the toolbar lambdas before the click
        /// handlers run, sent to the service as the action, and read again in
        /// mclient_SetRiskProfileCompleted.
        /// </summary>
        private string CurrCRUDState = null;
        /// <summary>
        /// Run date and run time joined by "|", appended to the output file name after "~" in
        /// getRisk.
        /// </summary>
        private string RunDateTime = string.Empty;
        /// <summary>
        /// All records from the last GetRiskProfile result; null until the first result arrives,
        /// replaced on each later result.
        /// </summary>
        private List<getRiskProfileMaster> _listfinal = null;
        /// <summary>
        /// Rows for the shortcut-key help grid, built in ShortCutBind.
        /// </summary>
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Holds the match found by FetchRecords.
        /// </summary>
        private List<getRiskProfileMaster> _listtemp = new List<getRiskProfileMaster>();
        /// <summary>
        /// Output options list with the "Screen" entry removed, built in wndPrintOption_Loaded.
        /// </summary>
        private List<tblld> _MainList = new List<tblld>();
        /// <summary>
        /// Outer container list deserialized from the GetRiskProfile result; its first element's
        /// ListItem holds the records.
        /// </summary>
        private List<ListContainer> _listRisk = new List<ListContainer>();
        #endregion

        #region Constructor Part
        /// <summary>
        /// Constructor Part
        /// </summary>
        public RiskProfileMaster()
        {
            // Only one instance of this control may be open; _CurrCRUDControl points the base at
            // the toolbar before LoadData wires it and starts the first fetch.
            base.AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            LoadData();
            ShortCutBind();
        }

        /// <summary>
        /// When clicked on ADD button the data will be cleared
        /// </summary>
        private void AddClick()
        {
            // Binding a fresh empty record clears every bound field; the pager is disabled so
            // paging cannot replace the record being entered.
            LayoutRoot.DataContext = new getRiskProfileMaster();
            EnableDisable(true);
            ReadOnly(false);
            ctxtRiskProfileCode.Focus();
            myPager.IsEnabled = false;
        }

        /// <summary>
        ///  Click Event for SAVE button 
        /// </summary>
        private void SaveClick()
        {
            // Only a passing Validations sends the request; otherwise the toolbar is put back into
            // the pending mode.
            if (Validations() == true)
            {
                mclient = ServiceFactory.CreateMasterClient();
                mclient.SetRiskProfileCompleted += new EventHandler<SetRiskProfileCompletedEventArgs>(mclient_SetRiskProfileCompleted);
                // Each blank box is sent as 0 or 0.0, so a blank level reaches the service as
                // zero; e.g. code "12", level 1 "5.5", others blank gives (12, 5.5, 0, 0, 0, 0, 0,
                // "Inserted"). Text that is not a number makes Convert throw here.
                mclient.SetRiskProfileAsync(string.IsNullOrWhiteSpace(ctxtRiskProfileCode.Text) ? 0 : Convert.ToInt32(ctxtRiskProfileCode.Text),
                                            string.IsNullOrWhiteSpace(ctxtBHairCut1.Text) ? 0.0 : Convert.ToDouble(ctxtBHairCut1.Text),
                                            string.IsNullOrWhiteSpace(ctxtBHairCur2.Text) ? 0.0 : Convert.ToDouble(ctxtBHairCur2.Text),
                                            string.IsNullOrWhiteSpace(ctxtBHairCur3.Text) ? 0.0 : Convert.ToDouble(ctxtBHairCur3.Text),
                                            string.IsNullOrWhiteSpace(ctxtAHairCut1.Text) ? 0.0 : Convert.ToDouble(ctxtAHairCut1.Text),
                                            string.IsNullOrWhiteSpace(ctxtAHairCur2.Text) ? 0.0 : Convert.ToDouble(ctxtAHairCur2.Text),
                                            string.IsNullOrWhiteSpace(ctxtAHairCur3.Text) ? 0.0 : Convert.ToDouble(ctxtAHairCur3.Text),
                                            Convert.ToString(CurrCRUDState),
                                            null);

                // Focus is queued on the Dispatcher so it runs after the current input handling
                // finishes.
                this.Dispatcher.BeginInvoke(() => { ctxtRiskProfileCode.Focus(); });
            }
            else
            {
                // Maps the pending action back to a form state before CancelTransaction; any state
                // other than Inserted or Updated maps to Delete.
                if (CurrCRUDState == "Inserted") crud.CurrFormState = FormStates.Add;
                else if (CurrCRUDState == "Updated") crud.CurrFormState = FormStates.Edit;
                else crud.CurrFormState = FormStates.Delete;
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// Opens the bound record for editing but keeps the code locked, since the code identifies
        /// which record the service updates.
        /// </summary>
        private void EditClick()
        {
            // DataContext is null after a fetch that returned no rows, which leaves nothing to
            // edit.
            if (LayoutRoot.DataContext != null)
            {
                EnableDisable(true);
                ReadOnly(false);
                ctxtRiskProfileCode.IsReadOnly = true;
                ctxtRiskProfileCode.IsEnabled = false;
                // Focus goes to the first before-haircut level because the code box is disabled.
                this.Dispatcher.BeginInvoke(() => { ctxtBHairCut1.Focus(); });
                myPager.IsEnabled = false;
            }
            else
            {
                MessageHelper.Show("No record to Edit.");
            }
        }

        /// <summary>
        ///  Click Event for DELETE  button 
        /// </summary>
        private void DeleteClick()
        {
            // Delete uses the same service call as Save, sending the current field values with
            // "Deleted" as the action; Validations is not run.
            if (LayoutRoot.DataContext != null)
            {
                // The pager stays disabled until the completion handler refetches and re-enables
                // it.
                myPager.IsEnabled = false;

                #region DELETE DETAILS
                mclient = ServiceFactory.CreateMasterClient();
                mclient.SetRiskProfileCompleted += new EventHandler<SetRiskProfileCompletedEventArgs>(mclient_SetRiskProfileCompleted);
                mclient.SetRiskProfileAsync(string.IsNullOrWhiteSpace(ctxtRiskProfileCode.Text) ? 0 : Convert.ToInt32(ctxtRiskProfileCode.Text), 
                                            string.IsNullOrWhiteSpace(ctxtBHairCut1.Text) ? 0.0 : Convert.ToDouble(ctxtBHairCut1.Text),
                                            string.IsNullOrWhiteSpace(ctxtBHairCur2.Text) ? 0.0 : Convert.ToDouble(ctxtBHairCur2.Text),
                                            string.IsNullOrWhiteSpace(ctxtBHairCur3.Text) ? 0.0 : Convert.ToDouble(ctxtBHairCur3.Text),
                                            string.IsNullOrWhiteSpace(ctxtAHairCut1.Text) ? 0.0 : Convert.ToDouble(ctxtAHairCut1.Text),
                                            string.IsNullOrWhiteSpace(ctxtAHairCur2.Text) ? 0.0 : Convert.ToDouble(ctxtAHairCur2.Text),
                                            string.IsNullOrWhiteSpace(ctxtAHairCur3.Text) ? 0.0 : Convert.ToDouble(ctxtAHairCur3.Text),
                                            Convert.ToString(CurrCRUDState),
                                            null);
                #endregion
            }
            else
                MessageHelper.Show("Tables does not contain any record for Deletion.");
        }

        /// <summary>
        ///  Click Event for EXCEL  buttons 
        /// </summary>
        private void ExcelClick()
        {
            // Builds a fresh grid and its columns, then asks for data with mode "Excel"; the
            // export itself runs in mclient_GetRiskProfileCompleted once the data arrives.
            if (LayoutRoot.DataContext != null)
            {
                browsebox = new SearchBox();
                CreateBrowseWindow();
                browsebox.Open(true);      //KeepPosition
                FillRecords("Excel");
            }
            else
                MessageHelper.Show("No record found for Export to Excel.");
        }

        /// <summary>
        ///  Click Event for BROWSE  button 
        /// </summary>
        private void BrowseClick()
        {
            try
            {
                if (LayoutRoot.DataContext != null)
                {
                    // An existing grid is reused.
                    if (browsebox == null)
                        browsebox = new SearchBox();

                    // Subscribes the double-click handler each time BrowseClick runs; a
                    // double-click loads the chosen row into the form.
                    browsebox.GridDoubleClickHandler += new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
                    CreateBrowseWindow();
                    browsebox.Open(true);      //KeepPosition
                    // Chained assignment sets all three properties to false.
                    browsebox.GridView.ShowGroupPanel = browsebox.KeepPosition = browsebox.GridControl.ShowLoadingPanel = false;
                    browsebox.HorizontalAlignment = HorizontalAlignment.Left;
                    browsebox.VerticalAlignment = VerticalAlignment.Top;
                    browsebox.Height = 400;
                    // The grid is filled and shown as a tab when the "Browse" result arrives.
                    FillRecords("Browse");
                }
                else MessageHelper.Show("No data found.");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ignores the passed number and reads the focused grid row instead, binds it to the form,
        /// syncs the pager and ln_RecNo to its NROWNUMBER, and switches to the first tab.
        /// </summary>
        private void browsebox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                // A negative handle means no data row is focused.
                if (browsebox.GridControl.View.FocusedRowHandle < 0) return;
                var row = (getRiskProfileMaster)browsebox.GridControl.GetFocusedRow();
                SelectedRecordNo = row.NROWNUMBER;
                myPager._CurrRec = SelectedRecordNo;
                // The pager's text box is set directly as well as _CurrRec, so the shown number
                // matches the bound row.
                myPager.TxtTop.Text = Convert.ToString(row.NROWNUMBER);
                ln_RecNo = myPager._CurrRec;
                LayoutRoot.DataContext = row;
                base.SelectedTabIndex = 0;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        ///  Click Event for PRINT  button 
        /// </summary>
        private void PrintClick()
        {
            try
            {
                if (LayoutRoot.DataContext != null)
                {
                    // Hosts the print-properties view in a modal window titled after this control.
                    RiskProfilePrint = new BaseDXWindow();
                    RiskProfilePrint.Content = biPrintPropertiesView;        //Print Properties View 
                    RiskProfilePrint.Title = this.Title + " Printing";

                    // navcrud becomes the window's action control; its OkFunc, set in LoadData,
                    // calls BasicButtons_OkClick.
                    RiskProfilePrint._CurrActionControl = navcrud;
                    RiskProfilePrint.ShowDialog();

                    // Sets the output combo to index 2 with a read-only file name of
                    // "RISKPROFILE".
                    cboSlctOtput.IsEnableFileName = true;
                    cboSlctOtput.ComboSelectedIndex = 2;
                    cboSlctOtput.ReadOnlyTextFile = true;
                    cboSlctOtput.TextFileName = "RISKPROFILE";

                }
                else
                    MessageHelper.Show("No Records found for Print.");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Click event of OK button
        /// </summary>
        private void BasicButtons_OkClick()
        {
            // The busy indicator is cleared either by getRisk when the file name is empty or by
            // the report completion handler.
            biPrintPropertiesView.IsBusy = true;
            // The selected output goes in as both tcAction and vUserState, so the completion
            // handler can read the output type from UserState.
            getRisk(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), CurrentCompany.Telnofen.ToString(), cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.SelectedItem.ToString());
        }

        /// <summary>
        /// Function for Print, Preview.
        /// </summary>
        /// <param name="cOutputFileName"></param>
        /// <param name="tnNoOfCopies"></param>
        /// <param name="tcCompnayName"></param>
        /// <param name="tcAction"></param>
        /// <param name="vUserState"></param>
        public void getRisk(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            try
            {
                // An empty file name stops here, before any service call.
                if (string.IsNullOrEmpty(cOutputFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    biPrintPropertiesView.IsBusy = false;
                    return;
                }
                // For file name "RISKPROFILE" the service receives "RISKPROFILE~" followed by the
                // run date, "|" and the run time.
                RunDateTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
                objService = ServiceFactory.CreateMyReportsClient(); 
                // Subscribed on the new client; the completion handler removes the subscription.
                objService.getRiskProfileDosFileCompleted += new EventHandler<ReportDataProxy.getRiskProfileDosFileCompletedEventArgs>(objService_getRiskProfileDosFileCompleted);
                objService.getRiskProfileDosFileAsync(cOutputFileName + "~" + RunDateTime, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);             
            }
        }

        private void LoadData()
        {
            // Marquee style gives an indeterminate progress bar for the async loads.
            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
            // Empty state means no CRUD action is pending.
            CurrCRUDState = string.Empty;
            ReadOnly(true);
            // Mode "Normal" makes the completion handler bind the first record to the form.
            FillRecords("Normal");

            // The copies spinner takes up to two digits, starts at 1, has a minimum of 1 and steps
            // by 1.
            spnNosCopy.spnNoCpy.Mask = "##";
            spnNosCopy.spnNoCpy.MaskType = MaskType.Numeric;
            spnNosCopy.spnNoCpy.AllowRoundOutOfRangeValue = true;
            spnNosCopy.spnNoCpy.MinValue = 1; spnNosCopy.spnNoCpy.Text = "1"; spnNosCopy.spnNoCpy.Increment = 1;
            cboSlctOtput.WidthComboSlctOutput = "120"; 
            _CurrCRUDControl = crud;
            // Each lambda sets CurrCRUDState before calling its handler, because SaveClick,
            // DeleteClick and mclient_SetRiskProfileCompleted read it; every lambda returns true.
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; AddClick(); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; EditClick(); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; DeleteClick(); return true; };
            crud.ExcelFunc = () => { ExcelClick(); return true; };
            crud.PrintFunc = () => { PrintClick(); return true; };
            crud.SaveFunc = () => { SaveClick(); return true; };
            crud.BrowseFunc = () => { BrowseClick(); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Cancel puts the form back to read-only, refetches from the service, returns to
            // record 1 and re-enables the pager.
            crud.CancelFunc = () => { EnableDisable(true); ReadOnly(true); FillRecords("Normal"); ln_RecNo = 1; myPager._CurrRec = 1; myPager.IsEnabled = true; this.Dispatcher.BeginInvoke(() => { ctxtRiskProfileCode.Focus(); }); return true; };

            navcrud.OkFunc = () => { BasicButtons_OkClick(); return true; };
        }

        /// <summary>
        /// Shortcut Key Information function
        /// </summary>
        private void InfoClick()
        {
            #region Shortcut Keys Window
            // Setting this base flag shows the shortcut window filled by ShortCutBind.
            base.ShowShortcutKeyInfo = true;
            #endregion //Shortcut Keys Window
        }

        private void ShortCutBind()
        {
            // STr1 holds the action, STr2 the key and STr3 the description; STr4 is set only for
            // Add, Edit and Delete.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "RISKPROFILEMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "RISKPROFILEMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "RISKPROFILEMASTERDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Check functions for Validations.
        /// </summary>
        public bool Validations()
        {
            // The non-short-circuit & evaluates all six comparisons; the check fails only when all
            // six boxes are empty, so one filled box passes it.
            if (ctxtBHairCut1.Text == "" & ctxtBHairCur2.Text == "" & ctxtBHairCur3.Text == "" &
                ctxtAHairCut1.Text == "" & ctxtAHairCur2.Text == "" & ctxtAHairCur3.Text == "")
            {
                MessageHelper.Show("Risk Breach Level cannot be zero for all the parameters.", "Message", ctxtBHairCut1);
                return false;
            }
            else
            {
                #region Before Hair Cut Level Breach Check
                // Within a set, a level may not exceed the one above it; equal values pass, since
                // only > fails. A pair is compared only when both are filled. E.g. 10, 8, 9 passes
                // 8 ≤ 10, then fails 9 > 8 and focuses level 3; 10, blank, 12 passes because level
                // 3 is never compared with level 1.
                if (ctxtBHairCur2.Text != "" & ctxtBHairCut1.Text != "")
                {
                    if (Convert.ToDouble(ctxtBHairCur2.Text) > Convert.ToDouble(ctxtBHairCut1.Text))
                    {
                        MessageHelper.Show("Before Hair Cut Level Breach has to be less than Level 1", "Message", ctxtBHairCur2);
                        return false;
                    }
                }

                if (ctxtBHairCur3.Text != "" & ctxtBHairCur2.Text != "")
                {
                    if (Convert.ToDouble(ctxtBHairCur3.Text) > Convert.ToDouble(ctxtBHairCur2.Text))
                    {
                        MessageHelper.Show("Before Hair Cut Level Breach has to be less than Level 2", "Message", ctxtBHairCur3);
                        return false;
                    }
                }
                #endregion Before Hair Cut Level Breach Check

                #region AfterHair Cut Level Breach Check
                // Same ordering rule for the after-haircut levels.
                if (ctxtAHairCur2.Text != "" & ctxtAHairCut1.Text != "")
                {
                    if (Convert.ToDouble(ctxtAHairCur2.Text) > Convert.ToDouble(ctxtAHairCut1.Text))
                    {
                        MessageHelper.Show("After Hair Cut Level Breach has to be less than Level 1", "Message", ctxtAHairCur2);
                        return false;
                    }
                }

                if (ctxtAHairCur3.Text != "" & ctxtAHairCur2.Text != "")
                {
                    if (Convert.ToDouble(ctxtAHairCur3.Text) > Convert.ToDouble(ctxtAHairCur2.Text))
                    {
                        MessageHelper.Show("After Hair Cut Level Breach has to be less than Level 2", "Message", ctxtAHairCur3);
                        return false;
                    }
                }
                #endregion AfterHair Cut Level Breach Check

                // All checks passed.
                return true;
            }
        }      

        /// <summary>
        /// Requests every record, passing cCalledFor ("Normal", "Browse" or "Excel") as both the
        /// mode argument and UserState, so the completion handler knows whether to bind the form,
        /// fill the browse grid or export. The Browse flag is always sent as true.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                bool Browse = true;
                prgrBar.Visibility = Visibility.Visible;               
                // A new client is created per call and the handler is subscribed on it; the
                // progress bar shown above is hidden in the completion handler.
                mclient = ServiceFactory.CreateMasterClient(); mclient.GetRiskProfileCompleted += new EventHandler<GetRiskProfileCompletedEventArgs>(mclient_GetRiskProfileCompleted);
                mclient.GetRiskProfileAsync(null, Browse, cCalledFor, cCalledFor);
            }
            catch(Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }            
        }

        /// <summary>
        /// Binds the cached record whose NROWNUMBER equals RecordNumber without calling the
        /// service; relies on _listfinal filled by mclient_GetRiskProfileCompleted, and leaves the
        /// form unchanged when no row matches.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                this.Dispatcher.BeginInvoke(() => { ctxtRiskProfileCode.Focus(); });
                prgrBar.Visibility = Visibility.Visible;
                if (_listfinal.Count > 0)
                {
                    _listtemp = new List<getRiskProfileMaster>();
                    // E.g. RecordNumber 3 picks the row whose NROWNUMBER is 3; only the first
                    // match is bound.
                    _listtemp = _listfinal.Where(p => p.NROWNUMBER.Equals(RecordNumber)).ToList();
                    if (_listtemp.Count > 0)
                    {
                        LayoutRoot.DataContext = _listtemp[0];
                        ln_RecNo = RecordNumber;
                        myPager._CurrRec = ln_RecNo.Value;
                    }
                }
                // The progress bar is hidden whether or not a match was found.
                prgrBar.Visibility = Visibility.Collapsed;
            }
            catch(Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Configures the grid through pipe-separated strings with eight entries each, in the same
        /// column order, so a new column needs an entry in every string. NROWNUMBER is last, hidden
        /// with width 0, and kept so the double-click handler can read it.
        /// </summary>
        public void CreateBrowseWindow()
        {
             try
            {
                // Clears any filter left from an earlier browse.
                browsebox.GridControl.FilterString = null;
                browsebox.SetReportCode("505");
                browsebox.SearchTitle = "Browse Risk Profile Master Data";
                browsebox.SetFieldHeader("Risk Code|B. Hair Cut Level 1|B. Hair Cut Level 2|B. Hair Cut Level 3|A. Hair Cut Level 1|A. Hair Cut Level 2|A. Hair Cut Level 3|NROWNUMBER");
                browsebox.SetDataType("N|N4|N4|N4|N4|N4|N4|C");
                browsebox.SetFieldName("RiskProfileCode|BHaircutLevel1|BHaircutLevel2|BHaircutLevel3|AHaircutLevel1|AHaircutLevel2|AHaircutLevel3|NROWNUMBER");
                browsebox.SetColumnVisible("Y|Y|Y|Y|Y|Y|Y|N");
                browsebox.SetColumnWidth("90|150|150|150|150|150|150|0");
                browsebox.SetColumnSummary("N|N|N|N|N|N|N|N");
                browsebox.ShowColumnChooser(false);
               
            }
            catch(Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This function to Enable and Disable various controls in the layout root
        /// </summary>
        public void EnableDisable(bool status)
        {
            // One value is assigned to all seven input boxes.
            ctxtRiskProfileCode.IsEnabled = ctxtAHairCut1.IsEnabled = ctxtAHairCur2.IsEnabled = ctxtAHairCur3.IsEnabled = ctxtBHairCut1.IsEnabled = ctxtBHairCur2.IsEnabled = ctxtBHairCur3.IsEnabled = status;          
        }

        public void ReadOnly(bool status)
        {
            // Same seven boxes as EnableDisable.
            ctxtRiskProfileCode.IsReadOnly = ctxtAHairCut1.IsReadOnly = ctxtAHairCur2.IsReadOnly = ctxtAHairCur3.IsReadOnly = ctxtBHairCut1.IsReadOnly = ctxtBHairCur2.IsReadOnly = ctxtBHairCur3.IsReadOnly = status;
        }
        #endregion

        #region General Click Events

        /// <summary>
        ///  Record Navigator Changed Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager's new value is the record number to look up in the cache.
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }

        /// <summary>
        /// Control Loaded Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            // Each load drops the "Screen" option; the cast expects ItemsSource to be a
            // List<tblld>.
            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                _MainList = new List<tblld>();
                _MainList = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                _MainList = _MainList.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = _MainList;
            }
        }

        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {
            #region Printer
            // Printer locks the file name but allows a copy count; the preview outputs lock copies
            // at 1; File opens the file name and the copy count. Any other selection leaves the
            // settings as they were.
            if (Convert.ToString(cboSlctOtput.SelectedItem) == "Printer")
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            #endregion

            #region Window Preview & Dos Preview
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "Dos Preview" | Convert.ToString(cboSlctOtput.SelectedItem) == "Window Preview")
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            #endregion

            #region Dos File
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "File")
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            #endregion
        }

        /// <summary>
        ///  Control Focus
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void wndPrintOption_Opened(object sender, EventArgs e)
        {
            // Focus on the output combo is deferred until the window has opened.
            this.DelayedExecute(() => { cboSlctOtput.Focus(); });
        }        

        private void ctxtAHairCur3_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            // When focus leaves the last after-haircut box, it is sent back to the code box,
            // queued so it runs after the current focus change.
            this.Dispatcher.BeginInvoke(() => { ctxtRiskProfileCode.Focus(); });
        }

        #endregion General Click Events

        #region Helper Events
        /// <summary>
        /// Reports Events
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e1"></param>
        void objService_getRiskProfileDosFileCompleted(object sender, ReportDataProxy.getRiskProfileDosFileCompletedEventArgs e1)
        {
            // The print window is closed and the subscription removed before the result is
            // examined.
            RiskProfilePrint.Close();
            objService.getRiskProfileDosFileCompleted -= new EventHandler<ReportDataProxy.getRiskProfileDosFileCompletedEventArgs>(objService_getRiskProfileDosFileCompleted);

            // For Window Preview, the busy flag is cleared before the result is used.
            if (e1.UserState.Equals("Window Preview"))
            {
                biPrintPropertiesView.IsBusy = false;
                // Stops when ErrorHandle returns false for the call's error.
                if (!DeCompressor.ErrorHandle(e1.Error)) return;
                // The returned archive is unzipped with an ".xml" extension before the report
                // reads it.
                DeCompressor.UnZipFile(e1.Result, ".xml", false);

                // The report gets company and run values, and IMXMLFile takes the zip name without
                // ".zip", e.g. "abc.zip" gives "abc".
                FenraTo.Web.Reports.Master.GeneralMaster.RiskProfileMaster rpt = new FenraTo.Web.Reports.Master.GeneralMaster.RiskProfileMaster();
                rpt.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                rpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                rpt.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                rpt.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                rpt.Parameters["IMXMLFile"].Value = e1.Result.ZipName.Replace(".zip", "");
                // The report is passed to ReportModel together with this control.
                new ReportModel(rpt, this);
            }
            else
            {
                // The text outputs share one path: Printer maps to type 1, File to 2 and Dos
                // Preview to 4 for PrintFactory.
                if (e1.UserState.Equals("Dos Preview") | e1.UserState.Equals("File") | e1.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e1.Error))
                    {
                        int TypeOfPrinter = e1.UserState.Equals("File") ? 2 : e1.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, TypeOfPrinter);
                    }
                }
                // The busy flag is cleared after every non-preview output, including a failed
                // call.
                biPrintPropertiesView.IsBusy = false;
            }
        }

        /// <summary>
        /// Result of the add / edit / delete request
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mclient_SetRiskProfileCompleted(object sender, SetRiskProfileCompletedEventArgs e)
        {
            // Removes the subscription from the current mclient.
            mclient.SetRiskProfileCompleted -= new EventHandler<SetRiskProfileCompletedEventArgs>(mclient_SetRiskProfileCompleted);

            // A null Result counts as success; a non-null Result only sends focus back to the code
            // box.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == null)
                {
                    // The message comes from the state, e.g. "Record Updated Successfully".
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", ctxtRiskProfileCode);
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert the browse grid's items are cleared, the toolbar is
                        // cancelled in Add mode, and a blank record is bound for the next entry.
                        if (browsebox != null) browsebox.GridControl.ItemsSource = null;
                        crud.CurrFormState = FormStates.Add;
                        crud.CancelTransaction();
                        LayoutRoot.DataContext = new getRiskProfileMaster();
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {                      
                        // After an update the record stays bound and the form returns to read-only
                        // with paging re-enabled.
                        ReadOnly(true);
                        EnableDisable(true);
                        if (browsebox != null) browsebox.GridControl.ItemsSource = null;
                        myPager.IsEnabled = true;

                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        // After a delete the records are refetched and the form returns to record
                        // 1.
                        ReadOnly(true);
                        EnableDisable(true);
                        FillRecords("Normal");
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        myPager.IsEnabled = true;
                    }
                }
                else { this.Dispatcher.BeginInvoke(() => { ctxtRiskProfileCode.Focus(); }); }
            }
            else
            {
                // On a service error the toolbar is put back into the pending mode, as in
                // SaveClick.
                if (CurrCRUDState == "Inserted") crud.CurrFormState = FormStates.Add;
                else if (CurrCRUDState == "Updated") crud.CurrFormState = FormStates.Edit;
                else crud.CurrFormState = FormStates.Delete;
                crud.CancelTransaction(); 
            }
        }

        /// <summary>
        /// Get the Data for Browse and Grid Population
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mclient_GetRiskProfileCompleted(object sender, GetRiskProfileCompletedEventArgs e)
        {
            // Removes the subscription from the current mclient.
            mclient.GetRiskProfileCompleted -= new EventHandler<GetRiskProfileCompletedEventArgs>(mclient_GetRiskProfileCompleted);

            // Toolbar buttons are set from e.RoleButton before the error check.
            Helper.RoleButton(crud, e.RoleButton);

            // Both lists are reset so a failed call leaves them empty.
            _listfinal = new List<getRiskProfileMaster>();
            _listRisk = new List<ListContainer>();
            // Handled For Xml Deserialize and Value Type Exception
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listRisk))
            {
                // The records are deserialized a second time from the ListItem of the first
                // container.
                _listfinal = DeCompressor.Execute<List<getRiskProfileMaster>>(_listRisk[0].ListItem);
                // With no rows the form is cleared by setting DataContext to null.
                if (_listfinal.Count == 0)
                {
                    if (Convert.ToString(CurrCRUDState) == "Deleted") LayoutRoot.DataContext = new List<getRiskProfileMaster>();
                    LayoutRoot.DataContext = null;
                }
                else
                {
                    // The pager is sized to the total count the service reports.
                    if (_listRisk.Count > 0) LastRecordNumber = e.count;
                    myPager.InitializePager(LastRecordNumber);
                    // UserState carries the mode that FillRecords sent.
                    if (e.UserState.Equals("Browse") || e.UserState.Equals("Excel"))
                    {
                        browsebox.GridControl.ItemsSource = _listfinal;
                        browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                        if (e.UserState.Equals("Browse"))
                            AddTabItem(browsebox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                        else if (e.UserState.Equals("Excel"))
                        {
                            string LastRow = "Risk Profile Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                            // Exports the filled grid with a footer naming the financial year, and
                            // shows the returned string when it is not blank.
                            string ExportFile = TalteTra.ExportToExcel.ExportDataGrid(browsebox.GridControl, "RiskProfile", "RiskProfile", LastRow, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                            if (!string.IsNullOrWhiteSpace(ExportFile))
                                MessageHelper.Show(ExportFile, "Export Done", "");
                        }
                    }
                    else
                        LayoutRoot.DataContext = _listfinal[0];
                }
            }

            // The progress bar is hidden on every path, including errors.
            prgrBar.Visibility = Visibility.Collapsed;
        }
        #endregion

        #region Others
        public string GetTitle()
        {
            return "Risk Profile Master";
        }

        public Control DefaultFocusableControl
        {
            // The code box is the control that receives focus by default.
            get { return ctxtRiskProfileCode; }
        }

        public void Dispose()
        {
            // Each client is aborted and its handlers detached so no completion runs against this
            // disposed control.
            if (mclient != null)
            {
                mclient.Abort();
                mclient.GetRiskProfileCompleted -= new EventHandler<GetRiskProfileCompletedEventArgs>(mclient_GetRiskProfileCompleted);
                mclient.SetRiskProfileCompleted -= new EventHandler<SetRiskProfileCompletedEventArgs>(mclient_SetRiskProfileCompleted);

                mclient = null;
            }
            if (objService != null)
            {
                objService.Abort();
                objService.getRiskProfileDosFileCompleted -= new EventHandler<ReportDataProxy.getRiskProfileDosFileCompletedEventArgs>(objService_getRiskProfileDosFileCompleted);
                objService = null;
            }

            // Detaches the control event handlers so the pager, print window and input box no
            // longer call into this instance.
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            wndPrintOption.GotFocus -= new RoutedEventHandler(wndPrintOption_GotFocus);
            wndPrintOption.Loaded -= new RoutedEventHandler(wndPrintOption_Loaded);
            wndPrintOption.Opened -= new EventHandler(wndPrintOption_Opened);

            ctxtAHairCur3.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ctxtAHairCur3_PreviewLostKeyboardFocus);
         
            if (browsebox != null)
            {
                browsebox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
            }
            browsebox = null;

            #region Class Variable
            // Clears the class-level state and cached lists.
            ln_RecNo = null;
            LastRecordNumber = 0;
            CurrCRUDState = null;
            RunDateTime = null;
            _listfinal = null;
            lstShortcutInfo = null;
            _listtemp = null;
            _MainList = null;
            #endregion

            // Drops the content and the named controls; the output combo and the copies spinner
            // are disposed before being cleared.
            this.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
            crud = null;
            myPager = null;
            ctxtRiskProfileCode = null;
            prgrBar = null;
            ctxtBHairCut1 = null;
            ctxtBHairCur2 = null;
            ctxtBHairCur3 = null;
            ctxtAHairCut1 = null;
            ctxtAHairCur2 = null;
            ctxtAHairCur3 = null;
            wndPrintOption = null;
            biPrintPropertiesView = null;
            lytRepSlctn = null;
            lytNosCopy = null;
            if (cboSlctOtput != null) cboSlctOtput.Dispose(); cboSlctOtput = null;
            if (spnNosCopy != null) spnNosCopy.Dispose(); spnNosCopy = null;
            navcrud = null;
        }
        #endregion       
    }
}
