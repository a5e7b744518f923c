/*
 * Lets the user pick a depository and a settlement, then fetches per-scrip free, pledge, transfer,
 * unpledge and shortfall quantities into a grid, which can be exported to Excel or printed. Every
 * server call is asynchronous and works as a chain: the depository list loads first, its handler
 * requests the settlement list, and that handler fills the settlement combos. Refresh runs
 * StockstoUnpledge into the grid. Print runs StockstoUnpledge first when no result file is known
 * yet, then SecuritiesFirmDos. String flags (LoadRefresh, dtClickDate, RefreshPrint) steer the
 * shared completion handlers, so each must be set before its call starts. Each call makes a new
 * service client in a field, and Dispose aborts these clients and detaches their handlers.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Collections.Generic;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;
using FenraTo;
using System.ComponentModel;
using AppControls;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.AddonProxy;
using DevExpress.XtraPrinting;
using FenraTo.LDErrorWriter;
using System.IO;
using System.Reflection;
using FenraTo.Web.Reports;

namespace FenraTo.QuanevoData.Settlement_Wise_Details.PledgeUnpledge
{
    public partial class SecuritiesFirm : AppControls.BaseControl, AppControls.IBaseControl
    {
        //Declarations
        private QueryDataProxy.QuanevoDataServiceClient mclient = null;
        /// <summary>
        /// Report client used by both the StockstoUnpledge and SecuritiesFirmDos calls.
        /// RefreshClick and PrintClick replace it on every run, and the Dos completion handler also
        /// uses it for a synchronous DownloadFile.
        /// </summary>
        private ReportDataProxy.MyServiceClient mWindowRep = null;
        private AddonProxy.AddonServiceClient mOptionHistory = null;
        //variable start
        private List<Model.getSettlementMaster> _listSettlementEntity = null;
        /// <summary>
        /// Raw containers from getDepositoryList. Only the first container's ListItem is
        /// decompressed into _listSerachDepos.
        /// </summary>
        private List<Model.ListContainer> _listSearchDepository = null;
        private List<Model.modSecuritiesFirm> _listSec = null;
        /// <summary>
        /// dtClickDate holds "Load", "btnTransaction" or "btnExpected"; the settlement completion
        /// handler reads it to decide which combo receives the new list.
        /// </summary>
        private List<Model.getSettlementMaster> _ListFilled = null; private string dtClickDate = string.Empty;
        private List<Model.GetBeneficiaryToPool> _listSerachDepos = null;
        /// <summary>
        /// ZipName of the last successful StockstoUnpledge result. PrintClick checks whether it is
        /// empty to decide if data must be fetched before the Dos print call.
        /// </summary>
        private string FileName = string.Empty;
        /// <summary>
        /// "Load" until a date button is clicked, then "Refresh"; it only chooses which control a
        /// settlement-load error message is attached to.
        /// </summary>
        private string LoadRefresh = string.Empty;
        /// <summary>
        /// "Refresh" or "Print"; tells objService_StockstoUnpledgeCompleted whether to bind the
        /// grid or to carry on printing.
        /// </summary>
        private string RefreshPrint = string.Empty;
        /// <summary>
        /// Pipe-separated column definitions passed to SearchBox.Generate in GridColumnGenerator.
        /// </summary>
        private string FieldName = string.Empty;
        private string FieldHeader = string.Empty;
        private string DataType = string.Empty;
        private string ColumnVisible = string.Empty;
        private string ColumnSummary = string.Empty;
        private string ColumnWidth = string.Empty;
        /// <summary>
        /// Settlement filter and its per-table variants, rebuilt on every Refresh and on Print when
        /// no file exists yet.
        /// </summary>
        private string tccashsettlemnet = string.Empty;
        private string tcCashsettlementfilter = string.Empty;
        private string tcPhysicalsettlementfilter = string.Empty;
        private string tcDematsettlementfilter = string.Empty;
        private string NodelFilter = string.Empty;
        private string bentopoolFilter = string.Empty;
        private string _exchange = string.Empty;
        private string _booktype = string.Empty;
        private string tcTempSettlement = string.Empty;
        private string sRepHdr = string.Empty;
        private string lcStr = string.Empty;
        private string RunDateTime = string.Empty;
        private string selectedItem = string.Empty;
        private string MenuName = string.Empty;
        private SearchBox obj = null;
        /// <summary>
        /// Wires the navigation bar buttons to this screen's actions and starts the load chain.
        /// GetDepositorSelection returns at once; the depository and settlement lists arrive later
        /// through completion handlers.
        /// </summary>
        public SecuritiesFirm()
        {
            InitializeComponent();
            _CurrActionControl = navCrud;
            this.navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            this.navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            this.navCrud.OkFunc = () => { PrintClick(); return true; };
            this.navCrud.InfoFunc = () => { InfoClick(); return true; };
            LoadRefresh = "Load";
            GetDepositorSelection();
            GridColumnGenerator();
            // Both date pickers start on the current date and time through one chained assignment.
            dtTransactionDate.DateTime = dtHoldingDate.DateTime = DateTime.Now;
            // Print stays disabled until a Refresh has bound data to the grid.
            navCrud.EnableButton(ButtonType.Print, false);
            ShortCutBind();
            // "Load" makes the first settlement result fill the transaction combo and the payout
            // date list.
            dtClickDate = "Load";
            RefreshPrint = "Refresh";
        }

        /// <summary>
        /// Each of the six strings holds nine pipe-separated entries, and entry i of every string
        /// describes the same column. For example, the fifth entries give NFREEQUANTITY, "Free
        /// Quantity", N2, visible, summed, width 100. A new column must be added at the same
        /// position in all six strings.
        /// </summary>
        private void GridColumnGenerator()
        {
            //----Column Generator
            FieldName = "CDPCODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|NFREEQUANTITY|" +
							"NPLEDGEQUANTITY|NTRFQUANTITY|NUNPLEDGEQTY|NSHORTFALL";
            FieldHeader = "Dp Code|Scrip Code|Scrip Name|ISIN Code|Free Quantity|" +
							"Pledge Quantity|TRF Quantity|Unpledge Quantity|Short Fall";
            DataType = "C|C|C|C|N2|N2|N2|N2|N2";
            ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
            ColumnSummary = "N|N|N|N|Y|Y|Y|Y|Y";
            ColumnWidth = "100|100|200|120|100|100|100|100|100";
            obj = new SearchBox();
            obj.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth,
                DataType, ColumnSummary, gcSecurities, "", false, "", "");
        }

        //----start
        private void RefreshClick()
        {
            // RefreshPrint is set before the call so the completion handler binds the grid instead
            // of printing.
            IsLoading = true;
            RefreshPrint = "Refresh";
            navCrud.EnableButton(ButtonType.Print, false);
            mWindowRep = ServiceFactory.CreateMyReportsClient();
            // The filter comes from the cboExchangeBooktype selection, and its terms carry a
            // "Sauda." prefix.
            tccashsettlemnet = GetDetails();//Build Filter from Master Search object
            tcCashsettlementfilter = tccashsettlemnet; //To find for Cash Settlment
            //To find for Phisical Settlment
            tcPhysicalsettlementfilter = tccashsettlemnet.Replace("Sauda.", "Shrinout."); 
            tcDematsettlementfilter = tccashsettlemnet.Replace("Sauda.", "Demat."); //To find for Demat Settlment
            NodelFilter = tcCashsettlementfilter.Replace("Sauda.", "Nodeliv.");
            // The Nodeliv table also uses other column names, so "Sauda.Exchcode" becomes
            // "Nodeliv.Exchcode" and then "Nodeliv.Exchange", and Egroup becomes BookType.
            NodelFilter = NodelFilter.Replace("Exchcode", "Exchange");
            NodelFilter = NodelFilter.Replace("Egroup", "BookType");
            bentopoolFilter = tccashsettlemnet.Replace("Sauda.", "BenToPool.");

            // The client is new on each run, so the handler is attached once to that client.
            mWindowRep.StockstoUnpledgeCompleted += new EventHandler<StockstoUnpledgeCompletedEventArgs>(objService_StockstoUnpledgeCompleted);
            // An empty shortage buffer is sent as 0; any other text goes through Convert.ToInt32,
            // which throws FormatException for non-numeric input, and nothing here catches it.
            mWindowRep.StockstoUnpledgeAsync("", "", "", "", 0, NodelFilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcCashsettlementfilter, leDpDetails.Text, dtHoldingDate.DateTime, bentopoolFilter,
                                                string.IsNullOrEmpty(ctxtShortageBuffer.Text) ? 0 : Convert.ToInt32(ctxtShortageBuffer.Text), null);
        }
        /// <summary>
        /// Resets the exchange and book type outputs, then lets Helper.ExchBookSettle build the
        /// settlement filter from cboExchangeBooktype. The writeexchgrp output is discarded.
        /// </summary>
        public string GetDetails()
        {
            _exchange = string.Empty;
            _booktype = string.Empty;
            int writeexchgrp = 0;
            tcTempSettlement = string.Empty;

            tcTempSettlement = Helper.ExchBookSettle(cboExchangeBooktype, out _exchange, out _booktype,out writeexchgrp, "");

            return tcTempSettlement;
        }

        private void ExcelClick()
        {
            // ItemsSource is null until a Refresh has returned data.
            if (gcSecurities.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                MenuName = "Settlement Wise Details - Pledge – UnPledge Status - Securities Firm -r - Excel Click";
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // Records the Excel action through the option history service; the completion
                // handler detaches itself.
                mOptionHistory.OptionHistoryAsync("QuanevoData", MenuName, 1476, null);

                // The grid filter is cleared before export, so the exported data is not limited by
                // any filter the user applied.
                this.gcSecurities.FilterString = null;
                sRepHdr = "Securities Firm Details for Financial Year : " + CurrentCompany.FinancialYear;
                lcStr = TalteTra.ExportToExcel.ExportDataGrid(this.gcSecurities, "SecurityFirm", "SecurityFirm", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                // A message is shown only when the export returns non-blank text.
                if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
                sRepHdr = null;
                lcStr = null;
            }
            else
                MessageHelper.Show("No record found for Export to Excel.");
        }

        //----end
        private void PrintClick()
        {
            // Set before any call so that, if StockstoUnpledge must run first, its completion
            // calls PrintClick again instead of binding the grid.
            RefreshPrint = "Print";
            mWindowRep = ServiceFactory.CreateMyReportsClient();
            RunDateTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
            // FileName is non-empty once a StockstoUnpledge call has succeeded. Otherwise the else
            // branch fetches data, the completion stores ZipName in FileName, and PrintClick
            // re-enters through this branch; for example, FileName "" leads to the fetch, which
            // stores the ZipName, and the second pass calls SecuritiesFirmDos.
            if (!string.IsNullOrEmpty(FileName))
            {
                IsLoading = true;
                mWindowRep.SecuritiesFirmDosCompleted += new EventHandler<SecuritiesFirmDosCompletedEventArgs>(mWindowRep_SecuritiesFirmDosCompleted);
                // The number of copies is converted from spnNoCopies text, and the run date and
                // time come from CurrentCompany.
                mWindowRep.SecuritiesFirmDosAsync(FileName, cboExchangeBooktype.Text, cboExchangeBooktypeExpec.Text, "SecurityFirm", cboSlctOtput.Text, Convert.ToInt32(spnNoCopies.Text),
                    Convert.ToString(CurrentCompany.CRUNDATE), Convert.ToString(CurrentCompany.CRUNTIME), null);
            }
            else
            {
                IsLoading = true;
                // Builds the same filter derivation as RefreshClick; both copies must stay in
                // step.
                tccashsettlemnet = GetDetails();//Build Filter from Master Search object
                tcCashsettlementfilter = tccashsettlemnet; //To find for Cash Settlment
                //To find for Phisical Settlment
                tcPhysicalsettlementfilter = tccashsettlemnet.Replace("Sauda.", "Shrinout.");
                tcDematsettlementfilter = tccashsettlemnet.Replace("Sauda.", "Demat."); //To find for Demat Settlment
                NodelFilter = tcCashsettlementfilter.Replace("Sauda.", "Nodeliv.");
                NodelFilter = NodelFilter.Replace("Exchcode", "Exchange");
                NodelFilter = NodelFilter.Replace("Egroup", "BookType");
                bentopoolFilter = tccashsettlemnet.Replace("Sauda.", "BenToPool.");
                mWindowRep.StockstoUnpledgeCompleted += new EventHandler<StockstoUnpledgeCompletedEventArgs>(objService_StockstoUnpledgeCompleted);
                mWindowRep.StockstoUnpledgeAsync("", "", "", "", 0, NodelFilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcCashsettlementfilter, leDpDetails.Text, dtHoldingDate.DateTime, bentopoolFilter,
                    string.IsNullOrEmpty(ctxtShortageBuffer.Text) ? 0 : Convert.ToInt32(ctxtShortageBuffer.Text), null);
            }
        }
        private void InfoClick()
        {
            // Only raises the flag that shows the shortcut grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// First step of the load chain. Its completion fills the depository lookup and then
        /// requests today's settlements.
        /// </summary>
        public void GetDepositorSelection()
        {
            IsLoading = true;
            mclient = ServiceFactory.CreateQuanevoDataClient();
            mclient.getDepositoryListCompleted += new EventHandler<getDepositoryListCompletedEventArgs>(mclient_getDepositoryListCompleted);
            mclient.getDepositoryListAsync(null);
        }
        private void ShortCutBind()
        {
            // Each row gives an action name, its key combination and a description for the
            // shortcut info grid.
            List<tbllds> objshortcut = new List<tbllds>();
            objshortcut.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            objshortcut.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            objshortcut.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            objshortcut.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + U", STr3 = "Export" });
            ShortcutKeyInfo.FillGrid(objshortcut, true);
        }
        /// <summary>
        /// Replaces mclient with a new client and requests settlements for the given date. Only an
        /// exception raised while starting the request is logged here; errors from the server reach
        /// the completion handler.
        /// </summary>
        private void CallSettlementDetails(DateTime dt)
        {
            try
            {
                mclient = ServiceFactory.CreateQuanevoDataClient();
                mclient.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(mclient_getSettlementDetailsCompleted);
                mclient.getSettlementDetailsAsync(0, 9, "", "", 0, dt, "", null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Preview modes force one read-only copy, while Printer and File let the user edit the
        /// copy count. Any other selection leaves the field unchanged.
        /// </summary>
        private void cboSlctOtput_LostFocus(object sender, RoutedEventArgs e)
        {
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                spnNoCopies.IsReadOnly = false;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                spnNoCopies.IsReadOnly = true;
                spnNoCopies.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                spnNoCopies.IsReadOnly = false;
            }

        }

        /// <summary>
        /// Writes the chosen DPCode back into the lookup text, which Refresh and Print pass to
        /// StockstoUnpledgeAsync, and shows the depository name beside it.
        /// </summary>
        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            Model.GetBeneficiaryToPool objdep = leDpDetails.SelectedItem as Model.GetBeneficiaryToPool;
            leDpDetails.Text = objdep.DPCode;
            ctxtDPName.Text = objdep.DepositoryName;
        }

        /// <summary>
        /// Handles both date buttons by checking the sender's Name; any sender not named
        /// btnTransaction is treated as the expected payout button.
        /// </summary>
        private void btnTransaction_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                AppControls.MyButtonEdit cbo = (AppControls.MyButtonEdit)sender;
                DateTime dt = DateTime.Now;
                _ListFilled = new List<Model.getSettlementMaster>();
                if (cbo.Name.Equals("btnTransaction"))
                {
                    dtClickDate = "btnTransaction";
                    dt = dtTransactionDate.DateTime;
                }
                else
                {
                    dtClickDate = "btnExpected";
                    // Convert.ToDateTime parses the payout combo text; unparsable text throws, the
                    // catch logs it, and no request is sent.
                    dt = Convert.ToDateTime(dtExpectedPayout.Text);

                }
                // "Refresh" makes later settlement errors attach to dtTransactionDate instead of
                // cboSlctOtput.
                LoadRefresh = "Refresh";
                CallSettlementDetails(dt);

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Detaches itself so the handler runs once per call.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        private void mclient_getDepositoryListCompleted(object sender, getDepositoryListCompletedEventArgs e)
        {
            _listSearchDepository = new List<Model.ListContainer>();
            IsLoading = false;
            _listSerachDepos = new List<Model.GetBeneficiaryToPool>();
            mclient.getDepositoryListCompleted -= new EventHandler<getDepositoryListCompletedEventArgs>(mclient_getDepositoryListCompleted);
            // Both the error check and the decompression must succeed before the lookup is filled.
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _listSearchDepository, true))
            {
                // Expects at least one container; the depositories are decompressed from the first
                // container's ListItem.
                _listSerachDepos = DeCompressor.Execute<List<Model.GetBeneficiaryToPool>>(_listSearchDepository[0].ListItem);
                leDpDetails.DisplayMember = "DPCode";
                leDpDetails.ValueMember = "DPCode";
                leDpDetails.ItemsSource = _listSerachDepos;
                leDpDetails.SelectedIndex = 0;
                // IsLoading goes back to true because the settlement request starts immediately;
                // its completion clears the flag.
                IsLoading = true;
                // dtClickDate is still "Load", so this result fills the transaction combo and the
                // payout list.
                CallSettlementDetails(DateTime.Today);
            }
        }
        private void mclient_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mclient.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(mclient_getSettlementDetailsCompleted);
            _listSettlementEntity = new List<Model.getSettlementMaster>();
            try
            {
                // An explicit service error is shown and stops processing; the message attaches to
                // cboSlctOtput on initial load and to dtTransactionDate after a button click.
                if (e.Error != null)
                {
                    if (LoadRefresh.Equals("Load"))
                        MessageHelper.Show(e.Error.Message, "Message Box", cboSlctOtput);
                    else
                        MessageHelper.Show(e.Error.Message, "Message Box", dtTransactionDate);
                    return;
                }
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<Model.getSettlementMaster>>(e.Result, out _listSettlementEntity, true))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        // The & operator binds tighter than ||, so rows are kept when the segment
                        // is "C", or when the segment is "D" and the operation is "MS". For
                        // example, C/XX is kept, D/XX is dropped and D/MS is kept.
                        _listSettlementEntity = _listSettlementEntity.Where(p => p.SEGMENTPERMITTED.Equals("C") || p.SEGMENTPERMITTED.Equals("D") & p.OPERATION.Equals("MS")).ToList();
                        for (int i = 0; i < _listSettlementEntity.Count; i++)
                        {
                            // Rows whose GROUPCODE is in this set are preselected; other rows keep
                            // the NSelect value they arrived with.
                            if (_listSettlementEntity[i].GROUPCODE == "NN" || _listSettlementEntity[i].GROUPCODE == "RM" || _listSettlementEntity[i].GROUPCODE == "NW" ||
                                _listSettlementEntity[i].GROUPCODE == "NM" || _listSettlementEntity[i].GROUPCODE == "C" || _listSettlementEntity[i].GROUPCODE == "TM" ||
                                _listSettlementEntity[i].GROUPCODE == "TW" || _listSettlementEntity[i].GROUPCODE == "TM" || _listSettlementEntity[i].GROUPCODE == "O")
                                _listSettlementEntity[i].NSelect = true;
                        }
                        string values = string.Empty;
                        List<Model.getSettlementMaster> _listSelection = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList<Model.getSettlementMaster>();
                        // Each selected row adds "EXCHCODE,GROUPNAME,VALLAN; ". For rows A,G1,1
                        // and B,G2,2 this gives "A,G1,1; B,G2,2; ", and the Substring below
                        // removes the final two characters to leave "A,G1,1; B,G2,2".
                        for (int i = 0; i < _listSelection.Count; i++)
                            values += string.Format("{0},{1},{2}; ", _listSelection[i].EXCHCODE, _listSelection[i].GROUPNAME, _listSelection[i].VALLAN);
                        if (values.Length > 0)
                            values = values.Substring(0, values.Length - 2);
                        // Every row, selected or not, receives the same summary string, or an
                        // empty string when nothing is selected.
                        foreach (Model.getSettlementMaster item in _listSettlementEntity)
                        {
                            if (values.Length > 0)
                                item.EXCHGRPValSelectedDetails = values;
                            else
                                item.EXCHGRPValSelectedDetails = string.Empty;
                        }
                        // Load and the transaction button fill the transaction combo and build a
                        // payout list with one row per distinct PAYOUT_DATE_S. The expected button
                        // fills only cboExchangeBooktypeExpec and leaves the payout list
                        // unchanged.
                        if (dtClickDate.Equals("btnTransaction") || dtClickDate.Equals("Load"))
                        {
                            cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                            cboExchangeBooktype.SelectedIndex = 0;
                            List<Model.getSettlementMaster> _Payoutlist = _listSettlementEntity.GroupBy(p => new { p.PAYOUT_DATE_S }).Select(g => g.First()).ToList();
                            if (_Payoutlist.Count > 0)
                            {
                                dtExpectedPayout.ItemsSource = _Payoutlist;
                                dtExpectedPayout.DisplayMember = "PAYOUT_DATE_Str";
                                dtExpectedPayout.ValueMember = "PAYOUT_DATE_Str";
                                dtExpectedPayout.SelectedIndex = 0;
                            }
                        }
                        else
                        {
                            cboExchangeBooktypeExpec.ItemsSource = _listSettlementEntity;
                            cboExchangeBooktypeExpec.SelectedIndex = 0;
                        }
                    }
                }
                else
                {
                    // A failed decompression clears only the transaction combo.
                    cboExchangeBooktype.ItemsSource = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shared by Refresh and Print; RefreshPrint decides what happens with the result.
        /// </summary>
        private void objService_StockstoUnpledgeCompleted(object sender, StockstoUnpledgeCompletedEventArgs e)
        {
            IsLoading = false;
            _listSec = new List<Model.modSecuritiesFirm>();
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<Model.modSecuritiesFirm>>(e.Result, out _listSec, true))
            {
                // The result's ZipName is kept so that a later Print can go straight to
                // SecuritiesFirmDos.
                FileName = e.Result.ZipName;
                if (RefreshPrint == "Print")
                {
                    // FileName is now set, so this second pass of PrintClick sends the Dos print
                    // request.
                    this.PrintClick();
                }
                else
                {
                    gcSecurities.ItemsSource = _listSec;
                    // Print is enabled only after data has been bound.
                    navCrud.EnableButton(ButtonType.Print, true);
                }

            }
        }
        private void mWindowRep_SecuritiesFirmDosCompleted(object sender, SecuritiesFirmDosCompletedEventArgs e)
        {
            IsLoading = false;
            mWindowRep.SecuritiesFirmDosCompleted -= new EventHandler<SecuritiesFirmDosCompletedEventArgs>(mWindowRep_SecuritiesFirmDosCompleted);
            // The output mode is read from the combo text when the call completes, not when it was
            // requested.
            selectedItem = cboSlctOtput.Text;
            if (selectedItem == "Window Preview")
            {
                // Path.GetFileName drops any directory part of the stored name.
                string FileName1 = Path.GetFileName(FileName);
                if (!string.IsNullOrWhiteSpace(FileName1))
                {
                    Model.clsZipFile lobjZip;
                    // This download is a synchronous call on the shared report client.
                    lobjZip = mWindowRep.DownloadFile(FileName1);

                    if (lobjZip != null)
                    {
                        DeCompressor.UnZipFile(lobjZip, ".txt");
                        // File.Move throws when the target exists, so an existing copy is deleted
                        // first. The unzipped file, named as ZipName with ".txt" replaced by
                        // ".zip", is then renamed to FileName1.
                        if (File.Exists(bllBase.getDownloadPath() + FileName1))
                            File.Delete(bllBase.getDownloadPath() + FileName1);
                        File.Move(bllBase.getDownloadPath() + lobjZip.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + FileName1);
                    }
                    
                }
                // The report gets the file name and its header values as parameters, and
                // ReportModel shows it for this control.
                RPTSecuritiesFirm report = new RPTSecuritiesFirm();
                report.Parameters["FileName"].Value = FileName1;
                report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                report.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                report.Parameters["TransactionText"].Value = cboExchangeBooktype.Text;
                report.Parameters["ExpectedText"].Value = cboExchangeBooktypeExpec.Text;
                report.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                report.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
               new ReportModel(report, this);
            }
            else if (selectedItem == "Dos Preview" || selectedItem == "File" || selectedItem == "Printer")
            {
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // File maps to 2, Printer to 1 and Dos Preview to 4; the code passed goes to
                    // PrintFactory together with the zip returned by this call.
                    int pint = selectedItem == "File" ? 2 : selectedItem == "Printer" ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, pint);
                }
            }
        }

        public string GetTitle()
        {
            return "Securities Firm";
        }

        /// <summary>
        /// Gives the output selection combo as the control to focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return this.cboSlctOtput; ;
            }
        }

        /// <summary>
        /// Aborts each live client, detaches its completion handlers and control event handlers,
        /// then nulls all state and controls, so the instance cannot be used again afterwards.
        /// </summary>
        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.getDepositoryListCompleted -= new EventHandler<getDepositoryListCompletedEventArgs>(mclient_getDepositoryListCompleted);
                mclient.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(mclient_getSettlementDetailsCompleted);
                mclient = null;
            }
            if (mWindowRep != null)
            {
                mWindowRep.Abort();
                mWindowRep.StockstoUnpledgeCompleted -= new EventHandler<StockstoUnpledgeCompletedEventArgs>(objService_StockstoUnpledgeCompleted);
                mWindowRep.SecuritiesFirmDosCompleted -= new EventHandler<SecuritiesFirmDosCompletedEventArgs>(mWindowRep_SecuritiesFirmDosCompleted);
                mWindowRep = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            // Removes the handlers attached to the output combo, the depository lookup and the
            // transaction button.
            this.cboSlctOtput.LostFocus -= new RoutedEventHandler(cboSlctOtput_LostFocus);
            this.leDpDetails.SelectedIndexChanged -= new RoutedEventHandler(leDpDetails_SelectedIndexChanged);
            this.btnTransaction.Click -= new MouseButtonEventHandler(btnTransaction_Click);
            dtClickDate = null;
            FileName = null;
            LoadRefresh = null;
            RefreshPrint = null;
            FieldName = null;
            FieldHeader = null;
            DataType = null;
            ColumnVisible = null;
            ColumnSummary = null;
            ColumnWidth = null;
            tccashsettlemnet = null;
            tcCashsettlementfilter = null;
            tcPhysicalsettlementfilter = null;
            tcDematsettlementfilter = null;
            NodelFilter = null;
            bentopoolFilter = null;
            _exchange = null;
            _booktype = null;
            tcTempSettlement = null;
            sRepHdr = null;
            lcStr = null;
            RunDateTime = null;
            selectedItem = null;
            MenuName = null;
            _listSettlementEntity = null;
            _listSearchDepository = null;
            _listSec = null;
            _ListFilled = null;
            _listSerachDepos = null;
            cboSlctOtput.ItemsSource = null;
            leDpDetails.ItemsSource = null;
            cboExchangeBooktype.ItemsSource = null;
            gcSecurities.ItemsSource = null;
            Layout = null;
            layoutGroupDate = null;
            cboSlctOtput = null;
            spnNoCopies = null;
            leDpDetails = null;
            ctxtDPName = null;
            dtHoldingDate = null;
            ctxtShortageBuffer = null;
            dtTransactionDate = null;
            btnTransaction = null;
            cboExchangeBooktype = null;
            dtExpectedPayout = null;
            btnExpected = null;
            cboExchangeBooktypeExpec = null;
            navCrud = null;
            gcSecurities = null;
            gvSecurities = null;
            this._CurrActionControl = null;
            this._CurrCRUDControl = null;
            this.DataContext = null;
            this.Content = null;
        }
    }
}
