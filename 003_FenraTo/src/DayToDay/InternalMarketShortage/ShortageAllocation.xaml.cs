using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using AppControls;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;

namespace FenraTo.DayToDay.InternalMarketShortage
{
    /// <summary>
    /// Interaction logic for ShortageAllocation.xaml
    /// </summary>
    public partial class ShortageAllocation : BaseControl, IBaseControl
    {
        #region Main
        /// <summary>
        /// tcOptionType becomes OptionName, which decides the column layout, which controls are
        /// shown, which service calls Refresh and the upload-completed handler make, and the title
        /// GetTitle returns.
        /// </summary>
        public ShortageAllocation(string tcOptionType)
        {
            ActAsTabControl = true;
            InitializeComponent();
            // The navigator whose button callbacks are wired further down is registered as the
            // current action control, so the base class routes actions through navCrud.
            _CurrActionControl = navCrud;
            OptionName = tcOptionType;
            // In the brVallanWise1129 mode only the bottom grid is ever filled, since
            // getInterMktShortCompleted never sets grdTop; so the top-grid layout, the internal
            // code entry and lcAcccode are collapsed. Save starts hidden and disabled, and the
            // bottom grid's view gets report code 439.
            if (OptionName == "brVallanWise1129")
            {
                lytInternalCd.Visibility = Visibility.Collapsed;
                lcAcccode.Visibility = Visibility.Collapsed;
                lytgGridTop.Visibility = Visibility.Collapsed;
                navCrud.ShowSave = false;
                navCrud.EnableButton(ButtonType.Save, false);
                navCrud.EnableButton(ButtonType.Upload, false);
                grvBottom.ReportCode = "439";
            }
            // Must run after InitializeComponent, which creates grdTop and grdBottom, and after
            // OptionName is set, because the column set it builds depends on the mode.
            GridColumnGenerator();
            // The date box starts at the current date and time; its LostFocus handler is what
            // loads the settlement master, so nothing is fetched until focus leaves it.
            dtTransactionDate.DateTime = System.DateTime.Now;
            // The focus call is queued on the dispatcher rather than made inline, so it runs after
            // construction has finished and the control can take focus.
            Dispatcher.BeginInvoke(() =>
            {
                dtTransactionDate.Focus();
                    
            });
            // Each navigator callback records the action name in CurrCRUDState before running its
            // handler, and every callback returns true whatever the handler did.
            navCrud.RefreshFunc = () => { CurrCRUDState = "Refresh"; RefreshClick(); return true; };
            navCrud.SaveFunc = () => { CurrCRUDState = "Save"; SaveClick(); return true; };
            navCrud.ExportToExcelFunc = () => { CurrCRUDState = "Excel"; ExcelClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.ExportFunc = () => { ExportClick(); return true; };
            // Save and Refresh stay disabled until a load completes; the ShortageAllocation and
            // getInterMktShort completed handlers enable them again, Save only when the role flag
            // allows it.
            navCrud.EnableButton(ButtonType.Save, false);
            navCrud.EnableButton(ButtonType.RefreshData, false);
            // Fills the shortcut info grid once, at construction; InfoClick only shows it.
            ShortCutBind();
        }
        #endregion
        /// <summary>
        /// Name of the last navigator action (Refresh, Save or Excel); Dispose sets it to null.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Day-to-day service client. It is replaced by a new client in RefreshClick and in the
        /// upload-completed handler, so Dispose can only abort and unhook the most recent one.
        /// </summary>
        FenraTo.DayToDayProxy.DayToDayServiceClient loWebSrv = null;
        /// <summary>
        /// Main-reports client used only for the settlement master lookup started by
        /// CallSettlementDetails.
        /// </summary>
        FenraTo.MainReportProxy.MainReportsServiceClient loMainWebSrv = null;
        string lcScripCode = string.Empty;
        /// <summary>
        /// The upload in progress; a new Uploader replaces it on each Save or Export, and each of
        /// its handlers removes itself when it fires.
        /// </summary>
        Uploader objUploader = null;
        /// <summary>
        /// Mode key compared against brVallanWise1129 and brInternalMa1143 throughout the class.
        /// </summary>
        string OptionName = string.Empty;
        /// <summary>
        /// Created fresh on each Excel export to record the option history call, and aborted in
        /// Dispose.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Payout date of the first ticked settlement, set when a load starts. Save and Export
        /// write it onto the first bottom row, and it is passed to GetShortageXMLFileAsync.
        /// </summary>
        DateTime tdPayoutdate = DateTime.Today;
        /// <summary>
        /// Set to Save by SaveClick and to Export by ExportClick in the brInternalMa1143 mode. It
        /// is sent to GetShortageXMLFileAsync and decides whether that call's reply shows a message
        /// or offers a file.
        /// </summary>
        string lcFunc = string.Empty;
        /// <summary>
        /// ZipName from the last ShortageAllocation reply with .txt removed; it stays empty until a
        /// load in that mode succeeds and is sent back with every GetShortageXMLFile request.
        /// </summary>
        string lcSummFile = string.Empty;

        /// <summary>
        /// Sends the bottom grid's rows for export through the same upload path as Save.
        /// Validations is not run here, and no confirmation is asked.
        /// </summary>
        private void ExportClick()
        {
            // The completed handlers leave ItemsSource null whenever the bottom list is empty, so
            // a non-null value here means at least one row, which the index 0 below relies on.
            if (grdBottom.ItemsSource == null)
            {
                MessageHelper.Show("No Data found for Export", "No Data", dtTransactionDate);
                return;
            }
            // The cast holds because every assignment to grdBottom.ItemsSource in this class uses
            // a List of Model.ShortageAllocation.
            List<Model.ShortageAllocation> lsShortAlloc = (List<Model.ShortageAllocation>)grdBottom.ItemsSource;
            // The payout date travels on the first row only; the other rows keep whatever
            // tdPayoutDate they had.
            lsShortAlloc[0].tdPayoutDate = tdPayoutdate;
            // This compressed list is the payload in the brVallanWise1129 mode; in the
            // brInternalMa1143 mode it is replaced below.
            byte[] byteToSend = DeCompressor.ExecuteCompressInByte(lsShortAlloc);

            // In the brInternalMa1143 mode the list is serialized first and wrapped as ListItem of
            // a single ListContainer before compression, and lcFunc is set so the reply is handled
            // as an export.
            if (OptionName == "brInternalMa1143")
            {
                lcFunc = "Export";
                byteToSend = DeCompressor.ExecuteCompressInByte(new List<Model.ListContainer> { new Model.ListContainer()
                { ListItem = Serialization.Client.Serialize((List<Model.ShortageAllocation>)grdBottom.ItemsSource)}});
            }
            // A new Guid in the name keeps each upload file distinct; the completed handler passes
            // this name on to the service as e.ItemInfo.Name.
            string lcFileName = "InternalShortage_" + Guid.NewGuid().ToString() + ".txt";
            objUploader = new Uploader(lcFileName, byteToSend);
            // Both handlers are attached before StartUpload so neither outcome is missed; each one
            // detaches itself when raised.
            objUploader.UploadError += objUploader_UploadError;
            objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
            objUploader.StartUpload();
            // The upload runs on its own, so the loading flag is cleared at once; the
            // upload-completed handler sets it again while the service call runs.
            IsLoading = false;
        }


        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }



        /// <summary>
        /// Builds one row per navigator action (Refresh, Save, Excel) for the shortcut info grid;
        /// only the Save row carries a fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> _ltbllds = new List<tbllds>();
            _ltbllds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            _ltbllds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "INTERNALMARKETSHORTAGE" });
            _ltbllds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(_ltbllds, true);
        }


        /// <summary>
        /// Returns the string that Helper.ExchBookSettle builds from the exchange/book-type combo;
        /// the three out values are not used. RefreshClick and GetInternalCodeCompleted both
        /// rewrite three Sauda column names in it before sending.
        /// </summary>
        public string GetDetails()
        {
            string excg;
            string ledg;
            int vall;
            string strToPass = string.Empty;
            strToPass = Helper.ExchBookSettle(cboExchangeBooktype, out excg, out ledg, out vall);
            return strToPass;
        }

        #region UtilityFunction
        /// <summary>
        /// Writes every grid that holds data to one workbook, one sheet per grid. The title names
        /// the financial year and transaction date, and one option-history record is logged for the
        /// current mode.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                // A new Addon client is made on each call and kept in mOptionHistory so Dispose
                // can abort it.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();

                string reportCode = string.Empty;
                List<GridControl> grids = new List<GridControl>();
                List<string> sSheetname = new List<string>();

                // A grid whose ItemsSource is null is left out with its sheet name, so in the
                // brVallanWise1129 mode only the IntShrtClt sheet is written.
                if (grdTop.ItemsSource != null)
                {
                    grids.Add(grdTop);
                    sSheetname.Add("IntShrtBl");
                }
                if (grdBottom.ItemsSource != null)
                {
                    grids.Add(grdBottom);
                    sSheetname.Add("IntShrtClt");
                }

                // This wording is the default; the brVallanWise1129 branch replaces it, and the
                // transaction date part is appended after the branch in both modes.
                string lcStr = string.Format("Internal Shortage Allocation for the Financial Year : {0} |",
                    CurrentCompany.FinancialYear);


                // The history call is async with no completed handler here, so the export goes
                // ahead without waiting for it.
                if (OptionName == "brVallanWise1129")
                {
                    mOptionHistory.OptionHistoryAsync("QuanevoData",
                                                 "Settlement Wise - Internal-Market Shortage - Excel Click",
                                                     1129, null);

                    lcStr = string.Format("Internal Market Shortage for the Financial Year : {0} |",
                       CurrentCompany.FinancialYear);

                }
                else
                    mOptionHistory.OptionHistoryAsync("DaytoDay",
                                                 "Internal Market Shortage - Shortage Allocation - Excel Click",
                                                     1143, null);


                // The date is written as dd/MM/yyyy followed by two spaces, straight after the bar
                // that ends the financial-year part.
                lcStr = lcStr + string.Format("Transaction Date : {0}  ", dtTransactionDate.DateTime.ToString("dd/MM/yyyy"));

                ExportToExcel.ExportDataGrids(grids, "InterShortage",
                    sSheetname, lcStr,
                        CurrentCompany.Telnofen,
                            "ScripName|InwardD|OutwardD",
                                "Cyan|Pink|Peach",
                                    AppResources.XLVersion);
            }
            catch (Exception ex)
            {
                // Failures are only written to the error log; the user sees no message.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }



        /// <summary>
        /// Builds the grid columns from parallel pipe-separated lists for field, header,
        /// visibility, width, alignment and editability; position i of every list describes column
        /// i, so every list must keep the same count and order. The column indexes used for masks
        /// and for editing later on depend on the field order set here.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // brVallanWise1129 layout: only the bottom grid, 12 columns, the last four hidden.
                if (OptionName == "brVallanWise1129")
                {
                    string fldName = "cExchcode|BookType|nVallan|cScripcode|ScripName|ProductCode|nIntSell|nMarketsell|cOperation|cBsedownloadcode|cNsesymbol|cNseseries";

                    string hdrName = "Exchange|BookType|Settlement|Scrip Code|Scrip Name|Product Code|Int.Sell Shortage|Mkt.Sell Shortage|Operation|BSE Download Code|NSE Symbol|NSE Series";

                    string visiblecol = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
                    string colwidth = "100|100|100|100|200|100|80|80|100|100|100|100";
                    string alignment = "C|C|N|C|C|N|N|N|C|C|C|C";
                    string editable = "N|N|N|N|N|N|N|N|N|N|N|N";

                    SearchBox objGrid = new SearchBox();
                    objGrid.Generate(hdrName, fldName, visiblecol, colwidth, alignment, editable, grdBottom);


                    // Columns 6 and 7 in this field list are nIntSell and nMarketsell, so the
                    // numeric mask applies to the two shortage quantities.
                    TextEditSettings teMask = new TextEditSettings();
                    teMask.Mask = "0######";
                    teMask.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                    teMask.MaskUseAsDisplayFormat = true;
                    ((GridColumn)grdBottom.Columns[6]).EditSettings = teMask;
                    ((GridColumn)grdBottom.Columns[7]).EditSettings = teMask;
                }
                else
                {
                    // Top-grid layout for the other mode: 34 columns, of which the first 14
                    // (through MisMatch) are visible and the 20 contact and hierarchy fields are
                    // hidden.
                    string fldName = "cExchcode|BookType|nVallan|cScripcode|ScripName|ProductCode|";
                    fldName += "DeliveryQty|InwardP|InwardD|TotalIn|OutwardP|OutwardD|";
                    fldName += "TotalOut|MisMatch|";
                    fldName += "IsinCode|Family|BranchCode|SubFamily|DealerCode|TeamLeader|";
                    fldName += "IntroducerCode|RelationShipCode|LASClient|Mobile|Indicator|Value|";
                    fldName += "STDNo|TEL1|TEL2|City|State|BuySell|PowerOfAttorney|SMSMessage";

                    string hdrName = "Exchange|BookType|Settlement|Scrip Code|Scrip Name|Product Code|";
                    hdrName += "Delivery Qty|Inward(P)|Inward(D)|Total|Outward(P)|Outward(D)|";
                    hdrName += "Total|MisMatch|";
                    hdrName += "Isin Code|Family|Branch Code|Sub Family|Dealer Code|Team Leader|";
                    hdrName += "Introducer Code|RelationShip Code|LAS Client|Mobile|Indicator|Value|";
                    hdrName += "STD No.|TEL1|TEL2|City|State|BuySell|Power Of Attorney|SMS Message";

                    string visiblecol = string.Empty;
                    visiblecol = "Y|Y|Y|Y|Y|Y|";
                    visiblecol += "Y|Y|Y|Y|Y|Y|";
                    visiblecol += "Y|Y|";
                    visiblecol += "N|N|N|N|N|N|";
                    visiblecol += "N|N|N|N|N|N|";
                    visiblecol += "N|N|N|N|N|N|N|N";


                    string colwidth = "90|100|95|100|200|90|";
                    colwidth += "90|90|90|90|90|90|";
                    colwidth += "90|90|";
                    colwidth += "100|100|100|100|100|100|";
                    colwidth += "100|100|100|100|100|100|";
                    colwidth += "100|100|100|100|100|100|100|100";

                    string alignment = "C|C|N|C|C|N|";
                    alignment += "N|N|N|N|N|N|";
                    alignment += "N|N|";
                    alignment += "C|C|C|C|C|C|";
                    alignment += "C|C|C|C|C|C|";
                    alignment += "C|C|C|C|C|C|C|C";

                    string editable = string.Empty;
                    editable = "N|N|N|N|N|N|";
                    editable += "N|N|N|N|N|N|";
                    editable += "N|N|";
                    editable += "N|N|N|N|N|N|";
                    editable += "N|N|N|N|N|N|";
                    editable += "N|N|N|N|N|N|N|N";



                    SearchBox objGrid = new SearchBox();
                    // The same SearchBox instance is reused below to build the bottom grid.
                    objGrid.Generate(hdrName, fldName, visiblecol, colwidth, alignment, editable, grdTop);


                    ///Column settings for the Bottom Grid
                    fldName = "cExchcode|BookType|nVallan|cScripcode|ScripName|cClientcode|ClientName|ProductCode|nIntSell|nMarketsell|nIntBuy|nMarketBuy|cOperation|cBsedownloadcode|cNsesymbol|cNseseries|CTERMCODE|FAMILY|BranchCode|SUBFAMILY|DEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|LASClient";

                    // Bottom grid: 25 columns in field order, where indexes 8 to 11 are nIntSell,
                    // nMarketsell, nIntBuy and nMarketBuy; the mask below, chkReduction and
                    // ShortageAllocationCompleted all address them by these indexes.
                    hdrName = "Exchange|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|Product Code";
                    hdrName += "|Int.Sell Shortage|Mkt.Sell Shortage|Int.Buy Shortage|Mkt.Buy Shortage|Operation|BSE Download Code|NSE Symbol|NSE Series";
                    hdrName += "|Term Code|Family|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|LAS Client";

                    // The first 12 columns, through nMarketBuy, are visible and the 13 from
                    // cOperation on are hidden.
                    visiblecol = "Y|Y|Y|Y|Y|Y|Y|Y|";
                    visiblecol += "Y|Y|Y|Y|N|N|N|N|";
                    visiblecol += "N|N|N|N|N|N|N|N|N";

                    // The first piece has no trailing bar and the second starts with one, so the
                    // joined list still splits into 25 widths.
                    colwidth = "100|100|100|100|200|100|200|100";
                    colwidth += "|80|80|80|80|100|100|100|100|";
                    colwidth += "100|100|100|100|100|100|100|100|100";

                    alignment = "C|C|N|C|C|C|C|N|";
                    alignment += "N|N|N|N|C|C|C|C|";
                    alignment += "C|C|C|C|C|C|C|C|C";

                    // The pieces add up to 25 N values, all read-only; the four quantity columns
                    // only become editable through the AllowEditing switch tied to chkReduction.
                    editable = "N|N|N|N|N|N|";
                    editable += "N|N|N|N|N|N|";
                    editable += "N|N|";
                    editable += "N|N|N|N|N|N|N|";
                    editable += "N|N|N|N";

                    objGrid.Generate(hdrName, fldName, visiblecol, colwidth, alignment, editable, grdBottom);


                    // One settings object is shared by the four quantity columns: numeric, up to
                    // seven characters, no empty value, shown as a plain whole number.
                    TextEditSettings teMask = new TextEditSettings();
                    teMask.Mask = "######0;";
                    teMask.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                    teMask.MaskUseAsDisplayFormat = true;
                    teMask.AllowNullInput = false;
                    teMask.DisplayFormat = "0";
                    teMask.MaxLength = 7;
                    ((GridColumn)grdBottom.Columns[8]).EditSettings = teMask;
                    ((GridColumn)grdBottom.Columns[9]).EditSettings = teMask;
                    ((GridColumn)grdBottom.Columns[10]).EditSettings = teMask;
                    ((GridColumn)grdBottom.Columns[11]).EditSettings = teMask;
                }

            }
            catch (Exception i)
            {
                // Any failure while building the columns is shown to the user as its message text.
                MessageHelper.Show(i.Message);
            }
        }
        #endregion

        #region CRUDCodeMain
        /// <summary>
        /// Prompts with Yes, No and Cancel. Yes validates and uploads the bottom rows with lcFunc
        /// set to Save; No only clears the loading flag; Cancel resets the screen to its starting
        /// state.
        /// </summary>
        private void SaveClick()
        {
            ErrorWindow.Result exit = MessageHelper.Show("Do You Want to Save Data ? ", "Save Data", MsgBoxBtnType.SaveForm);
            if (exit == ErrorWindow.Result.Yes)
            {
                if (Validations())
                {
                    // The loading flag is raised and cleared around the upload start only; the
                    // upload-completed handler raises it again for the service call.
                    IsLoading = true;
                    lcFunc = "Save";
                    List<Model.ShortageAllocation> lsShortAlloc = (List<Model.ShortageAllocation>)grdBottom.ItemsSource;
                    // As in ExportClick, the payout date is stamped on the first row, which
                    // Validations has already shown to exist.
                    lsShortAlloc[0].tdPayoutDate = tdPayoutdate;
                    byte[] byteToSend = DeCompressor.ExecuteCompressInByte(lsShortAlloc);

                    string lcFileName = "InternalShortage_" + Guid.NewGuid().ToString() + ".txt";
                    objUploader = new Uploader(lcFileName, byteToSend);
                    objUploader.UploadError += objUploader_UploadError;
                    objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                    objUploader.StartUpload();
                    IsLoading = false;
                }

            }
            else if (exit == ErrorWindow.Result.No)
            {
                IsLoading = false;
            }
            else if (exit == ErrorWindow.Result.Cancel)
            {
                // Cancel undoes a load: the date returns to now, the combo and both grids are
                // emptied, the reduction box is unticked and the internal code cleared. The inputs
                // that ShortageAllocationCompleted locked are unlocked again.
                dtTransactionDate.DateTime = System.DateTime.Now;
                // The chained assignment sets all three ItemsSource properties to null in one
                // statement.
                cboExchangeBooktype.ItemsSource = grdBottom.ItemsSource = grdTop.ItemsSource = null;
                cboExchangeBooktype.Text = null;
                chkReduction.IsChecked = false;
                ctxtInternalCD.Text = string.Empty;
                dtTransactionDate.IsReadOnly = cboExchangeBooktype.IsReadOnly = ctxtInternalCD.IsReadOnly = chkReduction.IsReadOnly = false;
                dtTransactionDate.IsEnabled = cboExchangeBooktype.IsEnabled = ctxtInternalCD.IsEnabled = chkReduction.IsEnabled = true;
                // Focus is queued so it lands on the date box after the message box has closed.
                Dispatcher.BeginInvoke(() =>
                {
                    dtTransactionDate.Focus();
                });

            }
        }



        /// <summary>
        /// Checks the bottom-grid quantities against the top-grid shortages before a save and
        /// returns false, after a message, at the first problem. Only ticked settlements whose
        /// GROUPCODE is outside C, NW, O, TW, LB and SR are checked, so when every ticked
        /// settlement is in that set, the method returns true without checking anything.
        /// </summary>
        private bool Validations()
        {
            List<Model.ShortageAllocation> _listT = (List<Model.ShortageAllocation>)this.grdTop.ItemsSource;
            List<Model.ShortageAllocation> lsShortAlloc = (List<Model.ShortageAllocation>)this.grdBottom.ItemsSource;
            // With no bottom rows there is nothing to save, so the check stops here before the
            // settlement list is read.
            if (lsShortAlloc == null)
            {
                MessageHelper.Show("No Data found for Save", "No Data");
                return false;
            }
            // The selected settlements are the combo items with NSelect set, whether ticked by the
            // user or pre-ticked when the settlement master was loaded.
            List<Model.getSettlementMaster> _listSettlement = ((List<Model.getSettlementMaster>)this.cboExchangeBooktype.ItemsSource).Where(p => p.NSelect.Equals(true)).ToList();

            for (int k = 0; k < _listSettlement.Count; k++)
            {
                if (_listSettlement[k].GROUPCODE != "C" && _listSettlement[k].GROUPCODE != "NW" && _listSettlement[k].GROUPCODE != "O" && _listSettlement[k].GROUPCODE != "TW" && _listSettlement[k].GROUPCODE != "LB" && _listSettlement[k].GROUPCODE != "SR")
                {
                    // With a top grid, each top row is matched to bottom rows with the same scrip,
                    // exchange, book type and settlement whose BookType also equals this
                    // settlement's GROUPCODE; a top row with no such rows is skipped.
                    if (_listT != null)
                    {
                        for (int i = 0; i < _listT.Count; i++)
                        {
                            List<Model.ShortageAllocation> li = lsShortAlloc.Where(p => p.cScripcode.Equals(_listT[i].cScripcode) && p.cExchcode.Equals(_listT[i].cExchcode) && p.BookType.Equals(_listT[i].BookType) && p.nVallan.Equals(_listT[i].nVallan) && p.BookType.Equals(_listSettlement[k].GROUPCODE)).ToList();

                            var db = from p in lsShortAlloc
                                     where p.cScripcode.Equals(_listT[i].cScripcode) && p.cExchcode.Equals(_listT[i].cExchcode) && p.BookType.Equals(_listT[i].BookType) && p.nVallan.Equals(_listT[i].nVallan) && p.ProductCode.Equals(_listT[i].ProductCode)
                                     group p by p.cScripcode into g
                                     select new { Summation = g.Sum(p => p.MisMatch) };

                            if (li.Count > 0)
                            {
                                // The four quantities are summed over the matched rows. For
                                // example, rows with nIntSell 20, nIntBuy 20 and nMarketsell 50
                                // give sums of 20, 20, 50 and 0.
                                int iIntBuy = 0, iMktSell = 0, iIntSell = 0, iMktBuy = 0;
                                foreach (Model.ShortageAllocation item in li)
                                {
                                    iIntSell = iIntSell + item.nIntSell;
                                    iMktSell = iMktSell + item.nMarketsell;
                                    iIntBuy = iIntBuy + item.nIntBuy;
                                    iMktBuy = iMktBuy + item.nMarketBuy;
                                }
                                // Rule one: internal buys must equal internal sells. With the sums
                                // 20 and 20 this passes.
                                if (iIntBuy != iIntSell)
                                {
                                    MessageHelper.Show("Internal Shortage Problem for " + _listT[i].ScripName + " on Both Buy and Sell", "Internal Shortage Problem");
                                    return false;
                                }
                                else if (iMktSell != 0 && iMktBuy != 0)
                                {
                                    MessageHelper.Show("Market Shortage Problem for " + _listT[i].ScripName + " on Both Buy and Sell", "Market Shortage Problem");
                                    return false;
                                }
                                else if (iMktSell != 0 && iMktSell != Math.Abs(_listT[i].MisMatch))
                                {
                                    MessageHelper.Show("Market Shortage Allocation Problem for " + _listT[i].ScripName + ". Difference Qty=" + (_listT[i].MisMatch - iMktSell), "Market Shortage Problem");
                                    return false;
                                }
                                else if (iMktBuy != 0 && iMktBuy != Math.Abs(_listT[i].MisMatch))
                                {
                                    MessageHelper.Show("Market Shortage Allocation Problem for " + _listT[i].ScripName + ". Difference Qty=" + (_listT[i].MisMatch + iMktBuy), "Market Shortage Problem");
                                    return false;
                                }
                                else if (Math.Abs((iMktSell + iIntSell) - (iMktBuy + iIntBuy)) != Math.Abs(_listT[i].MisMatch))
                                {
                                    // A zero net passes this row and the checks go on with the
                                    // later rows.
                                    if (Math.Abs((iMktSell + iIntSell) - (iMktBuy + iIntBuy)) == 0)
                                    {
                                        continue;
                                    }
                                    else
                                    {
                                        MessageHelper.Show("Total Internal+Market Shortage cannot be Less than Actual Shortage in " + _listT[i].ScripName, "Shortage Problem");
                                        return false;
                                    }

                                }
                            }
                        }
                    }
                    else
                    {
                        // Without a top grid, the bottom rows are checked one scrip at a time
                        // against rules one and two, and then the net of sells and buys must be
                        // zero.
                        if (lsShortAlloc != null)
                        {

                            // The groups are keyed by scrip code and scrip name, but the rows
                            // counted for each group are picked by scrip code alone.
                            var lscScripGrp = from p in lsShortAlloc
                                              group p by new { p.cScripcode, p.ScripName } into grpclient
                                              select grpclient.Key;


                            foreach (var item in lscScripGrp)
                            {
                                List<Model.ShortageAllocation> li = lsShortAlloc.Where(p => p.cScripcode.Equals(item.cScripcode)).ToList();

                                if (li.Count > 0)
                                {
                                    int iIntBuy = 0, iMktSell = 0, iIntSell = 0, iMktBuy = 0;
                                    foreach (Model.ShortageAllocation item1 in li)
                                    {
                                        iIntSell = iIntSell + item1.nIntSell;
                                        iMktSell = iMktSell + item1.nMarketsell;
                                        iIntBuy = iIntBuy + item1.nIntBuy;
                                        iMktBuy = iMktBuy + item1.nMarketBuy;
                                    }
                                    if (iIntBuy != iIntSell)
                                    {
                                        MessageHelper.Show("Internal Shortage Problem for " + item.ScripName + " on Both Buy and Sell", "Internal Shortage Problem");
                                        return false;
                                    }
                                    else if (iMktSell != 0 && iMktBuy != 0)
                                    {
                                        MessageHelper.Show("Market Shortage Problem for " + item.ScripName + " on Both Buy and Sell", "Market Shortage Problem");
                                        return false;
                                    }
                                    else if (Math.Abs((iMktSell + iIntSell) - (iMktBuy + iIntBuy)) != 0)
                                    {
                                        if (Math.Abs((iMktSell + iIntSell) - (iMktBuy + iIntBuy)) == 0)
                                        {
                                            return true;
                                        }
                                        else
                                        {
                                            MessageHelper.Show("Total Internal+Market Shortage cannot be Less than Actual Shortage in " + item.ScripName, "Shortage Problem");
                                            return false;
                                        }

                                    }
                                }
                            }
                        }
                    }
                }
            }
            // Reached when every checked settlement and row has passed, or when no ticked
            // settlement needed checking.
            return true;
        }

        /// <summary>
        /// Detaches itself and shows the upload error text; the completed handler for this upload
        /// stays attached.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= objUploader_UploadError;
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Runs when the upload finishes and hands the stored file name to the service; the handler
        /// detaches itself first, so a later upload attaches it again to its own Uploader.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            try
            {
                IsLoading = true;

                string ShortageAllocationSummaryCd = string.Empty;
                // The internal code is sent trimmed, or as an empty string when the box is blank
                // or whitespace.
                if (!string.IsNullOrWhiteSpace(ctxtInternalCD.Text))
                    ShortageAllocationSummaryCd = ctxtInternalCD.Text.Trim();

                // A new client replaces the one kept from the load, and the reply handler is
                // attached to this new client.
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                if (OptionName == "brVallanWise1129")
                {
                    loWebSrv.ExportIntMktShortCompleted += new EventHandler<ExportIntMktShortCompletedEventArgs>(loWebSrv_ExportIntMktShortCompleted);
                    // In brVallanWise1129 mode only the uploaded file name is sent and the reply
                    // comes back as a zip stream.
                    loWebSrv.ExportIntMktShortAsync(Convert.ToString(e.ItemInfo.Name), null);
                }
                else
                {
                    loWebSrv.GetShortageXMLFileCompleted += new EventHandler<GetShortageXMLFileCompletedEventArgs>(loWebSrv_GetShortageXMLFileCompleted);
                    // The other mode sends the file name together with lcFunc, the summary name
                    // from the last load, the internal code and the payout date, so all of them
                    // must still hold the values from the load and the click.
                    loWebSrv.GetShortageXMLFileAsync(e.ItemInfo.Name.ToString(), lcFunc, lcSummFile, ShortageAllocationSummaryCd, tdPayoutdate, null);
                }
            }
            catch (Exception Ex)
            {
                // If setting up the call fails, the loading flag is cleared and the error is
                // logged without a message.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the brVallanWise1129 export reply: after an OK prompt it offers a save dialog
        /// and writes the returned zip bytes to the chosen file.
        /// </summary>
        void loWebSrv_ExportIntMktShortCompleted(object sender, ExportIntMktShortCompletedEventArgs e)
        {
            IsLoading = false;
            // Nothing further happens unless DeCompressor.ErrorHandle returns true for the reply's
            // error.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                ErrorWindow.Result exitSave = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OKOnly);

                SaveFileDialog sfd = new SaveFileDialog();
                sfd.DefaultExt = "*.zip";
                sfd.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                sfd.DefaultFileName = "IntShort" + Guid.NewGuid().ToString() + ".zip";
                sfd.FilterIndex = 1;

                // Cancelling the dialog leaves the result unsaved, with no further message.
                if (sfd.ShowDialog() == true)
                {
                    // Closing the BinaryWriter also closes the stream from OpenFile, which
                    // completes the file before it can be opened.
                    BinaryWriter binaryWriter = new BinaryWriter(sfd.OpenFile());
                    binaryWriter.Write(e.Result.ZipStream);
                    binaryWriter.Close();
                    // Choosing OpenFolder passes the saved file's path to
                    // DeCompressor.UnZipFileOpen.
                    ErrorWindow.Result result = MessageHelper.Show("Files saved Successfully", "Saved Completed", MsgBoxBtnType.OpenFolder);
                    if (result == ErrorWindow.Result.OpenFolder)
                        DeCompressor.UnZipFileOpen(@sfd.FileName);
                }
            }
        }

        /// <summary>
        /// Handles the reply for both save and export in the brInternalMa1143 path: a successful
        /// decode shows a saved message when lcFunc is Save, otherwise the first container's bytes
        /// are offered as a zip file.
        /// </summary>
        void loWebSrv_GetShortageXMLFileCompleted(object sender, GetShortageXMLFileCompletedEventArgs e)
        {
            loWebSrv.GetShortageXMLFileCompleted -= loWebSrv_GetShortageXMLFileCompleted;
            IsLoading = false;
            List<Model.ListContainer> loContainer = new List<Model.ListContainer>();
            // A service error or a failed decode ends the handler silently here, apart from
            // anything ErrorHandle itself shows.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out loContainer))
            {
                if (lcFunc == "Save")
                {
                    MessageHelper.Show("Data Saved Successfully");
                }
                else
                {
                    // The export bytes come from the first container only; a null ListItem means
                    // the service sent no records.
                    byte[] myBytes = loContainer[0].ListItem;
                    if (myBytes != null)
                    {
                        ErrorWindow.Result exitSave = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OKOnly);
                        try
                        {
                            SaveFileDialog sfd = new SaveFileDialog();
                            sfd.DefaultExt = "*.zip";
                            sfd.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                            sfd.DefaultFileName = "ShortageAllocation" + Guid.NewGuid().ToString() + ".zip";
                            sfd.FilterIndex = 1;

                            if (sfd.ShowDialog() == true)
                            {
                                BinaryWriter binaryWriter = new BinaryWriter(sfd.OpenFile());
                                binaryWriter.Write(myBytes);
                                binaryWriter.Close();
                                ErrorWindow.Result result = MessageHelper.Show("Files saved Successfully", "Saved Completed", MsgBoxBtnType.OpenFolder);
                                if (result == ErrorWindow.Result.OpenFolder)
                                    DeCompressor.UnZipFileOpen(@sfd.FileName);

                                // After a saved export file the inputs are unlocked, so a new date
                                // or settlement can be chosen without Cancel.
                                dtTransactionDate.IsEnabled = cboExchangeBooktype.IsEnabled = ctxtInternalCD.IsEnabled = chkReduction.IsEnabled = true;
                            }
                        }
                        catch (Exception f)
                        {
                            // Errors from the dialog or the file write are shown as a message
                            // titled Error.
                            MessageHelper.Show(f.Message, "Error");
                        }
                    }
                    else
                        MessageHelper.Show("File do not have any record");
                }
            }
        }



        /// <summary>
        /// Shared exit for every refresh path that has no ticked settlement: it clears the loading
        /// flag that RefreshClick set and asks for a settlement.
        /// </summary>
        private void callMessage()
        {
            IsLoading = false;
            MessageHelper.Show("Please Select the Settlement.");
        }
        #endregion

        #region CRUDClick

        /// <summary>
        /// Starts a load. Both grids are cleared first, so a failed or empty reply leaves them
        /// empty. Only the first ticked settlement's exchange, group and settlement number are
        /// sent, alongside the filter string built from all ticked settlements.
        /// </summary>
        private void RefreshClick()
        {
            IsLoading = true;
            string planPayoutDt = string.Empty;
            string payoutdt = string.Empty;
            this.grdTop.ItemsSource = grdBottom.ItemsSource = null;

            loWebSrv = ServiceFactory.CreateDayToDayClient();

            string strToPass = GetDetails();
            // Replace is literal and changes every occurrence, so any text in the filter string
            // that matches Sauda.Exchcode, Sauda.Egroup or Sauda.Vallan is turned into the
            // clearing column name.
            strToPass = strToPass.Replace("Sauda.Exchcode", "Sauda.cClearexchcode");
            strToPass = strToPass.Replace("Sauda.Egroup", "Sauda.cClearbooktypecode");
            strToPass = strToPass.Replace("Sauda.Vallan", "Sauda.nClearvallan");

            // With no settlement list loaded, nothing is requested and the user is asked to pick a
            // settlement.
            if (cboExchangeBooktype.ItemsSource != null)
            {
                List<Model.getSettlementMaster> lisSettlement = (List<Model.getSettlementMaster>)this.cboExchangeBooktype.ItemsSource;
                List<Model.getSettlementMaster> lisTemp = lisSettlement.Where(j => j.NSelect).ToList();
                if (OptionName == "brVallanWise1129")
                {

                    if (lisTemp != null && lisTemp.Count > 0)
                    {
                        // The payout date is taken before the request so it is ready for a later
                        // Save or Export.
                        tdPayoutdate = lisTemp[0].PAYOUT_DATE_S;
                        loWebSrv.getInterMktShortCompleted += new EventHandler<getInterMktShortCompletedEventArgs>(loWebSrv_getInterMktShortCompleted);
                        loWebSrv.getInterMktShortAsync(strToPass, lisTemp[0].EXCHCODE, lisTemp[0].GROUPCODE, lisTemp[0].VALLAN, null);
                    }
                    else
                        callMessage();
                }
                else
                {
                    // A blank internal code loads straight away; a typed code is first checked
                    // through GetInternalCodeAsync, whose handler then makes the same
                    // ShortageAllocationAsync call.
                    if (string.IsNullOrEmpty(ctxtInternalCD.Text))
                    {
                        if (lisTemp.Count > 0)
                        {
                            tdPayoutdate = lisTemp[0].PAYOUT_DATE_S;
                            loWebSrv.ShortageAllocationCompleted += new EventHandler<ShortageAllocationCompletedEventArgs>(loWebSrv_ShortageAllocationCompleted);
                            // Convert.ToInt32 of the nullable tick gives 1 for ticked and 0 for
                            // unticked or null; the internal code is sent as typed, untrimmed, and
                            // the request time is the current local time.
                            loWebSrv.ShortageAllocationAsync(strToPass, lisTemp[0].EXCHCODE, lisTemp[0].GROUPCODE, lisTemp[0].VALLAN, Convert.ToInt32(chkReduction.IsChecked), ctxtInternalCD.Text, string.Empty, System.DateTime.Now, null);
                        }
                        else
                            callMessage();
                    }
                    else
                    {
                        // Another new client replaces the one made at the top of this method
                        // before the lookup starts.
                        loWebSrv = ServiceFactory.CreateDayToDayClient();
                        loWebSrv.GetInternalCodeCompleted += new EventHandler<GetInternalCodeCompletedEventArgs>(loWebSrv_GetInternalCodeCompleted);
                        loWebSrv.GetInternalCodeAsync(ctxtInternalCD.Text.Trim(), null);
                    }
                }
            }
            else
                callMessage();
        }

        /// <summary>
        /// Checks the typed internal code against the lookup reply before loading. A failed reply
        /// or decode reports that the code does not exist; a first row whose CTERMCODE differs from
        /// the trimmed code reports the mismatch.
        /// </summary>
        void loWebSrv_GetInternalCodeCompleted(object sender, GetInternalCodeCompletedEventArgs e)
        {
            IsLoading = false;
            List<Model.ShortageAllocation> _ListtbStockMaster = new List<Model.ShortageAllocation>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<Model.ShortageAllocation>>(e.Result, out _ListtbStockMaster))
            {
                if (_ListtbStockMaster[0].CTERMCODE.Equals(ctxtInternalCD.Text.Trim()))
                {
                    // The filter string is rebuilt with the same three column renames as in
                    // RefreshClick, so both load paths send the same request.
                    string strToPass = GetDetails();
                    strToPass = strToPass.Replace("Sauda.Exchcode", "Sauda.cClearexchcode");
                    strToPass = strToPass.Replace("Sauda.Egroup", "Sauda.cClearbooktypecode");
                    strToPass = strToPass.Replace("Sauda.Vallan", "Sauda.nClearvallan");
                    List<Model.getSettlementMaster> lisSettlement = (List<Model.getSettlementMaster>)this.cboExchangeBooktype.ItemsSource;
                    List<Model.getSettlementMaster> lisTemp = lisSettlement.Where(j => j.NSelect).ToList();
                    // With no ticked settlement the method stops here without a message, and the
                    // loading flag stays cleared.
                    if (lisTemp.Count > 0)
                    {
                        IsLoading = true;
                        loWebSrv.ShortageAllocationCompleted += new EventHandler<ShortageAllocationCompletedEventArgs>(loWebSrv_ShortageAllocationCompleted);
                        // tdPayoutdate is taken from the first selected settlement for save and
                        // export.
                        tdPayoutdate = lisTemp[0].PAYOUT_DATE_S;
                        loWebSrv.ShortageAllocationAsync(strToPass, lisTemp[0].EXCHCODE, lisTemp[0].GROUPCODE, lisTemp[0].VALLAN, Convert.ToInt32(chkReduction.IsChecked), ctxtInternalCD.Text, string.Empty, System.DateTime.Now, null);
                    }
                }
                else
                    MessageHelper.Show("Terminal Code and Back Office Code has to be same.");
            }
            else
                MessageHelper.Show("Internal Client Code does not exist in the Client master.");
        }

        /// <summary>
        /// Fills both grids from the ShortageAllocation reply; the detach stops a later load on the
        /// same client from running this handler twice.
        /// </summary>
        void loWebSrv_ShortageAllocationCompleted(object sender, ShortageAllocationCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.ShortageAllocationCompleted -= loWebSrv_ShortageAllocationCompleted;
            List<Model.ListContainer> _ListtbStockMaster = new List<Model.ListContainer>();
            List<Model.ShortageAllocation> _ListTop = new List<Model.ShortageAllocation>();
            List<Model.ShortageAllocation> _ListBottom = new List<Model.ShortageAllocation>();


            // The reply is a list of containers: index 1 holds the top rows and index 0 the bottom
            // rows.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _ListtbStockMaster, true))
            {
                // Keeps the reply's ZipName without its .txt part, for example abc.txt becomes
                // abc, to send back later with GetShortageXMLFile.
                lcSummFile = e.Result.ZipName.Replace(".txt", "");
                _ListTop = DeCompressor.Execute<List<Model.ShortageAllocation>>(_ListtbStockMaster[1].ListItem);
                _ListBottom = DeCompressor.Execute<List<Model.ShortageAllocation>>(_ListtbStockMaster[0].ListItem);

                // Each grid gets its list only when the list has rows, and null otherwise;
                // ExportClick, SaveClick and Validations treat a non-null ItemsSource as having at
                // least one row.
                if (_ListTop.Count == 0 && _ListBottom.Count == 0)
                {
                    MessageHelper.Show("No Details Exist for the Criteria Selected by You.");
                    grdTop.ItemsSource = null;
                    grdBottom.ItemsSource = null;
                }
                else
                {
                    if (_ListTop.Count > 0)
                        grdTop.ItemsSource = _ListTop;
                    else
                        grdTop.ItemsSource = null;

                    if (_ListBottom.Count > 0)
                    {
                        grdBottom.ItemsSource = _ListBottom;
                        // When the reduction box is ticked, the four quantity columns (indexes 8
                        // to 11) become editable at once, matching what
                        // chkReduction_EditValueChanged does on a later toggle.
                        if (chkReduction.IsChecked.Value)
                        {
                            ((GridColumn)grdBottom.Columns[10]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            ((GridColumn)grdBottom.Columns[8]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            ((GridColumn)grdBottom.Columns[11]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            ((GridColumn)grdBottom.Columns[9]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                    }
                    else
                    {
                        grdBottom.ItemsSource = null;
                    }

                    // The first RoleButton entry, converted to bool, decides whether Save is
                    // enabled; Refresh is enabled whenever data arrived.
                    bool exportToExl = Convert.ToBoolean(e.RoleButton[0]);

                    navCrud.EnableButton(ButtonType.Save, exportToExl);
                    navCrud.EnableButton(ButtonType.RefreshData, true);

                    // Inputs are locked after a successful load so the grids keep matching the
                    // date, settlements and internal code they came from; Cancel in SaveClick or a
                    // saved export file unlocks them.
                    dtTransactionDate.IsEnabled = cboExchangeBooktype.IsEnabled = ctxtInternalCD.IsEnabled = chkReduction.IsEnabled = false;
                }
            }
        }



        /// <summary>
        /// Handles the brVallanWise1129 load: only the bottom list comes back, at container index
        /// 0. The date box is re-enabled at once, and Save (per role flag), Refresh and Upload are
        /// enabled after a non-empty reply.
        /// </summary>
        void loWebSrv_getInterMktShortCompleted(object sender, getInterMktShortCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getInterMktShortCompleted -= loWebSrv_getInterMktShortCompleted;
            dtTransactionDate.IsEnabled = true;
            List<Model.ListContainer> _ListtbStockMaster = new List<Model.ListContainer>();
            List<Model.ShortageAllocation> _ListBottom = new List<Model.ShortageAllocation>();


            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _ListtbStockMaster, true))
            {
                _ListBottom = DeCompressor.Execute<List<Model.ShortageAllocation>>(_ListtbStockMaster[0].ListItem);

                if (_ListBottom.Count == 0)
                {
                    MessageHelper.Show("No Details Exist for the Criteria Selected by You.");
                    grdTop.ItemsSource = null;
                    grdBottom.ItemsSource = null;
                }
                else
                {

                    if (_ListBottom.Count > 0)
                    {
                        grdBottom.ItemsSource = _ListBottom;

                    }
                    else
                    {
                        grdBottom.ItemsSource = null;
                    }

                    bool exportToExl = Convert.ToBoolean(e.RoleButton[0]);

                    navCrud.EnableButton(ButtonType.Save, exportToExl);
                    navCrud.EnableButton(ButtonType.RefreshData, true);
                    navCrud.EnableButton(ButtonType.Upload, true);
                }
            }
        }



        /// <summary>
        /// Steers the cursor across the bottom grid's quantity columns. iMisMatch is filled with
        /// the number of top rows sharing the focused row's scrip code; when it is not negative and
        /// the cell just left is nIntSell, the cursor moves to nIntBuy.
        /// </summary>
        private void grvBottom_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            if (grdBottom.ItemsSource != null || this.grdTop.ItemsSource != null)
            {
                Model.ShortageAllocation obj = e.Source.FocusedRow as Model.ShortageAllocation;
                int iMisMatch = 0;
                if (obj != null && grdTop.ItemsSource != null)
                {
                    List<Model.ShortageAllocation> _listTop = grdTop.ItemsSource as List<Model.ShortageAllocation>;
                    iMisMatch = _listTop.Where(p => p.cScripcode.Equals(obj.cScripcode)).Select(p => p.MisMatch).Count();
                }

                if (iMisMatch < 0)
                {
                    if (e.OldColumn != null && e.OldColumn.FieldName.Equals("nIntBuy"))
                        grdBottom.CurrentColumn = grdBottom.Columns["cExchcode"];
                }
                else
                {
                    if (e.OldColumn != null && e.OldColumn.FieldName.Equals("nIntSell"))
                        grdBottom.CurrentColumn = grdBottom.Columns["nIntBuy"];
                }
            }
        }

        /// <summary>
        /// Clicking the nMarketBuy header offers to zero that column on every bottom row. The list
        /// objects are changed in place, then the edit is committed and RefreshData makes the grid
        /// show the new values.
        /// </summary>
        private void grvBottom_ColumnHeaderClick(object sender, ColumnHeaderClickEventArgs e)
        {
            if (e.Column.FieldName.Equals("nMarketBuy"))
            {
                ErrorWindow.Result ExitButton = MessageHelper.Show("Do You Want to Clear all Values ?", "Market Buy Shortage", MsgBoxBtnType.YesNo);
                if (ExitButton == ErrorWindow.Result.Yes)
                {
                    List<Model.ShortageAllocation> _listT = (List<Model.ShortageAllocation>)this.grdBottom.ItemsSource;
                    _listT.ForEach(x => x.nMarketBuy = 0);
                    this.grdBottom.ItemsSource = _listT;
                    grvBottom.CommitEditing();
                    grdBottom.RefreshData();
                }
            }
        }



        /// <summary>
        /// Keeps the two grids on the same scrip: it focuses the first row in Grid2 whose
        /// cScripcode equals that of Grid1's focused row. Setting the focus raises Grid2's own
        /// FocusedRowChanged, so the two handlers below call each other in turn.
        /// </summary>
        private void subFocusGridRow(GridControl Grid1, GridControl Grid2)
        {
            if (Grid1 != null && Grid2 != null)
            {
                if (Grid2 != null && Grid2.VisibleRowCount != 0)
                {
                    // Row handles 0 to VisibleRowCount - 1 are scanned and the loop stops at the
                    // first match; when there is no match, Grid2's focus is left as it was.
                    for (int i = 0; i < Grid2.VisibleRowCount; i++)
                    {
                        string cg1 = Convert.ToString(Grid1.GetCellValue(Grid1.View.FocusedRowHandle, "cScripcode"));
                        string cg2 = Convert.ToString(Grid2.GetCellValue(i, "cScripcode"));
                        if (Grid1.VisibleRowCount > 0 && cg1 == cg2)
                        {
                            Grid2.View.FocusedRowHandle = i;
                            break;
                        }
                    }
                }

            }
        }

        private void grvTop_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            subFocusGridRow(grdTop, grdBottom);
        }

        private void grvBottom_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            subFocusGridRow(grdBottom, grdTop);
        }

        /// <summary>
        /// Rejects negative quantities in the focused bottom row. After any of the four quantity
        /// fields changes, all four are read from the focused row; if any is negative a message is
        /// shown, and only when it returns Yes the first negative field, in the order nMarketsell,
        /// nMarketBuy, nIntSell, nIntBuy, is set back to 0 and its editor reopened.
        /// </summary>
        private void grvBottom_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (grvBottom != null)
            {
                string FieldName = ((GridColumn)(e.Column)).FieldName;

                int iIntBuy = 0;
                int iMktSell = 0;
                int iIntSell = 0;
                int iMktBuy = 0;

                if (FieldName.Equals("nMarketsell") || FieldName.Equals("nMarketBuy") || FieldName.Equals("nIntSell") || FieldName.Equals("nIntBuy"))
                {
                    // Convert.ToInt32 turns a null cell into 0, so an empty cell counts as zero
                    // here.
                    iMktSell = Convert.ToInt32(grdBottom.GetCellValue(grdBottom.View.FocusedRowHandle, "nMarketsell"));
                    iMktBuy = Convert.ToInt32(grdBottom.GetCellValue(grdBottom.View.FocusedRowHandle, "nMarketBuy"));
                    iIntSell = Convert.ToInt32(grdBottom.GetCellValue(grdBottom.View.FocusedRowHandle, "nIntSell"));
                    iIntBuy = Convert.ToInt32(grdBottom.GetCellValue(grdBottom.View.FocusedRowHandle, "nIntBuy"));

                    if (iMktSell < 0 || iMktBuy < 0 || iIntSell < 0 || iIntBuy < 0)
                    {
                        ErrorWindow.Result ExitButton = MessageHelper.Show("Negative Values are not Allowed.");
                        if (ExitButton == ErrorWindow.Result.Yes)
                        {
                            if (iMktSell < 0)
                            {
                                this.grdBottom.SetCellValue(e.RowHandle, "nMarketsell", 0);
                                // The editor is reopened through the dispatcher so it opens after
                                // the current cell change has finished.
                                this.Dispatcher.BeginInvoke(() =>
                                {
                                    this.grvBottom.ShowEditor("nMarketsell");
                                });
                            }
                            else if (iMktBuy < 0)
                            {
                                this.grdBottom.SetCellValue(e.RowHandle, "nMarketBuy", 0);
                                this.Dispatcher.BeginInvoke(() =>
                                {
                                    this.grvBottom.ShowEditor("nMarketBuy");
                                });
                            }
                            else if (iIntSell < 0)
                            {
                                this.grdBottom.SetCellValue(e.RowHandle, "nIntSell", 0);
                                this.Dispatcher.BeginInvoke(() =>
                                {
                                    this.grvBottom.ShowEditor("nIntSell");
                                });
                            }
                            else if (iIntBuy < 0)
                            {
                                this.grdBottom.SetCellValue(e.RowHandle, "nIntBuy", 0);
                                this.Dispatcher.BeginInvoke(() =>
                                {
                                    this.grvBottom.ShowEditor("nIntBuy");
                                });
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Turns editing of the bottom-grid columns at indexes 8 to 11 on or off with the tick; in
        /// the brInternalMa1143 layout these are the four shortage quantity columns.
        /// </summary>
        private void chkReduction_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (chkReduction.IsChecked.Value)
            {
                ((GridColumn)grdBottom.Columns[10]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                ((GridColumn)grdBottom.Columns[8]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                ((GridColumn)grdBottom.Columns[11]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                ((GridColumn)grdBottom.Columns[9]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            else
            {
                ((GridColumn)grdBottom.Columns[10]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                ((GridColumn)grdBottom.Columns[8]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                ((GridColumn)grdBottom.Columns[11]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                ((GridColumn)grdBottom.Columns[9]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
        }

        /// <summary>
        /// Rewrites the combo text from the ticked settlements as EXCHCODE,GROUPNAME,VALLAN
        /// followed by a semicolon and a space for each. For example, two ticked rows give
        /// "A,G1,12; B,G2,7; ". With none ticked, the text is cleared.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            List<Model.getSettlementMaster> _list = (List<Model.getSettlementMaster>)this.cboExchangeBooktype.ItemsSource;
            if (_list != null)
            {
                List<Model.getSettlementMaster> s = _list.Where(p => p.NSelect.Equals(true)).ToList();
                if (s != null && s.Count > 0)
                {
                    string _getText = string.Empty;
                    for (int i = 0; i < s.Count; i++)
                        _getText += string.Format("{0},{1},{2}; ", s[i].EXCHCODE, s[i].GROUPNAME, s[i].VALLAN);
                    this.cboExchangeBooktype.Text = _getText;
                    if (_getText.Length > 0)
                        _getText = _getText.Substring(0, _getText.Length - 2);
                }
                else
                    this.cboExchangeBooktype.Text = string.Empty;
            }
        }

        #endregion

        /// <summary>
        /// Reloads the settlement master when leaving the date box, unless the loaded list already
        /// holds an NM, NN or RN settlement whose OP_DATE equals the entered date. This keeps the
        /// user's ticks when the date has not changed and fetches a fresh list when it has.
        /// </summary>
        private void dtTransactionDate_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {

                if (this.cboExchangeBooktype.ItemsSource != null)
                {
                    List<Model.getSettlementMaster> _list = (List<Model.getSettlementMaster>)this.cboExchangeBooktype.ItemsSource;
                    // OP_DATE is compared with the date part only, so the time in the date box
                    // does not affect the match.
                    int iCount = _list.Where((Model.getSettlementMaster p) => p.OP_DATE.Equals(dtTransactionDate.DateTime.Date)
                        && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                    if (iCount == 0)
                        CallSettlementDetails();
                }
                else
                    CallSettlementDetails();
            }
            catch (Exception x)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(x.Message, x.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// In the brInternalMa1143 mode the date must first pass Helper.DateCheck against the
        /// company's start and end dates, and the lookup is skipped when it fails. The settlement
        /// master is then requested for the transaction date with fixed other arguments.
        /// </summary>
        private void CallSettlementDetails()
        {
            try
            {
                if (OptionName == "brInternalMa1143")
                    if (!Helper.DateCheck(dtTransactionDate, dtTransactionDate, CurrentCompany.Startdate, CurrentCompany.Enddate, null))
                        return;

                IsLoading = true;
                loMainWebSrv = ServiceFactory.CreateMainReportsClient();
                // The handler is attached to a freshly created client each time and removes itself
                // when the reply arrives.
                loMainWebSrv.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
                loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, dtTransactionDate.DateTime);

            }
            catch (Exception x)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(x.Message, x.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the settlement combo. Only SEGMENTPERMITTED C rows are kept, the listed group
        /// codes are pre-ticked and the combo text is built as in cboExchangeBooktype_PopupClosed;
        /// focus then goes to the combo, or back to the date box when nothing was ticked.
        /// </summary>
        void loWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            IsLoading = false;
            List<Model.getSettlementMaster> lSettlementMaster = new List<Model.getSettlementMaster>();

            loMainWebSrv.getSettlementmasterCompleted -= loWebSrv_getSettlementmasterCompleted;
            try
            {
                // A service error is shown here and ends the handler, so ErrorHandle below only
                // ever sees a null error.
                if (e.Error != null)
                {
                    MessageHelper.Show(e.Error.Message, "Message Box", dtTransactionDate);
                    return;
                }

                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<Model.getSettlementMaster>>(e.Result, out lSettlementMaster, true))
                {
                    if (lSettlementMaster.Count > 0)
                    {
                        // The filter runs only when the reply had rows; an empty reply leaves the
                        // combo's earlier list and text untouched.
                        lSettlementMaster = lSettlementMaster.Where(p => p.SEGMENTPERMITTED.Equals("C")).ToList();
                        cboExchangeBooktype.ItemsSource = lSettlementMaster;

                        // The combo already holds these same objects, so setting NSelect here
                        // ticks them in the combo as well.
                        for (int i = 0; i < lSettlementMaster.Count; i++)
                            if (lSettlementMaster[i].GROUPCODE == "NN" || lSettlementMaster[i].GROUPCODE == "RN" || lSettlementMaster[i].GROUPCODE == "NW"
                                || lSettlementMaster[i].GROUPCODE == "NM" || lSettlementMaster[i].GROUPCODE == "C" || lSettlementMaster[i].GROUPCODE == "AF"
                                || lSettlementMaster[i].GROUPCODE == "TN" || lSettlementMaster[i].GROUPCODE == "TW" || lSettlementMaster[i].GROUPCODE == "TM"
                                || lSettlementMaster[i].GROUPCODE == "O")
                                lSettlementMaster[i].NSelect = true;

                        List<Model.getSettlementMaster> lisTemp = lSettlementMaster.Where(p => p.NSelect.Equals(true)).ToList();

                        if (lisTemp.Count > 0)
                        {
                            string sCboString = string.Empty;
                            for (int i = 0; i < lisTemp.Count; i++)
                                sCboString += string.Format("{0},{1},{2}; ",
                                   lisTemp[i].EXCHCODE, lisTemp[i].GROUPNAME, lisTemp[i].VALLAN);
                            this.cboExchangeBooktype.Text = sCboString;
                            if (sCboString.Length > 0)
                                sCboString = sCboString.Substring(0, sCboString.Length - 2);

                            // Focus moves to the combo so the pre-ticked list can be reviewed
                            // before Refresh.
                            Dispatcher.BeginInvoke(() =>
                            {
                                cboExchangeBooktype.Focus();
                            });
                        }
                        else
                        {
                            this.cboExchangeBooktype.Text = string.Empty;
                            Dispatcher.BeginInvoke(() =>
                            {
                                dtTransactionDate.Focus();
                            });
                        }
                    }
                }
                else
                {
                    // A failed decode empties the combo, and the next RefreshClick then asks for a
                    // settlement.
                    this.cboExchangeBooktype.ItemsSource = null;
                    Dispatcher.BeginInvoke(() =>
                    {
                        dtTransactionDate.Focus();
                    });
                }
            }
            catch (Exception f)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(f.Message, f.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Members
        /// <summary>
        /// The title follows the mode: brVallanWise1129 gets the shorter title, every other
        /// OptionName the allocation title.
        /// </summary>
        public string GetTitle()
        {
            string sControlTitle = string.Empty;
            if (OptionName == "brVallanWise1129")
                sControlTitle = "Internal Market Shortage";
            else
                sControlTitle = "Internal - Market Shortage Allocation";

            return sControlTitle;
        }

        /// <summary>
        /// The date box is the control the base control focuses by default, the same one the
        /// constructor focuses.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtTransactionDate; }
        }
        #endregion
        #region IDisposable Members
        /// <summary>
        /// Releases the screen: grid and editor events are detached, the uploader and service
        /// clients are unhooked and aborted, and fields and controls are set to null. The grid and
        /// combo ItemsSource values are cleared before the controls themselves are nulled, because
        /// that step still needs the controls.
        /// </summary>
        public void Dispose()
        {
            //Events
            grvTop.FocusedRowChanged -= new FocusedRowChangedEventHandler(grvTop_FocusedRowChanged);
            grvBottom.FocusedRowChanged -= new FocusedRowChangedEventHandler(grvBottom_FocusedRowChanged);
            grvBottom.CellValueChanged -= new CellValueChangedEventHandler(grvBottom_CellValueChanged);
            this.cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
            chkReduction.EditValueChanged -= new EditValueChangedEventHandler(chkReduction_EditValueChanged);
            dtTransactionDate.LostFocus -= new System.Windows.RoutedEventHandler(this.dtTransactionDate_LostFocus);
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                objUploader.UploadError -= objUploader_UploadError;
                objUploader = null;
            }
            //Webservices
            if (loWebSrv != null)
            {
                // The client is aborted before its handlers are removed, and only the client held
                // in loWebSrv is reached.
                loWebSrv.Abort();
                loWebSrv.GetInternalCodeCompleted -= loWebSrv_GetInternalCodeCompleted;
                loWebSrv.GetShortageXMLFileCompleted -= loWebSrv_GetShortageXMLFileCompleted;
                loWebSrv.ShortageAllocationCompleted -= loWebSrv_ShortageAllocationCompleted;
                loWebSrv.ExportIntMktShortCompleted -= loWebSrv_ExportIntMktShortCompleted;
                loWebSrv.getInterMktShortCompleted -= loWebSrv_getInterMktShortCompleted;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            //Variables
            loWebSrv = null;
            lcScripCode = null;
            objUploader = null;
            OptionName = null;
            CurrCRUDState = null;

            if (loMainWebSrv != null)
            {
                loMainWebSrv.Abort();
                loMainWebSrv.getSettlementmasterCompleted -= loWebSrv_getSettlementmasterCompleted;
            }
            loMainWebSrv = null;

            // Clearing the sources drops the grids' and combo's references to the loaded lists.
            this.cboExchangeBooktype.ItemsSource = grdTop.ItemsSource = grdBottom.ItemsSource = null;

            //LayoutControls
            layoutTop = null;
            dtTransactionDate = null;
            navCrudOK = null;
            cboExchangeBooktype = null;
            lcAcccode = null;
            chkReduction = null;
            ctxtInternalCD = null;
            navCrud = null;
            grdTop = null;
            grvTop = null;
            grdBottom = null;
            grvBottom = null;
            Content = null;

            DataContext = null;
            LayoutRoot = null;
        }
        #endregion
    }
}
