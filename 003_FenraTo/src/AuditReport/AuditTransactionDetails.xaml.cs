/*
 * A WPF report screen that lists menu-rights audit records for the current firm between two dates,
 * optionally filtered by a selection in one of two multi-select combo boxes. The constructor
 * builds the grid columns, wires the navigation bar's refresh, export and info callbacks, and
 * calls FillData, which sends two SQL queries in one asynchronous request; its completion handler
 * fills the two combos from the returned zipped XML. Refresh runs RefreshClick, which validates
 * the filter and date range, locks the filter controls and starts an asynchronous audit call on
 * the same client created by FillData. That call's completion handler turns the XML into grid rows
 * through AuditMenuDetails and restores the controls. Dispose unhooks handlers, aborts both
 * service clients and drops control references.
 */
using AppControls;
using FenraTo.ServiceReference1;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Xml.Linq;
namespace FenraTo.AuditReport
{
    public partial class AuditTransactionDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Created in FillData and reused by RefreshClick, so FillData must run first; it is
        /// aborted and cleared in Dispose.
        /// </summary>
        ServiceReference1.Service1Client loWebSrv = null;       //Local calling to service 
        String lo_MdlBtn = null;
        App app = (App)Application.Current;
        /// <summary>
        /// Read once at construction, passed to the audit call and set to null in Dispose.
        /// </summary>
        String gcFinancialYear = ((App)Application.Current).gcFinancialYear;
        /// <summary>
        /// p_Error is passed as the error argument of both service calls, and LD_DataSetCompleted
        /// stores the returned error text back into it.
        /// </summary>
        double Current_PageWidth; String p_Error;
        /// <summary>
        /// lcSelectCriteria is set by RefreshClick and sent to the audit call: 0 for no filter, 1
        /// for an account selection, 2 for an operator selection.
        /// </summary>
        dynamic metropolisDarkTheme; int lcSelectCriteria;
        /// <summary>
        /// A new client is created on each Excel export and only records the option use.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        
        public AuditTransactionDetails()
        {
            try
            {
                AllowMultipleInstance = false;
                InitializeComponent();
                // Set before ButtonFuncCall so the callbacks below attach to the active navigation
                // bar.
                _CurrActionControl = navCrud;
                ShortCutBind();
                GridColumnGenerator();
                ButtonFuncCall();
                // The custom button stays disabled until the audit completion handler binds rows
                // to the grid.
                navCrud.EnableButton(ButtonType.Custom, false);
                grVwAuditTransView.getDefaultStream();
                // Space opens the combo's popup; Dispose detaches both handlers.
                cboActName.KeyDown += cboActName_KeyDown;
                cboOperator.KeyDown += cboOperator_KeyDown;
                // Runs last, after the columns and handlers exist, because it resets the date
                // pickers and starts the combo-list request.
                FillData();
            }
            catch (Exception ex)
            {
                // Any failure is logged, not rethrown, so the control is still created, possibly
                // with some of these steps skipped.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Button Event
        private void ButtonFuncCall()
        {
            // Dates are locked before RefreshClick runs; RefreshClick unlocks them on a validation
            // failure, and the audit completion handler unlocks them otherwise.
            navCrud.RefreshFunc = () =>
            {
                ddpFromDate.IsEnabled = false;
                ddpToDate.IsEnabled = false;
                RefreshClick("FillData");
                return true;
            };

            // Each callback returns true after its action.
            navCrud.ExportToExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };

            navCrud.InfoFunc = () =>
            {
                InfoWindow_Click();
                return true;
            };
        }
        private void InfoWindow_Click()
        {
            // Shows the shortcut grid that ShortCutBind filled.
            ShowShortcutKeyInfo = true;
        }
        public void BtnAnimation(System.Windows.Controls.Image p_TargetName, System.Windows.Controls.Image p_TargetName1)
        {
            try
            {
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        public void BtnLeavAnimation(System.Windows.Controls.Image p_TargetName, System.Windows.Controls.Image p_TargetName1)
        {
            try
            {
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        #endregion Button Event

        /// <summary>
        /// Unzips the service result, loads it as XML and turns each Ldtbl element into one
        /// clsTblgridclass row; the rows are returned as element 0 of a one-item list, which is
        /// what the audit completion handler reads.
        /// </summary>
        public List<object> AuditMenuDetails(Model.clsZipFile _Result)
        {
            try
            {
                List<object> _listresult = new List<object>();
                MemoryStream ms = new MemoryStream(DeCompressor.UnZip(_Result, true, ".xml", "", false));
                XElement root = XDocument.Load(ms).Root;
                List<clsTblgridclass> Table1 = new List<clsTblgridclass>();
                // Any missing string element becomes "Default Name", but DMODDATE goes through a
                // non-nullable DateTime cast, which throws on a missing element and makes the
                // whole method return null.
                Table1 = (from xmldata in root.Descendants("Ldtbl")
                          select new clsTblgridclass
                              {
                                  // Str8 holds the machine IP and Str9/Str10 the tile settings;
                                  // GridColumnGenerator lists Str9 and Str10 before Str8 so
                                  // Machine IP is the last column.
                                  Str1 = (string)xmldata.Element("COPERATOR") ?? "Default Name",
                                  Str2 = (string)xmldata.Element("CMENUPROMPT") ?? "Default Name",
                                  Str3 = (string)xmldata.Element("COLDRESTRICT") ?? "Default Name",
                                  Str4 = (string)xmldata.Element("CNEWRESTRICT") ?? "Default Name",
                                  ddpDate1 = (DateTime)xmldata.Element("DMODDATE"),
                                  Str5 = (string)xmldata.Element("CUSERNAME") ?? "Default Name",
                                  Str6 = (string)xmldata.Element("COLDASPOPT") ?? "Default Name",
                                  Str7 = (string)xmldata.Element("CNEWASPOPT") ?? "Default Name",
                                  Str8 = (string)xmldata.Element("CMACHINEIP") ?? "Default Name",
                                  Str9 = (string)xmldata.Element("COLDTILESSET") ?? "Default Name",
                                  Str10 = (string)xmldata.Element("CNEWTILESSET") ?? "Default Name",
                              }).ToList();

                _listresult.Add(Table1);
                return _listresult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                // Returns null on any failure, so the caller gets no list to read rows from.
                return null;
            }
        }

        public void FillData()
        {
            try
            { 
                // The account combo is the default filter, so the operator combo starts disabled.
                cboOperator.IsEnabled = false;
                // The app's start and end strings must match dd/MM/yyyy exactly; otherwise
                // ParseExact throws, the error is logged and no queries are sent.
                ddpFromDate.EditValue = DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                ddpToDate.EditValue = DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                       String CommandText = "", CommandText2 = "";
               
                // Single quotes in the firm number are doubled before being placed in the literal,
                // so A'B becomes A''B; operator names come back in column Str1.
                CommandText = "select Distinct Trim(COPERATOR) as Str1 from tblOpmenurights where tblOpmenurights.cFirmnumber = '" + (app.gcFirmnumber ?? "").Replace("'", "''") + "' order by trim(COPERATOR)»";
                // User names come back in column Str2, which the operator combo displays.
                CommandText2 = "select Trim(USERNAME) as Str2 from dba_users where DEFAULT_TABLESPACE='USR' order by USERNAME";
                // Each FillData call creates a new client and attaches the data-set handler to
                // that client.
                loWebSrv = ServiceFactory.CreateService1Client();
                loWebSrv.LD_DataSetCompleted += loWebSrv_LD_DataSetCompleted;
                // Both statements are concatenated and sent as UTF-16 bytes in one request; the
                // completion handler expects their results as tables Ldtbl0 and Ldtbl1.
                loWebSrv.LD_DataSetAsync(System.Text.Encoding.Unicode.GetBytes(CommandText + CommandText2), p_Error, null);
  
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public void GridColumnGenerator()
        {
           
            try
            {
                // Cleared first so repeated calls don't add duplicate columns.
                grConAuditTrans.Columns.Clear();
                SearchBox sbx = new SearchBox();
                // The six pipe-delimited strings are parallel lists: position n of each describes
                // column n, and every string has 11 entries.
                var fieldCaption = "Operator|Menu Prompt|Old Restrict|New Restrict|Modified Date|Modified By|Old Operator|New Operator|Old Tile Visible|New Tile Visible|Machine IP";
                var fieldName =   "Str1|Str2|Str3|Str4|ddpDate1|Str5|Str6|Str7|Str9|Str10|Str8";
                var fieldType =   "C|C|C|C|D|C|C|C|C|C|C";
                var fieldWidth =  "60|150|75|75|100|75|75|75|75|75|105";
                var isVisible =   "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                var isSummary =   "N|N|N|N|N|N|N|N|N|N|N"; 
                // SearchBox builds the columns from these strings into grConAuditTrans.
                sbx.Generate(fieldCaption, fieldName, isVisible, fieldWidth, fieldType, isSummary, grConAuditTrans, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region ShortCut

        /// <summary>
        /// Supplies the two rows shown in the shortcut info grid when InfoWindow_Click sets
        /// ShowShortcutKeyInfo.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lolst = new List<tbllds>();
            lolst.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lolst.Add(new tbllds() { STr1 = "Export to Excel", STr2 = "Alt + X", STr3 = "Excel File" });

            ShortcutKeyInfo.FillGrid(lolst, true);

        }
        #endregion

        #region Validation 

        /// <summary>
        /// Builds a comma-joined filter from the enabled combo's selected items, chooses the
        /// criteria code, checks the dates and starts the audit call; the p_Opt value is not used
        /// in the body.
        /// </summary>
        private void RefreshClick(string p_Opt)
        {
            try
            {
                string strFilter = "";
                // The combo must also be enabled, so while chkIgnore has the combos disabled
                // neither branch runs and the request goes out with no filter.
                if (chkActName.IsChecked.GetValueOrDefault() && cboActName.IsEnabled)
                {
                    if (cboActName.SelectedItems.Count > 0)
                    {
                        for (int i = 0; i <= cboActName.SelectedItems.Count - 1; i++)
                        {
                            // Account mode sends each selected row's Str1 and operator mode each
                            // row's Str2; selections with Str1 values "A " and "B" give "A,B,"
                            // here.
                            strFilter = strFilter + ((clsTblgridclass)(cboActName.SelectedItems[i])).Str1.ToString().Trim() + ",";
                        }
                        // Drops the trailing comma, so "A,B," becomes "A,B".
                        if (strFilter.Length>0)  strFilter = strFilter.Substring(0, strFilter.Length - 1);
                        lcSelectCriteria = 1;
                    }
                    else
                    {
                        // Nothing selected: the dates that the refresh callback locked are
                        // unlocked, the grid is cleared and no request is sent.
                        MessageHelper.Show("Please Select Account Name for Retrive Data");
                        ddpFromDate.IsEnabled = ddpToDate.IsEnabled = true;
                        grConAuditTrans.ItemsSource = "";
                        return;
                    }
                }
                else if (chkOperator.IsChecked.GetValueOrDefault() && cboOperator.IsEnabled)
                {
                    if (cboOperator.SelectedItems.Count > 0)
                    {
                        for (int i = 0; i <= cboOperator.SelectedItems.Count - 1; i++)
                        {
                            strFilter = strFilter + ((clsTblgridclass)(cboOperator.SelectedItems[i])).Str2.ToString().Trim() + ",";
                        }
                        if (strFilter.Length > 0) strFilter = strFilter.Substring(0, strFilter.Length - 1);
                        lcSelectCriteria = 2;
                    }
                    else
                    {
                        MessageHelper.Show("Please Select Operator Name for Retrive Data");
                        ddpFromDate.IsEnabled = ddpToDate.IsEnabled = true;
                        grConAuditTrans.ItemsSource = "";
                        return;
                    }
                }
                else
                {
                    // Ignore mode: an empty filter with criteria 0.
                    strFilter = "";
                    lcSelectCriteria = 0;
                }

                // Both display texts go through Helper.year4Dig before the exact dd/MM/yyyy parse.
                DateTime lcfrmdate = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime lctodate = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // Days is negative only when To Date is earlier; a From Date one day after To Date
                // gives -1 and is rejected, while the same day gives 0 and is accepted.
                if ((lctodate - lcfrmdate).Days < 0)
                {
                   
                    MessageHelper.Show("From Date can not be greater than To Date");
                    ddpFromDate.IsEnabled = ddpToDate.IsEnabled = true;
                    grConAuditTrans.ShowLoadingPanel = false;
                    grConAuditTrans.ItemsSource = "";
                    return;
                }

                // All filter controls stay locked until the audit completion handler restores
                // them.
                grConAuditTrans.ShowLoadingPanel = true;
                ddpFromDate .IsEnabled =false;
                ddpToDate.IsEnabled = false;
                  
                chkIgnore.IsEnabled = false;
                 chkActName.IsEnabled =false;
                chkOperator.IsEnabled = false;

                DateTime fromDate = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime toDate = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // Attached for each refresh and detached as the first step of the handler, so it
                // fires once per request.
                loWebSrv.AuditmenuCompleted += loWebSrv_AuditmenuCompleted;
                // The user state "FillData" is checked by the completion handler before it binds
                // the rows to the grid.
                loWebSrv.AuditmenuAsync(fromDate, toDate, lcSelectCriteria, strFilter, 
                    app.gcFirmnumber, gcFinancialYear , app.gcDataString, 
                    app.gcUserid, app.gcUserPass,
                    p_Error, "FillData");

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

         }

        #endregion Validation

        #region Excel

        /// <summary>
        /// Builds a three-part header (title with financial year, date range, filter summary),
        /// records the option use and exports the grid.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                string strDetails = string.Empty;
                // The checks run in order and each overwrites the summary, so operator mode
                // replaces account mode and ignore mode replaces both.
                if (cboActName.IsEnabled)
                {
                    // The cast needs the list set by LD_DataSetCompleted; with five accounts and
                    // all five selected, the summary reads "All Account".
                    int cnt = ((List<clsTblgridclass>)cboActName.ItemsSource).Count;
                    if (cnt == cboActName.SelectedItems.Count) strDetails = "Account Name :- All Account";
                    else strDetails = "Account Name :- " + cboActName.DisplayText.Trim();
                }
                if (cboOperator.IsEnabled)
                {
                    int cnt = ((List<clsTblgridclass>)cboOperator.ItemsSource).Count;
                    if (cnt == cboOperator.SelectedItems.Count) strDetails = "Operator :- All Operator";
                    else strDetails = "Operator :- " + cboOperator.DisplayText.Trim();
                }

                if (chkIgnore.IsChecked.GetValueOrDefault())  strDetails = "Ignore Both Operator & Account Name Selected";

                DevExpress.Xpf.Grid.GridControl iexcel = grConAuditTrans;
                // The header sections are joined with '|'.
                string reportheader = "Audit Transaction Details : " + CurrentCompany.FinancialYear + "|From Date : " + ddpFromDate.DisplayText + " To Date : " + ddpToDate.DisplayText + "|" + strDetails;
                string footer_company_Name = "Str2"; string watermarkcolor = "Cyan";
                // Exports only when the grid has a source; otherwise the user is told that there
                // are no records.
                if (grConAuditTrans.ItemsSource != null)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    // A new history client replaces the previous reference on each export; the
                    // call is not awaited, and its handler only detaches itself.
                    mOptionHistory.OptionHistoryAsync("Personal Addon I", "Personal Addon I - Audit Reports - Menu Operator Report - Excel Click", 2040, null);
                    string Msg = TalteTra.ExportToExcel.ExportDataGrid(
                        iexcel,
                        "MenuOperatorReport.xml", "Audit Transaction Details",
                        reportheader, CurrentCompany.Telnofen,
                        footer_company_Name, watermarkcolor, AppResources.XLVersion, 0, null);
                    // A non-blank message returned from the export is shown to the user.
                    if (!string.IsNullOrWhiteSpace(Msg)) MessageHelper.Show(Msg, "Excel");
                    Cursor = Cursors.Arrow;
                }
                else MessageHelper.Show("No records found for Export to Excel");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
             
        }

        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Detaches so the handler doesn't stay attached to this client after its single call.
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        #endregion Excel

        #region Events ...

        /// <summary>
        /// Keeps the two mode checkboxes mutually exclusive: checking one clears the other and
        /// clearing one checks the other. Dispose detaches it from both Checked and Unchecked.
        /// </summary>
        private void chkActName_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkActName.IsChecked.GetValueOrDefault())
                {
                    // Clearing chkOperator raises chkOperator_Checked, which agrees with this
                    // state: it rechecks chkActName, which is already checked, so the two handlers
                    // settle.
                    chkOperator.IsChecked = false;
                    
                    cboOperator.IsEnabled = false;
                    cboActName.IsEnabled = true;
                }
                else if (chkActName.IsChecked == false)
                {

                    chkOperator.IsChecked = true;
                    cboOperator.IsEnabled = true;
                    cboActName.IsEnabled = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The mirror of chkActName_Checked, with the operator combo enabled when this box is
        /// checked.
        /// </summary>
        private void chkOperator_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkOperator.IsChecked.GetValueOrDefault())
                {
                    chkActName.IsChecked = false;
                    cboActName.IsEnabled = false;
                    cboOperator.IsEnabled = true;
                }
                else if (chkOperator.IsChecked == false)
                {
                    chkActName.IsChecked = true;
                    cboActName.IsEnabled = true;
                    cboOperator.IsEnabled = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ignore mode disables both mode checkboxes and both combos; clearing it restores
        /// whichever mode chkOperator shows, falling back to account mode.
        /// </summary>
        private void chkIgnore_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkIgnore.IsChecked.GetValueOrDefault())
                {
                    chkActName.IsEnabled = false;
                    chkOperator.IsEnabled = false;

                    cboActName.IsEnabled = false;
                    cboOperator.IsEnabled = false;
                }
                else
                {
                    chkActName.IsEnabled = true;
                    chkOperator.IsEnabled = true;

                    if (chkOperator.IsChecked.GetValueOrDefault())
                    {
                        chkActName.IsChecked = false;
                        cboActName.IsEnabled = false;
                        cboOperator.IsEnabled = true;
                    }
                    else
                    {
                        chkActName.IsChecked = true;
                        cboActName.IsEnabled = true;
                        cboOperator.IsEnabled = false;
                    }
                }
               
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        private void cboActName_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space) cboActName.ShowPopup();
        }

        private void cboOperator_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space) cboOperator.ShowPopup();
        }

        #region loWebSrv completed region

        /// <summary>
        /// Fills the two filter combos from the FillData response; only a p_Error beginning with
        /// "99" goes on to read the result, and any other text is shown to the user.
        /// </summary>
        void loWebSrv_LD_DataSetCompleted(object sender, LD_DataSetCompletedEventArgs e)
        {
            try
            {
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        String cName = e.Result.ZipName;
                        // A ZipName beginning with "01~" is shown as a message and no lists are
                        // filled.
                        if (cName.Substring(0,3) == "01~") { MessageHelper.Show(cName); return; }
                        XElement root = XDocument.Load(DeCompressor.getStreamResource(e.Result.ZipStream, cName)).Root;
                        p_Error = e.p_Error;

                        // The loop reads Ldtbl0 to Ldtbl2, but only tables 0 and 1 are bound to a
                        // combo.
                        for (int i = 0; i <= 2; i++)
                        {
                            String strdata = "Ldtbl" + i.ToString();
                            if (root.Elements(strdata) != null)
                            {
                                List<clsTblgridclass> Table1 = (from xmldata in root.Descendants(strdata) 
                                          select new clsTblgridclass
                                          {
                                              // A missing STR1 or STR2 element becomes "Default
                                              // Name".
                                              Str1 = (string)xmldata.Element("STR1") ?? "Default Name",
                                              Str2 = (string)xmldata.Element("STR2") ?? "Default Name",
                                          }).ToList();

                                if (i == 0)
                                {
                                    cboActName.ItemsSource = Table1;
                                    cboActName.DisplayMember = "Str1";
                                    // Every item starts selected, so a refresh in that mode covers
                                    // the whole list and ExcelClick reports "All Account" or "All
                                    // Operator".
                                    cboActName.SelectAllItems();
                                    cboActName.SelectedIndex = 0;
                                    
                                }
                                else if (i == 1)
                                {
                                    cboOperator.ItemsSource = Table1;
                                    cboOperator.DisplayMember = "Str2";
                                    cboOperator.SelectAllItems();
                                    cboOperator.SelectedIndex = 0;
                                }
                            }
                        }
                        
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Restores the controls locked by RefreshClick, then binds the audit rows or reports why
        /// there are none.
        /// </summary>
        void loWebSrv_AuditmenuCompleted(object sender, AuditmenuCompletedEventArgs e)
        {
            try
            {
                loWebSrv.AuditmenuCompleted -= loWebSrv_AuditmenuCompleted;
                ddpFromDate.IsEnabled = true;
                ddpToDate.IsEnabled = true;

                // Applies the same enable/check rules as chkIgnore_Checked, so the controls match
                // the current mode again.
                if (chkIgnore.IsChecked.GetValueOrDefault())
                {
                    chkActName.IsEnabled = false;
                    chkOperator.IsEnabled = false;

                    cboActName.IsEnabled = false;
                    cboOperator.IsEnabled = false;
                }
                else
                {
                    chkActName.IsEnabled = true;
                    chkOperator.IsEnabled = true;

                    if (chkOperator.IsChecked.GetValueOrDefault())
                    {
                        chkActName.IsChecked = false;
                        cboActName.IsEnabled = false;
                        cboOperator.IsEnabled = true;
                    }
                    else
                    {
                        chkActName.IsChecked = true;
                        cboActName.IsEnabled = true;
                        cboOperator.IsEnabled = false;
                    }
                }
                chkIgnore.IsEnabled = true;
                List<object> _Result;
                // A p_Error beginning with "99" goes to the result branch; any other text is
                // shown, and the grid is cleared.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    grConAuditTrans.ShowLoadingPanel = false;
                    // A null result or a p_Error of exactly "99~0" gets the no-data message and an
                    // empty list instead of rows.
                    if (e.Result != null && e.p_Error != "99~0")
                    {
                        _Result = AuditMenuDetails(e.Result);
                        // RefreshClick always passes "FillData", so the parsed rows are bound here
                        // and the custom button is enabled.
                        if (e.UserState.Equals("FillData"))
                        {
                            grConAuditTrans.ItemsSource = _Result.ElementAt(0) as List<clsTblgridclass>;
                            navCrud.EnableButton(ButtonType.Custom, true);
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No Data Found for Selected Criteria");
                        grConAuditTrans.ItemsSource = new List<clsTblgridclass>();
                        grConAuditTrans.ShowLoadingPanel = false;
                        return;
                    }
               }
                else
                {
                    MessageHelper.Show(e.p_Error);
                    grConAuditTrans.ItemsSource = "";
                    grConAuditTrans.ShowLoadingPanel = false;
                }
          }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    #endregion loWebSrv completed region

        public string GetTitle()
        {
            return "Menu Operator Report";
        }
        /// <summary>
        /// The account combo receives focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return cboActName; }
        }

        /// <summary>
        /// Handlers are detached before Abort so a pending completion can't reach the controls that
        /// are set to null below.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.AuditmenuCompleted -= loWebSrv_AuditmenuCompleted;
                loWebSrv.LD_DataSetCompleted -= loWebSrv_LD_DataSetCompleted;
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // The string fields are cleared, and then each combo's handler, list and reference are
            // released.
            p_Error = gcFinancialYear = lo_MdlBtn = null;
            cboActName.KeyDown -= cboActName_KeyDown;
            cboActName.ItemsSource = null; cboActName = null;

            cboOperator.KeyDown -= cboOperator_KeyDown;
            cboOperator.ItemsSource = null; cboOperator = null;

            // Each checkbox handler is detached from both Checked and Unchecked before the
            // references are dropped.
            chkActName.Checked -= chkActName_Checked; chkActName.Unchecked -= chkActName_Checked;
            chkIgnore.Checked -= chkIgnore_Checked; chkIgnore.Unchecked -= chkIgnore_Checked;
            chkOperator.Checked -= chkOperator_Checked; chkOperator.Unchecked -= chkOperator_Checked;
            chkActName = chkIgnore = chkOperator = null;

            ddpFromDate = ddpToDate = null; app = null;
            // Columns and source are cleared before the grid reference is dropped.
            grConAuditTrans.Columns.Clear();
            grConAuditTrans.ItemsSource = null; grConAuditTrans = null;
            grVwAuditTransView = null;
            lblAct = lblDateFrom = lblDateTo = lblIgnore = lblOptName = null;
            if (metropolisDarkTheme != null) metropolisDarkTheme = null;
            navCrud = null;
            lyoutgrid = lyoutgroup = null;
            // The data contexts are cleared and the content is removed, so the control holds none
            // of its child controls.
            lyoutCtrl.DataContext = null; lyoutCtrl = null; 
            this.DataContext = null; 
            this.Content = null;
        }
    }
}
