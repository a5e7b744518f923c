/*
 * Builds a WMS report screen that either exports the report at once or registers a daily server
 * job to produce it. The constructor fills the filter combos and dates, lays out the grid columns,
 * wires the toolbar Refresh and Info actions and asks for role-based button rights. Refresh reads
 * the scheduler combo. AutoScheduler packs the filters into a pipe-separated URL and queues a job.
 * Manual sends a model to the export service; on completion it binds the rows to the grid and
 * offers to save the files that come back. The check-box handlers keep the two 0/1 date flags,
 * which both paths send, in step with the boxes.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Bars;
using Model;
using FenraTo.AddonProxy;
using FenraTo.ServiceReference1;
using FenraTo.SystemSupportProxy;
using System.Globalization;

namespace FenraTo.Master.ClientMaster.SplitModification
{
    public partial class SydaliaWMSReport : BaseControl, IBaseControl
    {
        #region BackGround Declaration

        App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// The 0/1 flags that travel as the first two values of both the job URL and the export
        /// model. They are written only by the check-box handlers and the Loaded handler.
        /// </summary>
        int inentiredate = 0;
        int inModifieddate = 0;
        /// <summary>
        /// These mirror the two check boxes so each handler can decide the flag pair from both
        /// states, not just the one that changed.
        /// </summary>
        bool chkEntireOpDt = false;
        bool chkEntireModDt = false;
        /// <summary>
        /// Service clients are kept in fields so that Dispose can abort any call still in flight.
        /// </summary>
        Service1Client loWebSrv = null;
        SystemSupportServiceClient _loWebServer = null;
        AddonServiceClient _ProxyAddon = null;
        string CurrCRUDState = string.Empty;
        string GUID = string.Empty;
        string lcwmssuccessfile = string.Empty;
        string lcwmserrorfile = string.Empty;
        string lcwmsledgerfile = string.Empty;
        /// <summary>
        /// Rows returned by the manual export, bound to the grid. _loListContainer holds the files
        /// offered for saving.
        /// </summary>
        List<ModJavellianWMSReport> loJavellian = null;
        List<ListContainer> _loListContainer = null;

        #endregion

        #region Constructor

        public SydaliaWMSReport()
        {
            // InitializeComponent must run before CrudCall, because LoadControls and
            // GridColumnGenerator touch the named XAML controls.
            this.AllowMultipleInstance = false;
            InitializeComponent();
            CrudCall();
            RolesFlipInitalized();
        }

        private void CrudCall()
        {
            // The toolbar Refresh action sets the CRUD state, then runs RefreshClick. Both lambdas
            // return true and never report failure back to the toolbar.
            _CurrCRUDControl = crud;
            crud.RefreshFunc = () => {CurrCRUDState = "Refresh"; RefreshClick(); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };

            // IsLoading stays true while the combos and dates are filled, and LoadControls clears
            // it at its end.
            IsLoading = true;
            LoadControls();
            GridColumnGenerator();
        }

        private void GridColumnGenerator()
        {
            // Each pipe-separated string lists one entry per column, and the entries are matched
            // by position. All six strings must keep the same count, which is 17 here. For
            // example, the 17th entries pair the caption Ledger with field NLEDBAL, width 100 and
            // alignment N2. Entry 6 binds the caption Group Code to CSUBFAMILY.
            SearchBox searchHelper = new SearchBox();
            string Caption = "Client Code|Client Name|Terminal Code|Branch Code|Family Code|Group Code|Teamleader Code|Relationship Code|Dealer Code|Introducer Code|Dp Id|Dp Code|DP WMS Flag|A/c. Number|Bank WMS Flag|A/c Type|Ledger";
            string Width = "110|150|80|80|80|80|80|80|80|80|100|100|100|100|100|80|100";
            string HAlign = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2";
            string FieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|CFAMILYCODE|CSUBFAMILY|CTEAMLEADERCODE|CRELATIONSHIPCODE|CDEALERCODE|CINTRODUCERCODE|CDPID|CDPCODE|CDPWMSFLAG|CBANKACNUMBER|CBANKWMSFLAG|C2OR3INONE|NLEDBAL";
            string AllowEdit = "Y|Y|N|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
            string ReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            searchHelper.Generate(Caption, FieldName, AllowEdit, Width, HAlign, ReadOnly, grdJavellianReport, "", false, "", "");
        }

       

        public string GetTitle()
        {
            return "WMS Report";
        }

        private void LoadControls()
        {
            // Str1 is the text shown in the combo and Str2 is the code that RefreshClick reads.
            // Changing a Str2 value changes what the service receives.
            List<tblld> loWMSClType = new List<tblld>();
            loWMSClType.Add(new tblld { Str1 = "Both", Str2 = "Both" });
            loWMSClType.Add(new tblld { Str1 = "2-in-1", Str2 = "2 in 1" });
            loWMSClType.Add(new tblld { Str1 = "3-in-1", Str2 = "3 in 1" });
            cbClType.ItemsSource = loWMSClType;
            cbClType.SelectedIndex = 0;
            loWMSClType = null;

            List<tblld> loWMSFlag = new List<tblld>();
            loWMSFlag.Add(new tblld { Str1 = "Yes", Str2 = "Y" });
            loWMSFlag.Add(new tblld { Str1 = "No", Str2 = "N" });
            cbWMSFlag.ItemsSource = loWMSFlag;
            cbWMSFlag.SelectedIndex = 0;
            // Both flag combos share one list instance but keep their own selected index.
            cbWMSBankFlag.ItemsSource = loWMSFlag;
            cbWMSBankFlag.SelectedIndex = 0;
            loWMSFlag = null;

            List<tblld> loWMSActInAct = new List<tblld>();
            loWMSActInAct.Add(new tblld { Str1 = "Yes", Str2 = "Y" });
            loWMSActInAct.Add(new tblld { Str1 = "No", Str2 = "N" });
            cbActInAct.ItemsSource = loWMSActInAct;
            cbActInAct.SelectedIndex = 0;
            loWMSActInAct = null; 

            List<tblld> loWMSScheduler = new List<tblld>();
            loWMSScheduler.Add(new tblld { Str1 = "Manual", Str2 = "Manual" });
            loWMSScheduler.Add(new tblld { Str1 = "Auto-Scheduler", Str2 = "AutoScheduler" });
            cbWMSScheudler.ItemsSource = loWMSScheduler;
            cbWMSScheudler.SelectedIndex = 0;
            loWMSScheduler = null;

            // The company start and end dates must be strings in dd/MM/yyyy form. ParseExact
            // throws on any other form, which would stop the screen from loading.
            dtFrmDt.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtToDt.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtLedgerDt.EditValue = DateTime.Today;

            IsLoading = false;
        }

        private void RefreshClick()
        {
            IsLoading = true;
            // The Str2 of the scheduler combo picks the path. Any value other than AutoScheduler
            // or Manual does nothing.
            string lcSheduler = ((tblld)cbWMSScheudler.SelectedItem).Str2;
            if (lcSheduler == "AutoScheduler")
            {
                string lcActInAct = ((tblld)cbActInAct.SelectedItem).Str2;
                string lcWMSFlag = ((tblld)cbWMSFlag.SelectedItem).Str2;
                string lcWMSBankFlag = ((tblld)cbWMSBankFlag.SelectedItem).Str2;
                string lcClType = ((tblld)cbClType.SelectedItem).Str2;
                // Each date is read back from the editor's display text, widened to a four-digit
                // year, parsed as dd/MM/yyyy and then turned back into text. The parameterless
                // ToString uses the current culture's format, so the job receives dates in that
                // format.
                string lcFrmDt = DateTime.ParseExact(Helper.year4Dig(dtFrmDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")).ToString();
                string lcEndDt = DateTime.ParseExact(Helper.year4Dig(dtToDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")).ToString();
                string lcLedDt = DateTime.ParseExact(Helper.year4Dig(dtLedgerDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")).ToString(); ;
                string lccheduler = "Y";
                // The time box holds only a time, so ParseExact fills in today's date. That date
                // is the one sent as the job's start date in yyyy-MM-dd form, with the hour and
                // minute split out.
                DateTime CurrentDate = DateTime.ParseExact(ctxtTime.DisplayText, "HH:mm tt", new CultureInfo("en-GB"));
                string Path = ctxtpath.Text;
                string Time = CurrentDate.ToString("HH:mm:ss");
                string JobNm = "LD_AD_IE_";
                string Hr = CurrentDate.ToString("HH");
                string Mn = CurrentDate.ToString("mm");

                // The job name is fixed except for the firm number. For firm 5 it becomes
                // LD_AD_IE_JavelinRep_5.
                JobNm = JobNm + "JavelinRep_" + CurrentCompany.Firmnumber;

                // The job target is built from the service URL by replacing service1.svc with the
                // job page. Replace is case-sensitive, so a URL without that exact text is left
                // unchanged.
                string ExeFileNmae = app.Current_Url.Replace("service1.svc", "SydaliaJavellianJob.aspx?srvSendVal=");
                // The job page reads the values by position. The order is the two date flags,
                // active, DP flag, bank flag, client type, the three dates, the scheduler flag Y,
                // then the firm, year, user, password, data string and path. With the default
                // filters the value starts 1|0|Y|Y|Y|Both|.
                ExeFileNmae = ExeFileNmae + inentiredate + "|" + inModifieddate + "|" + lcActInAct + "|" + lcWMSFlag + "|" + lcWMSBankFlag + "|" + lcClType + "|" + lcFrmDt + "|" + lcEndDt + "|" + lcLedDt + "|" + lccheduler + "|";
                ExeFileNmae = ExeFileNmae + app.gcFirmnumber + "|" + app.gcFinancialYear + "|" + app.gcUserid + "|" + app.gcUserPass + "|" + app.gcDataString + "|" + Path;

                loWebSrv = ServiceFactory.CreateService1Client();
                // The job is registered to run DAILY. No completion handler is attached, so
                // IsLoading is cleared at once without waiting for the reply.
                loWebSrv.LD_SetJobAsync(JobNm, ExeFileNmae, CurrentDate.ToString("yyyy-MM-dd"), Hr, Mn, app.gcUserid,
                                                       app.gcUserPass, app.gcDataString, "DAILY", 0);
                IsLoading = false;
            }
            else if (lcSheduler == "Manual")
            {
                // The manual path sends the filter codes and the raw editor dates with scheduler
                // N. The unboxing casts below throw if any date editor is empty.
                ModSydaliaWmsReport lomodCCBranch = new ModSydaliaWmsReport();
                lomodCCBranch.INENTIREDATE = inentiredate;
                lomodCCBranch.INMODIFIEDDATE = inModifieddate;
                lomodCCBranch.INACTIVECLIENTS = ((tblld)cbActInAct.SelectedItem).Str2;
                lomodCCBranch.INWMSFLAG = ((tblld)cbWMSFlag.SelectedItem).Str2;
                lomodCCBranch.INBANKWMSFLAG = ((tblld)cbWMSBankFlag.SelectedItem).Str2;
                lomodCCBranch.IC2OR3INONE = ((tblld)cbClType.SelectedItem).Str2;
                lomodCCBranch.IDSTARTDATE = (DateTime)dtFrmDt.EditValue;
                lomodCCBranch.IDENDDATE = (DateTime)dtToDt.EditValue;
                lomodCCBranch.IDLEDGERDATE = (DateTime)dtLedgerDt.EditValue;
                lomodCCBranch.ICSCHEDULER = "N";

                IsLoading = true;
                _loWebServer = ServiceFactory.CreateSystemSupportClient();
                // The handler is attached before the async call starts, and the handler detaches
                // itself when it runs.
                _loWebServer.ExportWMSReportCompleted += new EventHandler<ExportWMSReportCompletedEventArgs>(_loWebServer_ExportWMSReportCompleted);
                _loWebServer.ExportWMSReportAsync(lomodCCBranch);
            }

        }

        #endregion

        #region CheckButton Handler

        private void chkEntireOpDt_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkEntireOpDt = true;
            if (chkEntireModDt && chkEntireOpDt)
            {
                inentiredate = 1;
                inModifieddate = 1;
                dtFrmDt.IsEnabled = true;
                dtToDt.IsEnabled = true;
            }
            else if (chkEntireOpDt && !chkEntireModDt)
            {
                inentiredate = 1;
                inModifieddate = 0;
                dtFrmDt.IsEnabled = false;
                dtToDt.IsEnabled = false;
            }
        }

        private void chkEntireOpDt_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkEntireOpDt = false;
            chkEntireModDt = false;
            if (!chkEntireOpDt && !chkEntireModDt)
            {
                inentiredate = 0;
                inModifieddate = 0;
                dtFrmDt.IsEnabled = true;
                dtToDt.IsEnabled = true;
            }
        }

        private void chkEntireModDt_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkEntireModDt = true;
            if (chkEntireOpDt && chkEntireModDt)
            {
                inentiredate = 1;
                inModifieddate = 1;
                dtFrmDt.IsEnabled = true;
                dtToDt.IsEnabled = true;
            }
        }

        private void chkEntireModDt_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkEntireModDt = false;
            if (!chkEntireModDt && chkEntireOpDt)
            {
                inentiredate = 1;
                inModifieddate = 0;
                dtFrmDt.IsEnabled = false;
                dtToDt.IsEnabled = false;
            }

        }

        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireOpDt = true;
            if (chkEntireOpDt && !chkEntireModDt)
            {
                inentiredate = 1;
                inModifieddate = 0;
                dtFrmDt.IsEnabled = false;
                dtToDt.IsEnabled = false;
            }
        }
        #endregion

        #region Service Events

        void _loWebServer_ExportWMSReportCompleted(object sender, ExportWMSReportCompletedEventArgs e)
        {
            // The handler detaches first so that a later export on the same client does not run it
            // twice.
            _loWebServer.ExportWMSReportCompleted -= _loWebServer_ExportWMSReportCompleted;
            IsLoading = false;
            // A service error rolls back the CRUD transaction. The parse below still runs, but
            // ErrorHandle then blocks the grid update.
            if (e.Error != null)
            {
                crud.CancelTransaction();
            }
            loJavellian = new List<ModJavellianWMSReport>();
            _loListContainer = new List<ListContainer>();

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModJavellianWMSReport>>(e.Result, out loJavellian))
            {
                // The grid is bound and the transaction committed only when the returned status
                // starts with 99~. Any other status leaves the grid unchanged.
                if (e.FileStatus.Substring(0, 3) == "99~")
                {
                    crud.CommitTransaction();
                    grdJavellianReport.ItemsSource = loJavellian;

                    GUID = System.Guid.NewGuid().ToString();
                    lcwmssuccessfile = "Javellin_Success_" + GUID + ".txt";
                    lcwmserrorfile = "Javellin_Error_" + GUID + ".txt";
                    lcwmsledgerfile = "Javellin_Ledger_" + GUID + ".txt";

                    // The saved files come back as a list read by index. Index 0 is the success
                    // file, 1 the error file and 2 the ledger file, and each has its own default
                    // name from the result.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.SaveFile, out _loListContainer))
                    {
                        if (_loListContainer.Count > 0)
                        {
                            if (_loListContainer[0].ListItem != null)
                            {
                                ErrorWindow.Result ret = MessageHelper.Show("Do you want to Save ?", "SYDALIA WMS Success File", MsgBoxBtnType.YesNo);
                                if (ret == ErrorWindow.Result.Yes)
                                {
                                    SaveFileDialog lSaveFile = new SaveFileDialog();
                                    lSaveFile.DefaultExt = "*.zip";
                                    lSaveFile.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                                    lSaveFile.DefaultFileName = e.lcJavellinSuccessFileName;
                                    lSaveFile.FilterIndex = 1;
                                    if (lSaveFile.ShowDialog() == true)
                                    {
                                        // Disposing the writer at Close also flushes and closes
                                        // the stream returned by OpenFile, so the file is complete
                                        // before the message appears.
                                        System.IO.BinaryWriter writer = new BinaryWriter(lSaveFile.OpenFile());
                                        writer.Write(_loListContainer[0].ListItem);
                                        writer.Close();
                                        ErrorWindow.Result res = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                                        // The saved file is opened through UnZipFileOpen only when
                                        // the message box returns Custom. Ok does nothing more.
                                        if (res == ErrorWindow.Result.Custom)
                                            DeCompressor.UnZipFileOpen(lSaveFile.FileName);
                                    }
                                   
                                }
                            }
                            // The error file follows the same prompt, save and open steps as the
                            // success file, using the container at index 1.
                            if (_loListContainer[1].ListItem != null)
                            {
                                ErrorWindow.Result ret = MessageHelper.Show("Do you want to Save ?", "SYDALIA WMS Error File", MsgBoxBtnType.YesNo);
                                if (ret == ErrorWindow.Result.Yes)
                                {
                                    SaveFileDialog lSaveFile = new SaveFileDialog();
                                    lSaveFile.DefaultExt = "*.zip";
                                    lSaveFile.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                                    lSaveFile.DefaultFileName = e.lcJavellingErrorFileName;
                                    lSaveFile.FilterIndex = 1;
                                    if (lSaveFile.ShowDialog() == true)
                                    {
                                        System.IO.BinaryWriter writer = new BinaryWriter(lSaveFile.OpenFile());
                                        writer.Write(_loListContainer[1].ListItem);
                                        writer.Close();
                                        ErrorWindow.Result res = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                                        if (res == ErrorWindow.Result.Custom)
                                            DeCompressor.UnZipFileOpen(lSaveFile.FileName);
                                    }
                                    
                                }
                            }
                                // The ledger file repeats the same steps with the container at
                                // index 2 and its own default file name.
                                if (_loListContainer[2].ListItem != null)
                                {
                                    ErrorWindow.Result ret = MessageHelper.Show("Do you want to Save ?", "SYDALIA WMS Ledger File", MsgBoxBtnType.YesNo);
                                    if (ret == ErrorWindow.Result.Yes)
                                    {
                                        SaveFileDialog lSaveFile = new SaveFileDialog();
                                        lSaveFile.DefaultExt = "*.zip";
                                        lSaveFile.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                                        lSaveFile.DefaultFileName = e.lcJavellingLedgerFileName;
                                        lSaveFile.FilterIndex = 1;
                                        if (lSaveFile.ShowDialog() == true)
                                        {
                                            System.IO.BinaryWriter writer = new BinaryWriter(lSaveFile.OpenFile());
                                            writer.Write(_loListContainer[2].ListItem);
                                            writer.Close();
                                            ErrorWindow.Result res = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                                            if (res == ErrorWindow.Result.Custom)
                                                DeCompressor.UnZipFileOpen(lSaveFile.FileName);
                                        }

                                    }
                                }
                            }
                        }
                }
            }
        }
        #endregion

        private void RolesFlipInitalized()
        {
            // The shortcut grid is filled at once. The toolbar buttons are enabled later, when the
            // async role lookup for JAVELINEEXPORT completes and Helper.RoleButton applies the
            // returned rights.
            ShortCutBind();
            IsLoading = true;

            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += (s, res) =>
            {
                IsLoading = false;
                Helper.RoleButton(crud, res.RoleButton);
            };
            _ProxyAddon.CommonRolesDetailsAsync("JAVELINEEXPORT", "JAVELINEEXPORT", "JAVELINEEXPORT");
        }

        #region Short Cut andInfo

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            List<tbllds> loShortCut = new List<tbllds>();
            loShortCut.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            loShortCut.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Save Data", STr4 = "JAVELINEEXPORT" });
            ShortcutKeyInfo.FillGrid(loShortCut, true);
        }

        #endregion
        #region IBaseControlImplimentation

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion

        #region Dispose()

        public void Dispose()
        {
            // Each client is aborted only if it was created. loWebSrv and _loWebServer exist only
            // after Refresh has run on their path.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
            }
            if (_loWebServer != null)
            {
                _loWebServer.ExportWMSReportCompleted -= _loWebServer_ExportWMSReportCompleted;
                _loWebServer.Abort();
            }
            if (_ProxyAddon != null)
            {
                _ProxyAddon.Abort();
            }
            // Handlers and references are released so that the control and its child controls do
            // not stay reachable once the screen closes.
            this.Loaded -= new System.Windows.RoutedEventHandler(UserControl_Loaded);
            loJavellian = null;
            _loListContainer = null;
            crud.RefreshFunc -= crud.RefreshFunc;
            loWebSrv = null;
            _ProxyAddon = null;
            _loWebServer = null;
            CurrCRUDState = null;
            app = null;
            GUID = string.Empty;
            lcwmssuccessfile = null;
            lcwmserrorfile = null;
            lcwmsledgerfile = null;

            layoutRoot = null;
            lyGp = null;
            lytTxnDate = null;
            dtFrmDt = null;
            lytToDate = null;
            dtToDt = null;
            lytLedDate = null;
            dtLedgerDt = null;
            lytClientTyp = null;
            cbClType = null;
            lytWMSFlag = null;
            cbWMSFlag = null;
            lytActInA = null;
            cbActInAct = null;
            lytWMSBankFlag = null;
            cbWMSBankFlag = null;
            lytWMSSechudler = null;
            cbWMSScheudler = null;
            lytWMSPath = null;
            ctxtpath = null;
            lytWMSTime = null;
            ctxtTime = null;
            crud = null;
            grdJavellianReport = null;
            vwJavellianReport = null;
        }
        #endregion
    }
}
