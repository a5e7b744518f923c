/*
 * Lets a user work out a dividend allocation for POA clients, either for one scrip chosen by hand
 * or for scrips imported from comma-separated files. On load it fetches the scrip master through
 * GetmasterAsync and asks the addon service for the user's rights, which decide whether Save can
 * be enabled. Refresh by hand sends scrip, date and rate to GetPOADivAllocationAsync in "Refresh"
 * mode. After an import, Refresh uploads the parsed scrip list and the upload handler makes the
 * same call in "Import" mode. Both end in one handler that fills the client and scrip grids. Save
 * uploads the client rows and then calls SavePoaDivallocAsync.
 */
#region Using

using AppControls;
using Model;
using DevExpress.Xpf.Controls;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using FenraTo;
using FenraTo.DayToDayProxy;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;
using Microsoft.Win32;
using TalteTra;
using System.Globalization;
using FenraTo.LDErrorWriter;
using System.Windows.Threading;
#endregion

namespace FenraTo.DayToDay.General_Deductions.Corporate_Benefits
{
    public partial class POADivAllocation : BaseControl, IBaseControl
    {
        #region "Decleration"

        /// <summary>
        /// Uploader for the import path of refresh, kept as a field so Dispose can detach its two
        /// handlers; btnSave_Click declares a local of the same name for its own upload.
        /// </summary>
        private Uploader objUploader;
        private string tcXmlFileName = string.Empty;
        /// <summary>
        /// Scrip master rows from the fifth container of the Getmaster result; they feed the
        /// leScrip lookup and the name search in GetScripname.
        /// </summary>
        List<BeneficiaryDivAllocationSC> _listScrip = null;
        /// <summary>
        /// Holds one header record that becomes the DataContext of mainlayout; the Excel export
        /// reads scrip code, name, date and rate from its first item.
        /// </summary>
        List<BeneficiaryDivAllocationSC> _Mainlist = null;
        /// <summary>
        /// Client allocation rows from the last successful allocation call; ClearData swaps in an
        /// empty list.
        /// </summary>
        List<BeneficiaryDivAllocationSC> _MainClientlist = null;
        /// <summary>
        /// During save, _Clientlist holds the grid rows and mTemp holds the filtered subset that is
        /// serialized; mTemp is set back to null once the upload has started.
        /// </summary>
        List<BeneficiaryDivAllocationSC> _Clientlist = null;
        List<BeneficiaryDivAllocationSC> mTemp = null;
        /// <summary>
        /// Rows parsed by ImportClick; when lbScripimport is set, Refresh serializes and uploads
        /// this list instead of using the scrip, date and rate entered by hand.
        /// </summary>
        List<ScripDataSC> _ImportScripcode = null;
        /// <summary>
        /// Scrip rows returned in the second container of the allocation result and shown in
        /// grConScrip.
        /// </summary>
        List<ScripDataSC> mScripList = null;
        /// <summary>
        /// One service client field that each call replaces with a new client. Completed handlers
        /// detach themselves through this field, so it must still point at the client that raised
        /// the event when the handler runs.
        /// </summary>
        FenraTo.DayToDayProxy.DayToDayServiceClient loData = null;
        
        /// <summary>
        /// Name of the uploaded import file; the server learns it through CCATEGORY of the single
        /// row sent in Import mode.
        /// </summary>
        string tcScripXmlfile = string.Empty;
        private SearchBox grdColumnGenerate = new SearchBox();

        /// <summary>
        /// Pipe-separated column specs passed to SearchBox.Generate, each listing its entries in
        /// the same column order as FieldName.
        /// </summary>
        private string FieldHeader = string.Empty;
        private string FieldName = string.Empty;
        private string ColumnVisible = string.Empty;
        private string DataType = string.Empty;
        private string ColumnSummary = string.Empty;
        private string ColumnWidth = string.Empty;
        /// <summary>
        /// Rights flag from the role check; the only calls in this class that pass true for Save
        /// pass this flag, so Save stays disabled until the role result grants access.
        /// </summary>
        private bool lOptionEnable = false;

        #endregion

        #region "Constructors"

        public POADivAllocation()
        {
            InitializeComponent();
            // The action control is set before ActionFunctions attaches the toolbar delegates.
            // pageLoad and CheckRole then each start an asynchronous request, and their
            // completions may arrive in either order.
            _CurrActionControl = btnBasic;
            ActionFunctions();
            ShortCutBind();
            pageLoad();
            CheckRole();
        }
        #endregion

        #region "Checkrole"
        /// <summary>
        /// Addon client that first serves the role check; btnExcel_Click replaces it with a fresh
        /// client for option-history logging, and Dispose aborts whichever one is current.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        private void CheckRole()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // Requests the rights for the option key "POAALLOCATION", the same key carried by the
            // Save entry in the shortcut list; the answer lands in
            // mOptionHistory_GetRolesDetailsCompleted.
            mOptionHistory.GetRolesDetailsAsync("POAALLOCATION","", "", null);
        }
        #endregion

        #region "ActionFunctions"

        private void ActionFunctions()
        {
            // Each toolbar delegate runs its handler and returns true whatever the handler did, so
            // the toolbar never receives a failure from this screen.
            btnBasic.SaveFunc = new Func<bool>(() =>
            {
                btnSave_Click(); return true;
            });
            // btnrefresh
            btnBasic.RefreshFunc = new Func<bool>(() =>
            {
                btnRefresh_Click();
                return true;
            });
            //export to excel
            btnBasic.ExportToExcelFunc = new Func<bool>(() =>
            {
                btnExcel_Click(); return true;
            });

            //ShortCutWindow
            btnBasic.InfoFunc = new Func<bool>(() =>
            {
                Info_Click(); return true;
            });

            //Clear data
            btnBasic.ClearDataFunc = new Func<bool>(() =>
            {
                Clear_Click(); return true;
            });

            //Import
            btnBasic.ImportFunc = new Func<bool>(() =>
            {
                ImportClick(); return true;
            });
        }
        #endregion

        #region "Shortcut key Binding"
        ///<summary>
        ///Shortcut key Binding
        /// </summary>
        ///<returns>
        ///No Return type
        ///</returns>
        private void ShortCutBind()
        {
            List<tbllds> loShortcut = new List<tbllds>();
            loShortcut.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            loShortcut.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            loShortcut.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
            // Only the Save row carries the option key in STr4; the other shortcut rows fill just
            // the first three fields.
            loShortcut.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data",STr4="POAALLOCATION" });
            loShortcut.Add(new tbllds { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            ShortcutKeyInfo.FillGrid(loShortcut, true);
        }
        #endregion

        #region "Pageload"

        private void pageLoad()
        {
            // Created here so later code can index it, and replaced again at once by FillMaster
            // before the master data arrives.
            _Mainlist = new List<BeneficiaryDivAllocationSC>();

            //Buttons enable/disable

            EnableDisablebuttons(true, false, false);

            // Formats today's date as dd/MM/yyyy and parses it back with en-GB rules, so the field
            // starts at today with no time part.
            dtUpToDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

            // The master load is asynchronous; the scrip lookup stays empty until
            // loData_GetmasterCompleted runs.
            FillMaster();

        }
        #endregion

        #region "GetScripname"

        private void GetScripname()
        {
            // Stays silent until the master list has arrived; when no scrip code matches the
            // lookup's EditValue, the name box keeps its earlier text.
            if (_listScrip != null)
            {
                // Compares each CSCRIPCODE with the lookup's EditValue through Equals and takes
                // the name of the first match.
                List<BeneficiaryDivAllocationSC> RightClientlist = _listScrip.Where(p => p.CSCRIPCODE.Equals(leScrip.EditValue)).ToList();
                if (RightClientlist.Count > 0)
                    ctxtScripname.Text = RightClientlist[0].CSCRIPNAME;

            }
        }
        #endregion

        #region "EnableDisablebuttons"
        /// <summary>
        /// EnableDisablebuttons
        /// </summary>
        /// <param name="lbRefresh"></param>
        private void EnableDisablebuttons(bool lbRefresh, bool lbExcel,bool lbSave)
        {

            // The parameters run refresh, excel, save, while the button calls inside run refresh,
            // save, excel; callers pass them in parameter order.
            btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
            btnBasic.EnableButton(ButtonType.Save, lbSave);
            btnBasic.EnableButton(ButtonType.Excel, lbExcel);
        }
        #endregion

        #region "EnableDisableControl"
        /// <summary>
        /// EnableDisableControl
        /// </summary>
        /// <param name="lbEnable"></param>
        private void EnableDisableControl(bool lbEnable)
        {
            // Scrip, up-to date and rate are always enabled or disabled together.
            leScrip.IsEnabled = dtUpToDate.IsEnabled = nTxtRatePerShare.IsEnabled = lbEnable;
        }
        #endregion

        #region "Clear_Click"

        private void Clear_Click()
        {
            ErrorWindow.Result loResult = MessageHelper.Show("Do you want to Clear the Form ? ", "Clear");

            // BTN1 is the confirming answer; any other answer leaves the form as it is.
            if (loResult == ErrorWindow.Result.BTN1)
            {
                ClearData();
            }
        }
        #endregion

        #region "Info_Click"

        private bool Info_Click()
        {
            // Setting this base-class flag is all it takes to show the shortcut list filled in
            // ShortCutBind.
            ShowShortcutKeyInfo = true;
            return true;
        }
        #endregion

        #region "btnExcel_Click"

        private void btnExcel_Click()
        {
            try
            {
                // Logs the export in option history through a new addon client, without waiting
                // for or handling the reply.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction-Corporate Benefits -Dividend Allocation-POA Dividend Allocation - Excel Click", 2785, null);

                // The inputs are enabled for the export and disabled again afterwards, on both the
                // normal and the error path.
                EnableDisableControl(true);
                IsLoading = true;
                EnableDisablebuttons(false, false, false);
                string SummaryHeader = String.Empty;
                // Builds a header of lines separated by '|': the financial year, then scrip code
                // and name, then date and rate, all taken from the bound header record
                // _Mainlist[0].
                SummaryHeader = string.Format("POA Dividend Allocation for the Financial Year : {0}| ", CurrentCompany.FinancialYear);
                SummaryHeader += string.Format("Scrip Code : {0}      Scrip Name : {1}|", _Mainlist[0].CSCRIPCODE, _Mainlist[0].CSCRIPNAME);
                SummaryHeader += string.Format("For Transaction Date Upto to : {0}      Rate per Share : {1} |",_Mainlist[0].tdValiduptodt.ToString("dd/MM/yyyy"),_Mainlist[0].NRATEPERSHARE);

                // The export returns the written file's path; an empty or blank path means nothing
                // was written, and no message is shown.
                string strPath = ExportToExcel.ExportDataGrid(this.grConClientAllocation, "POAdivAllocat", "POAdivAllocat", SummaryHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);

                if (!string.IsNullOrWhiteSpace(strPath))
                    MessageHelper.Show(strPath, "Export Done", "");

                IsLoading = false;
                EnableDisableControl(false);
                // After an export Refresh stays off, Excel stays on and Save follows the user's
                // rights; this is the same state the allocation result leaves.
                EnableDisablebuttons(false, true, lOptionEnable);

            }
            catch (Exception ex)
            {
                // The error path logs the exception and restores the same button and input state
                // as a successful export.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableControl(false);
                EnableDisablebuttons(false, true, lOptionEnable);
            }

        }
        #endregion

        #region "btnRefresh_Click"
        /// <summary>
        /// btnRefresh_Click
        /// </summary>
        private void btnRefresh_Click()
        {
            try
            {
                // lbScripimport decides the path: false takes the scrip, date and rate entered by
                // hand, true uploads the imported scrip list.
                if (!lbScripimport)
                {
                    // Rate must be present and above zero; each failed check shows a message
                    // pointed at the rate box and stops before any service call.
                    if (string.IsNullOrWhiteSpace(nTxtRatePerShare.Text))
                    {
                        MessageHelper.Show("Rate per Share cannot be empty", "Validation", nTxtRatePerShare);
                        return;
                    }
                   
                    if (Convert.ToDouble(nTxtRatePerShare.Text) <= 0)
                    {
                        MessageHelper.Show("Rate per Share must be greater than 0", "Validation", nTxtRatePerShare);
                        return;
                    }
                     // Helper.DateCheck checks the up-to date against the company's start and end
                     // dates; when it returns false, refresh stops.
                     if (!Helper.DateCheck(dtUpToDate, dtUpToDate, CurrentCompany.Startdate, CurrentCompany.Enddate, null))
                        return;

                    // The displayed date text goes through Helper.year4Dig and is then parsed
                    // strictly as dd/MM/yyyy with en-GB rules.
                    DateTime tdUptoDate = DateTime.ParseExact(Helper.year4Dig(dtUpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));


                    // In Refresh mode an empty row list goes to the service; Import mode sends one
                    // row carrying the uploaded file name instead.
                    List<BeneficiaryDivAllocationSC> loDivallSC = new List<BeneficiaryDivAllocationSC>();

                    IsLoading = true;
                    loData = ServiceFactory.CreateDayToDayClient();
                    // A fresh client gets the handler each time, and the handler removes itself on
                    // completion, so handlers do not pile up on one client.
                    loData.GetPOADivAllocationCompleted += new EventHandler<GetPOADivAllocationCompletedEventArgs>(loData_GetPOADivAllocationCompleted);
                    // The scrip travels as the lookup's display text, and the same up-to date
                    // fills both date parameters.
                    loData.GetPOADivAllocationAsync(loDivallSC, leScrip.DisplayText, tdUptoDate, Convert.ToDouble(nTxtRatePerShare.Text), tdUptoDate, "Refresh");


                }
                else
                {

                    // lbScripimport is only set true in ImportClick after this list has been
                    // created; when the import parsed no rows, refresh does nothing at all.
                    if (_ImportScripcode.Count > 0)
                    {

                        EnableDisableControl(false);
                        IsLoading = true;



                        // The upload name is the prefix "Scripfile" plus bllBase.getFileName()
                        // plus ".zip", and it is kept in tcScripXmlfile for the follow-up service
                        // call.
                        tcScripXmlfile = "Scripfile" + bllBase.getFileName() + ".zip";

                        // The list is serialized first and the bytes are then compressed; the
                        // compressed bytes are what the uploader sends.
                        byte[] MyCompress = ServerSerialization.Client.Serialize(_ImportScripcode);

                        byte[] MyCompressedByteArray = DeCompressor.GetCompressedByteArray(MyCompress);

                        objUploader = new Uploader(tcScripXmlfile, MyCompressedByteArray);

                        // Both handlers are attached before StartUpload, so a quick finish or
                        // error is not missed; the allocation request goes out from
                        // objUploader_FileUploadCompleted.
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();

                    }

                }
            }
            catch (Exception ex)
            {
                // A failure here turns off the busy indicator and disables the inputs, and the
                // buttons keep their current state.
                IsLoading = false;
                EnableDisableControl(false);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }


        }
        #endregion

        #region "ImportClick"

        private void ImportClick()
        {
            try
            {
             


                // The dialog accepts any file type and several files at once; rows from every
                // chosen file go into one list.
                OpenFileDialog dlg = new OpenFileDialog();
                dlg.Filter = "(*.*)|*.*";
                dlg.Multiselect = true;

                if (dlg.ShowDialog() == true)
                {
                    // Import mode starts as soon as the dialog is confirmed, even if no row
                    // parses. It ends only through ClearData, Dispose or a completed allocation
                    // call.
                    lbScripimport = true;
                    IsLoading = true;
                    // Each import replaces the list from any earlier import, so old imported rows
                    // never mix with new ones.
                    _ImportScripcode = new List<ScripDataSC>();
                    foreach (var file in dlg.OpenFiles())
                    {
                        StreamReader reader1 = new StreamReader(file);
                        // Splits on both carriage-return and line-feed characters and drops empty
                        // entries, so CRLF and LF files both work and blank lines vanish.
                        string[] main = reader1.ReadToEnd().Split(Environment.NewLine.ToArray(), StringSplitOptions.RemoveEmptyEntries).ToArray();
                        reader1.Close();

                        // Starts at index 1, which skips the first line of every file as a header.
                        for (int i = 1; i < main.Count(); i++)
                        {
                            // A plain comma split: a quoted field that holds a comma yields more
                            // than 11 parts, and the row fails the count check below.
                            string[] sub = main[i].Split(new Char[] { ',' }).ToArray();

                            // Only rows with exactly 11 fields are read; fields 7 to 10 are not
                            // used.
                            if (sub.Count() > 0 && sub.Count() == 11)
                            {
                                // A row is imported only if its fifth field contains the text "Rs.
                                // -"; all other rows are dropped without a message.
                                if (sub[4].IndexOf("Rs. -") >= 0)
                                {
                                    // The ratio is the text from six characters past the marker,
                                    // skipping the five-character "Rs. -" and the character after
                                    // it; for "Rs. - 2.5" the marker sits at 0, so Substring(6)
                                    // gives "2.5".
                                    int num = sub[4].IndexOf("Rs. -");
                                    _ImportScripcode.Add(new ScripDataSC
                                    {
                                        CALLOC = Convert.ToString(sub[0]),
                                        CSYMBOL = Convert.ToString(sub[1]),
                                        CSCRIPNAME = Convert.ToString(sub[2]),
                                        tdStartdt = Convert.ToDateTime(sub[3]),
                                         tdValiduptodt =Convert.ToString(sub[5]) == "-" ? Convert.ToDateTime(sub[6]).AddDays(-1) : Convert.ToDateTime(sub[5]),
                                        NSTARTRATIO =   Convert.ToDouble(Convert.ToString(sub[4]).Substring(num+6)),
                                                  

                                    });
                                }

                            }
                        }

                        // Grid columns are rebuilt and the second tab is selected after each file
                        // that has added rows, so with several files this runs more than once.
                        if (_ImportScripcode.Count > 0)
                        {
                            GridColumnnGenerator();
                            tbCntlMain.SelectedIndex = 1;
                        }
                    }

                    IsLoading = false;

                    // The scrip grid is bound only when rows exist, but the completion message is
                    // shown even when nothing was imported.
                    if (_ImportScripcode.Count() > 0)
                        grConScrip.ItemsSource = _ImportScripcode;

                    MessageHelper.Show("Scrip File import completed", "Import");
                }

            }
            catch (Exception ex)
            {
                // On a parse or read error the busy indicator is cleared; rows parsed before the
                // error stay in the list, and import mode stays on.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }
        #endregion

        #region "btnSave_Click"
        /// <summary>
        /// Save Click
        /// </summary>

        private void btnSave_Click()
        {
            try
            {
                // A new GUID file name for every save, so separate saves never share one upload
                // name.
                string lcXmlFileName = Guid.NewGuid().ToString() + ".txt";
                Uploader objUploader;
                ErrorWindow.Result loResult = MessageHelper.Show("Do you want to Save? ", "Save");
                if (loResult == ErrorWindow.Result.BTN1)
                {
                    // With no allocation loaded into the grid, the save does nothing after
                    // confirmation.
                    if (grConClientAllocation.ItemsSource != null)
                    {
                        IsLoading = true;
                        EnableDisableControl(false);
                        loData = ServiceFactory.CreateDayToDayClient();

                        // The date is read when Save is clicked, and the upload-completed handler
                        // below passes this captured value on.
                        DateTime tdUptoDate = DateTime.ParseExact(Helper.year4Dig(dtUpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        _Clientlist = grConClientAllocation.ItemsSource as List<BeneficiaryDivAllocationSC>;
                        // Only rows whose NHOLDINGQTY does not equal 0 are serialized and
                        // uploaded.
                        mTemp = _Clientlist.Where(p => !p.NHOLDINGQTY.Equals(0)).ToList();
                        byte[] MyCompress = ServerSerialization.Client.Serialize(mTemp);

                        byte[] MyCompressedByteArray = DeCompressor.GetCompressedByteArray(MyCompress);

                        objUploader = new Uploader(lcXmlFileName, MyCompressedByteArray);

                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>((src, e1) =>
                        {
                            AppControls.MessageHelper.Show(e1.Message);
                        });


                        objUploader.StartUpload();

                        // The save request is sent only once the upload completes, with the same
                        // file name, so the server reads what was just uploaded.
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>((src, e2) =>
                        {
                            IsLoading = true;
                            loData.SavePoaDivallocCompleted += new EventHandler<SavePoaDivallocCompletedEventArgs>(loData_SavePoaDivallocCompleted);
                            loData.SavePoaDivallocAsync(lcXmlFileName, tdUptoDate);
                        });
                        mTemp = null;
                      
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }

        }
        #endregion

        #region "FillMaster"

        /// <summary>
        /// Runs once from pageLoad; the scrip list is read from the fifth container of the reply.
        /// </summary>
        private void FillMaster()
        {

            IsLoading = true;
            _Mainlist = new List<BeneficiaryDivAllocationSC>();
            loData = ServiceFactory.CreateDayToDayClient();
            loData.GetmasterCompleted += new EventHandler<GetmasterCompletedEventArgs>(loData_GetmasterCompleted);
            loData.GetmasterAsync("", "");
        }
        #endregion

        #region "GridColumnnGenerator"

        private void GridColumnnGenerator()
        {
            try
            {
                // FieldName lists ScripDataSC properties in display order, and each other spec
                // gives one entry per column in that order.
                FieldHeader = "Symbol|Scrip Name|Start Ratio |Upto Date|Remarks";
                FieldName = "CSYMBOL|CSCRIPNAME|NSTARTRATIO|tdValiduptodt|CREMARKS";
                ColumnVisible = "Y|Y|Y|Y|Y";
                ColumnWidth = "150|200|110|100|300";
                DataType = "C|C|N2|D|C";
                ColumnSummary = "N|N|N|N|N|N";
                // The SearchBox is disposed after it generates the grConScrip columns, while the
                // field keeps pointing at it until Dispose nulls it.
                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary,
                                                 grConScrip, "", false, "", "");
                }
            }
            catch (Exception ex)
            {
                // Column-setup errors are shown to the user instead of being written to the error
                // log.
                MessageHelper.Show(ex.Message);

            }
        }
        #endregion

        #region "ClearData"
        /// <summary>
        /// ClearData
        /// </summary>
        private void ClearData()
        {
            // Clears the rate and both grids and leaves import mode; the chosen scrip, the up-to
            // date and the _ImportScripcode list are not reset.
            _MainClientlist = new List<BeneficiaryDivAllocationSC>();
            nTxtRatePerShare.Text = string.Empty;
            grConClientAllocation.ItemsSource = null;
            grConScrip.ItemsSource = null;

            // This restores the start-up state: only Refresh is enabled and all inputs can be
            // edited.
            EnableDisablebuttons(true, false, false);
            EnableDisableControl(true);
            // Focus is queued on the Dispatcher so it runs after the current processing, not
            // during it.
            Dispatcher.BeginInvoke(() => { leScrip.Focus(); });

            tcScripXmlfile = string.Empty;
            lbScripimport = false;
        }
        #endregion

        #region "Event"

        #region "ScripEvents"
        private void leScrip_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            GetScripname();
        }
      
        private void leScrip_Keydown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // The Space key opens the scrip lookup's popup.
            if (e.Key == Key.Space)
                leScrip.ShowPopup();
        }
        #endregion

        #endregion



        #region "Events"
        private bool lbClientCheck = false;
        /// <summary>
        /// Chooses the Refresh path; it is set by ImportClick and cleared by ClearData, by the
        /// allocation result handler and by Dispose.
        /// </summary>
        private bool lbScripimport = false;
        List<ListContainer> mListContainer = null;
        #endregion


        #region "Web method events"



        #region "Option history/ReqForm history"
        private void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // The handler detaches itself first, so each role request produces only one reaction.
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // Only the first result element is read and converted to a bool; an empty result
                // leaves lOptionEnable false, so Save cannot be enabled.
                lOptionEnable = Convert.ToBoolean(e.Result[0]);
                // The same flag also enables the AddOption button, and a false value shows a
                // no-rights message.
                btnBasic.EnableButton(ButtonType.AddOption, Convert.ToBoolean(e.Result[0]));
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                   
                }

            }
        }
        #endregion

        #region "GetPOADivAllocationCompleted"

        private void loData_GetPOADivAllocationCompleted(object sender, GetPOADivAllocationCompletedEventArgs e)
        {
            // Reset runs before the result is checked, so even a failed call empties both grids
            // and ends import mode.
            loData.GetPOADivAllocationCompleted -= new EventHandler<GetPOADivAllocationCompletedEventArgs>(loData_GetPOADivAllocationCompleted);

            IsLoading = false;
            grConClientAllocation.ItemsSource = null;
            grConScrip.ItemsSource = null;
            mListContainer = new List<ListContainer>();
            lbScripimport = false;
            try
            {
                // The reply is unpacked into a container list: entry 0 holds the client allocation
                // rows and entry 1 holds the scrip rows.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out mListContainer))
                {
                    _MainClientlist = DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(mListContainer[0].ListItem, "");
                    mScripList = DeCompressor.Execute<List<ScripDataSC>>(mListContainer[1].ListItem, "");

                    // Each grid is bound only when its list has rows; otherwise it stays empty
                    // from the reset above.
                    if (_MainClientlist != null && _MainClientlist.Count > 0)
                        grConClientAllocation.ItemsSource = _MainClientlist;

                    if (mScripList != null  && mScripList.Count > 0)
                        grConScrip.ItemsSource = mScripList;

                    // After a successful load Refresh is disabled, Excel is enabled and Save
                    // follows the rights flag, so a new refresh needs Clear first.
                    EnableDisablebuttons(false, true, lOptionEnable);

                }

                else
                {
                    // When the reply fails its checks, only the inputs are enabled again and the
                    // buttons keep their state.
                    EnableDisableControl(true);
                }

            }
            catch (Exception ex)
            {
                // An unpacking error returns the screen to its start-up state: Refresh only,
                // inputs enabled.
                IsLoading = false;
                EnableDisablebuttons(true, false, false);
                EnableDisableControl(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);


            }




        }
        #endregion

        #region "SavePoaDivallocCompleted"
        private void loData_SavePoaDivallocCompleted(object sender, SavePoaDivallocCompletedEventArgs e)
        {
            // The handler detaches from the current client before anything else, and the busy
            // indicator goes off whatever the result.
            loData.SavePoaDivallocCompleted -= new EventHandler<SavePoaDivallocCompletedEventArgs>(loData_SavePoaDivallocCompleted);
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // The success message appears only when the reply contains "99~"; other
                    // replies show no message.
                    if (e.Result.Contains("99~"))
                    {
                        string lcErrormsg = "Record Saved Successfully";
                        MessageHelper.Show(lcErrormsg);
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }



        }

        #endregion

     

        #region "Upload for import"

        #region "UploadEvents"
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Upload errors are only shown as a message; the busy indicator and the inputs are
            // left as they are.
            AppControls.MessageHelper.Show(e.Message);
        }

        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {

                // A new client is created whether or not the upload state matches, and it replaces
                // the one in loData.
                loData = ServiceFactory.CreateDayToDayClient();
                // The allocation request is sent only when the state reads "Uploaded"; any other
                // state ends here without a message.
                if (e.ItemInfo.State.ToString().Equals("Uploaded"))
                {
                    EnableDisableControl(false);
                    IsLoading = true;
                    DateTime tdUptoDate = DateTime.ParseExact(Helper.year4Dig(dtUpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                    // A single placeholder row carries the uploaded file name in CCATEGORY, which
                    // is how the server finds the imported scrips.
                    List<BeneficiaryDivAllocationSC> loDivallSC = new List<BeneficiaryDivAllocationSC>();
                    loDivallSC.Add(new BeneficiaryDivAllocationSC());
                    loDivallSC[0].CCATEGORY = tcScripXmlfile;
                     
                    loData.GetPOADivAllocationCompleted += new EventHandler<GetPOADivAllocationCompletedEventArgs>(loData_GetPOADivAllocationCompleted);
                    // Import mode sends the same scrip, date and rate values as Refresh mode, and
                    // the result comes to the same completion handler.
                    loData.GetPOADivAllocationAsync(loDivallSC, leScrip.DisplayText, tdUptoDate, Convert.ToDouble(nTxtRatePerShare.Text), tdUptoDate,"Import");

                    loDivallSC = null;
                }
            }
            catch (Exception ex)
            {
                // On error the busy indicator is cleared and the screen returns to its start-up
                // state.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableControl(true);
                EnableDisablebuttons(true, false, false);
            }
        }

        #endregion

        #endregion

        #region "loData_GetmasterCompleted"

        private void loData_GetmasterCompleted(object sender, GetmasterCompletedEventArgs e)
        {
            // The handler detaches itself and clears the busy indicator before reading the reply.
            loData.GetmasterCompleted -= new EventHandler<GetmasterCompletedEventArgs>(loData_GetmasterCompleted);
            IsLoading = false;
            try
            {

                List<ListContainer> mList = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out mList))
                {

                    // The scrip master is the fifth container of the reply, and it fills the
                    // lookup and the name search.
                    _listScrip = DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(mList[4].ListItem, "");
                    leScrip.ItemsSource = _listScrip;

                    // The header record is created only if none exists, and it is then bound as
                    // the form's DataContext.
                    if (_Mainlist.Count == 0)
                        _Mainlist.Add(new BeneficiaryDivAllocationSC());



                    mainlayout.DataContext = _Mainlist[0];
                    // The first scrip of the master list becomes the default scrip in the header
                    // record.
                    _Mainlist[0].CSCRIPCODE = (_listScrip[0].CSCRIPCODE);
                    _Mainlist[0].CSCRIPNAME = (_listScrip[0].CSCRIPNAME);

                }
                // Focus moves to the scrip lookup even when the reply failed its checks.
                leScrip.Focus();
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #endregion



        #region "IBaseControl Members"

        public string GetTitle()
        {
            // The fixed title that the hosting shell reads through IBaseControl.
            return "POA Dividend Allocation";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The scrip lookup gets the first focus when the screen opens.
            get { return this.leScrip; }
        }

        #endregion

        #region "Dispose"

        public void Dispose()
        {
            _CurrActionControl = null;

           

            if (mOptionHistory != null)
            {
                // Each client is aborted before its handlers are removed, so pending calls do not
                // complete into a half-disposed control.
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }



            if (loData != null)
            {
                loData.Abort();
                loData.GetPOADivAllocationCompleted -= new EventHandler<GetPOADivAllocationCompletedEventArgs>(loData_GetPOADivAllocationCompleted);
                loData.SavePoaDivallocCompleted -= new EventHandler<SavePoaDivallocCompletedEventArgs>(loData_SavePoaDivallocCompleted);
                loData.GetmasterCompleted -= new EventHandler<GetmasterCompletedEventArgs>(loData_GetmasterCompleted);
            }
            loData = null;

            // The chained assignment sets every list field to null in one statement.
            _listScrip = _Mainlist = _MainClientlist = _Clientlist = mTemp = null;

            _ImportScripcode = mScripList = null;

          
          

          
            lbClientCheck = false;
            lbScripimport = false;

            mainlayout = null;
            grpselectioncriteria = null;
            // Handlers and item sources are removed from the lookup before the reference is
            // dropped.
            if (leScrip != null)
            {
                leScrip.ItemsSource = null;
                leScrip.PopupContentTemplate = null;
                leScrip.ItemsSource = null;
                leScrip.KeyDown -= new System.Windows.Input.KeyEventHandler(this.leScrip_Keydown);
                leScrip.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.leScrip_EditValueChanged);
            }
            leScrip = null;
            ctxtScripname = null;
            nTxtRatePerShare = null;

            Dateupto = null;
            dtUpToDate = null;
           
          
            btnBasic = null;
            tcXmlFileName = null;
            tcScripXmlfile = null;
            
            // Summaries, items and columns are cleared on each grid before its reference is set to
            // null.
            if (grConClientAllocation != null)
            {
                grConClientAllocation.DataContext = null;
                grConClientAllocation.TotalSummary.Clear();
                grConClientAllocation.GroupSummary.Clear();
                grConClientAllocation.ItemsSource = null;
                grConClientAllocation.Columns.Clear();
            }
            grVwClientAllocation = null;
            grConClientAllocation = null;
            grClClCode = null;
            grClClName = null;
            grClBrcode = null;
            grClScripCode = null;
            grClScripname = null;
            grClDPCode = null;
            grClDPID = null;
            grClIsin = null;
            grValidupto = null;
            grProduct = null;
            grratepershare = null;
            grClHolding = null;
            grClCrTotal = null;
            nTxtcrtotal = null;
            grClFamily = null;
            grClSubFamily = null;
            grClDealer = null;
            grClTeamleader = null;
            grClIntroducer = null;
            grClRelationship = null;
            CrTotsummary = null;
            HoldSummary = null;
            if (grConScrip != null)
            {
                grConScrip.DataContext = null;
                grConScrip.TotalSummary.Clear();
                grConScrip.GroupSummary.Clear();
                grConScrip.ItemsSource = null;
                grConScrip.Columns.Clear();
            }
            grConScrip = null;
            grVwScrip = null;

            // Only the handlers attached to the import uploader field are removed here.
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            }
            objUploader = null;

            tbItmPage2 = tbItmPage = null;
            tbCntlMain = null;
            FieldHeader = null;
            FieldName = null;
            DataType = null;
            ColumnWidth = null;
            ColumnVisible = null;
            ColumnSummary = null;
            grdColumnGenerate = null;
            mListContainer = null;
            // Clearing the control's DataContext is the last step of the teardown.
            this.DataContext = null;

        }

        #endregion
    }
}
