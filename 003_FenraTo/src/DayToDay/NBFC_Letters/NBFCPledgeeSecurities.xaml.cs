/*
 * Loads pledged-securities rows for a chosen date, firm and promoter figure from a reports
 * service, shows them in a grid, and offers three exports of those rows. The constructor wires the
 * toolbar callbacks, builds the columns of both grids and starts two asynchronous calls: one fills
 * the firm list and one reads the user's role for the import option. A successful refresh binds
 * one list to both grids and stores the server's zip name, which the PDF export later sends back.
 * Export and Excel therefore stay disabled until a refresh succeeds. Dispose detaches handlers,
 * aborts the proxies and releases the controls.
 */
#region NameSpaces

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.ReportDataProxy;
using System.ServiceModel;
using DevExpress.Xpf;
using DevExpress.Xpf.Bars;
using Microsoft.Win32;
using System.IO;
using System.IO.IsolatedStorage;
using Model;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using FenraTo.Common;
using DevExpress.Xpf.Docking;

#endregion

namespace FenraTo.DayToDay.NBFC_Letters
{
    public partial class NBFCPledgeeSecurities : BaseControl, IBaseControl
    {
        #region Global Declaration
        /// <summary>
        /// Recreated at the role check and on each export click, so it holds the client made last;
        /// Dispose aborts only that one.
        /// </summary>
        AddonServiceClient _proxyaddon = null;
        DayToDayServiceClient objDay = null;
        /// <summary>
        /// Recreated by every refresh and PDF export; the completion handlers read this field, so
        /// it always refers to the latest request.
        /// </summary>
        MyServiceClient objservice = null;
        /// <summary>
        /// Zip name from the last successful refresh, passed to the server by the PDF export; it
        /// stays empty until a refresh completes.
        /// </summary>
        string FileName = string.Empty;
        GridControl grd = new GridControl();
        /// <summary>
        /// Starts true, so a refresh enables Import when the role reply is an error or an empty
        /// list; otherwise it is set from the first role result.
        /// </summary>
        bool _importAllowed = true;
        #endregion
        /// <summary>
        /// Shared by both grids; a successful refresh replaces it through the out parameter of
        /// DeCompressor.Execute.
        /// </summary>
        List<modNbfcLetters> _listNBFC = new List<modNbfcLetters>();
        #region Constructor
        public NBFCPledgeeSecurities()
        {
            InitializeComponent();
            _CurrActionControl = navCrud;
            navCrud.RefreshFunc = () =>
            {
                RefreshClick();
                return true;
            };
            this.navCrud.ExportFunc = () =>
            {
                ExportToPDF();
                return true;
            };
            this.navCrud.ExportToExcelFunc = () =>
            {

                ExportToExcel();
                return true;
            };
            // The three export buttons start disabled; objservice_GetNbfcLettersCompleted turns
            // them on once data has arrived.
            navCrud.EnableButton(ButtonType.Export, false);
            navCrud.EnableButton(ButtonType.ExportToExcel, false);
            navCrud.EnableButton(ButtonType.Import, false);
            // Despite its name, the Import action runs ExportToCSV, the second-format export.
            this.navCrud.ImportFunc = () =>
            {
                ExportToCSV();
                return true;
            };
            this.navCrud.InfoFunc = () =>
            {

                InfoClick();
                return true;
            };
            dtDate.DateTime = DateTime.Now;
            ShortCutBind();
            // Both grids get their columns before any data can be bound to them.
            GridColumnGenerator();
            GridCSVColumnGenerator();
            objDay = ServiceFactory.CreateDayToDayClient();
            objDay.GetFirmNUmberCompleted += new EventHandler<GetFirmNUmberCompletedEventArgs>(objDay_GetFirmNUmberCompleted);
            // The firm list arrives asynchronously, so a refresh started before it returns sends
            // whatever text the combo holds at that moment.
            objDay.GetFirmNUmberAsync(null);
            CheckRole();
        }

        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        #region CheckRole
        /// <summary>
        /// Queries the role for option code "NBFCPLEDGEESECIMP", the same code that ShortCutBind
        /// attaches to the Import shortcut row.
        /// </summary>
        private void CheckRole()
        {
            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            _proxyaddon.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            _proxyaddon.GetRolesDetailsAsync("NBFCPLEDGEESECIMP", "", "");
        }
        #endregion
        #endregion

        #region ExportToCSV
        private void ExportToCSV()
        {
            // The check reads gcNbfcLetter but the export uses gcNbfcPDF; the refresh handler
            // binds both to the same list, so they are null or set together.
            if (gcNbfcLetter.ItemsSource != null)
            {
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                // Logs the click under option id 2379, which all three exports share; nothing
                // waits for this call to finish.
                _proxyaddon.OptionHistoryAsync("Personal Addon I", "NBFC Letters - NBFC Pledgee Securities - Import Click", 2379);
                GridCSVColumnGenerator();
                // The header joins its parts with " | ", so with a reporting date of 5 March the
                // date part reads "Date Of Reporting : 05/03/yyyy".
                string HeadFormat = "NBFC Pledgee Securities PDF To Excel" + " for the Financial Year : " + CurrentCompany.FinancialYear + " | Name of the NBFC Lender : " + CurrentCompany.Telnofen + " | PAN : " + CurrentCompany.PANNumber + " | Date Of Reporting : " + dtDate.DateTime.ToString("dd/MM/yyyy") + " | Share Holding Information";
                string ExportedPath = TalteTra.ExportToExcel.ExportDataGrid(gcNbfcPDF, "NBFCPledgedPDFToExcel", "NBFCPledgedPDFToExcel", HeadFormat, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                // A blank or whitespace path shows no message at all.
                if (!string.IsNullOrWhiteSpace(ExportedPath))
                    MessageHelper.Show(ExportedPath, "Export Done");
            }
            else
            {
                MessageHelper.Show("No Data Exist.");
            }
        }
        #endregion

        #region GridCSVColumnGenerator
        /// <summary>
        /// The six pipe-separated strings are parallel, so the nth entry of each describes the nth
        /// column. All six must keep the same count and order; for example, the second column is
        /// "ISIN Code" with field CISINCODE, width 100 and type C.
        /// </summary>
        private void GridCSVColumnGenerator()
        {
            SearchBox ldconn = new SearchBox();

            string ColumnName = "Name of the Company|ISIN Code|No of Share Held against Loans|Type of the Borrowwer (Promoter/Non Promoter)|ISIN CodeName of the Borrowwer|PAN of the Borrowwer";
            string ColumnSize = "200|100|100|100|200|100";
            string ColumnType = "C|C|C|C|C|C";
            string ColumnFieldName = "CSCRIPCODE1|CISINCODE|NTOTALSTOCKS|CPROMOTERFLAG|CCLIENTNAME|CPANNUMBER";
            string ColumnReadOnly = "Y|Y|Y|Y|Y|Y";
            string ColumnVisible = "N|N|N|N|N|N";
            ldconn.Generate(ColumnName, ColumnFieldName, ColumnReadOnly, ColumnSize, ColumnType, ColumnVisible, gcNbfcPDF);
        }
        #endregion

        #region ExportToExcel
        void ExportToExcel()
        {
            if (gcNbfcLetter.ItemsSource != null)
            {
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                _proxyaddon.OptionHistoryAsync("Personal Addon I", "NBFC Letters - NBFC Pledgee Securities - Excel Click", 2379);
                GridColumnGenerator();
                string HeadFormat = "NBFC Pledgee Securities" + " for the Financial Year : " + CurrentCompany.FinancialYear + " | Name of the NBFC Lender : " + CurrentCompany.Telnofen + " | PAN : " + CurrentCompany.PANNumber + " | Date Of Reporting : " + dtDate.DateTime.ToString("dd/MM/yyyy") + " | Share Holding Information";
                string ExportedPath = TalteTra.ExportToExcel.ExportDataGrid(gcNbfcLetter, "NBFCPledged", "NBFCPledged", HeadFormat, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(ExportedPath))
                    MessageHelper.Show(ExportedPath, "Export Done");
            }
            else
            {
                MessageHelper.Show("No Data Exist.");
            }
        }

        /// <summary>
        /// Eight-column layout for the on-screen grid. Only Total Stock uses type N3; every other
        /// column is C.
        /// </summary>
        private void GridColumnGenerator()
        {
            SearchBox ldconn = new SearchBox();
            string ColumnName = "Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|PAN Number|Promoter|Total Stock";
            string ColumnSize = "100|200|100|200|100|100|100|100";
            string ColumnType = "C|C|C|C|C|C|C|N3";
            string ColumnFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPCODE1|CISINCODE|CPANNUMBER|CPROMOTERFLAG|NTOTALSTOCKS";
            string ColumnReadOnly = "Y|Y|Y|Y|Y|Y|Y|Y";
            string ColumnVisible = "N|N|N|N|N|N|N|N";
            ldconn.Generate(ColumnName, ColumnFieldName, ColumnReadOnly, ColumnSize, ColumnType, ColumnVisible, gcNbfcLetter);
        }
        #endregion

        #region ExportToPDF
        void ExportToPDF()
        {
            if (gcNbfcLetter.ItemsSource != null)
            {
                // Only a No result from the DirectoryExport dialog starts the server export; any
                // other result leaves the screen unchanged.
                var result = MessageHelper.Show("Do you want to Export to PDF?", "Export", MsgBoxBtnType.DirectoryExport);
                if (result == ErrorWindow.Result.No)
                {
                    IsLoading = true;
                    _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                    _proxyaddon.OptionHistoryAsync("Personal Addon I", "NBFC Letters - NBFC Pledgee Securities - Export Click", 2379);
                    objservice = ServiceFactory.CreateMyReportsClient();
                    objservice.ExportNBFCPLedgeeRptCompleted += new EventHandler<ExportNBFCPLedgeeRptCompletedEventArgs>(objservice_ExportNBFCPLedgeeRptCompleted);
                    // The server builds the report from the last refresh's zip name, plus the
                    // lender name, the PAN and the date now in dtDate, which may differ from the
                    // date used when refreshing.
                    objservice.ExportNBFCPLedgeeRptAsync(FileName, CurrentCompany.Telnofen, CurrentCompany.PANNumber, dtDate.DateTime);
                }
            }
            else
                MessageHelper.Show("No Data Exist.");
        }

        /// <summary>
        /// Detaches itself first so each request is handled once. After the user confirms, it asks
        /// for a save location and hands the opened stream and dialog to a DownloadEngine.
        /// IsLoading is cleared before the dialogs appear.
        /// </summary>
        void objservice_ExportNBFCPLedgeeRptCompleted(object sender, ExportNBFCPLedgeeRptCompletedEventArgs e)
        {
            IsLoading = false;
            objservice.ExportNBFCPLedgeeRptCompleted -= new EventHandler<ExportNBFCPLedgeeRptCompletedEventArgs>(objservice_ExportNBFCPLedgeeRptCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                var result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkOnly);
                try
                {
                    DownloadEngine objDown = new DownloadEngine();
                    objDown.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                    // This local hides the field: it holds the name the export returned, used both
                    // as the suggested save name and as the download source.
                    string FileName = e.Result;
                    SaveFileDialog sfd = new SaveFileDialog();
                    sfd.FileName = FileName;
                    // Cancelling the save dialog starts no download and shows no loading panel.
                    bool? bState = sfd.ShowDialog();
                    if (bState == true)
                    {
                        objDown.fileStream = sfd.OpenFile();
                        objDown.fileDialog = sfd;
                        objDown.DownloadReportFile(FileName, sfd.FileName);
                        // The panel stays up until DownloadEngine_DownloadFileCompleted clears
                        // IsLoading.
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message, "Error");
                }

            }
        }
        /// <summary>
        /// Only an Open answer passes the downloaded path to DeCompressor.UnZipFileOpen.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            var result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OpenFolder);
            if (result == ErrorWindow.Result.Open)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }
        #endregion

        #region Refresh Click
        void RefreshClick()
        {
            IsLoading = true;
            // Clearing the grid first means no stale rows stay visible during the call or after a
            // failed one.
            gcNbfcLetter.ItemsSource = null;
            objservice = ServiceFactory.CreateMyReportsClient();
            objservice.GetNbfcLettersCompleted += new EventHandler<GetNbfcLettersCompletedEventArgs>(objservice_GetNbfcLettersCompleted);

            // The spin editor's text must parse as an Int32, and the firm is sent as the combo's
            // display text.
            objservice.GetNbfcLettersAsync(dtDate.DateTime, ccboFirmnumber.Text, Convert.ToInt32(spnPromoterUserDefined.Text));
        }

        /// <summary>
        /// On success, both grids get the same list and the export buttons are enabled. On an error
        /// or a failed unpack, the grid stays empty and the buttons keep their previous state.
        /// </summary>
        void objservice_GetNbfcLettersCompleted(object sender, GetNbfcLettersCompletedEventArgs e)
        {
            IsLoading = false;
            objservice.GetNbfcLettersCompleted += new EventHandler<GetNbfcLettersCompletedEventArgs>(objservice_GetNbfcLettersCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out _listNBFC))
                {
                    // Kept for ExportToPDF, which sends it back to the server.
                    FileName = e.Result.ZipName;
                    gcNbfcLetter.ItemsSource = _listNBFC;
                    gcNbfcPDF.ItemsSource = _listNBFC;
                    navCrud.EnableButton(ButtonType.Export, true);
                    navCrud.EnableButton(ButtonType.ExportToExcel, true);
                    // Import here is the regulator-format Excel export, not an import; this
                    // enables it after a successful load unless the role check turned it off.
                    navCrud.EnableButton(ButtonType.Import, _importAllowed);

                }

            }
        }
        #endregion

        #region FirmNumber
        /// <summary>
        /// Excludes the current company's own firm code: with firms A and B where A is the current
        /// firm, the combo shows only B, already selected. If no other firm remains, the combo is
        /// left unbound.
        /// </summary>
        void objDay_GetFirmNUmberCompleted(object sender, GetFirmNUmberCompletedEventArgs e)
        {
            objDay.GetFirmNUmberCompleted -= new EventHandler<GetFirmNUmberCompletedEventArgs>(objDay_GetFirmNUmberCompleted);
            List<GetFirmMaster> _list = new List<GetFirmMaster>();
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out _list))
                {
                    List<GetFirmMaster> _listfirm = _list.Where(p => p.CUSERFIRMCODE != CurrentCompany.Firmnumber).ToList();
                    if (_listfirm.Count > 0)
                    {
                        ccboFirmnumber.ItemsSource = _listfirm;
                        ccboFirmnumber.DisplayMember = "CUSERFIRMCODE";
                        ccboFirmnumber.ValueMember = "CUSERFIRMCODE";
                        ccboFirmnumber.SelectedIndex = 0;
                    }
                }
            }
        }
        #endregion

        #region ShortCut
        /// <summary>
        /// Each row gives the action, its key combination and a description; the Import row also
        /// carries the option code that CheckRole queries.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> _listBind = new List<tbllds>();
            _listBind.Add(new tbllds { STr1 = "Refresh", STr2 = "Ctrl + R", STr3 = "Refresh Data" });
            _listBind.Add(new tbllds { STr1 = "Export", STr2 = "Ctrl + T", STr3 = "Export Data" });
            _listBind.Add(new tbllds { STr1 = "Excel", STr2 = "Ctrl + X", STr3 = "Export to Excel" });
            _listBind.Add(new tbllds { STr1 = "Import", STr2 = "Ctrl + I", STr3 = "Import Data", STr4 = "NBFCPLEDGEESECIMP" });
            ShortcutKeyInfo.FillGrid(_listBind, true);
        }
        #endregion

        #region GetRolesDetails
        /// <summary>
        /// The first element of the result is converted to a bool that sets both the Import button
        /// and _importAllowed, with a message shown on denial. An error is displayed, and an empty
        /// result changes nothing.
        /// </summary>
        void _proxyaddon_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                _importAllowed = Convert.ToBoolean(e.Result[0]);
                navCrud.EnableButton(ButtonType.Import, _importAllowed);
                if (!_importAllowed)
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
            }
        }
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "NBFC Pledgee Securities";
        }

        /// <summary>
        /// Focus goes to the firm combo because it is the first filter the user sets.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.ccboFirmnumber; }
        }

        #endregion

        #region Dispose
        /// <summary>
        /// Aborts whichever proxies are still held, detaches their handlers and then nulls the
        /// list, grids and layout controls. After this, none of the screen's methods can run,
        /// because they dereference those controls.
        /// </summary>
        public void Dispose()
        {
            if (_proxyaddon != null)
            {
                _proxyaddon.Abort();
                _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
                _proxyaddon = null;
            }
            if (objDay != null)
            {
                objDay.GetFirmNUmberCompleted -= new EventHandler<GetFirmNUmberCompletedEventArgs>(objDay_GetFirmNUmberCompleted);
                objDay.Abort();
                objDay = null;
            }
            if (objservice != null)
            {
                objservice.ExportNBFCPLedgeeRptCompleted -= new EventHandler<ExportNBFCPLedgeeRptCompletedEventArgs>(objservice_ExportNBFCPLedgeeRptCompleted);
                objservice.GetNbfcLettersCompleted -= new EventHandler<GetNbfcLettersCompletedEventArgs>(objservice_GetNbfcLettersCompleted);
                objservice.Abort();
                objservice = null;
            }
            if (_listNBFC != null)
            {
                // Clearing the list also empties the rows both grids were bound to, before their
                // sources are set to null below.
                _listNBFC.Clear();
                _listNBFC = null;
            }

            ccboFirmnumber.ItemsSource = null;
            ccboFirmnumber = null;
            dtDate = null;
            FileName = null;
            gcNbfcLetter.Columns.Clear();
            gcNbfcLetter.ItemsSource = null;
            gcNbfcLetter = null;
            gcNbfcPDF.Columns.Clear();
            gcNbfcPDF.ItemsSource = null;
            gcNbfcPDF = null;
            if (grd != null)
            {
                grd.Columns.Clear();
                grd.ItemsSource = null;
                grd = null;
            }

            gvNbfcLetter = gvNbfcPDF = null;
            navCrud = null;
            spnPromoterUserDefined = null;
            lblFirmNumber = null;
            lyout = lyoutGrid = null;
            layoutItems.DataContext = null;
            layoutItems = null;
            this.DataContext = null;
            this.Content = null;
        }
        #endregion
    }
}
