/*
 * Loads firm, product and branch lists into three combo boxes, requests brokerage rows for the
 * chosen firms, products, branches and date range, and shows them in a 21-column grid that can be
 * exported, saved or scheduled as a daily job. The constructor wires the navigation bar delegates,
 * builds the grid columns and starts the master-data call, whose reply fills and preselects the
 * combos. Refresh and Save both go through RefreshClick, which validates the form, turns the
 * selections into comma-separated filters and calls LD_GetbrokerageOnlineOfflineAsync; the
 * completed handler branches on the option string it passed as user state. OK runs the same checks
 * in Set_Job, builds a job URL from the filters and registers it through LD_SetJobAsync. Fields
 * such as lRefreshedClicked, lcXmlFileName and the filter strings carry state between these calls,
 * and Dispose detaches the handlers and drops every reference.
 */
using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using System.IO;
using AppControls;
using TalteTra;
using FenraTo.ServiceReference1;
using FenraTo.Common;
using System.Reflection;
using FenraTo.LDErrorWriter;
using System.Diagnostics;
using System.Globalization;
using FenraTo.AddonProxy;
using System.Collections;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for OnlineOfflineBrokerage.xaml
    /// </summary>
    public partial class OnlineOfflineBrokerage : AppControls.BaseControl, IBaseControl
    {
        #region Class Declaration

        /// <summary>
        /// Row type for lists read from LD_Datatable replies; the reply handler fills Str1 and Str2
        /// from the STR1 and STR2 elements of each Ldtbl node and binds the rows to the combo
        /// boxes.
        /// </summary>
        public class tblbrk
        {
            private string mcStr1;
            public string Str1
            {
                get { return mcStr1; }
                set { mcStr1 = value; }
            }

            private string mcStr2;
            public string Str2
            {
                get { return mcStr2; }
                set { mcStr2 = value; }
            }

            /// <summary>
            /// Str3 is not set by the XML projection in this class, so rows built there leave it
            /// null.
            /// </summary>
            private string mcStr3;
            public string Str3
            {
                get { return mcStr3; }
                set { mcStr3 = value; }
            }
        }

        #endregion

        #region Declaration

        /// <summary>
        /// Error text passed into LD_DatatableAsync and overwritten with the reply's p_Error when a
        /// datatable result arrives.
        /// </summary>
        private string p_Error;

        //-----------------Collection---------------

        public ObservableCollection<Model.tblonoffbrk> Mylist = new ObservableCollection<Model.tblonoffbrk>();

        /// <summary>
        /// Application object read for the firm number, date limits, credentials, data string and
        /// service URL; Dispose sets it to null, so nothing may read it afterwards.
        /// </summary>
        public App app = (App)Application.Current;

        /// <summary>
        /// Main service client; RefreshClick, Set_Job and the firm handler each replace it with a
        /// new instance, and handlers attached to an earlier instance stay on that earlier
        /// instance.
        /// </summary>
        Service1Client loWebSrv = null;

        /// <summary>
        /// Addon client used for master data and OptionHistoryAsync; Clear, Excel and OK replace it
        /// with a fresh instance before calling.
        /// </summary>
        AddonServiceClient loAddonSrv = null;

        //---Variables---------//
        
        bool lRefreshedClicked = false;

        /// <summary>
        /// Holds the ZipName of the last brokerage reply and is sent back as an argument on the
        /// next LD_GetbrokerageOnlineOfflineAsync call.
        /// </summary>
        string lcXmlFileName = string.Empty;

        /// <summary>
        /// Public text of the chosen range, rebuilt by RefreshClick from the first ten characters
        /// of each date picker's EditValue string.
        /// </summary>
        public string lcFromToDate = string.Empty;

        /// <summary>
        /// Set to 0 by Set_Job and to 1 after the first success message, so one job request shows
        /// its success box at most once.
        /// </summary>
        int SetJobMsg = 0;

        /// <summary>
        /// Working strings: lcSql holds the last query built in the firm handler, lcFileName the
        /// last reply ZipName, lcErrMsg the validation message returned by RefreshClick.
        /// </summary>
        string lcSql = string.Empty, lcFileName = string.Empty, lcEleName = string.Empty, lcErrMsg = string.Empty;

        /// <summary>
        /// Pipe-separated column definitions filled by GridColumnGenerator; each holds one entry
        /// per grid column, so all must keep the same count and order.
        /// </summary>
        string lcFieldHeader = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty;
        string lcFieldName = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;

        /// <summary>
        /// Column builder, recreated by both grid generators and by GenerateExcelFile.
        /// </summary>
        SearchBox grdColumnGenerate = null;

        //----------File Generate-------------//

        string lcFirmFilter = string.Empty, lcProdFilter = string.Empty, lcBranchFilter = string.Empty;

        /// <summary>
        /// Credentials and range message; RefreshClick takes the credentials from CurrentUser,
        /// while Set_Job takes them from the application object.
        /// </summary>
        string lcUserid = string.Empty, lcUserpass = string.Empty, lcDateRange = string.Empty;

        /// <summary>
        /// T-Day and difference default to "0" in Set_Job and change only when their fields hold
        /// text; lcOption is always "Save" for a job.
        /// </summary>
        string lcTDay = string.Empty, lcDifference = string.Empty, lcOption = string.Empty;

        /// <summary>
        /// Job schedule parts derived in Set_Job from today's date, the time field and the firm
        /// number.
        /// </summary>
        string lcJobStartTime = string.Empty, lcJobName = string.Empty, lcStartDate = string.Empty;
        string lcHour = string.Empty, lcFirmNumber = string.Empty, lcMinuts = string.Empty;
        string lcJobJrl = string.Empty;

        /// <summary>
        /// SQL fragments built by cboFirmSelection_SelectedIndexChanged from the selected firm
        /// numbers.
        /// </summary>
        string lcFirmSelected = string.Empty, lcProductFirmFilter = string.Empty, lcBranchFirmFilter = string.Empty;

        /// <summary>
        /// Shortcut rows built once by ShortCutBind in the constructor.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Rows parsed from the last LD_Datatable reply; replaced on every reply.
        /// </summary>
        List<tblbrk> loOnoffBrok = null;
        List<Model.tblonoffbrk> pics = null;

        /// <summary>
        /// Master lists from getMasterData, bound as the combo sources; RefreshClick and Set_Job
        /// cast the selected items back to these types.
        /// </summary>
        List<Model.GetBranchMaster> _lstBranchmast = new List<Model.GetBranchMaster>();
        List<Model.ProductMaster> _lstProductmast = new List<Model.ProductMaster>();
        List<Model.AllCompanies> _lstFirmmast = new List<Model.AllCompanies>();
        #endregion

        #region Constructor
        /// <summary>
        /// Order matters: InitializeComponent must run before any control is touched, and
        /// _CurrActionControl is set before ButtonFuncCall attaches the bar delegates. Each service
        /// client is created before its completed event is subscribed, and the grid columns exist
        /// before any rows can arrive.
        /// </summary>
        public OnlineOfflineBrokerage()
        {
            try
            {
                AllowMultipleInstance = false;
                InitializeComponent();
                ShortCutBind();

                _CurrActionControl = navCrud;
                ButtonFuncCall();
                // Start state with only Refresh and OK enabled; the argument order is Refresh,
                // Save, Excel, Clear, OK.
                BtnEnableDisable(true, false, false, false, true);
                loWebSrv = ServiceFactory.CreateService1Client();
                loAddonSrv = ServiceFactory.CreateAddonServiceClient();
                cboFirmSelection.KeyDown += new KeyEventHandler(cboFirmSelection_KeyDown);
                cboProduct.KeyDown += new KeyEventHandler(cboProduct_KeyDown);
                cboBranch.KeyDown += new KeyEventHandler(cboBranch_KeyDown);

               grdOnOffBrok.EndSorting += new RoutedEventHandler(GrOnOffBrok_EndSorting);

                loWebSrv.LD_DatatableCompleted += new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DatatableCompleted);

                // Writes the current time in the same "HH:mm:ss tt" pattern that Set_Job later
                // parses from this field.
                ctxtTime.Text = DateTime.Now.ToString("HH:mm:ss tt");
                GridColumnGenerator();

                loAddonSrv.getMasterDataCompleted += new EventHandler<getMasterDataCompletedEventArgs>(loAddonSrv_getMasterDataCompleted);
                // Starts the master-data load; its reply fills the three combos in
                // loAddonSrv_getMasterDataCompleted.
                loAddonSrv.getMasterDataAsync(null);

                // With application dates set, both pickers open on that stored dd/MM/yyyy range;
                // gcEnddate must then be in the same format, or ParseExact throws and the error is
                // only logged.
                if (app.gcStartdate != null)
                {
                    dtpStartDate.EditValue = DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtpEndDate.EditValue = DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else
                {
                    // Formatting today and parsing it back gives today's date at midnight for both
                    // pickers.
                    dtpStartDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtpEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
            catch (Exception ex)
            {
                // Any constructor failure is only logged; the control still appears with whatever
                // was set up before the throw.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Detaches itself first, so it handles the constructor's single request once. The null
        /// check stops all work after Dispose has released the client.
        /// </summary>
        private void loAddonSrv_getMasterDataCompleted(object sender, getMasterDataCompletedEventArgs e)
        {
            try
            {
                if (loAddonSrv == null) return;
                loAddonSrv.getMasterDataCompleted -= new EventHandler<getMasterDataCompletedEventArgs>(loAddonSrv_getMasterDataCompleted);
                IsLoading = false;
                List<Model.ListContainer> loContainer = null;
                // Continues only when ErrorHandle accepts e.Error and the result unpacks into a
                // container list; otherwise the combos stay unbound.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out loContainer))
                {
                    // The first role flag, when present, decides whether Save is enabled.
                    if (e.RoleButton != null && e.RoleButton.Count > 0) navCrud.EnableButton(ButtonType.Save, Convert.ToBoolean(e.RoleButton[0]));

                    // Positions are fixed: container 0 holds branches, 1 products and 2 firms; a
                    // list with fewer than three entries throws and is logged by the catch.
                    _lstBranchmast = DeCompressor.Execute<List<Model.GetBranchMaster>>(loContainer[0].ListItem);
                    _lstProductmast = DeCompressor.Execute<List<Model.ProductMaster>>(loContainer[1].ListItem);
                    _lstFirmmast = DeCompressor.Execute<List<Model.AllCompanies>>(loContainer[2].ListItem);

                    if (_lstBranchmast != null && _lstBranchmast.Count > 0)
                    {
                        // Branches and products start fully selected, so a first refresh sends an
                        // empty branch filter because every branch is chosen.
                        cboBranch.ItemsSource = _lstBranchmast;
                        cboBranch.DisplayMember = "BRANCHCODE";
                        cboBranch.ValueMember = "BRANCHCODE";
                        cboBranch.SelectAllItems();
                    }

                    if (_lstProductmast != null && _lstProductmast.Count > 0)
                    {
                        cboProduct.ItemsSource = _lstProductmast;
                        cboProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                        cboProduct.ValueMember = "NPRODUCTCODE";
                        cboProduct.SelectAllItems();
                    }

                    if (_lstFirmmast != null && _lstFirmmast.Count > 0)
                    {
                        cboFirmSelection.ItemsSource = _lstFirmmast;
                        cboFirmSelection.DisplayMember = "Firmname";
                        cboFirmSelection.ValueMember = "Firmnumber";
                        // Selects the firm whose number matches the application's firm number;
                        // with duplicates the last match wins because the loop never stops early.
                        if (_lstFirmmast.Count > 0)
                        {
                            int lnCtr = 0;
                            foreach (var v in _lstFirmmast)
                            {
                                if (v.Firmnumber == app.gcFirmnumber)
                                    cboFirmSelection.SelectedIndex = lnCtr;
                                lnCtr++;
                            }
                        }
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion


        #region AsyncCall Back Funtion
        //--------------Async Call Back Funtionalities Begins---------------


        private void loWebSrv_LD_DatatableCompleted(object sender, LD_DatatableCompletedEventArgs e)
        {
            // Reads list queries for the combos; e.UserState names the target: "FirmSelection" for
            // firms, "Firm" for products, "Branch" for branches. A p_Error shorter than two
            // characters makes Substring throw, and the catch logs it.
            try
            {
              // Only a p_Error starting with "99" leads to reading the result; any other value is
              // shown as it is.
              if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        lcFileName = e.Result.ZipName;
                        // A ZipName starting with "01~" is shown as a message and the handler
                        // returns without parsing.
                        if (lcFileName.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(lcFileName);
                            return;
                        }

                        // Unzips the reply's .xml entry into memory and reads it as XML; each
                        // Ldtbl element becomes one tblbrk, and a missing STR1 or STR2 child makes
                        // .Value throw a NullReferenceException that the catch logs.
                        MemoryStream loFile = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "",false));
                        StreamReader Output = new StreamReader(loFile);
                        loOnoffBrok = null;

                        loOnoffBrok = (from xmldata in XDocument.Load(Output).Root.Descendants("Ldtbl")
                                       select new
                                       tblbrk
                                       {
                                           Str1 = xmldata.Element("STR1").Value,
                                           Str2 = xmldata.Element("STR2").Value,
                                       }).ToList<tblbrk>();

                        // For the firm list, the loop selects the row whose Str1 equals the
                        // current company's firm number, the last one when several match.
                        if (e.UserState.Equals("FirmSelection"))
                        {
                            cboFirmSelection.ItemsSource = loOnoffBrok;
                            cboFirmSelection.DisplayMember = "Str1";
                            cboFirmSelection.ValueMember = "Str2";
                            for (int lnCounter = 0; lnCounter <= loOnoffBrok.Count - 1; lnCounter++)
                            {
                                

                                if (loOnoffBrok[lnCounter].Str1.ToString() == CurrentCompany.Firmnumber)
                                {
                                    cboFirmSelection.SelectedIndex = lnCounter;
                                }
                            }
                        }

                        else if (e.UserState.Equals("Firm"))
                        {
                            // "Firm" replies feed the product combo and select every row.
                            cboProduct.ItemsSource = loOnoffBrok;
                            cboProduct.DisplayMember = "Str1";
                            cboProduct.ValueMember = "Str2";
                            cboProduct.SelectAllItems();
                        }

                        else if (e.UserState.Equals("Branch"))
                        {
                             // Branch rows are sorted by Str2 before binding, while both display
                             // and value use Str1; e.g. rows (B1, Zeta) and (B2, Alpha) appear as
                             // B2 then B1.
                             var loBranch=(from x in loOnoffBrok orderby x.Str2 select x).ToList<tblbrk>();

                            cboBranch.ItemsSource = loBranch;
                            cboBranch.DisplayMember = "Str1";
                            cboBranch.ValueMember = "Str1";
                            cboBranch.SelectAllItems();
                        }
                    }
                    else
                    {
                        MessageHelper.Show(e.p_Error);
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                }

                // Loading state and inputs are reset on every path that reaches here, including
                // the two message paths.
                IsLoading = false;
                EnableDisable(true);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisable(true);

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Handles replies to LD_GetbrokerageOnlineOfflineAsync for the three options RefreshClick
        /// passes as user state: "Screen" fills the grid, "Excel" offers the returned zip for
        /// download and "Save" shows the server message.
        /// </summary>
        private void loWebSrv_LD_GetbrokerageOnlineOfflineCompleted(object sender, LD_GetbrokerageOnlineOfflineCompletedEventArgs e)
        {
            try
            {
                // RefreshClick attaches this handler to each new client, so it detaches itself
                // first; stopping the flipper timer and clearing lRefreshedClicked lets Clear and
                // Excel act again.
                loWebSrv.LD_GetbrokerageOnlineOfflineCompleted -= new EventHandler<LD_GetbrokerageOnlineOfflineCompletedEventArgs>(loWebSrv_LD_GetbrokerageOnlineOfflineCompleted);
                myFlipper.StopTimer();
                lRefreshedClicked = false;
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.UserState.Equals("Screen"))
                    {
                        // For screen loads, a '0' at index 3 of p_Error is reported as no details;
                        // any other character leads to reading rows, e.g. "99~1" reads and "99~0"
                        // does not.
                        if (e.p_Error.Substring(3, 1) != "0")
                        {
                            lcFileName = e.Result.ZipName;
                            // Keeps the ZipName so the next request sends it back.
                            lcXmlFileName = lcFileName;
                            if (lcFileName.Substring(0, 3) == "01~")
                            {
                                MessageHelper.Show(lcFileName);
                                IsLoading = false;
                                EnableDisable(true);
                                BtnEnableDisable(true, false, false, false, true);
                                return;
                            }
                            List<Model.tblonoffbrk> loBrkg = new List<Model.tblonoffbrk>();
                            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out loBrkg))
                            {
                                if (loBrkg.Count() > 0)
                                {
                                    // With rows: Refresh off, everything else on; the criteria
                                    // inputs are locked and only the grid and its view are
                                    // re-enabled, so the criteria stay fixed until Clear.
                                    BtnEnableDisable(false, true, true, true, true);
                                    grdOnOffBrok.ItemsSource = loBrkg;

                                    EnableDisable(false);
                                    grdOnOffBrok.IsEnabled = grvwOnOffBrok.IsEnabled = true;


                                    // p_Date carries three headers joined by '|'; they replace the
                                    // headers at column positions 1, 12 and 13 built by
                                    // GridColumnGenerator (Client Name, Delivery Brokerage, Future
                                    // Brokerage). Fewer than three parts makes GetValue throw,
                                    // which the catch logs, and a string whose first '|' is at
                                    // index 0 leaves the headers unchanged.
                                    if (e.p_Date.IndexOf("|") > 0)
                                    {
                                        grdOnOffBrok.Columns[1].Header = e.p_Date.Split(new string[] { "|" }, StringSplitOptions.None).GetValue(0);
                                        grdOnOffBrok.Columns[12].Header = e.p_Date.Split(new string[] { "|" }, StringSplitOptions.None).GetValue(1);
                                        grdOnOffBrok.Columns[13].Header = e.p_Date.Split(new string[] { "|" }, StringSplitOptions.None).GetValue(2);
                                    }
                                    // Collapses the criteria panel so the grid gets the space.
                                    lyoutTop.IsCollapsed = true;
                                }
                                else
                                {
                                    // An empty list clears the grid and returns to the start
                                    // button state.
                                    grdOnOffBrok.ItemsSource = null;
                                    EnableDisable(true);
                                    BtnEnableDisable(true, false, false, false, true);
                                }
                            }
                            else
                            {
                                MessageHelper.Show("No Details Exist for Criteria Selected by You");
                                EnableDisable(true);
                                BtnEnableDisable(true, false, false, false, true);
                            }
                        }
                        else
                        {
                            MessageHelper.Show("No Details Exist for Criteria Selected by You");
                            EnableDisable(true);
                            BtnEnableDisable(true, false, false, false, true);
                        }
                    }
                    else if (e.UserState.Equals("Excel"))
                    {
                        lcFileName = e.Result.ZipName;
                        lcXmlFileName = lcFileName;
                        if (lcFileName.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(lcFileName);
                            IsLoading = false;
                            EnableDisable(true);
                            BtnEnableDisable(false, true, true, true, true);
                            return;
                        }

                        IsLoading = false;
                        EnableDisable(true);

                        // The delegate writes the returned zip only if the user confirms; the
                        // buttons below are set to the data-loaded state right after the window is
                        // shown.
                        ConfirmationWindow loconfirm = new ConfirmationWindow("Would you Wish To Download the Csv file ?", "Confirmation Window");
                        loconfirm.WorkDone += delegate(bool paraFlag)
                        {
                            if (paraFlag == true)
                            {
                                
                                // The default file name is OnOffBrok.zip; the ZipStream bytes are
                                // written unchanged and the writer is closed before the success
                                // box, whose OpenFolder choice passes the saved path to
                                // DeCompressor.UnZipFileOpen.
                                SaveFileDialog dialog = new SaveFileDialog();                               
                                dialog.DefaultExt = "*.Zip";
                                dialog.Filter = "All files (*.Zip)|*.Zip";
                                
                                lcFileName = "OnOffBrok.zip";
                               
                                lcFileName = lcFileName.Replace(".csv", ".zip");
                                dialog.DefaultFileName = lcFileName;
                                BinaryWriter writer = null;
                                if (dialog.ShowDialog() == true)
                                {
                                    writer = new BinaryWriter(dialog.OpenFile());
                                    writer.Write(e.Result.ZipStream);
                                    writer.Close();
                                    var loResult=MessageHelper.Show("Csv file Downloaded Successfully", "Download Data", MsgBoxBtnType.OpenFolder);
                                    if(loResult==ErrorWindow.Result.OpenFolder)
                                       DeCompressor.UnZipFileOpen(dialog.FileName);
                                    
                                }
                            }
                        };

                        loconfirm.Show();

                        BtnEnableDisable(false, true, true, true, true);
                    }

                    else if (e.UserState.Equals("Save"))
                    {
                        // Save replies show p_Error from index 3 on, e.g. "99~Saved" shows
                        // "Saved", and then every button is enabled.
                        MessageHelper.Show(e.p_Error.Substring(3), "Save Data", "Save");
                        BtnEnableDisable(true, true, true, true, true);
                    }
                }
                else
                {
                    // Any reply not starting with "99" shows p_Error from index 3 on and enables
                    // every button, whatever the option was.
                    MessageHelper.Show(e.p_Error.Substring(3));
                    BtnEnableDisable(true, true, true, true, true);
                }

                IsLoading = false;
            }
            catch (Exception ex)
            {
                // On any exception the screen returns to its start state: inputs unlocked, timer
                // stopped, only Refresh and OK enabled.
                IsLoading = false;
                EnableDisable(true);
                myFlipper.StopTimer();
                BtnEnableDisable(true, false, false, false, true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }



        #endregion


        #region Button Function

        /// <summary>
        /// Connects each navigation bar action to its method; every delegate returns true whatever
        /// the method did, so each method reports its own outcome. Refresh is the only one that
        /// shows a returned validation message here.
        /// </summary>
        private void ButtonFuncCall()
        {

            navCrud.RefreshFunc = delegate
            {
                lcErrMsg = RefreshClick("Screen");
                if (!string.IsNullOrWhiteSpace(lcErrMsg))
                {
                    MessageHelper.Show(lcErrMsg);
                }
                return true;
            };


            // Save reuses RefreshClick with the "Save" option; see SaveClick.
            navCrud.SaveFunc = delegate
            {
                SaveClick();
                return true;
            };


            navCrud.ExportToExcelFunc = delegate
            {
                ExcelClick();
                return true;
            };

            navCrud.ClearDataFunc = delegate
            {
                ClearClick();
                return true;
            };

            // OK registers the scheduled server job built in Set_Job.
            navCrud.OkFunc = delegate
            {
                Set_Job();
                return true;
            };


            navCrud.InfoFunc = delegate
            {
                InfoClick();
                return true;
            };

        }

        #endregion

        /// <summary>
        /// Shows the shortcut panel filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the shortcut rows once; the last row has no key and carries a role entry in STr3
        /// and STr4 that FillGrid receives with the rest.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            lstShortcutInfo.Add(new tbllds { STr3 = "Role", STr4 = "BROKERAGEONLINEOFFLINE" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);

        }
        /// <summary>
        /// Sets the five bar buttons in the fixed order Refresh, Save, Excel, Clear, OK; e.g.
        /// (true, false, false, false, true) leaves only Refresh and OK usable, the state used
        /// before any data is loaded.
        /// </summary>
        private void BtnEnableDisable(bool Refresh, bool Save, bool Excel, bool Clear, bool Ok)
        {
            try
            {
                navCrud.EnableButton(ButtonType.Refresh, Refresh);
                navCrud.EnableButton(ButtonType.Save, Save);
                navCrud.EnableButton(ButtonType.ExportToExcel, Excel);
                navCrud.EnableButton(ButtonType.Clear, Clear);
                navCrud.EnableButton(ButtonType.OK, Ok);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }



        #region Grid generation

        /// <summary>
        /// Gives the export SearchBox the same 21 column definitions as GridColumnGenerator, each
        /// passed as one pipe-joined string in a one-element array; a column change must be made in
        /// both places to keep them aligned.
        /// </summary>
        private void GridExcelColumnGenerator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();
                grdColumnGenerate.SetTitle("OnLineOffLine Brokerage");
                grdColumnGenerate.SetFieldHeader(new string[] { "Client Code|Client Name|Terminal Code|Branch|Online Trades|Dealer Code|Family Code|Sub-Family|Introducer|Exchange|Tran. Date|Normal Brokerage|Delivery Brokerage|Future Brokerage|Option Brokerage|Currency Future Brokerage|Currency Option Brokerage|Gross Brokerage|Inclusive Brokerage|Sub Brokerage|Net Brokerage" });
                grdColumnGenerate.SetColumnWidth(new string[] { "90|180|90|70|90|80|80|80|80|70|85|110|120|120|120|120|120|120|120|120|120" });
                grdColumnGenerate.SetDataType(new string[] { "C|C|C|C|C|C|C|C|C|C|D|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4" });
                grdColumnGenerate.SetFieldName(new string[] { "Clientcode|Clientname|Terminalcode|Branchcode|Onlinetrades|Dealer|Familycode|Subfamily|Introducer|Exchange|Trandate|Normalbrok|Deliverybrok|Futbrok|Optbrok|Currfutbrok|Curroptbrok|Grossbrok|NINCLAMOUNT|Subbrokerage|Netbrokerage" });
                grdColumnGenerate.SetColumnVisible(new string[] { "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y" });
                // Summaries are on for the ten brokerage columns from Normal Brokerage to Net
                // Brokerage and off for the eleven text and date columns.
                grdColumnGenerate.SetColumnSummary(new string[] { "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y" });
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Builds the screen grid from six pipe-joined lists read position by position, so entry n
        /// of each list describes column n; e.g. position 11 is header Normal Brokerage, field
        /// Normalbrok, width 110, type N4, summed.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = "Client Code|Client Name|Terminal Code|Branch|Online Trades|Dealer Code|Family Code|Sub-Family|Introducer|Exchange|Tran. Date|Normal Brokerage|Delivery Brokerage|Future Brokerage|Option Brokerage|Currency Future Brokerage|Currency Option Brokerage|Gross Brokerage|Inclusive Brokerage|Sub Brokerage|Net Brokerage";

                lnColumnWidth = "90|180|90|70|90|80|80|80|80|70|85|110|120|120|120|120|120|120|120|120|120";

                lcDataType = "C|C|C|C|C|C|C|C|C|C|D|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4";

                lcFieldName = "Clientcode|Clientname|Terminalcode|Branchcode|Onlinetrades|Dealer|Familycode|Subfamily|Introducer|Exchange|Trandate|Normalbrok|Deliverybrok|Futbrok|Optbrok|Currfutbrok|Curroptbrok|Grossbrok|NINCLAMOUNT|Subbrokerage|Netbrokerage";

                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                // Applies the lists to grdOnOffBrok; the remaining arguments are passed empty or
                // false.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdOnOffBrok, "", false, "", "");
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }



        #endregion

        #region All Button Fuction

        /// <summary>
        /// While a request is in flight, as shown by lRefreshedClicked, only the button state
        /// changes. On confirmation it sends OptionHistoryAsync naming this action, empties the
        /// grid, unlocks every criteria input and returns to the start button state.
        /// </summary>
        private void ClearClick()
        {
            try
            {
                BtnEnableDisable(true, false, false, true, true);
                if (!lRefreshedClicked)
                {
                    ConfirmationWindow loconfirm = new ConfirmationWindow("Do You Want To Clear The Form ? ", "");

                    loconfirm.WorkDone += delegate(bool paraFlag)
                    {
                        if (paraFlag == true)
                        {
                            loAddonSrv = ServiceFactory.CreateAddonServiceClient();                            
                            loAddonSrv.OptionHistoryAsync("Personal Addon I", "Brokerage Online Offline - ClearData Click", 2024, null);


                            grdOnOffBrok.ItemsSource = null;
                            cboFirmSelection.IsEnabled = true;
                            cboProduct.IsEnabled = true;
                            cboBranch.IsEnabled = true;
                            dtpStartDate.IsEnabled = true;
                            dtpEndDate.IsEnabled = true;
                            ctxtTime.IsEnabled = true;
                            ntxtDifference.IsEnabled = true;
                            ntxtTDay.IsEnabled = true;
                            BtnEnableDisable(true, false, false, false, true);

                        }

                    };

                    loconfirm.Show();
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Export is skipped while a refresh is outstanding.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                if (!lRefreshedClicked)
                {
                    GenerateExcelFile();
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports the rows currently in grdOnOffBrok on the client instead of asking the server;
        /// the SearchBox gets the same ItemsSource and columns and is opened before
        /// ExportToExcel.ExportDataGrid runs, and any non-empty result string is shown.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                loAddonSrv = ServiceFactory.CreateAddonServiceClient();
                loAddonSrv.OptionHistoryAsync("Personal Addon I", "Brokerage Online Offline - Excel Click", 2024, null);

                grdColumnGenerate = new AppControls.SearchBox();
                if (grdColumnGenerate.GridControl.ItemsSource == null)
                {
                    grdColumnGenerate.GridControl.ItemsSource = grdOnOffBrok.ItemsSource;

                    GridExcelColumnGenerator();
                    grdColumnGenerate.Open(true);

                    grdColumnGenerate.GridControl.FilterString = string.Empty;
                    // The sheet title includes the company's financial year.
                    string lcTitle = "Delivery Brokerage Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                    string styleTemplate = "";
                    string lcSheetName2 = "";
                    string res = ExportToExcel.ExportDataGrid(grdOnOffBrok, "OnLineOffLineBrokerage", "OnLineOffLineBrokerage", lcTitle, CurrentCompany.Telnofen, styleTemplate, lcSheetName2, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(res)) MessageHelper.Show(res, "Excel");
                }
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// While the save request runs only Refresh and Clear stay enabled; if RefreshClick returns
        /// a validation message, Save, Clear and OK come back and the message is shown.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                BtnEnableDisable(true, false, false, true, false);
                lcErrMsg = RefreshClick("Save");
                if (!string.IsNullOrWhiteSpace(lcErrMsg))
                {

                    BtnEnableDisable(true, true, false, true, true);
                    MessageHelper.Show(lcErrMsg);

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Locks or unlocks every criteria input together with the grid and its view; callers that
        /// want the grid usable while criteria are locked set the grid flags again afterwards.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            cboFirmSelection.IsEnabled = p_Opt;
            cboProduct.IsEnabled = p_Opt;
            cboBranch.IsEnabled = p_Opt;
            dtpStartDate.IsEnabled = p_Opt;
            dtpEndDate.IsEnabled = p_Opt;
            ctxtTime.IsEnabled = p_Opt;
            ntxtDifference.IsEnabled = p_Opt;
            ntxtTDay.IsEnabled = p_Opt;
            grdOnOffBrok.IsEnabled = p_Opt;
            grvwOnOffBrok.IsEnabled = p_Opt;
        }

        /// <summary>
        /// Validates the form and starts a brokerage request, returning the message of the first
        /// failed check or null once the call is sent. Exceptions are logged and also return null,
        /// so the caller shows nothing for them. p_Opt goes out as all three trailing arguments and
        /// comes back as the user state that picks the branch in the completed handler.
        /// </summary>
        private string RefreshClick(string p_Opt)
        {
            try
            {
                lcFirmFilter = string.Empty; lcProdFilter = string.Empty; lcBranchFilter = string.Empty;
                lcUserid = CurrentUser.Userid;
                lcUserpass = CurrentUser.UserPassword;

                // Only screen loads clear the grid; a Save keeps the rows on screen.
                if (p_Opt == "Screen") { grdOnOffBrok.ItemsSource = null; }
                lRefreshedClicked = false;

                #region filteration

                // Checks run in order and stop at the first failure: a firm selected, both dates
                // filled, end not before start, then both dates inside the company's global range
                // when one is set.
                if (cboFirmSelection.SelectedItems.Count == 0)
                {
                    return "Please Select Firm Number to Retrieve Data";
                }
                else if (dtpStartDate.Text.ToString().Trim() == string.Empty)
                {
                    return "Start Date Cannot be Empty";
                }
                else if (dtpEndDate.Text.ToString().Trim() == string.Empty)
                {
                    return "End Date Cannot be Empty";
                }
                else if (Convert.ToDateTime(dtpEndDate.EditValue) < Convert.ToDateTime(dtpStartDate.EditValue))
                {
                    return "End Date Cannot be Less then Start Date";
                }
                else if (CurrentCompany.GlobalStartdate != null)
                {
                    lcDateRange = string.Empty;
                    lcDateRange = " From Date/To Date Should be in the Range ( " + CurrentCompany.GlobalStartdate + " - " + CurrentCompany.GlobalEnddate + " ) ";

                    // Range bounds are parsed as dd/MM/yyyy; e.g. a global range of 01/04 to 31/03
                    // rejects a start before 1 April or an end after 31 March.
                    if (Convert.ToDateTime(dtpStartDate.EditValue) < DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")))
                    {
                        return lcDateRange;
                    }
                    else if (Convert.ToDateTime(dtpEndDate.EditValue) > DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
                    {
                        return lcDateRange;
                    }
                }

                if (cboFirmSelection.SelectedItems.Count == 0)
                {
                    return "Please Select Firm number to Retrieve Data";
                }

                // Each selected firm number is trimmed and followed by a comma, and this list
                // keeps its last comma; e.g. firms 01 and 02 give "01,02,".
                for (int lnCounter = 0; lnCounter <= cboFirmSelection.SelectedItems.Count - 1; lnCounter++)
                {
                    lcFirmFilter = lcFirmFilter + (cboFirmSelection.SelectedItems[lnCounter] as Model.AllCompanies).Firmnumber.ToString().Trim() + ",";
                }

                if (cboProduct.SelectedItems.Count == 0)
                {
                    return "Please Select Product to Retrieve Data";
                }

                for (int lnCounter = 0; lnCounter <= cboProduct.SelectedItems.Count - 1; lnCounter++)
                {
                    lcProdFilter = lcProdFilter + (cboProduct.SelectedItems[lnCounter] as Model.ProductMaster).NPRODUCTCODE.ToString().Trim() + ",";
                }
                // Only strings longer than two characters lose their final comma; e.g. products 3
                // and 7 give "3,7," and then "3,7".
                if (lcProdFilter.Length > 2)
                    lcProdFilter = lcProdFilter.Substring(0, lcProdFilter.Length - 1);

                if (cboBranch.SelectedItems.Count == 0)
                {
                    return "Please Select Branch to Retrieve Data";
                }

                // When every branch is selected, the filter stays empty and the loop stops at
                // once; otherwise it lists the chosen codes, e.g. two of five branches give
                // "B1,B2," and then "B1,B2".
                IList loBranch = (IList)cboBranch.ItemsSource;
                for (int lnCounter = 0; lnCounter <= cboBranch.SelectedItems.Count - 1; lnCounter++)
                {
                    if(loBranch.Count == cboBranch.SelectedItems.Count)
                    {
                    lcBranchFilter = string.Empty;
                    break;
                    }
                    lcBranchFilter = lcBranchFilter + (cboBranch.SelectedItems[lnCounter] as Model.GetBranchMaster).BRANCHCODE.ToString().Trim() + ",";
                }
                if (lcBranchFilter.Length > 2)
                {
                    lcBranchFilter = lcBranchFilter.Substring(0, lcBranchFilter.Length - 1);
                }

                // Dates sent to the service come from each picker's display text passed through
                // Helper.year4Dig and parsed as dd/MM/yyyy, not from EditValue.
                var ldtpStart = DateTime.ParseExact(Helper.year4Dig(dtpStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                var ldtpEnd = DateTime.ParseExact(Helper.year4Dig(dtpEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                lcFromToDate = "From " + dtpStartDate.EditValue.ToString().Substring(0, 10) + " To Date " + dtpEndDate.EditValue.ToString().Substring(0, 10);


                #endregion

                // From here the request is in flight: every bar button off, inputs locked, loading
                // shown and lRefreshedClicked set until the completed handler clears it.
                BtnEnableDisable(false, false, false, false, false);
                IsLoading = true;
                EnableDisable(false);
                lRefreshedClicked = true;
                myFlipper.StartTimer();
                // A fresh client for each request, with the handler attached just before the call.
                loWebSrv = ServiceFactory.CreateService1Client();

                loWebSrv.LD_GetbrokerageOnlineOfflineCompleted += new EventHandler<LD_GetbrokerageOnlineOfflineCompletedEventArgs>(loWebSrv_LD_GetbrokerageOnlineOfflineCompleted);
                loWebSrv.LD_GetbrokerageOnlineOfflineAsync(lcFirmFilter, ldtpStart, ldtpEnd, lcBranchFilter, lcProdFilter, lcUserid, lcUserpass, app.gcDataString, CurrentCompany.Firmnumber, CurrentCompany.FinancialYear, lcXmlFileName, p_Opt, p_Opt, p_Opt);

                return null;
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                BtnEnableDisable(true, false, false, false, true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }


        /// <summary>
        /// Checks a slash-separated string for exactly three parts, read as month, day and year, by
        /// building a DateTime from them. Non-numeric or out-of-range parts throw inside the try,
        /// are logged and give false; two or four parts give false without logging.
        /// </summary>
        private static bool ValidateDate2(string DateString)
        {
            try
            {
                string[] parts = DateString.Split(new string[] { "/" }, StringSplitOptions.None);
                if (parts.GetUpperBound(0) == 2)
                {
                    DateTime tstDate = new DateTime(Convert.ToInt32(parts[2]), Convert.ToInt32(parts[0]), Convert.ToInt32(parts[1]));
                    return true;
                }
                // something wrong - some parts missing
                return false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        #endregion

        #region Job Function

        //----------Generate File------------//
        public void Set_Job()
        {
            // Repeats the form checks of RefreshClick, showing messages directly, but against the
            // application's gcStartdate/gcEnddate range; it then builds a job URL and registers a
            // daily job through LD_SetJobAsync. Unlike RefreshClick, it also leaves the product
            // filter empty when every product is selected.
            try
            {
                // Inputs are locked first; the job reply handler and the catch unlock them.
                EnableDisable(false);
                SetJobMsg = 0;
                lcUserid = ((App)Application.Current).gcUserid;
                lcUserpass = ((App)Application.Current).gcUserPass;
                lcFirmFilter = string.Empty; 
                lcProdFilter = string.Empty; lcBranchFilter = string.Empty;
                lcTDay = "0"; lcDifference = "0";
                // Today at midnight, later written as the job start date in yyyy-MM-dd form.
                DateTime ldtDate = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                if (cboFirmSelection.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Firm Number to Retrieve Data");
                    return;
                }
                else if (dtpStartDate.Text.ToString().Trim() == string.Empty)
                {
                    MessageHelper.Show("Start Date Cannot be Empty");
                    return;
                }
                else if (dtpEndDate.Text.ToString().Trim() == string.Empty)
                {
                    MessageHelper.Show("End Date Cannot be Empty");
                    return;
                }
                else if (Convert.ToDateTime(dtpEndDate.EditValue) < Convert.ToDateTime(dtpStartDate.EditValue))
                {
                    MessageHelper.Show("End Date Cannot be Less then Start Date");
                    return;
                }
                else if (app.gcStartdate != null)
                {
                    lcDateRange = string.Empty;
                    lcDateRange = " From Date/To Date Should be in the Range ( " + app.gcStartdate.ToString() + " - " + app.gcEnddate.ToString() + " ) ";

                    if (Convert.ToDateTime(dtpStartDate.EditValue) < DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")))
                    {
                        MessageHelper.Show(lcDateRange);
                        return;
                    }
                    else if (Convert.ToDateTime(dtpEndDate.EditValue) > DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
                    {
                        MessageHelper.Show(lcDateRange);
                        return;
                    }
                }

                if (cboFirmSelection.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Firm number to Retrieve Data");
                    return;
                }

                for (int lnCounter = 0; lnCounter <= cboFirmSelection.SelectedItems.Count - 1; lnCounter++)
                {
                    lcFirmFilter = lcFirmFilter + (cboFirmSelection.SelectedItems[lnCounter] as Model.AllCompanies).Firmnumber.ToString().Trim() + ",";
                }


                if (cboProduct.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Product to Retrieve Data");
                    return;
                }

                IList loProd = (IList)cboProduct.ItemsSource;
                for (int lnCounter = 0; lnCounter <= cboProduct.SelectedItems.Count - 1; lnCounter++)
                {
                    if (loProd.Count == cboProduct.SelectedItems.Count)
                    {
                        lcProdFilter = string.Empty;
                        break;
                    }
                    lcProdFilter = lcProdFilter + (cboProduct.SelectedItems[lnCounter] as Model.ProductMaster).NPRODUCTCODE.ToString().Trim() + ",";
                }
                if (lcProdFilter.Length > 2)
                {
                    lcProdFilter = lcProdFilter.Substring(0, lcProdFilter.Length - 1);
                }


                if (cboBranch.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Branch to Retrieve Data");
                    return;
                }

                IList loBranch = (IList)cboBranch.ItemsSource;
                for (int lnCounter = 0; lnCounter <= cboBranch.SelectedItems.Count - 1; lnCounter++)
                {
                    if (loBranch.Count == cboBranch.SelectedItems.Count)
                    {
                        lcBranchFilter = string.Empty;
                        break;
                    }
                    lcBranchFilter = lcBranchFilter + (cboBranch.SelectedItems[lnCounter] as Model.GetBranchMaster).BRANCHCODE.ToString().Trim() + ",";
                }
                if (lcBranchFilter.Length > 2)
                {
                    lcBranchFilter = lcBranchFilter.Substring(0, lcBranchFilter.Length - 1);
                }

                var ldtpStart = DateTime.ParseExact(Helper.year4Dig(dtpStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                var ldtpEnd = DateTime.ParseExact(Helper.year4Dig(dtpEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // A T-Day entered as text must not convert to 0; a non-numeric value throws and is
                // logged by the catch.
                if (ntxtTDay.DisplayText != string.Empty)
                {
                    if (Convert.ToInt32(ntxtTDay.DisplayText) == 0)
                    {
                        MessageHelper.Show("T-Day must be valid.");
                        return;
                    }
                    lcTDay = ntxtTDay.DisplayText;
                }
                // A difference is accepted only together with a T-Day; both stay "0" when left
                // empty.
                if (ntxtDifference.DisplayText != string.Empty)
                {
                    if (!string.IsNullOrWhiteSpace(ntxtTDay.DisplayText))
                        lcDifference = ntxtDifference.DisplayText;
                    else
                    {
                        MessageHelper.Show("T-Day cannot be empty for Difference.");
                        return;
                    }
                }
                lcOption = "Save";

                // The time field must match "HH:mm:ss tt", the pattern the constructor writes; the
                // hour and minutes come from it, e.g. 14:05:00 gives hour "14" and minutes "05".
                DateTime ldtTime = DateTime.ParseExact(ctxtTime.DisplayText, "HH:mm:ss tt", new CultureInfo("en-GB"));
                //----- To define the Job Properties----//
                lcJobStartTime = ldtTime.ToString("HH:mm:ss");
                lcJobName = "LD_AD_";
                lcStartDate = ldtDate.ToString("yyyy-MM-dd");
                lcHour = ldtTime.ToString("HH");
                // The job name is LD_AD_ONLINEOFFLINE_ followed by the firm number with every '0'
                // removed, so firm "010" yields LD_AD_ONLINEOFFLINE_1.
                lcFirmNumber = app.gcFirmnumber.Replace("0", string.Empty);
                lcMinuts = ldtTime.ToString("mm");
                lcJobName = lcJobName + "ONLINEOFFLINE_" + lcFirmNumber;
                // The job URL is the service URL with service1.svc replaced by the
                // ExecuteONOFFJob.aspx page, followed by ten '|'-joined values: firms, start, end,
                // branches, products, company firm, financial year, T-Day, difference and option.
                // The two dates are appended through DateTime's default ToString, so their text
                // follows the current culture.
                lcJobJrl = app.Current_Url.Replace("service1.svc", "ExecuteONOFFJob.aspx?srvSendVal=");


                //------ To define the Url Parameters-------//
                lcJobJrl = lcJobJrl + lcFirmFilter + "|" + ldtpStart + "|" + ldtpEnd + "|" + lcBranchFilter + "|" + lcProdFilter + "|" + CurrentCompany.Firmnumber + "|" + CurrentCompany.FinancialYear + "|" + lcTDay + "|" + lcDifference + "|" + lcOption;


                IsLoading = true;

                loAddonSrv = ServiceFactory.CreateAddonServiceClient();
                loAddonSrv.OptionHistoryAsync("Personal Addon I", "Brokerage Online Offline - Ok Click", 2024, null);

                // A new client for the job request, with its completion handler attached before
                // the call; the schedule is passed as "DAILY".
                loWebSrv = ServiceFactory.CreateService1Client();
                loWebSrv.LD_SetJobCompleted += new EventHandler<LD_SetJobCompletedEventArgs>(loWebSrv_LD_SetJobCompleted);
                loWebSrv.LD_SetJobAsync(lcJobName, lcJobJrl, lcStartDate, lcHour, lcMinuts, app.gcUserid, app.gcUserPass, app.gcDataString, "DAILY", 0);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisable(true);

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the job reply once, detaches itself and unlocks the inputs. A result starting
        /// with "99" shows its text from index 3 on after the screen name, guarded by SetJobMsg;
        /// any other result is shown whole.
        /// </summary>
        private void loWebSrv_LD_SetJobCompleted(object sender, LD_SetJobCompletedEventArgs e)
        {
            try
            {
                loWebSrv.LD_SetJobCompleted -= new EventHandler<LD_SetJobCompletedEventArgs>(loWebSrv_LD_SetJobCompleted);
                IsLoading = false;
                EnableDisable(true);
                if (e.Result.Substring(0, 2) == "99")
                {
                    if (SetJobMsg == 0)
                    {
                        MessageHelper.Show("Brokerage Online Offline " + e.Result.Substring(3), "Set Job", "Successful");
                        SetJobMsg = 1;
                    }
                }
                else
                {
                    MessageHelper.Show(e.Result);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Combo selected index changed
        /// <summary>
        /// Doubles single quotes so a value can sit inside a quoted SQL literal; e.g. O'K becomes
        /// O''K, and null stays null.
        /// </summary>
        private static string SqlQuote(string p_Value)
        {
            return p_Value == null ? null : p_Value.Replace("'", "''");
        }

        /// <summary>
        /// Rebuilds the product and branch lists for the selected firms by sending two SQL texts as
        /// Unicode bytes, tagged "Firm" and "Branch"; replies with those tags are read by
        /// loWebSrv_LD_DatatableCompleted.
        /// </summary>
        private void cboFirmSelection_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                lcSql = string.Empty;
                lcFirmSelected = string.Empty;
                lcProductFirmFilter = string.Empty;
                lcBranchFirmFilter = string.Empty;
                loWebSrv = ServiceFactory.CreateService1Client();

                for (int lnCounter = 0; lnCounter <= cboFirmSelection.SelectedItems.Count - 1; lnCounter++)
                {
                    lcFirmSelected = lcFirmSelected + SqlQuote((cboFirmSelection.SelectedItems[lnCounter] as Model.AllCompanies).Firmnumber.ToString().Trim()) + ",";
                }
                // Same trailing-comma rule as elsewhere: only strings longer than two characters
                // lose it.
                if (lcFirmSelected.Length > 2)
                    lcFirmSelected = lcFirmSelected.Substring(0, lcFirmSelected.Length - 1);

                if (lcFirmSelected.Trim() != string.Empty)
                {
                    // Commas become OR terms; e.g. "01,02" gives (tblProduct.cfirmnumber='01' Or
                    // tblProduct.cfirmnumber='02'), and the branch filter is built the same way on
                    // Branch.Firmnumber.
                    lcProductFirmFilter = lcProductFirmFilter + " (tblProduct.cfirmnumber='" + lcFirmSelected.Replace(",", "' Or tblProduct.cfirmnumber='") + "') ";
                    lcBranchFirmFilter = lcBranchFirmFilter + " (Branch.Firmnumber='" + lcFirmSelected.Replace(",", "' Or Branch.Firmnumber='") + "') ";
                }

                // With no firm selected, both queries fall back to the current company's firm
                // alone.
                if (lcProductFirmFilter.Trim() == string.Empty)
                {
                    lcSql = "Select Distinct tblproduct.cProductdescription as STR1, tblproduct.nProductcode as STR2 from tblproduct where cFirmnumber='" + SqlQuote(CurrentCompany.Firmnumber) + "' Order by nProductcode";
                }
                else
                {
                    // For selected firms, products are grouped by code and take the largest
                    // description, so each code appears once even when several firms share it.
                    lcSql = "Select Max(tblproduct.cProductdescription) as STR1, tblproduct.nProductcode as STR2 from tblproduct where " + lcProductFirmFilter + "  Group by tblproduct.nProductcode Order by nProductcode";
                }
                loWebSrv.LD_DatatableAsync(Encoding.Unicode.GetBytes(lcSql), p_Error, "Firm");

                lcSql = string.Empty;
                if (lcBranchFirmFilter.Trim() == string.Empty)
                {
                    // The single-firm branch query pads trimmed branch codes to four characters
                    // with Rpad.
                    lcSql = "Select Distinct Rpad(trim(Branch.Branchcode),4) as STR1, Branch.Branchname as STR2 from Branch Where Firmnumber='" + SqlQuote(CurrentCompany.Firmnumber) + "' Order by STR1"; ;
                }
                else
                {
                    lcSql = "Select Branch.Branchcode as STR1, Max(Branch.Branchname) as STR2 from Branch Where " + lcBranchFirmFilter + " Group by Branch.Branchcode Order by STR1";
                }

                loWebSrv.LD_DatatableAsync(Encoding.Unicode.GetBytes(lcSql), p_Error, "Branch");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself before checking the key, so it runs for the first key press only; the
        /// popup opens when that key is Space.
        /// </summary>
        private void cboFirmSelection_KeyDown(object sender, KeyEventArgs e)
        {
            cboFirmSelection.KeyDown -= new KeyEventHandler(cboFirmSelection_KeyDown);
            if (e.Key == Key.Space)
            {
                cboFirmSelection.ShowPopup();
            }
        }

        /// <summary>
        /// Same one-time pattern as the firm combo, for products.
        /// </summary>
        private void cboProduct_KeyDown(object sender, KeyEventArgs e)
        {
            cboProduct.KeyDown -= new KeyEventHandler(cboProduct_KeyDown);
            if (e.Key == Key.Space)
            {
                cboProduct.ShowPopup();
            }
        }


        /// <summary>
        /// Same one-time pattern as the firm combo, for branches.
        /// </summary>
        private void cboBranch_KeyDown(object sender, KeyEventArgs e)
        {
            cboBranch.KeyDown -= new KeyEventHandler(cboBranch_KeyDown);
            if (e.Key == Key.Space)
            {
                cboBranch.ShowPopup();
            }

        }

        #endregion

        #region Grid End Sorting
        /// <summary>
        /// Once the first sort ends, the view moves to the first row; the handler stays detached
        /// afterwards, so later sorts leave the current row where it is.
        /// </summary>
        private void GrOnOffBrok_EndSorting(object sender, RoutedEventArgs e)
        {
            grdOnOffBrok.EndSorting -= new RoutedEventHandler(GrOnOffBrok_EndSorting);
            grvwOnOffBrok.MoveFirstRow();
        }
        #endregion

        #region Interface Desing

        /// <summary>
        /// Title shown for this screen through IBaseControl.
        /// </summary>
        public string GetTitle()
        {
            return "Brokerage Online Offline";
        }

        /// <summary>
        /// Control that receives focus when the screen opens.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return cboFirmSelection;
            }
        }


        #endregion

        #region Dispose
        /// <summary>
        /// Detaches handlers before aborting the clients and before nulling the controls those
        /// handlers touch, then clears the lists and drops every field, layout and content
        /// reference. Nothing on this control may be used afterwards;
        /// loAddonSrv_getMasterDataCompleted checks for the null client for that reason.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DatatableCompleted);
                loWebSrv.LD_GetbrokerageOnlineOfflineCompleted -= new EventHandler<LD_GetbrokerageOnlineOfflineCompletedEventArgs>(loWebSrv_LD_GetbrokerageOnlineOfflineCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }

            if (loAddonSrv != null)
            {
                loAddonSrv.getMasterDataCompleted -= new EventHandler<getMasterDataCompletedEventArgs>(loAddonSrv_getMasterDataCompleted);
                loAddonSrv.Abort();
                loAddonSrv = null;
            }


            Mylist = null;
            app = null;

            if (_lstBranchmast != null)
            {
                _lstBranchmast.Clear();
                _lstBranchmast = null;
            }

            if (_lstFirmmast != null)
            {
                _lstFirmmast.Clear();
                _lstFirmmast = null;
            }

            if (_lstProductmast != null)
            {
                _lstProductmast.Clear();
                _lstProductmast = null;
            }

            // Combo handlers are removed before the combos are set to null; removing a handler
            // that is no longer attached does nothing.
            cboFirmSelection.SelectedIndexChanged -= new RoutedEventHandler(cboFirmSelection_SelectedIndexChanged);
            cboFirmSelection.KeyDown -= new KeyEventHandler(cboFirmSelection_KeyDown);
            cboFirmSelection.ItemsSource = null;
            cboFirmSelection = null;


            cboProduct.KeyDown -= new KeyEventHandler(cboProduct_KeyDown);
            cboProduct.ItemsSource = null;
            cboProduct = null;

            cboBranch.KeyDown -= new KeyEventHandler(cboBranch_KeyDown);
            cboBranch.ItemsSource = null;
            cboBranch = null;


            // Every string field is set to null in one chained assignment.
            lcFirmFilter = lcProdFilter = lcBranchFilter = lcSql = lcFileName = lcUserid = lcUserpass = lcDateRange = lcTDay = lcDifference = lcOption = lcErrMsg = lcJobStartTime = lcJobName = lcStartDate = lcHour = lcFirmNumber = lcMinuts = lcJobJrl = lcFirmSelected = lcProductFirmFilter = lcBranchFirmFilter = lcXmlFileName = p_Error = lcFromToDate = lcEleName = lcFieldHeader = lnColumnWidth = lcDataType = lcFieldName = lcColumnVisible = lcColumnSummary = null;

            grdColumnGenerate = null;
            // Columns and rows are cleared before the grid reference is dropped.
            grdOnOffBrok.Columns.Clear();
            grdOnOffBrok.ItemsSource = null;

            grdOnOffBrok = null;


            lstShortcutInfo = null;
            pics = null;


            // --- Layout Controls --- //           
            lblFirmNumber = null; lblBranch = null; dtpStartDate = dtpEndDate = null; lblDateFrom = lblDateTo = lblProduct = lblTime = lblDifference = lblJobDateSetting = null; ntxtDifference = ntxtTDay = ctxtTime = null;


            // --- Action Control --- //
            navCrud = null;

            // --- Couter Layout --- //
            layoutFlip = null; myFlipper = null;

            // ---Layout Group --- //
            lyoutTop = lyoutGrid = lytBtns = null;

            // --- grid View --- //
            grvwOnOffBrok = null;
            // The root's DataContext is cleared before the root, the control's DataContext and its
            // Content are released.
            LayoutRoot.DataContext = null;

            // --- Core Component Variables--- //
            LayoutRoot = null; this.DataContext = null; this.Content = null;
        }

        #endregion
    }
}
