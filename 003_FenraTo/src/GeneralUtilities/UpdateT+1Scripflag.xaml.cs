/*
 * Runs one screen in three modes, chosen by the option string given to the constructor. In the
 * default mode, the user picks a file, which is uploaded, and Import then asks the master service
 * to process it. The two report modes load rows for a date range from the query service into
 * grdearly and export them. CrudCall routes the toolbar buttons to these actions, and every
 * service call is asynchronous, with a completion handler that clears the loading state. The
 * lcNseTranferfile field links the steps: Import needs a file picked first, and the segregation
 * export sends the file reference returned by the last refresh.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo;
using FenraTo.QueryDataProxy;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using FenraTo.GeneralUtilities;

namespace FenraTo.GeneralUtilities
{
    public partial class UpdateT_1Scripflag : BaseControl, IBaseControl
    {
        private string _tittle = string.Empty;
        AddonProxy.AddonServiceClient loaddonpro = null;
        MasterProxy.MasterServiceClient objMaster = null;
        QuanevoDataServiceClient loqwry = null;
        Model.rmschildcat rmschild = new Model.rmschildcat();
        Microsoft.Win32.OpenFileDialog objDialog = new Microsoft.Win32.OpenFileDialog();
        Uploader UploadVar = null;
        Model.dealerranking vparam = new Model.dealerranking();
        SearchBox msearchBox = new SearchBox();
        /// <summary>
        /// Output buffer filled by DeCompressor.Execute in the refresh handler; the grid rows are
        /// read from its entry at index 6.
        /// </summary>
        List<Model.ListContainer> mlist = new List<Model.ListContainer>();
        /// <summary>
        /// Mode selector: "braddon32998" and "brSegregatio3001" are report modes, and any other
        /// value keeps the file-import layout.
        /// </summary>
        string optname = string.Empty;
        /// <summary>
        /// Shared between modes: in import mode it holds the bare name of the uploaded file, and
        /// after a refresh it holds the server's lcuccrecofile value, which the segregation export
        /// sends back.
        /// </summary>
        string lcNseTranferfile = string.Empty;
        public UpdateT_1Scripflag(string option)
        {
            InitializeComponent();
            optname = option;
            ShortCutBind();
            CrudCall();
            // The sample-file button is on by default for import mode, and both report branches
            // below turn it off.
            crud.ShowSampleFile = true;
            if (optname == "braddon32998")
            {
                lyExch.Visibility = Visibility.Collapsed;
                lygfilescrip.Visibility = Visibility.Collapsed;
                crud.ShowImport = false;
                crud.ShowSampleFile = false;
                // The early pay-in report filters on a start and end date, so both date labels are
                // shown and both dates start at today.
                lbldtStart.Visibility = lbldtEnd.Visibility = Visibility.Visible;
                crud.ShowExportToExcel = crud.ShowRefresh=true;
                dtStart.DateTime = dtEnd.DateTime = DateTime.Now;
                lygridmtf.Visibility = Visibility.Visible;
                gridcolumngenerate();
            }
            else if (optname == "brSegregatio3001")
            {
                // The segregation report uses only a start date, so the end-date label is hidden
                // along with the file-picking layout.
                lyExch.Visibility = lbldtEnd.Visibility = lygfilescrip.Visibility = Visibility.Collapsed;
                lbldtStart.Visibility = Visibility.Visible;
                crud.ShowImport = false;
                crud.ShowSampleFile = crud.ShowExportToExcel=false;
                // In this mode, Export sends the request to the server rather than building Excel
                // from the grid.
                crud.ShowRefresh=crud.ShowExport=true;
                dtStart.DateTime = DateTime.Now;
                lygridmtf.Visibility = Visibility.Visible;
                gridcolumngenerate();
            }
        }

        /// <summary>
        /// Builds the grid columns for the current report mode from parallel pipe-separated
        /// strings, where the n-th entry of each string describes one column. For example, the
        /// fifth segregation column is header "Margin Amt", field NMARGINAMT, size 100, type N2,
        /// visible and not sortable. Changing a column means editing the same position in every
        /// string.
        /// </summary>
        private void gridcolumngenerate()
        {
            try
            {
                if (optname == "brSegregatio3001")
                {
                    msearchBox = new SearchBox();
                    string Headername = "Transaction Date|CM CC Code|Segment|Client Code|Margin Amt|Cash Collateral|Non Cash Collateral|Excess Collateral|Total Collateral|Short Alloc|Collateral Available|Reason Code|Other CC";
                    string Filedname = "DTRANSACTIONDATE|CCMCCCODE|CSEGMENT|CCLIENTCODE|NMARGINAMT|NCASHCOMPONENT|NNONCASHCOMPONENT|NEXCESSCOLL|NTOTALCOLL|NSHORTALLOC|NCOLLAVL|CREASONCODE|COTHCC";
                    string Fieldsize = "80|100|100|100|100|100|100|100|100|100|100|100|100";
                    string Fieldtype = "D|C|C|C|N2|N2|N2|N2|N2|N2|N2|C|C";
                    string Visiblecolumns = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    string Sortable = "N|N|N|N|N|N|N|N|N|N|N|N|N";
                    msearchBox.Generate(Headername, Filedname, Visiblecolumns, Fieldsize, Fieldtype, Sortable, grdearly, "", false, "", "");
                }
                else
                {
                    msearchBox = new SearchBox();
                    string Headername = "Transaction Date|Client Code|Client Name|Branch Code|Family Code|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Sub Family|terminal Code|Branch Name|RO Code|RO Name |ZO Code|ZO Name|Family Name|Sub Family Name|Dealer Name|Team Leader Name|Introducer Name|Relationship Name |National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name|Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manger Code|Team Manager Name|Exchange|Scrip Code |Scrip Name |ISIN Code|Symbol|Series|Settlement No|Qty|Avg Value|Total Amt|Record Type";
                    string Filedname = "DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CBRCODE|CFAMILYCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMINALCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CEXCHCODE|CSCRIPCODE|CSCRIPNAME|cIsincode|CSYMBOL|CSERIES|NSETTLEMENTNO|NQUANTITY|NAVGVALUE|NTOTALAMOUNT|CRECORDTYPE";
                    string Fieldsize = "80|120|130|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    string Fieldtype = "D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N3|N3|N3|C";
                    // In the early pay-in layout, the hierarchy code and name columns between
                    // Client Name and Exchange are created but hidden ("N").
                    string Visiblecolumns = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    string Sortable = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    msearchBox.Generate(Headername, Filedname, Visiblecolumns, Fieldsize, Fieldtype, Sortable, grdearly, "", false, "", "");
                }
                grdearly.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                // A failure while generating columns is only logged, which can leave the grid
                // without columns.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void ShortCutBind()
        {
            List<tbllds> listtbllds = new List<tbllds>();
            listtbllds.Add(new tbllds { STr1 = "Import", STr2 = "Alt + O", STr3 = "Update Data", STr4 = "" });
            // Shows a single row in the shortcut-key help grid, for the Import action on Alt + O.
            ShortcutKeyInfo.FillGrid(listtbllds, true);
        }

        private void CrudCall()
        {
            // Each toolbar callback returns true whatever the outcome, because the results arrive
            // later through asynchronous completion handlers.
            crud.ImportFunc = () =>
            {
                Okclick();
                return true;
            };
            crud.SampleFileFunc = CommandSampleFile;
            crud.RefreshFunc = () =>
            {
                RefreshClick();
                return true;
            };
            // Export and Export To Excel both go to the same method, which then branches on the
            // mode.
            crud.ExportFunc = () =>
            {
                BtnBasic_ExportToExcle();
                return true;
            };
            crud.ExportToExcelFunc = () =>
            {
                BtnBasic_ExportToExcle();
                return true;
            };
        }

        private void RefreshClick()
        {
            // Rebuilds each date from the editor's display text: year4Dig is applied, and the
            // result is parsed strictly as dd/MM/yyyy in en-GB. Text that does not fit that
            // pattern throws FormatException here.
            dtStart.DateTime = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // The segregation mode has no visible end date, so dtEnd keeps its current value and
            // is still sent in the request.
            if (optname != "brSegregatio3001")
                dtEnd.DateTime = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // A new client is created on each refresh, and its completion handler unsubscribes
            // itself when it runs.
            loqwry = ServiceFactory.CreateQuanevoDataClient();
            grdearly.ShowLoadingPanel = true;
            loqwry.getregofsecCompleted += new EventHandler<getregofsecCompletedEventArgs>(loqwry_getregofsecCompleted);
            // The option name is passed through so that the same query call returns data for
            // whichever report mode is active.
            loqwry.getregofsecAsync(dtStart.DateTime, dtEnd.DateTime, "", "", "", 0, "", optname, 0, "");
        }

        private void BtnBasic_ExportToExcle()
        {
            // The segregation export is built on the server: it sends the option and the file
            // reference saved by the last refresh, then downloads the zip in the completion
            // handler.
            if (optname == "brSegregatio3001")
            {
                vparam.tcoptname = optname;
                vparam.passCSVFile = lcNseTranferfile;
                loaddonpro = ServiceFactory.CreateAddonServiceClient();
                loaddonpro.getdealerrankCompleted += new EventHandler<AddonProxy.getdealerrankCompletedEventArgs>(loaddonpro_getdealerrankCompleted);
                loaddonpro.getdealerrankAsync(vparam);
                return;
            }
            this.Cursor = System.Windows.Input.Cursors.Wait;
            List<GridControl> Mgridname = new List<GridControl>();
            loaddonpro = ServiceFactory.CreateAddonServiceClient();
            // The option-history call is made before checking for data, so it is recorded even
            // when the grid is empty.
            loaddonpro.OptionHistoryAsync("Addon Utilities III", "Early Pain - Excel Click", 2761);
            List<string> MgridTitle = new List<string>();

            // The Excel export runs only after a refresh has set ItemsSource; otherwise it just
            // restores the cursor.
            if ((this.grdearly.ItemsSource as object) != null)
            {
                Mgridname.Add(grdearly);
                MgridTitle.Add("Early Pain Detail");
                // The report header uses "|" as a separator between header lines: a financial-year
                // line, then a start and end date line.
                string Hname = "Early Pain Details for the Financial Year : " + CurrentCompany.FinancialYear + "|";
                Hname = Hname + "Start Date:-" + dtStart.DisplayText + "   End Date:-" + dtEnd.DisplayText + "|";
                string FilePath = TalteTra.ExportToExcel.ExportDataGrids(Mgridname, "Early Pain", MgridTitle, Hname, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion);
                viewearly.CustomReportHeader = Hname;
                this.Cursor = System.Windows.Input.Cursors.Arrow;
                IsLoading = false;
            }
            else
                this.Cursor = System.Windows.Input.Cursors.Arrow;
        }

        /// <summary>
        /// Handles the segregation export reply. When there is no error and a zip name came back,
        /// the user picks a save location with that name as the default. The chosen file's stream
        /// and dialog are given to DownloadEngine, the download starts, and the loading panel shows
        /// until DownloadEngine_DownloadFileCompleted runs.
        /// </summary>
        void loaddonpro_getdealerrankCompleted(object sender, FenraTo.AddonProxy.getdealerrankCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error) && !string.IsNullOrWhiteSpace(e.tcdealerfile.ZipName))
            {
                ErrorWindow.Result Result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkCancel);
                try
                {
                    DownloadEngine de = new DownloadEngine();
                    de.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                    string FileName = e.tcdealerfile.ZipName;
                    SaveFileDialog saveDialog = new SaveFileDialog();
                    saveDialog.FileName = FileName;
                    if (saveDialog.ShowDialog() == true)
                    {
                        de.fileStream = saveDialog.OpenFile();
                        de.fileDialog = saveDialog;
                        de.DownloadFile(FileName, saveDialog.FileName);
                        this.StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    // Errors from the save dialog or the download start are shown to the user
                    // rather than logged.
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
        }

        /// <summary>
        /// Runs when DownloadEngine finishes. It clears the loading panel and, if the user answers
        /// Yes, unzips and opens the downloaded file.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            this.IsLoading = false;
            ErrorWindow.Result result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.YesNo);
            if (result == ErrorWindow.Result.Yes)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Completion of the report query. The handler detaches itself first, so a later refresh
        /// does not fire it twice. On success it binds the rows decoded from container 6 and keeps
        /// lcuccrecofile for the segregation export. On failure, the grid keeps its previous rows.
        /// </summary>
        void loqwry_getregofsecCompleted(object sender, getregofsecCompletedEventArgs e)
        {
            try
            {
                loqwry.getregofsecCompleted -= new EventHandler<getregofsecCompletedEventArgs>(loqwry_getregofsecCompleted);
                this.IsLoading = false;
                List<Model.earlypyainutility3> list = new List<Model.earlypyainutility3>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out  mlist, true))
                {
                    list = DeCompressor.Execute<List<Model.earlypyainutility3>>(mlist[6].ListItem);
                    grdearly.ItemsSource = list;
                    grdearly.ShowLoadingPanel = false;
                    lcNseTranferfile = e.lcuccrecofile;
                }
                // In segregation mode, the loading panel is hidden whether or not data arrived.
                if (optname == "brSegregatio3001")
                    grdearly.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                grdearly.ShowLoadingPanel = false;
            }
        }
        /// <summary>
        /// Asks the add-on service for the comma-separated sample file of the "Update Symbol STK
        /// Code" menu, passing this control to the call.
        /// </summary>
        bool CommandSampleFile()
        {
            string formatString = string.Empty;
            string MenuId = string.Empty;
            MenuId = "Update Symbol STK Code";
            formatString = "Comma Seperated";
            loaddonpro = ServiceFactory.CreateAddonServiceClient();
            loaddonpro.getSampleFilesAsync(MenuId, formatString, this);
            return true;
        }

        /// <summary>
        /// Sends the picked file name to the master service in tcchequeno, together with the option
        /// name. It stops with a prompt when no file has been picked, which includes a cancelled
        /// file dialog, because that leaves the name empty.
        /// </summary>
        void Okclick()
        {
            if (string.IsNullOrWhiteSpace(lcNseTranferfile))
            {
                MessageHelper.Show("Please Select file");
                return;
            }
            // A new local object is filled here, so the rmschild field is left unchanged.
            Model.rmschildcat rmschild = new Model.rmschildcat();
            List<Model.rmscatlookup> rmscatlookup = new List<Model.rmscatlookup>();
            rmschild.tcoptname = optname;
            rmschild.tcchequeno = lcNseTranferfile;
            // Any depository text containing "BSE" sets category "B"; otherwise CALLLEVELCATEGORY
            // is not set.
            if (cboDepo.Text.Contains("BSE") || cboDepo.Text.Contains("BSEF"))
                rmschild.CALLLEVELCATEGORY = "B";
            IsLoading = true;
            objMaster = ServiceFactory.CreateMasterClient();
            objMaster.setrmschildcatCompleted += new EventHandler<MasterProxy.setrmschildcatCompletedEventArgs>(objMaster_setrmschildcatCompleted);
            objMaster.setrmschildcatAsync(rmschild, "");
        }

        void objMaster_setrmschildcatCompleted(object sender, MasterProxy.setrmschildcatCompletedEventArgs e)
        {
            IsLoading = false;
            objMaster.setrmschildcatCompleted -= new EventHandler<MasterProxy.setrmschildcatCompletedEventArgs>(objMaster_setrmschildcatCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Only a result starting with "99~" gives a message. Any other result is
                    // silent, and a null result or one shorter than three characters throws, which
                    // the catch below logs.
                    if (e.Result.Substring(0, 3) == "99~")
                    {
                        MessageHelper.Show("Saved Successfully");
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Uploads the chosen file, then enables Import and the depository combo. Focus moves to
        /// the combo through the dispatcher, after the current click has been handled.
        /// </summary>
        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            string ffileName;
            try
            {
                ffileName = UploadFile();
                // After a cancelled dialog, UploadFile returns an empty name, so Import is enabled
                // but Okclick will still refuse it.
                lcNseTranferfile = ffileName;
                txtFileName.Text = lcNseTranferfile;
                crud.EnableButton(ButtonType.Import, true);
                cboDepo.IsEnabled = true;
                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => cboDepo.Focus()));
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// When paraFileName is given, the dialog is skipped and that path is used directly. The
        /// whole file is read into memory, and an Uploader sends it in the background, with its
        /// handlers clearing the loading state. Only the bare file name, without its folder, is
        /// returned.
        /// </summary>
        public string UploadFile(string paraFileName = "")
        {
            string filePath = string.Empty;
            string NameFile = string.Empty;
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;
            byte[] file;
            if (!(string.IsNullOrWhiteSpace(paraFileName)) || objDialog.ShowDialog() == true)
            {
                if (!(string.IsNullOrWhiteSpace(paraFileName)))
                    objDialog.FileName = paraFileName;
                filePath = objDialog.FileName;
                // A read failure throws here, before IsLoading is set, and reaches the caller's
                // catch.
                file = File.ReadAllBytes(filePath);
                IsLoading = true;
                NameFile = objDialog.FileName;
                UploadVar = new Uploader(NameFile, file);
                UploadVar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadVar_UploadError);
                UploadVar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadVar_FileUploadCompleted);
                UploadVar.StartUpload();
            }
            return Path.GetFileName(NameFile);
        }

        /// <summary>
        /// Clears the loading indicator when the upload finishes.
        /// </summary>
        void UploadVar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            IsLoading = false;
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
            }
        }

        /// <summary>
        /// Clears the loading indicator, detaches this error handler from the current Uploader, and
        /// shows the upload error message.
        /// </summary>
        void UploadVar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            UploadVar.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadVar_UploadError);
            MyMessageHelper.ShowError(e.Message);
        }

        public void Dispose()
        {
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Starts focus on the browse button, which is the first step in import mode.
            get { return btnPath; }
        }

        /// <summary>
        /// Returns the screen title for the current mode and stores it in _tittle; any option other
        /// than the two report names gets the import title.
        /// </summary>
        public string GetTitle()
        {
            if (optname == "braddon32998")
                return (_tittle = "Early Payin Details");
            else if (optname == "brSegregatio3001")
                return (_tittle = "Common Segregation Short Reporting(SA04)");
            else
                return (_tittle = "Update Symbol Stk Code");
        }
    }
}
