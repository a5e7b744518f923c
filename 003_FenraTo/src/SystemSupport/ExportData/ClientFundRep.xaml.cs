/*
 * Runs a WPF screen that loads client funding figures for each selected exchange from a remote
 * service, shows them in grids and tabs, and exports them either to an Excel workbook or as DAT
 * files that are zipped and downloaded. On load it fetches the exchange master and sets the date
 * range to the company's financial year. Ok sends one asynchronous getClientFund call per selected
 * exchange. Each completion appends rows to the shared lists, adds a tab with two grids, and
 * queues DAT lines and file names. Export chains CreateDAT, CreateZip and a download, so Ok must
 * have filled strDat and strFileName first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Editors.Settings;
using System.Data;
using System.ServiceModel;
using System.Windows.Input;
using Microsoft.Win32;
using System.Windows.Controls.Primitives;
using System.IO;
using System.Windows.Interactivity;
using System.Windows.Threading;

using Xceed.Wpf.Toolkit.PropertyGrid;

using AppControls;
using Model;
using FenraTo;
using FenraTo.SystemSupportProxy;

using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;

namespace FenraTo.SystemSupport.ExportData
{
    public partial class ClientFundRep : BaseControl, IBaseControl
    {
        /// <summary>
        /// Points to whichever service client was created last; each call creates a new one and
        /// overwrites this field, so Dispose only detaches and aborts the most recent client.
        /// </summary>
        SystemSupportServiceClient mClient = null;
        AddonServiceClient mOptionHis = null;

        /// <summary>
        /// Full exchange master as returned by the service, not only the subset shown in the combo;
        /// Ok_Click and the popup handler read the Nselect flags from here.
        /// </summary>
        List<ExchSpanMarginSC> lstExch = null;
        /// <summary>
        /// Summary rows accumulated across all exchange completions for the current Ok run; the
        /// main grid is bound to this list.
        /// </summary>
        List<ClientFundRepSC> lstClientFund = null;
        List<ClientFundRepSC> lstClientFundDet = null;
        /// <summary>
        /// Next value to apply on a select-all toggle; it flips after each use, so the first toggle
        /// selects every exchange and the second clears them.
        /// </summary>
        bool selAllExch = true;

        /// <summary>
        /// DAT record lines, one per matching summary row, kept in the same order as strFileName so
        /// that each line pairs with its file name by index.
        /// </summary>
        List<string> strDat = null;
        List<string> strFileName = null;

        DownloadEngine DownloadEngine = null;
        /// <summary>
        /// Running suffix for DAT file names and tab tags; Ok_Click resets it to 1 and each
        /// matching summary row increments it.
        /// </summary>
        int lnCount = 0;
        /// <summary>
        /// Grids passed to the Excel export, with sheet names in strSheetNames at the same index;
        /// the main grid is always entry 0, followed by one fund grid and one client grid per
        /// exchange.
        /// </summary>
        List<DevExpress.Xpf.Grid.GridControl> grdList = null;
        List<string> strSheetNames = null;

        public ClientFundRep()
        {
            // The date editors receive text in dd/MMM/yyyy form, which is 11 characters;
            // ExportToExcel_Click relies on that length when it cuts the footer dates.
            InitializeComponent();
            _CurrActionControl = ActControl;
            deStartDate.EditValue = Convert.ToDateTime(CurrentCompany.FinStartdate).ToString("dd/MMM/yyyy");
            deEndDate.EditValue = Convert.ToDateTime(CurrentCompany.FinEnddate).ToString("dd/MMM/yyyy");
            // Asynchronous; the exchange combo stays empty until mClient_getExchMasterCompleted
            // runs.
            getExchange();
            ActionControl();
            ShortCutBind();

            SelCriteria();
           
        }

        #region User Methods

        /// <summary>
        /// Call All ActionControl Events
        /// </summary>
        public void ActionControl()
        {
            // Binds the toolbar's Ok, Excel, Export and Info buttons to this screen's handlers;
            // each returns true.
            ActControl.OkFunc = new Func<bool>(Ok_Click);
            ActControl.ExportToExcelFunc = new Func<bool>(ExportToExcel_Click);
            ActControl.ExportFunc = new Func<bool>(Export_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
        }

        /// <summary>
        /// ShortCut Key Event
        /// </summary>
        private bool Info_Click()
        {
            //Send a bool value assign True / False
            base.ShowShortcutKeyInfo = true;

            // Raising the flag makes the base control show the shortcut grid filled in
            // ShortCutBind.
            return true;
        }

        /// <summary>
        /// ShortCut Key Bind to Grid
        /// </summary>
        private void ShortCutBind()
        {
            // Each row holds the action name, its key chord and a description, in that order, for
            // the shortcut info grid.
            List<tbllds> lstTbllds = new List<tbllds>();
            lstTbllds.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            lstTbllds.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            lstTbllds.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
           
            ShortcutKeyInfo.FillGrid(lstTbllds, true);
            lstTbllds = null;

        }

        /// <summary>
        /// Sends the DAT file names and lines built by Ok; on completion,
        /// mClient_CreateDATCompleted continues the chain to CreateZip.
        /// </summary>
        private bool Export_Click()
        {
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.CreateDATCompleted += new EventHandler<CreateDATCompletedEventArgs>(mClient_CreateDATCompleted);
            mClient.CreateDATAsync(strFileName, strDat, null);
            return true;
        }

        /// <summary>
        /// Zips the listed DAT files on the server; the completion handler receives the zip base
        /// name and offers to save it. Setting str to null only clears the local reference.
        /// </summary>
        private void CreateZip(List<string> str)
        {
            base.StartLoadingPanel("Generating Zip");
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.CreateZipCompleted += new EventHandler<CreateZipCompletedEventArgs>(mClient_CreateZipCompleted);
            mClient.CreateZipAsync(str, null);
            str = null;
            

        }

        /// <summary>
        /// Export To Excel
        /// </summary>
        /// <returns></returns>
        private bool ExportToExcel_Click()
        {
            // Records use of this menu option through the addon service before exporting; the call
            // is not awaited.
            mOptionHis = ServiceFactory.CreateAddonServiceClient();
            mOptionHis.OptionHistoryAsync("System Support", "Export Data File - Cash Segment - Client Funding Reporting - Excel Click", 2357);
            // ItemsSource is set only after at least one getClientFund completion, so a null
            // source means Ok has not produced data.
            if (grConClientFunda.ItemsSource != null)
            {
                // Takes the first 11 characters of each date editor's text, which is the full
                // dd/MMM/yyyy value.
                string footer = string.Format("Client Funding Report for the Financial Year " + CurrentCompany.FinancialYear + " |For Date Range From : " + deStartDate.Text.Substring(0, 11) + "   To : " + deEndDate.Text.Substring(0, 11));

                // Writes every grid in grdList to its own sheet, named from strSheetNames at the
                // same index; a non-empty return is the path of the file that was written.
                string fileUrl = TalteTra.ExportToExcel.ExportDataGrids(grdList, "Client_Funding_Reporting", strSheetNames, footer, CurrentCompany.Telnofen, "cClientname", "Cyan", AppResources.XLVersion, 0);
                if (!string.IsNullOrWhiteSpace(fileUrl))
                    MessageHelper.Show(fileUrl, "Export done", string.Empty);
                footer = null;
                fileUrl = null;
            }
            else
            {
                MessageHelper.Show("No data Exists");
            }
            base.IsLoading = false;
            return true;

        }

        /// <summary>
        /// Load Client Funding Data For Selected Exchanges
        /// </summary>
        /// <returns></returns>
        private bool Ok_Click()
        {

            // Keeps only the first tab, which holds the main summary grid, and drops the
            // per-exchange tabs from the previous run.
            while (GridTab.Items.Count > 1)
                GridTab.Items.RemoveAt(1);

            int iFundingOpt = 0;
            int iLedger = 0;
            // Starts at 1 so that the first DAT file ends in .T01.
            lnCount = 1;

            // New lists on every Ok run, so the DAT lines, file names, grids and sheet names from
            // an earlier run are discarded before new completions append to them.
            strDat = new List<string>();
            strSheetNames = new List<string>();
            strFileName = new List<string>();
            grdList = new List<DevExpress.Xpf.Grid.GridControl>();
            List<ExchSpanMarginSC> lstExchArray = new List<ExchSpanMarginSC>();

            // The main grid and its sheet name go first, so per-exchange grids added by
            // Gridcolumngenerator follow it in the same order in both lists.
            grdList.Add(grConClientFunda);
            strSheetNames.Add("ClientFunfingRep");

            // Filters the full lstExch, which holds the same objects shown in the combo, so ticks
            // made in the combo are seen here.
            lstExchArray = lstExch.Where(x => x.Nselect == true).ToList();

            if (lstExchArray.Count == 0)
            {
                MessageHelper.Show("Please Select at least one Exchange");
            }
            else
            {
                lstClientFund = new List<ClientFundRepSC>();
                lstClientFundDet = new List<ClientFundRepSC>();

                // Each flag is 1 when the combo text contains the matching criterion phrase; both
                // can be set if the text contains both phrases.
                iFundingOpt = this.cboSelectionCriteria.Text.Contains("Ignore F and O Balances") == true ? 1 : 0;
                iLedger = this.cboSelectionCriteria.Text.Contains("Take Exchange-Wise Ledger Balance") == true ? 1 : 0;

                // Takes the first ten characters of the DateTime's string form and parses them as
                // dd/MM/yyyy, so the current culture's string form must begin with a date in that
                // layout.
                DateTime dtStartDate = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime dtEndDate = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // All calls are sent at once and may complete in any order, so tabs, DAT lines and
                // file numbers follow completion order, not selection order.
                foreach (ExchSpanMarginSC exch in lstExchArray)
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateSystemSupportClient();
                    mClient.getClientFundCompleted += new EventHandler<getClientFundCompletedEventArgs>(mClient_getClientFundCompleted);
                    // The user state "EXCHCODE|OPERATION" is split in the completion handler.
                    // Index 0 tags the rows and names tabs and files; index 1 chooses the DAT line
                    // format.
                    mClient.getClientFundAsync(exch.EXCHCODE, dtStartDate, dtEndDate, 0, "", iFundingOpt, iLedger, exch.EXCHCODE + "|" + exch.OPERATION);
                }

            }
            iFundingOpt = 0;
            iLedger = 0;
            lstExchArray = null;



            return true;
        }

        /// <summary>
        /// Get Exchange
        /// </summary>
        public void getExchange()
        {
            // Loads the exchange list used by the combo and by Ok_Click; the completion handler
            // detaches itself after one use.
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getExchMasterCompleted += new EventHandler<getExchMasterCompletedEventArgs>(mClient_getExchMasterCompleted);
            mClient.getExchMasterAsync(null);
        }

        /// <summary>
        /// Both options use the criterion text as their display and value, because Ok_Click matches
        /// on that text with Contains.
        /// </summary>
        public void SelCriteria()
        {

            List<GetMarRiskMonitor> lstData = new List<GetMarRiskMonitor>();
            lstData.Add(new GetMarRiskMonitor() { Criteria = "Take Exchange-Wise Ledger Balance" });
            lstData.Add(new GetMarRiskMonitor() { Criteria = "Ignore F and O Balances" });

            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = lstData;

            lstData = null;
        }

        /// <summary>
        /// Generator Grid Column
        /// </summary>
        public void Gridcolumngenerator(string FundingGridName, string clientDetGridName, List<ClientFundRepSC> lstFund, List<ClientFundRepSC> lstClient)
        {
            // Builds one fund grid and one client grid for a single exchange, appends them to
            // grdList and strSheetNames, and places them side by side in a new tab.
            GridControl grCon = new GridControl();
            grCon.Name = FundingGridName;
            grCon.View = new EvraNex();
            grCon.Columns.Clear();
            (grCon.View as EvraNex).ReportCode = "752";

            SearchBox sb = new SearchBox();

            // The six pipe-separated strings are parallel: the nth entry of each describes the nth
            // column, so all six must have the same number of entries.
            string strHeader = "Trans Date|Book Type|Settlement|Client Code|Client Name|Bill Figure:Dr|Ledger Figure|Fund Amount";
            string strFieldName = "dTranDate|cBookType|cVallan|cClientCode|cClientName|nBillFig|nLedgerFig|dTotFund";
            string strWidth = "75|85|80|90|180|100|90|90";
            string strMinWidth = "D|C|C|C|C|N2|N2|N2";
            string strVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
            string strReadOnly = "N|N|N|N|N|N|N|N";

            // SearchBox.Generate creates the columns on grCon from the spec strings; the
            // ItemsSource is set afterwards.
            sb.Generate(strHeader, strFieldName, strVisible, strWidth, strMinWidth, strReadOnly, grCon, "", false, "", "");
            grCon.ItemsSource = lstFund;

            GridControl grClient = new GridControl();
            grClient.Name = clientDetGridName;
            grClient.View = new EvraNex();
            grClient.Columns.Clear();


            sb = new SearchBox();

            strHeader = "Client Code|Client Name";
            strFieldName = "cClientCode|cClientName";
            strWidth = "90|180";
            strMinWidth = "C|C";
            strVisible = "Y|Y";
            strReadOnly = "N|N";
            sb.Generate(strHeader, strFieldName, strVisible, strWidth, strMinWidth, strReadOnly, grClient, "", false, "", "");

            grClient.Width = 320;
            grClient.ItemsSource = lstClient;

            // Appends in the same order as the two sheet names below, so the Excel export pairs
            // each grid with the right name.
            grdList.Add(grCon);
            grdList.Add(grClient);

            // Reads lstFund[0], so the detail list must have at least one row; the caller has
            // already indexed it the same way.
            strSheetNames.Add(lstFund[0].cExch);
            strSheetNames.Add(lstFund[0].cExch + "Client");

            DevExpress.Xpf.Core.DXTabItem dtitem = new DevExpress.Xpf.Core.DXTabItem();
            // The caller increments lnCount before calling, so a tab's tag is one more than its
            // file suffix; for example, file .T01 goes with tag 2.
            dtitem.Tag = lnCount;
            DevExpress.Xpf.LayoutControl.LayoutControl lc = new DevExpress.Xpf.LayoutControl.LayoutControl();
            lc.Orientation = System.Windows.Controls.Orientation.Horizontal;
            lc.Children.Add(grCon);
            lc.Children.Add(grClient);

            dtitem.Content = lc;
            dtitem.Header = lstFund[0].cExch;
            GridTab.Items.Add(dtitem);

            grCon = null;
            grClient = null;
            sb = null;
            dtitem = null;
            lc = null;

        }

        #endregion

        #region Events

        /// <summary>
        /// After Completion Of Exchange Popup
        /// </summary>
        private void cboExchangeBooktype_PopupClosed_1(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {


                // Builds the combo text from the ticked exchanges after the popup closes; any
                // exception is written to the error log instead of being rethrown.
                List<ExchSpanMarginSC> lstEx = lstExch.Where(p => p.Nselect.Equals(true)).ToList();

                if (lstEx.Count > 0)
                {
                    string strCode = string.Empty;
                    foreach (ExchSpanMarginSC exch in lstEx)
                    {
                        // Each selected code is followed by " ; ", so two exchanges give "A ; B ;
                        // " with a trailing separator.
                        strCode = strCode + exch.EXCHCODE + " ; ";
                    }

                    cboExchange.Text = strCode;
                    strCode = null;
                }
                else
                {
                    cboExchange.Text = "Not Selected";
                }
                lstEx = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Check Unchecked Event Cash Segment Exch Detail
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            // Does nothing until the exchange master has loaded.
            if (lstExch != null)
            {
                // Clearing ItemsSource before reassigning it makes the combo rebuild its items and
                // show the new Nselect values. After this, the combo shows the full lstExch rather
                // than the filtered N/B/SX subset.
                lstExch.ForEach(x => x.Nselect = selAllExch); cboExchange.ItemsSource = null;
                cboExchange.ItemsSource = lstExch;
                // Flips the value, so the next toggle applies the opposite selection.
                selAllExch = !selAllExch;

            }
        }

        #endregion

        #region Client Events

        /// <summary>
        /// Handles one exchange's result. It merges the rows into the shared lists, builds a DAT
        /// line and file name for each summary row that matches the first detail date, and adds a
        /// tab for each match.
        /// </summary>
        void mClient_getClientFundCompleted(object sender, getClientFundCompletedEventArgs e)
        {
            IsLoading = false;
            string strMembercode = e.cMemberCode;
            // Index 0 is the exchange code and index 1 is its OPERATION, as packed in Ok_Click.
            string[] strState = e.UserState.ToString().Split('|');
            List<ClientFundRepSC> lstResult = new List<ClientFundRepSC>();
            List<ClientFundRepSC> lstResultClient = new List<ClientFundRepSC>();
            List<ClientFundRepSC> lstResultFinal = new List<ClientFundRepSC>();

            List<ListContainer> lstContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) == true)
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer) == true)
                {
                    // The container holds three payloads: index 0 is the summary rows, index 1 the
                    // detail rows and index 2 the client list. The client list's count goes into
                    // each DAT line.
                    lstResultFinal = DeCompressor.Execute<List<ClientFundRepSC>>(lstContainer[0].ListItem);
                    lstResult = DeCompressor.Execute<List<ClientFundRepSC>>(lstContainer[1].ListItem);
                    lstResultClient = DeCompressor.Execute<List<ClientFundRepSC>>(lstContainer[2].ListItem);

                    // Rows are tagged with the exchange code from the user state because
                    // Gridcolumngenerator and the file names read cExch.
                    lstResultFinal.ForEach(x => x.cExch = strState[0]);
                    lstClientFund.AddRange(lstResultFinal);
                    lstResult.ForEach(x => x.cExch = strState[0]);
                    lstClientFundDet.AddRange(lstResult);

                    string strDate = string.Empty;

                    // Reading lstResult[0] requires the detail list to be non-empty whenever the
                    // summary list has rows.
                    foreach (ClientFundRepSC clientFund in lstResultFinal)
                    {
                        // Only summary rows dated the same as the first detail row produce output;
                        // the other rows appear in the main grid only.
                        if (clientFund.dTranDate == lstResult[0].dTranDate)
                        {
                            var dClientMargin = 0.00;
                            clientFund.cRowState = "U";

                            // Exchanges with OPERATION "N" get a comma-separated record with a
                            // FUNDING header. Other exchanges get a pipe-separated line.
                            if (strState[1].ToString() == "N")
                            {
                                dClientMargin = clientFund.dInstitutional + clientFund.dMarginFund + clientFund.dTotFund;
                                // Fields after the header are the start date's month and year,
                                // 0.00, institutional, normal clients, margin fund, total fund and
                                // the client count.
                                strDat.Add("10,FUNDING," + DateTime.Today.ToString("ddMMyyyy") + "," + strMembercode + ",01,01,~20," + (Convert.ToDateTime(deStartDate.DateTime).ToString("MMM") + "," + Convert.ToDateTime(deStartDate.DateTime).ToString("yyyy") + ",0.00," + clientFund.dInstitutional + "," + clientFund.dNormClients + "," + clientFund.dMarginFund + "," + clientFund.dTotFund + "," + lstResultClient.Count()));
                                dClientMargin = 0.00;
                            }
                            else
                            {
                                // This format lists institutional, total fund, margin fund and
                                // client count, each followed by a pipe; normal client figures are
                                // not included.
                                strDat.Add("0|" + clientFund.dInstitutional + "|" + clientFund.dTotFund + "|" + clientFund.dMarginFund + "|" + lstResultClient.Count() + "|");
                            }

                            // Name is datPath + today as ddMMyyyy + exchange code + ".T" +
                            // two-digit counter. For example, with lnCount 3 the file ends in
                            // .T03.
                            strFileName.Add(e.datPath + DateTime.Today.ToString("ddMMyyyy") + clientFund.cExch + ".T" + lnCount.ToString("00"));
                            lnCount = lnCount + 1;

                            // Passes the whole detail and client lists, so one exchange with
                            // several matching summary rows gets one tab per match.
                            Gridcolumngenerator("GrCon" + strState[0].ToString(), "GrClient" + strState[0].ToString(), lstResult, lstResultClient);
                        }


                        // Clearing and reassigning the source makes the grid show rows that other
                        // completions have appended to the same list.
                        grConClientFunda.ItemsSource = null;
                        grConClientFunda.ItemsSource = lstClientFund;

                    }
                    strState = null;
                    strMembercode = null;
                    strDate = null;
                    lstResult = null;
                    lstResultClient = null;
                    lstResultFinal = null;
                    lstContainer = null;
                }
            }
        }

        /// <summary>
        /// Stores the full exchange master in lstExch but shows only exchanges whose OPERATION is
        /// N, B or SX, and preselects the first one's code as the combo text.
        /// </summary>
        void mClient_getExchMasterCompleted(object sender, getExchMasterCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaches from the current mClient, so a later client created by Ok_Click does not
            // call this handler again.
            mClient.getExchMasterCompleted -= new EventHandler<getExchMasterCompletedEventArgs>(mClient_getExchMasterCompleted);
            List<ExchSpanMarginSC> lstExchTemp = new List<ExchSpanMarginSC>();
            lstExch = new List<ExchSpanMarginSC>();
            if (DeCompressor.ErrorHandle(e.Error) == true)
            {
                if (DeCompressor.Execute<List<ExchSpanMarginSC>>(e.Result, out lstExch) == true)
                {

                    if (lstExch != null)
                    {
                        if (lstExch.Count > 0)
                        {
                            // Reading lstExchTemp[0] below requires at least one exchange to pass
                            // this filter.
                            lstExchTemp = lstExch.Where(x => (x.OPERATION == "N" || x.OPERATION == "B" || x.OPERATION == "SX")).ToList();
                            cboExchange.ItemsSource = lstExchTemp;
                            cboExchange.Text = lstExchTemp[0].EXCHCODE;
                        }
                    }

                }
            }
            lstExchTemp = null;

        }

        /// <summary>
        /// Continues the export chain only when the service returns "99"; any other result stops
        /// silently after error handling.
        /// </summary>
        void mClient_CreateDATCompleted(object sender, CreateDATCompletedEventArgs e)
        {
            mClient.CreateDATCompleted -= new EventHandler<CreateDATCompletedEventArgs>(mClient_CreateDATCompleted);
            if (DeCompressor.ErrorHandle(e.Error) == true)
            {
                // Zips the same file names that were sent to CreateDAT.
                if (e.Result == "99")
                {
                    CreateZip(strFileName);
                }


            }

        }

        /// <summary>
        /// Offers the server-side zip for saving; e.Result is the zip base name, and ".zip" is
        /// added for both the download and the suggested file name.
        /// </summary>
        void mClient_CreateZipCompleted(object sender, CreateZipCompletedEventArgs e)
        {
            mClient.CreateZipCompleted -= new EventHandler<CreateZipCompletedEventArgs>(mClient_CreateZipCompleted);
            if (DeCompressor.ErrorHandle(e.Error) == true)
            {
                   IsLoading = false;
                   // The chosen button is not checked; the save dialog follows in either case.
                   ErrorWindow.Result _result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkCancel);
                
                    try
                    {
                        DownloadEngine = new DownloadEngine();
                        DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                        // The same name is used as the remote file to download and as the default
                        // name in the save dialog.
                        string strFile = e.Result + ".zip";
                        SaveFileDialog dialog = new SaveFileDialog();
                        dialog.FileName = strFile;
                        if (dialog.ShowDialog() == true)
                        {
                            // The engine writes into the stream opened from the chosen path; if
                            // the dialog is cancelled, nothing is downloaded.
                            DownloadEngine.fileStream = dialog.OpenFile();
                            DownloadEngine.fileDialog = dialog;
                            DownloadEngine.DownloadFile(strFile, dialog.FileName);
                            StartLoadingPanel("Downloading Files..");
                        }
                    }
                    catch (Exception ex1)
                    {
                        MessageHelper.Show(ex1.Message, "Error");
                    }                

            }
        }

        /// <summary>
        /// Download Completed Event
        /// </summary>
        /// <param name="DownloadFile"></param>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            // Detaches first so that the engine raises this handler once per download.
            DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
            IsLoading = false;
            // Opening the folder passes the downloaded zip path to DeCompressor.UnZipFileOpen.
            ErrorWindow.Result _result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OpenFolder);
            if (_result == ErrorWindow.Result.OpenFolder)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Title shown by the host for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Client Margin Funding Reporting";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return deStartDate;
            }
        }


        /// <summary>
        /// Detaches the handlers from the last service client and aborts it, then nulls the state
        /// and controls so the screen releases its data and visual tree.
        /// </summary>
        public void Dispose()
        {
            if (this.mClient != null)
            {
                // Only the client held in mClient is detached here; earlier clients created by
                // Ok_Click are no longer referenced by this field.
                mClient.getClientFundCompleted -= new EventHandler<getClientFundCompletedEventArgs>(mClient_getClientFundCompleted);
                mClient.CreateZipCompleted -= new EventHandler<CreateZipCompletedEventArgs>(mClient_CreateZipCompleted);
                mClient.CreateDATCompleted -= new EventHandler<CreateDATCompletedEventArgs>(mClient_CreateDATCompleted);
                mClient.getExchMasterCompleted -= new EventHandler<getExchMasterCompletedEventArgs>(mClient_getExchMasterCompleted);

                mClient.Abort();
                mClient = null;
            }
            if (mOptionHis != null)
            {
                mOptionHis.Abort();
                mOptionHis = null;
            }
            if (this.DownloadEngine != null)
            {
                this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                this.DownloadEngine = null;
            }
            cboExchange.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed_1);
            //global variable dispose

            this.lstExch = null;
            this.lstClientFund = null;
            this.lstClientFundDet = null;
            // Restored to true so that a reused instance would select all on its first toggle.
            this.selAllExch = true;

            this.strDat = null;
            this.strFileName = null;

            this.lnCount = 0;
            this.grdList = null;
            this.strSheetNames = null;
            // Nulling the action control link stops the base control from routing further toolbar
            // actions to this screen.
            this._CurrActionControl = null;

            //control dispose
            this.lblexchandbooktype = null;
            this.cboExchange = null;
            this.deStartDate = null;
            this.deEndDate = null;
            this.cboSelectionCriteria = null;
            this.ActControl = null;
            this.GridTab = null;
            this.grConClientFunda = null;
            this.gcExch = null;
            this.gcClient = null;
            this.gcTranDate = null;
            this.gcTotFund = null;
            this.gcNormClient = null;
            this.gcInst = null;
            this.gcMarginFund = null;
            this.grVwClientFunda = null;

            this.Content = null;
            this.MainLayout = null;
            this.DataContext = null;

        }

        #endregion

    }
}
