using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using Model;
using AppControls;
using DevExpress.Data;
using System.Reflection;
using DevExpress.Xpf.Printing;
using System.IO;
using System.ComponentModel;
using System.Windows;
using DevExpress.Xpf.Editors.Validation;
using FenraTo.LDErrorWriter;
using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;
using FenraTo.SystemSupportProxy;

namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for NBFCValuation.xaml
    /// </summary>
    public partial class NBFCValuation : BaseControl
    {

        /// <summary>
        /// Completion handler for the MTF export call. It clears the busy flag first, so the
        /// loading state ends whatever the outcome. It then unpacks up to four row lists into the
        /// secondary grids and lets the user save the zip bytes that came back in e.Result.
        /// </summary>
        void SysSupportSrv_ExportSebiMTFDetailsCompleted(object sender, ExportSebiMTFDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            // Everything below, including the save dialog, runs only when ErrorHandle accepts
            // e.Error.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                List<ListContainer> lstGrid = new List<ListContainer>();
                // e.loGrid is unpacked into containers, and each container's ListItem is unpacked
                // again into the row type of its own grid.
                if (DeCompressor.Execute<List<ListContainer>>(e.loGrid, e.Error, out lstGrid))
                {
                    if (lstGrid != null && lstGrid.Count > 0)
                    {
                        // The position in the list decides the grid: 0 collateral, 1 ledger, 2 FDR
                        // collateral, 3 opening date. grOpDt reuses the sebiCollateral row type.
                        grSebiCollateral.ItemsSource = DeCompressor.Execute<List<sebiCollateral>>(lstGrid[0].ListItem, "");
                        if (lstGrid.Count >= 1)
                        {
                            grSebiLedger.ItemsSource = DeCompressor.Execute<List<sebiLedger>>(lstGrid[1].ListItem, "");
                            grFDRCollateral.ItemsSource = DeCompressor.Execute<List<sebiFdrCollateral>>(lstGrid[2].ListItem, "");
                            grOpDt.ItemsSource = DeCompressor.Execute<List<sebiCollateral>>(lstGrid[3].ListItem, "");
                        }
                    }
                }

                // The zip save is attempted whether or not the grid lists could be unpacked.
                try
                {
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.DefaultExt = "*.Zip";
                    dialog.Filter = "All files (*.Zip)|*.Zip";
                    string zipName = e.Result.ZipName;
                    // The server-side name is turned into a zip name, so "Report.csv" becomes
                    // "Report.zip". Replace changes every ".csv" in the name, not only the ending.
                    zipName = zipName.Replace(".csv", ".zip");
                    dialog.DefaultFileName = zipName;


                    //save to file
                    BinaryWriter w;
                    // ShowDialog returns a nullable bool, and only an explicit true writes the
                    // file. Cancel or null leaves nothing on disk.
                    if (dialog.ShowDialog() == true)
                    {
                        // The raw ZipStream bytes are written to the stream the dialog opened.
                        // Close flushes them and releases the file before the user can open it.
                        w = new BinaryWriter(dialog.OpenFile());
                        w.Write(e.Result.ZipStream);
                        w.Close();
                        MsgBoxBtnType oBtnType = MsgBoxBtnType.OkOpenFolder;
                        ErrorWindow.Result Msg = AppControls.MessageHelper.Show("Zip File Downloaded Successfully ", "Export Completed", oBtnType);
                        // Choosing OpenFolder passes the saved path to UnZipFileOpen.
                        if (Msg == AppControls.ErrorWindow.Result.OpenFolder)
                            DeCompressor.UnZipFileOpen(dialog.FileName);
                    }
                }
                catch (Exception ex)
                {
                    // A failure in the dialog or the write only shows the message. The grids
                    // filled above stay populated.
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
        }

        #region Excel
        /// <summary>
        /// Exports only when grNBFCVal has a source. Each option differs only in the header text
        /// and the file/sheet names passed to the exporter, except the SEBI MTF option, which may
        /// export five grids into separate sheets. An OptionName not listed here still logs history
        /// but exports nothing.
        /// </summary>
        private void ExportExcel()
        {
            // IsLoading is set before the null check and cleared again once the export, or the
            // empty-grid check, is done.
            IsLoading = true;
            if (grNBFCVal.ItemsSource != null)
            {
                // The history call is fired asynchronously and not awaited, so the export goes
                // ahead even if logging fails or is slow.
                CallOptionHistory(OptionName);
                dGrid = grNBFCVal;
                string strTableFilename = string.Empty;
                if (OptionName == "brGeneralDed1875")
                {
                    Cursor = Cursors.Wait;
                    string HeaderText = string.Empty;
                    // Header segments are separated by '|'. The SEBI quarterly option below
                    // appends a second segment the same way.
                    HeaderText = "NBFC Eligible Companies for the Financial Year : " + CurrentCompany.FinancialYear + "|";//|table 1
                    string strNote = string.Empty;
                    string strValues = string.Empty;
                    // The same string is passed as file name and sheet name, followed by the
                    // header, the company's Telnofen value, an empty note and values, and the
                    // configured Excel version.
                    strTableFilename = TalteTra.ExportToExcel.ExportDataGrid(grNBFCVal, "NBFCValuation", "NBFCValuation", HeaderText, CurrentCompany.Telnofen, strNote, strValues, AppResources.XLVersion);
                    Cursor = Cursors.Arrow;
                }
                else if (OptionName == "brAddonUtili1225")
                {
                    Cursor = Cursors.Wait;
                    string HeaderText = string.Empty;
                    HeaderText = "Market Rate Insert for the Financial Year : " + CurrentCompany.FinancialYear + "|";//|table 1
                    string strNote = string.Empty;
                    string strValues = string.Empty;
                    strTableFilename = TalteTra.ExportToExcel.ExportDataGrid(grNBFCVal, "MarketRateInsert", "MarketRateInsert", HeaderText, CurrentCompany.Telnofen, strNote, strValues, AppResources.XLVersion);
                    Cursor = Cursors.Arrow;
                }
                else if (OptionName == "brSEBIQtrlyR2491")
                {
                    Cursor = Cursors.Wait;
                    string HeaderText = string.Empty;
                    HeaderText = "SEBI Qtrly Summary Report for the Financial Year : " + CurrentCompany.FinancialYear + "|";//|table 1
                    // Appends the criteria as a second header segment. For example, criteria text
                    // "Ignore Zero Balance" gives "...Financial Year : X|Selection Criteria :
                    // Ignore Zero Balance|".
                    HeaderText = HeaderText + string.Format("Selection Criteria : {0}|", ccboCriteria.Text);
                    string strNote = string.Empty;
                    string strValues = string.Empty;
                    strTableFilename = TalteTra.ExportToExcel.ExportDataGrid(grNBFCVal, "SEBIQtrlySum", "SEBIQtrlySum", HeaderText, CurrentCompany.Telnofen, strNote, strValues, AppResources.XLVersion);
                    Cursor = Cursors.Arrow;
                }
                else if (OptionName == "brGeneralDed114")
                {
                    Cursor = Cursors.Wait;
                    string HeaderText = string.Empty;
                    HeaderText = "Strike Price Modification for the Financial Year : " + CurrentCompany.FinancialYear + "|";//|table 1
                    string strNote = string.Empty;
                    string strValues = string.Empty;
                    strTableFilename = TalteTra.ExportToExcel.ExportDataGrid(grNBFCVal, "StkPriceMod", "StkPriceMod", HeaderText, CurrentCompany.Telnofen, strNote, strValues, AppResources.XLVersion);
                    Cursor = Cursors.Arrow;
                }
                else if (OptionName == "brexpindfl2541")
                {
                    Cursor = Cursors.Wait;
                    string HeaderText = string.Empty;
                    HeaderText = "SEBI MTF Details for the Financial Year : " + CurrentCompany.FinancialYear + "|";//|table 1
                    string strNote = string.Empty;
                    string strValues = string.Empty;
                    // Multi-sheet export is used as soon as any one secondary grid has data. Empty
                    // grids are still passed along in that case.
                    if (grSebiCollateral.ItemsSource != null
                      || grSebiLedger.ItemsSource != null
                    || grFDRCollateral.ItemsSource != null
                    || grOpDt.ItemsSource != null)
                    {
                        // The grid list and lstWsName are built in the same order, so grids[i] is
                        // written to the sheet named lstWsName[i]. Reordering one without the
                        // other mislabels the sheets.
                        List<GridControl> grids = new List<GridControl>();
                        grids.Add(grNBFCVal);
                        grids.Add(grSebiCollateral);
                        grids.Add(grSebiLedger);
                        grids.Add(grFDRCollateral);
                        grids.Add(grOpDt);
                        List<string> lstWsName = new List<string>();
                        lstWsName.Add("SebiMTFDtls");
                        lstWsName.Add("CollateralDtls");
                        lstWsName.Add("LedgerDtls");
                        lstWsName.Add("FDRCollateralDtls");
                        lstWsName.Add("OpeningDateDtls");
                        strTableFilename = TalteTra.ExportToExcel.ExportDataGrids(grids, "SEBIMTFDetails", lstWsName, HeaderText, CurrentCompany.Telnofen, strNote, strValues, AppResources.XLVersion);
                    }
                    else
                    {
                        // With no secondary data, only the main grid is written, as a single
                        // sheet.
                        strTableFilename = TalteTra.ExportToExcel.ExportDataGrid(grNBFCVal, "SebiMTFDtls", "SebiMTFDtls", HeaderText, CurrentCompany.Telnofen, strNote, strValues, AppResources.XLVersion);
                    }
                    Cursor = Cursors.Arrow;
                }
            }
            IsLoading = false;
        }

        /// <summary>
        /// Maps the option to a main-menu label, a menu path and a numeric id, then sends them to
        /// the addon service. An option not in the switch sets nothing, so the fields keep whatever
        /// an earlier call left in them and are still sent.
        /// </summary>
        void CallOptionHistory(string OptionName)
        {
            switch (OptionName)
            {
                case "brSEBIQtrlyR2491":
                    MainMenu = "Main Reports";
                    Menu = "Main Reports-SEBI Qtrly Release Report-SEBI Qtrly Summary Report-Excel Click";
                    nAspUniqueID = 2491;
                    break;
                case "brGeneralDed1875":
                    MainMenu = "Day To Day";
                    Menu = "Day To Day-General Deductions-NBFC Valuation Factor-Excel Click";
                    nAspUniqueID = 1875;
                    break;
                case "brAddonUtili1225":
                    MainMenu = "General Utilities";
                    Menu = "General Utilities-Addon Utilities (I)-Market Rate Insert-Excel Click";
                    nAspUniqueID = 1225;
                    break;
                case "brGeneralDed114":
                    MainMenu = "Day To Day";
                    // The strike price entry embeds the transaction date as day/month/four-digit
                    // year, so the logged path changes with the date picked.
                    Menu = "Day To Day-General Deductions-Strike Price Modification-Trans.Date:" +
                    dtTransaction.DateTime.ToString("dd/MM/yyyy") + "-Excel Click";
                    nAspUniqueID = 114;
                    break;
                case "brexpindfl2541":
                    MainMenu = "System Support";
                    Menu = "System Support-ExportData-Cash Segment-SEBI MTF Reporting-Excel Click";
                    nAspUniqueID = 2541;
                    break;
            }
            // A fresh client replaces the AddonSrv field on each call. The handler is attached to
            // that new client only.
            AddonSrv = ServiceFactory.CreateAddonServiceClient();
            AddonSrv.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(AddonSrv_OptionHistoryCompleted);
            AddonSrv.OptionHistoryAsync(MainMenu, Menu, nAspUniqueID);
        }

        /// <summary>
        /// Only detaches itself from AddonSrv. Removing a new delegate instance works because
        /// delegates compare by target and method, not by reference.
        /// </summary>
        void AddonSrv_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            AddonSrv.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(AddonSrv_OptionHistoryCompleted);
        }
        #endregion


        #region Save
        /// <summary>
        /// Commits any pending cell edit first, so the grid sources include the last typed value.
        /// Then it confirms per option, validates, and dispatches to an upload, a direct service
        /// call, or the strike-price checks. An OptionName not listed gets an empty message and
        /// title but is still asked.
        /// </summary>
        private void SaveClick()
        {
            string Message = string.Empty;
            string Title = string.Empty;
            VwgrNBFCVal.CommitEditing();
            if (OptionName == "brGeneralDed1875")
            {
                Message = "Do you want to Update Value Factor ?";
                Title = "NBFC Value Factor";
            }
            else if (OptionName == "brAddonUtili1225")
            {
                Message = "Do You want to save Market Rate ?";
                Title = "Market Rate Insert";
            }
            else if (OptionName == "brGeneralDed114")
            {
                Message = "Do You want to save Strike Price Modification ?";
                Title = "Strike Price Modification";
            }
            else if (OptionName == "brSEBIQtrlyR2667")
            {
                Message = "Do You want to save SEBI MTF Square Off Position ?";
                Title = "SEBI MTF Square Off Position";
            }

            // Nothing is validated or sent unless the user answers Yes.
            ErrorWindow.Result Msg = AppControls.MessageHelper.Show(Message, Title, MsgBoxBtnType.YesNo);

            if (Msg == AppControls.ErrorWindow.Result.Yes)
            {
                // The value-factor check runs for every option, not only for the NBFC one.
                if (CheckValidationSave())
                {
                    #region NBFC Value
                    if (OptionName == "brGeneralDed1875" || OptionName == "brSEBIQtrlyR2667")
                    {
                        IsLoading = true;
                        byte[] lbytData = null;
                        // Only the rows with isSelected set are sent. ItemsSource must be a
                        // List<NBFCValData> here, or the cast throws.
                        if (OptionName == "brGeneralDed1875") lbytData = DeCompressor.ExecuteCompressInByte(((List<NBFCValData>)grNBFCVal.ItemsSource).Where(x => x.isSelected).ToList());
                        else if (OptionName == "brSEBIQtrlyR2667")
                        {
                            List<SebiMtfSOP> lstSebiMtfSOP = new List<SebiMtfSOP>();
                            // Square-off rows are taken from grSebiCollateral in the grid's
                            // current filter and sort order. Rows hidden by a filter are left out,
                            // and no selection flag is checked.
                            lstSebiMtfSOP = grSebiCollateral.DataController.GetAllFilteredAndSortedRows().Cast<SebiMtfSOP>().ToList();
                            lbytData = DeCompressor.ExecuteCompressInByte(lstSebiMtfSOP);
                        }
                        // The GUID makes each upload name unique, so two saves never overwrite
                        // each other's file.
                        lcXmlFileName = "NBFCValuation_" + Guid.NewGuid().ToString() + ".txt";
                        oUpload = new Uploader(lcXmlFileName, lbytData);
                        // Both handlers are attached before StartUpload, so a quick error or
                        // completion is not missed.
                        oUpload.UploadError += new EventHandler<UploadErrorEventArgs>(oUpload_UploadError);
                        oUpload.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUpload_FileUploadCompleted);
                        oUpload.StartUpload();
                    }
                    #endregion

                    #region Market Rate
                    else if (OptionName == "brAddonUtili1225")
                    {
                        // Market rates skip the upload path: selected rows from lstMisMarketRate
                        // go straight to SaveMarketRateAsync.
                        List<NBFCValData> lstSelected = lstMisMarketRate.Where(row => row.isSelected).ToList();
                        AddonSrv = ServiceFactory.CreateAddonServiceClient();
                        AddonSrv.SaveMarketRateCompleted += new EventHandler<SaveMarketRateCompletedEventArgs>(AddonSrv_SaveMarketRateCompleted);
                        AddonSrv.SaveMarketRateAsync(lstSelected);
                    }
                    #endregion

                    #region Strike Price
                    else if (OptionName == "brGeneralDed114")
                    {
                        // Strike-price field checks run only after the confirmation and the
                        // value-factor check. Each failure shows a message focused on the
                        // offending control and returns.
                        if (string.IsNullOrWhiteSpace(cboExchangeBooktype.Text))
                        {
                            MessageHelper.Show("Exchange / Booktype cannot be Left Empty", "Exchange / Booktype Problem", cboExchangeBooktype);
                            return;
                        }
                        if (string.IsNullOrWhiteSpace(leScrip.Text))
                        {
                            MessageHelper.Show("Scrip Code cannot be Left Empty", "Scrip Code Problem", leScrip);
                            return;
                        }
                        if (!string.IsNullOrWhiteSpace(ntxtBonusMulti.Text))
                        {
                            if (Convert.ToDouble(ntxtBonusMulti.Text) <= 0)
                            {
                                MessageHelper.Show("Bonus Multiplier for Quantity cannot be less than or equal to Zero", "Bonus Multiplier Problem", ntxtBonusMulti);
                                return;
                            }
                            else
                            {
                                if (Convert.ToDouble(ntxtBonusMulti.Text) > 0)
                                {
                                    // A positive multiplier also needs a Futures Havala rate above
                                    // zero. An empty box and a value of zero or below get the same
                                    // message.
                                    if (!string.IsNullOrWhiteSpace(ntxtFutHawalaRt.Text))
                                    {
                                        if (Convert.ToDouble(ntxtFutHawalaRt.Text) <= 0)
                                        {
                                            MessageHelper.Show("Futures Havala Rate should be greater than Zero", "Futures Havala Problem", ntxtFutHawalaRt);
                                            return;
                                        }
                                    }
                                    else
                                    {
                                        MessageHelper.Show("Futures Havala Rate should be greater than Zero", "Futures Havala Problem", ntxtFutHawalaRt);
                                        return;
                                    }
                                    #region check StrikePrice
                                    // This checks the strike list already held in the field,
                                    // before it is reloaded from the grid below. A new strike
                                    // price of zero or less is rejected.
                                    if (_listStrikePrice != null && _listStrikePrice.Count > 0)
                                    {
                                        for (int i = 0; i <= _listStrikePrice.Count - 1; i++)
                                        {
                                            // Each row needs a new price above zero and no higher
                                            // than the old one. For example, old 500 and new 450
                                            // passes, while old 500 and new 550 is rejected.
                                            double lnOldStrikePrice = Convert.ToDouble(_listStrikePrice[i].NOLDSTRIKEPRICE);
                                            double lnNewStrikePrice = Convert.ToDouble(_listStrikePrice[i].NNEWSTRIKEPRICE);

                                            if (lnNewStrikePrice <= 0)
                                            {
                                                MessageHelper.Show("Strike Price cannot be Less than or Equal to Zero", "Strike Price Problem", grdStrikePrice);
                                                return;
                                            }

                                            if (lnOldStrikePrice < lnNewStrikePrice)
                                            {
                                                MessageHelper.Show("Strike Price cannot be greater than Old Strike Price", "Strike Price Problem", grdStrikePrice);
                                                return;
                                            }
                                        }
                                    }
                                    #endregion
                                }
                                else
                                {
                                    if (Convert.ToDouble(ntxtReduction.Text) <= 0)
                                    {
                                        MessageHelper.Show("Reduction in Strike Price should be greater than Zero", "Reduction Problem", ntxtReduction);
                                        return;
                                    }
                                }
                            }

                        }

                        else
                        {
                            // An empty multiplier is rejected before anything is packed.
                            MessageHelper.Show("Bonus Multiplier can not be left Empty", "Bonus Multiplier", ntxtBonusMulti);
                            return;
                        }

                        IsLoading = true;
                        base.LoadingText = "Preparing Data";
                        List<ListContainer> lstListContainer = new List<ListContainer>();
                        // The field is replaced here with the grid's rows, or an empty list when
                        // the grid has no source. The next save's strike check therefore reads
                        // these rows.
                        _listStrikePrice = new List<StrikePriceDtlsSC>();
                        List<StrikePriceDataSC> UInt = new List<StrikePriceDataSC>();
                        if (grdStrikePrice.ItemsSource != null) _listStrikePrice = (List<StrikePriceDtlsSC>)grdStrikePrice.ItemsSource;
                        if (grNBFCVal.ItemsSource != null) UInt = (List<StrikePriceDataSC>)grNBFCVal.ItemsSource;

                        // Container 0 holds the strike-price detail rows and container 1 the
                        // grNBFCVal rows. Each is compressed, and then the container list is
                        // compressed again as a whole.
                        lstListContainer.Add(new ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte(_listStrikePrice) });
                        lstListContainer.Add(new ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte(UInt) });

                        byte[] bytData = DeCompressor.ExecuteCompressInByte(lstListContainer);

                        string lcXmlFileName = "StrikePriceModi_" + Guid.NewGuid().ToString() + ".txt";
                        oUpload = new Uploader(lcXmlFileName, bytData);
                        oUpload.UploadError += new EventHandler<UploadErrorEventArgs>(oUpload_UploadError);
                        oUpload.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUpload_FileUploadCompleted);
                        // The loading text is updated before StartUpload, so the user sees the
                        // stage change.
                        base.LoadingText = "Data Uploading Started";
                        oUpload.StartUpload();
                    }
                    #endregion
                }
            }

        }

        /// <summary>
        /// Scans every row of lstNBFCVal, selected or not, and stops at the first negative value
        /// factor. Zero is allowed, and an empty list passes.
        /// </summary>
        private bool CheckValidationSave()
        {
            foreach (NBFCValData selRow in lstNBFCVal)
            {
                if (selRow.inValFactor < 0)
                {
                    MessageHelper.Show("Value Factor cannot be Less than Zero");
                    return false;
                }
            }
            return true;
        }
        #endregion

        #region Refresh
        /// <summary>
        /// Starts the data load for the current option. The whole body sits in a try: an exception
        /// clears IsLoading and is logged with the method name, without a message box.
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                // Nsq is 1 when the selection text contains "Ignore Previous Trades". It is used
                // by the SEBI MTF option, and the square-off option overwrites it from its own
                // check box.
                int Nsq = 0;
                if (cboSelectionCriteria.Text.Contains("Ignore Previous Trades"))
                {
                    Nsq = 1;
                }
                DateTime LtPreviousDt = dtPreviousDt.DateTime;

                if (OptionName == "brGeneralDed1875")
                {
                    IsLoading = true;
                    DaytoDaySrv = ServiceFactory.CreateDayToDayClient();
                    DaytoDaySrv.RefreshNBFCValScCompleted += new EventHandler<RefreshNBFCValScCompletedEventArgs>(DaytoDaySrv_RefreshNBFCValScCompleted);
                    DaytoDaySrv.RefreshNBFCValScAsync();

                }
                else if (OptionName == "brAddonUtili1225")
                {
                    IsLoading = true;
                    AddonSrv = ServiceFactory.CreateAddonServiceClient();
                    AddonSrv.RefreshMisMarketRateScCompleted += new EventHandler<RefreshMisMarketRateScCompletedEventArgs>(AddonSrv_RefreshMisMarketRateScCompleted);
                    AddonSrv.RefreshMisMarketRateScAsync();
                }

                #region For Strike Price
                else if (OptionName == "brGeneralDed114")
                {
                    // Strike-price loading is delegated to getStrikePriceData.
                    getStrikePriceData();
                }
                #endregion

                else if (OptionName == "brSEBIQtrlyR2491")
                {
                    // Each flag is 1 when its phrase appears anywhere in the combined criteria
                    // text. For example, a text with "Ignore Zero Balance" and "Ignore Sub-Broker"
                    // gives IgnZeroBal 1 and ConSubBroker 1, with the others 0.
                    int IgnZeroBal = 0, ConLedgDr = 0, ConInstitution = 0, ConSubBroker = 0;
                    if (ccboCriteria.Text.Contains("Ignore Zero Balance"))
                    {
                        IgnZeroBal = 1;
                    }
                    if (ccboCriteria.Text.Contains("Consider as Settle"))
                    {
                        ConLedgDr = 1;
                    }
                    if (ccboCriteria.Text.Contains("Ignore Institution"))
                    {
                        ConInstitution = 1;
                    }
                    if (ccboCriteria.Text.Contains("Ignore Sub-Broker"))
                    {
                        ConSubBroker = 1;
                    }

                    IsLoading = true;
                    DaytoDaySrv = ServiceFactory.CreateDayToDayClient();
                    DaytoDaySrv.getSEBQtrlySummaryCompleted += new EventHandler<getSEBQtrlySummaryCompletedEventArgs>(DaytoDaySrv_getSEBQtrlySummaryCompleted);
                    // The argument order is ConLedgDr, ConInstitution, ConSubBroker, IgnZeroBal,
                    // which differs from the declaration order above.
                    DaytoDaySrv.getSEBQtrlySummaryAsync(ConLedgDr, ConInstitution, ConSubBroker, IgnZeroBal);

                }

                else if (OptionName == "brexpindfl2541")
                {

                    // CheckSettlement runs before any of the settlement fields are read.
                    CheckSettlement();
                    IsLoading = true;

                    // With no second exchange set, the buy-side exchange, book type and settlement
                    // are used in its place.
                    if (string.IsNullOrWhiteSpace(tcSecExchangecode))
                    {
                        tcSecExchangecode = tcBuyExchangecode;
                        tcSecBooktypecode = tcBuyBooktypecode;
                        tnSecSettlement = tnBuySettlement;
                    }

                    // The product comes from the selected item through an as-cast. With nothing
                    // selected, this throws and lands in the catch.
                    int nProdCode = (cboProduct.SelectedItem as Model.GetProductMaster).NPRODUCTCODE;
                    string lcProdType = (cboProduct.SelectedItem as Model.GetProductMaster).CPRODTYPE;
                    // The partial square-off box is sent as 1 or 0.
                    int Nsq1 = chkParSq.IsChecked == true ? 1 : 0;
                    SysSupportSrv = ServiceFactory.CreateSystemSupportClient();
                    SysSupportSrv.getSebiMTFDetailsCompleted += new EventHandler<getSebiMTFDetailsCompletedEventArgs>(SysSupportSrv_getSebiMTFDetailsCompleted);
                    // The first, second, buy, second-buy and T1 exchange/book-type/settlement
                    // groups are passed in a fixed order, followed by the Nsq flags and the
                    // previous date.
                    SysSupportSrv.getSebiMTFDetailsAsync(nProdCode, lcProdType, tdTransactiondate, tcFirstExchange,
                        tcFirstBookType, tnFirstSettlement, tcSecExchangecode, tcSecBooktypecode,
                        tnSecSettlement, tcBuyExchangecode, tcBuyBooktypecode, tnBuySettlement, tcBuySecExchangecode, tcBuySecBooktypecode, tnBuySecSettlement, Nsq,
                        LtPreviousDt, Nsq1, tcT1Booktypecode, tnT1Settlement, tcT1SqBooktypecode, tnT1SqSettlement);


                }


                else if (OptionName == "brSEBIQtrlyR2667")
                {
                    string Exch = string.Empty, Operation = string.Empty;
                    Nsq = chkIgPrvTrd.IsChecked == true ? 1 : 0;
                    DateTime LtMktDate = dtMktDt.DateTime;
                    string lcBooktype = cboExchangeBooktype.DisplayText;
                    int nProdCode = (cboProduct.SelectedItem as Model.GetProductMaster).NPRODUCTCODE;
                    string lcProdType = (cboProduct.SelectedItem as Model.GetProductMaster).CPRODTYPE;
                    string groupcode = string.Empty, vallan = string.Empty, group = string.Empty;

                    IsLoading = true;

                    // The grid is cleared before the selections are validated. The early returns
                    // below leave it empty and clear IsLoading.
                    grNBFCVal.ItemsSource = null;

                    // Both check boxes are read as 1 or 0.
                    int Nsq2 = chkFullCr.IsChecked == true ? 1 : 0;
                    int lcCheckProCr = chkOnlyProdCr.IsChecked == true ? 1 : 0;

                    // Both settlement combos must have a selection. Each failure clears IsLoading
                    // before returning.
                    if (cboExchangeBooktype2 == null || cboExchangeBooktype2.SelectedIndex < 0)
                    {
                        MessageHelper.Show("Main Exchange Bootype has not been selected");
                        IsLoading = false;
                        return;
                    }
                    if (cboSquareOffExch == null || cboSquareOffExch.SelectedIndex < 0)
                    {
                        MessageHelper.Show("Sq. Off Exchange Bootype has not been selected");
                        IsLoading = false;
                        return;
                    }

                    // The square-off selection fills tcExchange and the group, settlement and
                    // operation strings.
                    tcExchange = (cboSquareOffExch.SelectedItem as getSettlementMaster).EXCHCODE;
                    group = (cboSquareOffExch.SelectedItem as getSettlementMaster).GROUPCODE;
                    vallan = Convert.ToString((cboSquareOffExch.SelectedItem as getSettlementMaster).VALLAN);
                    Operation = (cboSquareOffExch.SelectedItem as getSettlementMaster).OPERATION;

                    // The main exchange selection fills the shared second-exchange fields, which
                    // the SEBI MTF option also reads.
                    tcSecExchangecode = (cboExchangeBooktype2.SelectedItem as getSettlementMaster).EXCHCODE;
                    tcSecBooktypecode = (cboExchangeBooktype2.SelectedItem as getSettlementMaster).GROUPCODE;
                    tnSecSettlement = (cboExchangeBooktype2.SelectedItem as getSettlementMaster).VALLAN;

                    int nMTFVR = chkMTFValFac.IsChecked == true ? 1 : 0;
                    // The manual value factor is parsed from the spin editor's text and sent with
                    // the MTF value-factor flag.
                    double nLtnMTFVF = Convert.ToDouble(nspnManValFac.Text);
                    DateTime ltUsrWDt = dtMktDt.DateTime;

                    DaytoDaySrv = ServiceFactory.CreateDayToDayClient();
                    DaytoDaySrv.getSebiMtfSqrOffCompleted += new EventHandler<getSebiMtfSqrOffCompletedEventArgs>(DaytoDaySrv_getSebiMtfSqrOffCompleted);
                    // The result arrives in DaytoDaySrv_getSebiMtfSqrOffCompleted, the same
                    // handler used by the pending-payin option below.
                    DaytoDaySrv.getSebiMtfSqrOffAsync(nProdCode, lcProdType, tdTransactiondate, dtLedger.DateTime,
                        lcCheckProCr, OptionName, nMTFVR, nLtnMTFVF, ltUsrWDt);
                }

                else if (OptionName == "brSEBIQtrlyR2693")
                {
                    string Exch = string.Empty, Booktype = string.Empty;
                    string lcBooktype = cboExchangeBooktype.DisplayText;
                    // The display text is split on '-' into exchange, book type and settlement.
                    // For example, "AB-CD-12" gives Exch "AB", Booktype "CD" and _Settlement 12.
                    string[] GetExchBKTY = lcBooktype.Split('-');
                    if (GetExchBKTY.Count() > 0)
                    {
                        Exch = GetExchBKTY[0].ToString();
                        Booktype = GetExchBKTY[1].ToString();
                        _Settlement = Convert.ToInt32(GetExchBKTY[2]);
                    }

                    int nProdCode = (cboProduct.SelectedItem as Model.GetProductMaster).NPRODUCTCODE;
                    string lcProdType = (cboProduct.SelectedItem as Model.GetProductMaster).CPRODTYPE;
                    string groupcode = string.Empty, Operation = string.Empty;

                    IsLoading = true;

                    // Only settlements matching all three parts are kept.
                    _listselected = _listSettlementEntity.Where(c => c.GROUPCODE == Booktype && c.EXCHCODE == Exch && c.VALLAN == _Settlement).ToList();

                    if (_listselected.Count > 0)
                    {
                        // More than two matches stops the refresh with a message.
                        if (_listselected.Count > 2)
                        {
                            MessageHelper.Show("Settlement can not be select more than two", "Settlement Problem", cboExchangeBooktype);
                            return;
                        }
                        tcExchange = string.Empty;
                        groupcode = string.Empty;
                        Operation = string.Empty;
                        tcBookType = string.Empty;
                        tnSettlement = 0;
                        // Group codes, book types and operations are built as comma-separated
                        // lists with a trailing comma. tnSettlement is reset first, so only
                        // this refresh's values are added.
                        foreach (var rpt in _listselected)
                        {
                            // Exchange codes are joined with no separator, while settlement
                            // numbers are added together. For example, two rows with settlements
                            // 10 and 12 give tnSettlement 22.
                            tcExchange = tcExchange + rpt.EXCHCODE;
                            groupcode = groupcode + rpt.GROUPCODE + ',';
                            tnSettlement = tnSettlement + rpt.VALLAN;
                            tcBookType = tcBookType + rpt.GROUPNAME + ',';
                            Operation = Operation + rpt.OPERATION + ',';
                        }
                    }
                    IsLoading = true;

                    // The grid is emptied before the call, so stale rows don't remain while the
                    // new load runs.
                    grNBFCVal.ItemsSource = null;

                    // The ODIN-file check box is sent as 1 or 0.
                    int OnlyODINfile = chkOdinfile.IsChecked == true ? 1 : 0;

                    DaytoDaySrv = ServiceFactory.CreateDayToDayClient();
                    DaytoDaySrv.NonEligibleScripsCompleted += new EventHandler<NonEligibleScripsCompletedEventArgs>(DaytoDaySrv_NonEligibleScripsCompleted);
                    DaytoDaySrv.NonEligibleScripsAsync(nProdCode, lcProdType, tdTransactiondate, tcExchange, tcBookType,
                        groupcode, tnSettlement, Operation, OnlyODINfile);
                }

                else if (OptionName == "brSEBIQtrlyR2819")
                {
                    // The pending payin date, held in dtLedger, must be strictly after the
                    // transaction date. Equal dates are rejected.
                    if (dtLedger.DateTime <= dtTransaction.DateTime)
                    {
                        MessageHelper.Show("Pending Payin Date should be Greater than Transaction Date");
                        return;
                    }
                    IsLoading = true;
                    DaytoDaySrv = ServiceFactory.CreateDayToDayClient();
                    DaytoDaySrv.getSebiMtfSqrOffCompleted += new EventHandler<getSebiMtfSqrOffCompletedEventArgs>(DaytoDaySrv_getSebiMtfSqrOffCompleted);
                    // Reuses the square-off service with product 0, an empty product type and zero
                    // flags. OptionName is passed so the result can be told apart in the shared
                    // handler.
                    DaytoDaySrv.getSebiMtfSqrOffAsync(0, "", dtTransaction.DateTime, dtLedger.DateTime,
                        0, OptionName, 0, 0, dtMktDt.DateTime);
                }

            }
            catch (Exception ex)
            {
                // IsLoading is cleared here because an exception skips the completed handler that
                // would otherwise end the busy state.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion



    }
}
