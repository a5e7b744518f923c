/*
 * Drives a stock-across-categories report screen. It loads exchange, product, DP and company lists
 * from two service clients and collects the filter choices into a BeneficiaryPOAStockEntity bound
 * to LayoutRoot. Those choices become SQL condition fragments that are sent in one asynchronous
 * getStockAcrossBeneficiary call, whose result fills gridBenePOAStock and three total boxes.
 * Refresh stays disabled until the company list arrives and AddDefaultValues has built the entity,
 * and Excel stays disabled until a refresh returns rows, because the download asks for the zip
 * named by the identifier that refresh sent. Every service call adds its completed handler just
 * before the call, and that handler removes itself first. The seven CheckEdit fields are captured
 * in their Loaded handlers, so code that reads them needs those events to have fired.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Linq;
using System.IO;
using FenraTo.AddonProxy;
using FenraTo.QueryDataProxy;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using System.Globalization;
using AppControls;
using TalteTra;
using Model;
using DevExpress.Xpf.Editors.Validation;


namespace FenraTo.QueryData.SettlementwiseDetails
{
    public partial class BenefetPOAStocksPopup : AppControls.BaseControl, IBaseControl
    {
        #region "CheckEdit Data Members"
        /// <summary>
        /// References to the XAML check boxes, filled only by the matching Loaded handlers.
        /// AssignDateToProp, EnableAllControls, PrepareHeaderForExcel and most of ValidateData read
        /// them without a null check, so those methods need the Loaded events to have run.
        /// </summary>
        CheckEdit chkEntireEchange;
        CheckEdit chkEntierDp;
        CheckEdit chkEntireCompanies;
        CheckEdit chkEntireIlliquide;
        CheckEdit chkEntireDate;
        CheckEdit chkEntireClients;
        CheckEdit chkProdSelect;
        /// <summary>
        /// Set together with EndScript by the start and end scrip buttons, so mSearchBox_SearchDone
        /// knows which range bound gets the picked company code.
        /// </summary>
        bool StartScript;
        #endregion

        #region "Service Data Members"
        /// <summary>
        /// Service clients. objMaster and objQuanevo are created in FillComboBox, and RefreshClick
        /// replaces objQuanevo with a new client on every refresh. Dispose aborts whichever
        /// instances are current.
        /// </summary>
        MasterServiceClient objMaster = null;
        QuanevoDataServiceClient objQuanevo = null;
        AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Public report entity created in AddDefaultValues and set as LayoutRoot's DataContext, so
        /// bound editors write into it and AssignDateToProp reads it back from there.
        /// </summary>
        public BeneficiaryPOAStockEntity objBeneficiaryPOAStock = null;
        /// <summary>
        /// Created in the constructor; CreateBrowseWindow configures its columns.
        /// </summary>
        SearchBox frmBrowse = null;
        #endregion

        #region "PrintWindow and CSV Data Members"
        /// <summary>
        /// The print window lives here only while it is open; its Closed handler sets the field
        /// back to null.
        /// </summary>
        BeneficiaryPOAStockPrint objStockPrint = null;
        /// <summary>
        /// A new search window is created each time ScripUDS runs, and the search-completed handler
        /// fills its grid.
        /// </summary>
        LDSearchWindow mSearchBox = null;
        SaveFileDialog objSFD = null;
        #endregion

        #region "New Component Data Members"
        /// <summary>
        /// Column generator that ScripColumnGenerator uses to build the two company columns inside
        /// mSearchBox's grid.
        /// </summary>
        SearchBox mBrowseBox = new SearchBox();
        #endregion

        #region "Service Event Handlers"

        /// <summary>
        /// OptionHistory Completed Event
        /// </summary>
        void _AddonProxy_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // The logging call's result is not used; the handler only detaches itself so a later
            // ExcelClick can attach it again without a second subscription.
            _AddonProxy.OptionHistoryCompleted -= _AddonProxy_OptionHistoryCompleted;
        }

        #region "Master Fill Event Handling"
        /// <summary>
        /// Event Handling For Exchange DropdownBox 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        List<ExchangeMaster> _listExchange = null;
        /// <summary>
        /// Filled from the decompressed service result and used as the exchange combo's items.
        /// </summary>
        void objMaster_getExchangeDetailsCompleted(object sender, getExchangeDetailsCompletedEventArgs e)
        {
            // Detached before anything else because FillComboBox attaches the handler for one call
            // only.
            objMaster.getExchangeDetailsCompleted -= objMaster_getExchangeDetailsCompleted;//unBinding Event
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listExchange))
            {
                // The first exchange in the returned list becomes the initial selection.
                cboExchange.ItemsSource = _listExchange;
                cboExchange.SelectedItem = _listExchange[0];
            }
        }
        /// <summary>
        /// Event Handling For Product DropdownBox 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        List<ProductMaster> _listProductMaster = null;
        /// <summary>
        /// Product list used as leProduct's items. RefreshClick and AssignDateToProp read
        /// NPRODUCTCODE from the selected entries.
        /// </summary>
        void objMaster_getProductMasterCompleted(object sender, getProductMasterCompletedEventArgs e)
        {
            objMaster.getProductMasterCompleted -= objMaster_getProductMasterCompleted;//unBinding Event
            // The empty string passed to getProductMasterAsync in FillComboBox asks for this full
            // list, and the first entry is preselected.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listProductMaster))
            {
                leProduct.ItemsSource = _listProductMaster;
                leProduct.SelectedItem = _listProductMaster[0];
            }
        }
        /// <summary>
        /// Event Handling for CashCompanySearch
        /// </summary>
        List<GetCashCompanySearch> ListSearchComp = null;
        /// <summary>
        /// Container returned by the company search. Its first element's ListItem carries the
        /// compressed company list.
        /// </summary>
        List<ListContainer> mListContainer = null;
        /// <summary>
        /// Runs after mSearchBox_RadioButtonChecked asks objMaster for companies filtered by the
        /// chosen letter group.
        /// </summary>
        void objMaster_SearchCashCompanyMasterCompleted(object sender, SearchCashCompanyMasterCompletedEventArgs e)
        {
            objMaster.SearchCashCompanyMasterCompleted -= objMaster_SearchCashCompanyMasterCompleted;
            // Cleared so a failed decompression cannot leave the previous search's container
            // behind.
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                // The company rows are a second compressed payload inside the first container
                // entry.
                ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);//Result
                // Columns are cleared here and then rebuilt by ScripColumnGenerator only when
                // there are rows, so an empty result leaves the grid without columns.
                mSearchBox.Columns.Clear();
                if (ListSearchComp.Count > 0)
                {
                    // Rows are shown sorted by TELNOFEN, the field shown under the Company Name
                    // header.
                    mSearchBox.ItemsSource = ListSearchComp.OrderBy(f => f.TELNOFEN); //PASS ITEM SOURCE
                    ScripColumnGenerator();
                }
                else
                {
                    mSearchBox.ItemsSource = null;
                    MessageHelper.Show("No Data Found", "Data");
                }
                // Hides the loading panel that mSearchBox_RadioButtonChecked turned on before the
                // call.
                mSearchBox.GridControl.ShowLoadingPanel = false;//HIDE PROGRESS BAR
            }
        }
        #endregion

        #region "Report Event Handling"
        /// <summary>
        /// Get Beneficiary stock Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        List<clsZipFile> mContainer = null;
        /// <summary>
        /// Last report rows received. Only the sorted copy is given to the grid when rows exist.
        /// </summary>
        List<BeneficiaryPOAStockGrid> _listBeneficiaryGrid = null;
        /// <summary>
        /// Completion of the main report call started in RefreshClick. It ends the busy state,
        /// fills the grid and totals, and turns the Excel button on only when rows arrived.
        /// </summary>
        void objQuanevo_getStockAcrossBeneficiaryCompleted(object sender, getStockAcrossBeneficiaryCompletedEventArgs e)
        {
            // The handler is attached to a fresh client on each refresh, so it detaches itself
            // here to stay single-use.
            objQuanevo.getStockAcrossBeneficiaryCompleted -= objQuanevo_getStockAcrossBeneficiaryCompleted;
            try
            {
                // Cleared before decompressing so the loading overlay goes away even when the
                // result is empty or fails.
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer, false))
                {
                    // The report arrives as a list of zip parts that DeSerializeLarge joins back
                    // into grid rows.
                    _listBeneficiaryGrid = DeCompressor.DeSerializeLarge<BeneficiaryPOAStockGrid>(mContainer);
                    // An empty result clears the totals and disables Excel, since there would be
                    // no server-side zip worth downloading.
                    if (_listBeneficiaryGrid.Count == 0)
                    {
                        MessageHelper.Show("Stock Valuation details does not exist.", "Data Problem", MsgBoxBtnType.btnOk);
                        txtTotalValue.Text = string.Empty;
                        txtFactored.Text = string.Empty;
                        txtNetdiff.Text = string.Empty;
                        navCrud.EnableButton(ButtonType.Excel, false);
                        gridBenePOAStock.ItemsSource = _listBeneficiaryGrid;
                    }
                    else
                    {
                        // Sorted by client name, then scrip name, so each client's holdings appear
                        // together in the grid.
                        List<BeneficiaryPOAStockGrid> _orderList = _listBeneficiaryGrid.OrderBy(p => p.ClientName).ThenBy(p => p.ScripName).ToList();
                        // Totals are summed over all rows. For example, Valuation 1000 and
                        // FactoredValue 750 give a net difference of 250.
                        double v1 = _listBeneficiaryGrid.Select(p => p.Valuation).Sum();
                        double v2 = _listBeneficiaryGrid.Select(p => p.FactoredValue).Sum();
                        double Netdiff = v1 - v2;
                        // The "#,##0.##" format groups thousands and keeps at most two optional
                        // decimals, so 1234567.891 shows as 1,234,567.89 and 1500 shows as 1,500.
                        txtTotalValue.Text = string.Format("{0:#,##0.##}", v1);
                        txtFactored.Text = string.Format("{0:#,##0.##}", v2);
                        txtNetdiff.Text = string.Format("{0:#,##0.##}", Netdiff);
                        navCrud.EnableButton(ButtonType.Excel, true);
                        gridBenePOAStock.ItemsSource = _orderList;
                    }
                    // Collapsing the filter group after a successful result gives the grid the
                    // screen space.
                    myFlipper.StopTimer();//TimeCount Completed
                    layGrpMain.IsCollapsed = true;
                }
                else
                {
                    // A failed call or failed decompression is reported with the same message as
                    // an empty result, and the grid is given an empty list.
                    MessageHelper.Show("Stock Valuation details does not exist.", "Data Problem", MsgBoxBtnType.btnOk);
                    txtTotalValue.Text = string.Empty;
                    txtFactored.Text = string.Empty;
                    txtNetdiff.Text = string.Empty;
                    navCrud.EnableButton(ButtonType.Excel, false);
                    gridBenePOAStock.ItemsSource = new List<BeneficiaryPOAStockGrid>();
                }
                // Editors are re-enabled according to their check boxes whether or not data came
                // back.
                EnableAllControls(true);//Enable Screen
                myFlipper.StopTimer(); //Timer Stop
            }
            catch (Exception ex)
            {
                // On any exception the timer, the editors and the loading overlay are restored, so
                // the screen does not stay locked, and the error is only logged.
                myFlipper.StopTimer(); //Timer Stop
                EnableAllControls(true);//Enable Screen
                IsLoading = false; //Black Screen
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Get Beneficiary Code for Cuurent Exchange
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        List<BenMaster> _listBenMaster = null;
        /// <summary>
        /// Fills the DP code combo and shows the first entry's DPID. After that,
        /// cboDPCode_EditValueChanged keeps txtDPID in step with the selection.
        /// </summary>
        void objQuanevo_getBenMasterCompleted(object sender, getBenMasterCompletedEventArgs e)
        {
            objQuanevo.getBenMasterCompleted -= objQuanevo_getBenMasterCompleted;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listBenMaster))
                cboDPCode.ItemsSource = _listBenMaster;
            // The first entry is preselected only when the list holds at least one item.
            if (_listBenMaster != null && _listBenMaster.Count > 0)
            {
                cboDPCode.SelectedItem = _listBenMaster[0];
                txtDPID.Text = _listBenMaster[0].BenDPID;
            }
        }

        /// <summary>
        /// Get All Companies in Current Exchange
        /// </summary>
        List<AllCompanies> _listAllCompanies = null;
        /// <summary>
        /// Company list. The Entire Companies handlers and AddDefaultValues search it for
        /// CurrentCompany's Firmnumber.
        /// </summary>
        void objQuanevo_getAllCompaniesCompleted(object sender, getAllCompaniesCompletedEventArgs e)
        {
            objQuanevo.getAllCompaniesCompleted -= objQuanevo_getAllCompaniesCompleted;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listAllCompanies, true))
            {
                cboCompanies.ItemsSource = _listAllCompanies;
                cboCompanies.SelectedItem = _listAllCompanies[0];
                // Defaults are built only here, after the company list exists. AddDefaultValues
                // reads _listAllCompanies.Count and also turns Refresh on, so Refresh stays off
                // until this call succeeds.
                AddDefaultValues();
            }
        }
        #endregion

        #region "CSV Data Events"

        /// <summary>
        /// Csv File Downlpad Completed Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void _AddonProxy_DownloadFileCompleted(object sender, DownloadFileCompletedEventArgs e)
        {
            // Completion of the zip download started in ExcelClick; it clears the loading overlay
            // before asking the user anything.
            _AddonProxy.DownloadFileCompleted -= _AddonProxy_DownloadFileCompleted;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                // Yes saves the server-built zip. No falls back to exporting the visible grid from
                // the client.
                ErrorWindow.Result res = MessageHelper.Show("Would you Wish To Download the Csv file ?", "Confirmation Window", MsgBoxBtnType.btnYesNo);
                if (res == ErrorWindow.Result.Yes)
                {
                    objSFD = new SaveFileDialog();
                    objSFD.DefaultExt = "*.Zip";
                    objSFD.Filter = "All files (*.Zip)|*.Zip";
                    string strFileName = e.Result.ZipName;
                    // The server reports a .csv name, and the saved file takes the same name with
                    // a .zip extension, so StockAcross_x.csv becomes StockAcross_x.zip.
                    strFileName = strFileName.Replace(".csv", ".zip");
                    objSFD.DefaultFileName = strFileName;
                    if (objSFD.ShowDialog() == true)
                    {
                        // The whole downloaded byte array is written in one call to the stream the
                        // dialog opened, then the writer is closed.
                        BinaryWriter mBinary = new BinaryWriter(objSFD.OpenFile());
                        mBinary.Write(e.Result.ZipStream);
                        mBinary.Close();
                        ErrorWindow.Result mRes = MessageHelper.Show("Csv file Downloaded Successfully", "Message", MsgBoxBtnType.btnOkCancel);
                        // Ok on the success message opens the saved zip through DeCompressor;
                        // Cancel only leaves the file on disk.
                        if (mRes == ErrorWindow.Result.Ok) DeCompressor.UnZipFileOpen(objSFD.FileName);
                    }
                }
                else
                {
                    // The local export writes the grid with the same header lines that
                    // PrepareHeaderForExcel builds for the report title.
                    sRepHdr = PrepareHeaderForExcel();
                    lcStr = ExportToExcel.ExportDataGrid(gridBenePOAStock, "StockAcrossCategories.csv", "StockAcrossCategories", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                    // A message appears only when the export returns non-blank text.
                    if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
                }
            }
        }
        #endregion
        #endregion

        #region "Check Event Handling"
        /// <summary>
        ///  Entire Exchange Checked UnChecked Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            // While Entire Exchange is checked the combo is locked to its first item, and
            // AssignDateToProp ignores its text.
            cboExchange.IsEnabled = false;
            cboExchange.SelectedIndex = 0;
        }

        private void chkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            cboExchange.IsEnabled = true;
        }

        /// <summary>
        ///  Entire DP Checked UnChecked Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkEntireDP_Checked(object sender, RoutedEventArgs e)
        {
            // Both the DP text and txtDPID are cleared before the first item is reselected. That
            // reselection then raises cboDPCode_EditValueChanged, which can fill txtDPID again.
            cboDPCode.IsEnabled = false;
            cboDPCode.Text = txtDPID.Text = string.Empty;
            cboDPCode.SelectedIndex = 0;
        }

        private void chkEntireDP_Unchecked(object sender, RoutedEventArgs e)
        {
            cboDPCode.IsEnabled = true;
        }

        /// <summary>
        /// Entire Date Checked UnChecked Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkEntireDate_Checked(object sender, RoutedEventArgs e)
        {
            // Checking Entire Date locks the range to the company's global start and end dates,
            // parsed day first in the dd/MM/yyyy layout.
            dtstart.IsEnabled = dtEnd.IsEnabled = false;
            dtstart.DateTime = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtEnd.DateTime = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        }

        private void chkEntireDate_Unchecked(object sender, RoutedEventArgs e)
        {
            dtstart.IsEnabled = dtEnd.IsEnabled = true;
        }

        /// <summary>
        /// Entire Clients Checked UnChecked Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkEntireCli_Checked(object sender, RoutedEventArgs e)
        {
            // Entire Clients clears the client range, so AssignDateToProp sends empty start and
            // end codes.
            txtFrom.IsEnabled = txtto.IsEnabled = false;
            txtFrom.Text = txtto.Text = string.Empty;
        }

        private void chkEntireCli_Unchecked(object sender, RoutedEventArgs e)
        {
            txtFrom.IsEnabled = txtto.IsEnabled = true;
        }

        /// <summary>
        /// Entire Ilquid Checked Event
        /// </summary>
        private void chkIlliquidCre_Checked(object sender, RoutedEventArgs e)
        {
            // This check box works the other way from the Entire ones: checking it enables the
            // illiquid date, and AssignDateToProp then sends IlliquidCriteria as 1.
            dtIlliquid.IsEnabled = true;
        }

        private void chkIlliquidCre_Unchecked(object sender, RoutedEventArgs e)
        {
            dtIlliquid.IsEnabled = false;
        }

        /// <summary>
        /// DP code selection changed event
        /// </summary>
        private void cboDPCode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Keeps the DPID box matching the chosen DP entry. A null selection leaves the box as
            // it was.
            BenMaster item = (BenMaster)cboDPCode.SelectedItem;
            if (item != null) txtDPID.Text = item.BenDPID;
        }

        /// <summary>
        /// Entire Company Checked UnChecked Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkEntireCompanies_Checked(object sender, RoutedEventArgs e)
        {
            // Entire Companies still selects the current firm in the disabled combo, so the header
            // and the combo show the user's own company.
            if (cboCompanies != null) cboCompanies.IsEnabled = false;
            if (_listAllCompanies != null && _listAllCompanies.Count > 0)
            {
                List<AllCompanies> _listCompany = _listAllCompanies.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).ToList();
                if (_listCompany.Count > 0) cboCompanies.SelectedItem = _listCompany[0];
            }
        }

        /// <summary>
        /// Unchecking re-enables the combo and resets it to the current firm. This reads
        /// _listAllCompanies.Count without a null check, so it needs the company list to have
        /// loaded.
        /// </summary>
        private void chkEntireCompanies_Unchecked(object sender, RoutedEventArgs e)
        {
            cboCompanies.IsEnabled = true;
            if (_listAllCompanies.Count > 0)
            {
                List<AllCompanies> _listCompany = _listAllCompanies.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).ToList();
                if (_listCompany.Count > 0) cboCompanies.SelectedItem = _listCompany[0];
            }
        }

        /// <summary>
        ///  Product Selected CheckedUnChecked Event
        /// </summary>
        private int tnEntireproduct = 1;
        /// <summary>
        /// Comma-separated product codes sent with the report call. RefreshClick rebuilds it from
        /// leProduct on every refresh.
        /// </summary>
        string tcProductcode = string.Empty;
        private void chkProdselect_Checked(object sender, RoutedEventArgs e)
        {
            tnEntireproduct = 1;
            leProduct.IsEnabled = false;
        }

        private void chkProdselect_Unchecked(object sender, RoutedEventArgs e)
        {
            tnEntireproduct = 0;
            leProduct.IsEnabled = true;
        }

        /// <summary>
        /// Getting  the Value of Check Edit if its Loaded form The XAml
        /// </summary>
        private void chkEntireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            // Each Loaded handler stores its sender in a field and detaches itself, so only the
            // first Loaded event sets the reference.
            chkEntireEchange = (CheckEdit)sender;
            chkEntireEchange.Loaded -= chkEntireExchange_Loaded;
        }
        private void chkEntireDP_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntierDp = (CheckEdit)sender;
            chkEntierDp.Loaded -= chkEntireDP_Loaded;
        }
        private void chkEntireCompanies_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireCompanies = (CheckEdit)sender;
            chkEntireCompanies.Loaded -= chkEntireCompanies_Loaded;
        }
        private void chkIlliquidCre_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireIlliquide = (CheckEdit)sender;
            chkEntireIlliquide.Loaded -= chkIlliquidCre_Loaded;
        }
        private void chkEntireDate_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireDate = (CheckEdit)sender;
            chkEntireDate.Loaded -= chkEntireDate_Loaded;
        }
        private void chkEntireCli_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireClients = (CheckEdit)sender;
            chkEntireClients.Loaded -= chkEntireCli_Loaded;
        }
        private void chkProdselect_Loaded(object sender, RoutedEventArgs e)
        {
            chkProdSelect = (CheckEdit)sender;
            chkProdSelect.Loaded -= chkProdselect_Loaded;
        }
        #endregion

        #region "Control Events"

        /// <summary>
        /// Default values for the report
        /// </summary>
        private void AddDefaultValues()
        {
            // Resets the report entity with every Entire flag and ProductSelected set to 1, the
            // report dates set to now and the range set to the company's global dates. It then
            // makes the entity LayoutRoot's DataContext.
            objBeneficiaryPOAStock = new BeneficiaryPOAStockEntity();
            objBeneficiaryPOAStock.EntireExchange = objBeneficiaryPOAStock.EntireDP = objBeneficiaryPOAStock.EntireDate = objBeneficiaryPOAStock.EntireClients = objBeneficiaryPOAStock.ProductSelected = objBeneficiaryPOAStock.EntireCompanies = 1;
            dtPOA.DateTime = dtMArketRate.DateTime = dtIlliquid.DateTime = objBeneficiaryPOAStock.POADate = objBeneficiaryPOAStock.MarketRateDate = objBeneficiaryPOAStock.IlliquidDate  = System.DateTime.Now;
            dtstart.DateTime = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtEnd.DateTime = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            objBeneficiaryPOAStock.StartDate = dtstart.DateTime;
            objBeneficiaryPOAStock.EndDate = dtEnd.DateTime;
            // Bindings under LayoutRoot now write into this entity, and AssignDateToProp casts
            // LayoutRoot.DataContext back to it, so this assignment must come before any refresh.
            LayoutRoot.DataContext = objBeneficiaryPOAStock;
            navCrud.EnableButton(ButtonType.Refresh, true);
            // Preselects the logged-in firm when it appears in the company list; otherwise the
            // first company chosen by the completed handler stays selected.
            if (_listAllCompanies.Count > 0)
            {
                List<AllCompanies> _listComaniesSelected = _listAllCompanies.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).ToList();
                if (_listComaniesSelected.Count > 0) cboCompanies.SelectedItem = _listComaniesSelected[0];
            }
        }

        /// <summary>
        /// Fills the combo boxes
        /// </summary>
        private void FillComboBox()
        {
            // Starts four independent asynchronous loads whose completion order is not fixed. Each
            // completed handler fills only its own editor, and the companies handler also builds
            // the defaults.
            objMaster = ServiceFactory.CreateMasterClient();
            objMaster.getExchangeDetailsCompleted += objMaster_getExchangeDetailsCompleted;
            objMaster.getExchangeDetailsAsync();
            objMaster.getProductMasterCompleted += objMaster_getProductMasterCompleted;
            objMaster.getProductMasterAsync("");
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            objQuanevo.getBenMasterCompleted += objQuanevo_getBenMasterCompleted;
            objQuanevo.getBenMasterAsync();
            objQuanevo.getAllCompaniesCompleted += objQuanevo_getAllCompaniesCompleted;
            objQuanevo.getAllCompaniesAsync();
            // Fixed selection-criteria choices. AssignDateToProp checks the editor text for each
            // label, so every label found sets its own flag.
            List<GetMarRiskMonitor> mlist = new List<GetMarRiskMonitor>();
            mlist.Add(new GetMarRiskMonitor { Criteria = "Only LAS Client" });
            mlist.Add(new GetMarRiskMonitor { Criteria = "LAS Valuations" });
            mlist.Add(new GetMarRiskMonitor { Criteria = "SEBI MTF Clients" });
            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = mlist;
        }

        /// <summary>
        /// Assigning the Date time To The Some Property In the Object class
        /// </summary>
        private void AssignDateToProp()
        {
            // The entity is read back from the DataContext rather than the field, so whatever the
            // bindings wrote is what the request carries.
            objBeneficiaryPOAStock = (BeneficiaryPOAStockEntity)LayoutRoot.DataContext;
            // The three condition strings are cleared first because every later step appends with
            // +=. Without the reset, a second refresh would repeat the previous clauses.
            objBeneficiaryPOAStock.PerPOAString = string.Empty;
            objBeneficiaryPOAStock.POAString = string.Empty;
            objBeneficiaryPOAStock.DematString = string.Empty;
            // An empty date editor becomes DateTime's default value instead of a date read from
            // the editor.
            objBeneficiaryPOAStock.POADate = dtPOA.Text != string.Empty ? Convert.ToDateTime(dtPOA.DateTime) : new DateTime();
            objBeneficiaryPOAStock.MarketRateDate = dtMArketRate.Text != string.Empty ? Convert.ToDateTime(dtMArketRate.DateTime) : new DateTime();
            objBeneficiaryPOAStock.IlliquidDate = dtIlliquid.Text != string.Empty ? Convert.ToDateTime(dtIlliquid.DateTime) : new DateTime();
            // Each flag is 1 when its label appears anywhere in the selection text, so selecting
            // two criteria sets two flags.
            objBeneficiaryPOAStock.LASClients = cboSelectionCriteria.Text.Contains("Only LAS Client") ? 1 : 0;
            objBeneficiaryPOAStock.LASValuations = cboSelectionCriteria.Text.Contains("LAS Valuations") ? 1 : 0;
            objBeneficiaryPOAStock.tnSebimtfclients = cboSelectionCriteria.Text.Contains("SEBI MTF Clients") ? 1 : 0;
            string[] lstSplitExchange;
            string[] lstSplitProduct;
            int ExchangeFirmno = 0;
            // Exchange choices only add to PerPOAString; the product and company choices below add
            // to all three condition strings.
            if (chkEntireEchange.IsChecked.Value)
            {
                objBeneficiaryPOAStock.EntireExchange = 1;
                objBeneficiaryPOAStock.ExchangeName = string.Empty;
            }
            else
            {
                objBeneficiaryPOAStock.EntireExchange = 0;
                objBeneficiaryPOAStock.ExchangeName = cboExchange.Text;
                // A semicolon means several exchanges were chosen, and they are joined with or.
                // For X1;X2 the result is " and (  tblPersonalstocks.cExchangecode= 'X1' or
                // tblPersonalstocks.cExchangecode= 'X2' ) ".
                if (cboExchange.Text.Contains(";"))
                {
                    lstSplitExchange = cboExchange.Text.Split(';');
                    if (lstSplitExchange.Length > 0)
                    {
                        objBeneficiaryPOAStock.PerPOAString = " and ( ";
                        foreach (string tcExchnagecode in lstSplitExchange)
                        {
                            objBeneficiaryPOAStock.PerPOAString += string.Format(" tblPersonalstocks.cExchangecode= '{0}' or", SqlText(tcExchnagecode));
                        }
                        // Every fragment ends in "or", so removing the last two characters drops
                        // the final one before the bracket is closed.
                        objBeneficiaryPOAStock.PerPOAString = objBeneficiaryPOAStock.PerPOAString.Remove(objBeneficiaryPOAStock.PerPOAString.Length - 2, 2) + " ) ";
                    }
                }
                else
                { 
                    // A single exchange adds one plain and-condition, with quotes doubled by
                    // SqlText.
                    objBeneficiaryPOAStock.PerPOAString += string.Format(" and tblPersonalstocks.cExchangecode= '{0}' ", SqlText(cboExchange.Text)); 
                }                
            }
            // With all products checked, ProductName is sent as 0 and no product condition is
            // added.
            if (chkProdSelect.IsChecked.Value)
            {
                objBeneficiaryPOAStock.ProductSelected = 1;
                objBeneficiaryPOAStock.ProductName = 0;
            }
            else
            {
                objBeneficiaryPOAStock.ProductSelected = 0;
                lstSplitProduct = leProduct.Text.Split(';');
                if (lstSplitProduct.Length > 0)
                {
                    objBeneficiaryPOAStock.PerPOAString += " and ( ";
                    objBeneficiaryPOAStock.POAString += " and ( ";
                    objBeneficiaryPOAStock.DematString += " and ( ";
                    // The conditions come from the selected product items, not from the split
                    // text, so product codes are used instead of display names.
                    var _selectedList = leProduct.SelectedItems;
                    for (int i = 0; i <= _selectedList.Count - 1; i++)
                    {
                        ProductMaster lstSplitSelectproductcode = (ProductMaster)_selectedList[i];
                        // The local ExchangeFirmno holds the product's NPRODUCTCODE here. Product
                        // codes are inserted unquoted as numbers, for example "
                        // Poastocks.nProductcode= 3 or".
                        ExchangeFirmno = lstSplitSelectproductcode.NPRODUCTCODE;
                        // This leading-comma list is replaced in RefreshClick, which resets
                        // tcProductcode after this method and rebuilds it from leProduct.
                        tcProductcode = tcProductcode + "," + lstSplitSelectproductcode.NPRODUCTCODE.ToString();
                        objBeneficiaryPOAStock.PerPOAString += string.Format(" tblPersonalstocks.nProductcode= {0} or", ExchangeFirmno);
                        objBeneficiaryPOAStock.POAString += string.Format(" Poastocks.nProductcode= {0} or", ExchangeFirmno);
                        objBeneficiaryPOAStock.DematString += string.Format(" Demat.nProductcode= {0} or", ExchangeFirmno);
                        
                    }
                    // Each string loses its trailing "or" and is closed. Codes 3 and 7 give " and
                    // (  tblPersonalstocks.nProductcode= 3 or tblPersonalstocks.nProductcode= 7 )
                    // ".
                    objBeneficiaryPOAStock.PerPOAString = objBeneficiaryPOAStock.PerPOAString.Remove(objBeneficiaryPOAStock.PerPOAString.Length - 2, 2) + " ) ";
                    objBeneficiaryPOAStock.POAString = objBeneficiaryPOAStock.POAString.Remove(objBeneficiaryPOAStock.POAString.Length - 2, 2) + " ) ";
                    objBeneficiaryPOAStock.DematString = objBeneficiaryPOAStock.DematString.Remove(objBeneficiaryPOAStock.DematString.Length - 2, 2) + " ) ";
                }
            }
            // Entire DP sends empty DP code and DPID; otherwise the combo text and the DPID box
            // are sent as shown.
            if (chkEntierDp.IsChecked.Value)
            {
                objBeneficiaryPOAStock.EntireDP = 1;
                objBeneficiaryPOAStock.DPCode = objBeneficiaryPOAStock.DPID = string.Empty;
            }
            else
            {
                objBeneficiaryPOAStock.DPCode = cboDPCode.Text;
                objBeneficiaryPOAStock.DPID = txtDPID.Text;
                objBeneficiaryPOAStock.EntireDP = 0;
            }
            // With Entire Clients checked, empty range boxes become empty codes. Otherwise
            // StartCode and EndCode are sent as the entity already holds them.
            if (chkEntireClients.IsChecked.Value)
            {
                objBeneficiaryPOAStock.EntireClients = 1;
                if (string.IsNullOrEmpty(txtFrom.Text))
                    objBeneficiaryPOAStock.StartCode = string.Empty;
                if (string.IsNullOrEmpty(txtto.Text))
                    objBeneficiaryPOAStock.EndCode = string.Empty;
            }
            else
                objBeneficiaryPOAStock.EntireClients = 0;
            // A null IsChecked counts as unchecked, so EntireDate is 1 only when the box is really
            // checked.
            objBeneficiaryPOAStock.EntireDate = chkEntireDate.IsChecked.GetValueOrDefault() && chkEntireDate.IsChecked != null ? 1 : 0;
            if (chkEntireCompanies.IsChecked.Value)
            {
                objBeneficiaryPOAStock.EntireCompanies = 1;
                objBeneficiaryPOAStock.CompanySelected = string.Empty;
            }
            else
            {
                objBeneficiaryPOAStock.EntireCompanies = 0;
                // Several companies are joined with or in all three strings, each against its own
                // table's firm column. A single company adds one and-condition to each string.
                if (cboCompanies.Text.Contains(";"))
                {
                    string[] lstSplitCompanies = cboCompanies.Text.Split(';');
                    if (lstSplitCompanies.Length > 0)
                    {
                        objBeneficiaryPOAStock.PerPOAString += " and ( ";
                        objBeneficiaryPOAStock.POAString += " and ( ";
                        objBeneficiaryPOAStock.DematString += " and ( ";
                        foreach (string CompanyCode in lstSplitCompanies)
                        {
                            objBeneficiaryPOAStock.PerPOAString += string.Format(" tblPersonalstocks.cFirmnumber= '{0}' or", SqlText(CompanyCode));
                            objBeneficiaryPOAStock.POAString += string.Format(" Poastocks.Firmnumber= '{0}' or", SqlText(CompanyCode));
                            objBeneficiaryPOAStock.DematString += string.Format(" Demat.Firmnumber= '{0}' or", SqlText(CompanyCode));

                        }       
                        // The same trailing "or" removal as for products, applied to each of the
                        // three strings.
                        objBeneficiaryPOAStock.PerPOAString = objBeneficiaryPOAStock.PerPOAString.Remove(objBeneficiaryPOAStock.PerPOAString.Length - 2, 2) + " ) ";
                        objBeneficiaryPOAStock.POAString = objBeneficiaryPOAStock.POAString.Remove(objBeneficiaryPOAStock.POAString.Length - 2, 2) + " ) ";
                        objBeneficiaryPOAStock.DematString = objBeneficiaryPOAStock.DematString.Remove(objBeneficiaryPOAStock.DematString.Length - 2, 2) + " ) ";
                    }
                }
                else { 
                    objBeneficiaryPOAStock.PerPOAString +=string.Format(" and tblPersonalstocks.cFirmnumber= '{0}' ",SqlText(cboCompanies.Text));
                    objBeneficiaryPOAStock.POAString +=string.Format(" and Poastocks.Firmnumber= '{0}' ",SqlText(cboCompanies.Text));
                    objBeneficiaryPOAStock.DematString += string.Format(" and Demat.Firmnumber= '{0}' ", SqlText(cboCompanies.Text));
                }
            }
            // A null IsChecked counts as 0, just as for the date flag.
            objBeneficiaryPOAStock.IlliquidCriteria = chkEntireIlliquide.IsChecked.GetValueOrDefault() && chkEntireIlliquide.IsChecked != null ? 1 : 0;
        }

        /// <summary>
        ///  Refresh click
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                // Validation runs before anything changes on screen, so invalid input only shows a
                // message and leaves the editors enabled.
                strError = ValidateData();
                if (strError != string.Empty)
                {
                    MessageHelper.Show(strError, "Invalid Data", MsgBoxBtnType.btnOk);
                    return;
                }
                // Conditions are built before the screen is disabled, while the editors still hold
                // the user's choices.
                AssignDateToProp();
                myFlipper.StartTimer();
                EnableAllControls(false);
                // A new identifier is made for each refresh and sent with the call. ExcelClick
                // later downloads StockAcross_ plus this identifier plus .zip, so Excel refers to
                // the latest refresh.
                ExcelFileName = Guid.NewGuid().ToString();
                IsLoading = true;
                tcProductcode = string.Empty;
                // Codes are rebuilt from the current selection, so 3 and 7 give "3,7,", and the
                // trailing comma is trimmed below to "3,7".
                for (int i = 0; i < leProduct.SelectedItems.Count; i++)
                { tcProductcode = tcProductcode + (leProduct.SelectedItems[i] as ProductMaster).NPRODUCTCODE + ","; }
                // When all products is unchecked and nothing is selected, the busy state just set
                // up is undone before returning, and no call is made.
                if (tnEntireproduct == 0 && string.IsNullOrWhiteSpace(tcProductcode)) { myFlipper.StopTimer(); EnableAllControls(true); IsLoading = false; MessageHelper.Show("Product has not been selected"); return; }
                if (!string.IsNullOrWhiteSpace(tcProductcode) && tcProductcode.Length > 0) tcProductcode = tcProductcode.Substring(0, tcProductcode.Length - 1);
                // A fresh client is created for every refresh, and the completed handler is
                // attached to it just before the call.
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getStockAcrossBeneficiaryCompleted += objQuanevo_getStockAcrossBeneficiaryCompleted;
                // The entity's values, the condition strings, the Excel identifier, the product
                // choice and the scrip range all go to the server in a single asynchronous call.
                objQuanevo.getStockAcrossBeneficiaryAsync(objBeneficiaryPOAStock.ExchangeName, objBeneficiaryPOAStock.DPCode, objBeneficiaryPOAStock.DPID, objBeneficiaryPOAStock.StartDate, objBeneficiaryPOAStock.EndDate, objBeneficiaryPOAStock.POADate, objBeneficiaryPOAStock.MarketRateDate, objBeneficiaryPOAStock.StartCode, objBeneficiaryPOAStock.EndCode, " ", 1, 0, " ", objBeneficiaryPOAStock.POAString, objBeneficiaryPOAStock.DematString, objBeneficiaryPOAStock.EntireExchange, objBeneficiaryPOAStock.EntireDP, objBeneficiaryPOAStock.EntireDate, objBeneficiaryPOAStock.EntireClients, objBeneficiaryPOAStock.LASClients, objBeneficiaryPOAStock.LASValuations, objBeneficiaryPOAStock.IlliquidCriteria, objBeneficiaryPOAStock.IlliquidDate, objBeneficiaryPOAStock.PerPOAString, ExcelFileName, objBeneficiaryPOAStock.tnEntirescrips, objBeneficiaryPOAStock.tcStartscripcode, objBeneficiaryPOAStock.tcEndscripcode, tnEntireproduct, tcProductcode, objBeneficiaryPOAStock.tnSebimtfclients, null);
            }
            catch (Exception ex)
            {
                // Any exception while preparing the call undoes the busy state and is only logged.
                myFlipper.StopTimer(); //Timer Stop
                EnableAllControls(true);//Enable Screen
                IsLoading = false; //Black Screen
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Enable and Disable Screen when refrsh call happens
        /// </summary>
        /// <param name="IsTrue"></param>
        private void EnableAllControls(bool IsTrue)
        {
            // The check boxes and the two report dates simply follow IsTrue.
            chkEntireEchange.IsEnabled = dtPOA.IsEnabled = dtMArketRate.IsEnabled = chkEntireIlliquide.IsEnabled = chkEntireDate.IsEnabled = chkEntireCompanies.IsEnabled = chkEntierDp.IsEnabled = chkEntireClients.IsEnabled = chkProdSelect.IsEnabled = IsTrue;
            // Disabling turns off every dependent editor. Enabling turns one back on only when its
            // check box allows it, so a locked combo stays locked after a refresh.
            if (!IsTrue)
            {
                cboExchange.IsEnabled = cboCompanies.IsEnabled = cboDPCode.IsEnabled = leProduct.IsEnabled = dtIlliquid.IsEnabled = dtstart.IsEnabled = dtEnd.IsEnabled = txtFrom.IsEnabled = txtto.IsEnabled = IsTrue;
            }
            else
            {
                if (chkEntireEchange.IsChecked != null && chkEntireEchange.IsChecked == false) cboExchange.IsEnabled = IsTrue;
                // The illiquid date is re-enabled only when its box is checked, the reverse of the
                // Entire boxes.
                if (chkEntireIlliquide.IsChecked != null && chkEntireIlliquide.IsChecked == true) dtIlliquid.IsEnabled = IsTrue;
                if (chkEntireDate.IsChecked != null && chkEntireDate.IsChecked == false)
                {
                    dtstart.IsEnabled = IsTrue;
                    dtEnd.IsEnabled = IsTrue;
                }
                if (chkEntireCompanies.IsChecked != null && chkEntireCompanies.IsChecked == false) cboCompanies.IsEnabled = IsTrue;
                if (chkEntierDp.IsChecked != null && chkEntierDp.IsChecked == false) cboDPCode.IsEnabled = IsTrue;
                if (chkEntireClients.IsChecked != null && chkEntireClients.IsChecked == false)
                {
                    txtFrom.IsEnabled = IsTrue;
                    txtto.IsEnabled = IsTrue;
                }
                if (chkProdSelect.IsChecked != null && chkProdSelect.IsChecked == false) leProduct.IsEnabled = IsTrue;
            }
            // The grid is locked during a refresh so rows cannot be used while they are being
            // replaced.
            gridBenePOAStock.IsEnabled = IsTrue;
        }

        /// <summary>
        /// To ExportToCsv
        /// </summary>
        private void ExcelClick()
        {
            // The overlay stays up until _AddonProxy_DownloadFileCompleted clears it.
            IsLoading = true;
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            string strRemarksOpt = "Settlement Wise Details - Stock Across Categories - Excel Click";
            _AddonProxy.OptionHistoryCompleted += _AddonProxy_OptionHistoryCompleted;
            // Logs the Excel action through the add-on service; its completion handler does
            // nothing with the result.
            _AddonProxy.OptionHistoryAsync("QuanevoData", strRemarksOpt, 1695);
            // A second client is created for the download, and the field now refers to it, so
            // Dispose aborts only this one.
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.DownloadFileCompleted += _AddonProxy_DownloadFileCompleted;
            // Asks for the zip that the last refresh produced under ExcelFileName.
            _AddonProxy.DownloadFileAsync("StockAcross_" + ExcelFileName + ".zip");
        }
        string strHeader = string.Empty;
        /// <summary>
        /// Builds a pipe-separated header. With all exchanges and all DPs it reads "Stock Across
        /// Categories - |Exchange : Entire Exchange|From start To end|Dp Details : All Dp|".
        /// </summary>
        private string PrepareHeaderForExcel()
        {
            strHeader = "Stock Across Categories - |Exchange : ";
            // The exchange part comes from the entity's flag, while the DP part reads the check
            // box directly.
            strHeader += objBeneficiaryPOAStock.EntireExchange == 1 ? "Entire Exchange|" : cboExchange.Text + "|";
            strHeader += "From " + dtstart.DateTime.ToShortDateString() + " To " + dtEnd.DateTime.ToShortDateString() + "|";
            strHeader += chkEntierDp.IsChecked.Value ? "Dp Details : All Dp|" : "Dp Details : " + cboDPCode.Text + "|";
            return strHeader;
        }

        /// <summary>
        /// ValidateData
        /// </summary>
        /// <returns></returns>
        private string ValidateData()
        {
            // Returns an empty string when the input is acceptable; otherwise it returns text for
            // the message box. Date and client-range errors return at once, while company,
            // exchange and DP errors accumulate.
            strError = string.Empty;
            // Date checks run only when Entire Date is unchecked. Both dates must be present,
            // start must not be after end, and Helper.DateCheck must accept them against the
            // company's global range.
            if (chkEntireDate != null) if (chkEntireDate.IsChecked.Value == false)
                {
                    if (dtstart.Text != string.Empty && dtEnd.Text != string.Empty)
                    {
                        if (dtstart.DateTime > dtEnd.DateTime) { strError = "Start Date can not be greater than End date."; return strError; }
                        if (!Helper.DateCheck(dtstart, dtEnd, CurrentCompany.GlobalStartdate, CurrentCompany.GlobalEnddate)) strError = "Not a valid date";
                    }
                    else strError = "Enter Valid Date.";
                    if (strError.Length > 0) return strError;
                }
            // Unchecked Entire Companies needs a selected company; this error is added to the text
            // and checking goes on.
            if (chkEntireCompanies != null) if (chkEntireCompanies.IsChecked.Value == false)
                {
                    if (cboCompanies.SelectedItem == null) strError += "Either Select all Companies or Select at Least 1 Company." + Environment.NewLine;
                }
            // An unchecked Entire Clients needs both range codes, and the From code must not sort
            // after the To code.
            if (chkEntireClients.IsChecked.Value == false)
            {
                if (txtFrom.Text != null && txtto.Text!= null)
                {
                    if (txtFrom.Text.Trim() == string.Empty && txtto.Text.Trim() == string.Empty) { strError += "Enter From Client code & To Client Code" + Environment.NewLine; return strError; }
                    else if (txtFrom.Text.Trim() == string.Empty) { strError += "Enter From Client code." + Environment.NewLine; return strError; }
                    else if(txtto.Text.Trim() == string.Empty) { strError += "Enter To Client Code" + Environment.NewLine; return strError; }
                    if (txtFrom.Text.Trim() != string.Empty && txtto.Text.Trim() != string.Empty)
                    {
                        // string.Compare uses culture-aware ordering. From B100 and To A200 give a
                        // positive result, so the To box is cleared and the error returned.
                        if (string.Compare(txtFrom.Text.Trim(), txtto.Text.Trim()) > 0)
                        {
                            strError += "End Account Name Should be greater than Start Account Name";
                            txtto.Text = string.Empty;
                            return strError;
                        }
                    }
                }
                else strError += "Enter From Client code & To Client Code" + Environment.NewLine;             
            }
            // Exchange and DP need a selection when their Entire boxes are unchecked, and each
            // missing one adds its own line.
            if(chkEntireEchange.IsChecked.Value == false)
            {
                if (cboExchange.SelectedItem == null) strError += "Either Select Entire Exchange or Select at Least 1 Exchange." + Environment.NewLine;
            }
            if (chkEntierDp.IsChecked.Value == false)
            { 
                if (cboDPCode.SelectedItem == null) strError += "Either Select Entire DP or Select at Least 1 DP Details." + Environment.NewLine;
            }
            return strError;
        }

        /// <summary>
        /// Initializing the Browse function
        /// </summary>
        private void CreateBrowseWindow()
        {
            // Configures frmBrowse with parallel arrays of field names, headers, data types,
            // visibility, summary flags and widths, one entry per column in order.
            frmBrowse.SetFieldName(new string[] { "ClientCode", "ClientName", "ScripCode", "ScripName", "ISINCode","BenQty","POAQty","NPLEDGEPOAQTY","MarginQty","PPOAQty","TotalQty","Market",
                    "Valuation","Factor","FactoredValue","NPLEDGEPOAFACTVALUE","NBFCValuation","NBFCFactoredValue","NON_NBFCValuation","NON_NBFC_FactoredVal", "Lii_Flag","IlliquidTotal","LiquidTotal",
                    "PersonalPOAVal","PPOAFactoredVal","TermCode", "BrCode", "Family", "SubCode", "SubFamily", "DealerCode", "TeamLeader", "IntroCode",
                    "RelationCode","Nbenvalue","Npoavalue","NPLEDGEPOAVALUE","Nmarginvalue","Nperpoavalue","Nbenfactvalue","Npoafactvalue","Nmarfactvalue","Nperpoafactvalue"});
            frmBrowse.SetFieldHeader(new string[] { "Client Code", "Client Name", "Scrip Code", "Scrip Name", "ISIN Code", "Beneficiary Qty", "POA Qty","Pledge POA Qty", "Margin Qty", "P.POA Qty", "Final Qty",
                    "Market Rate", "Value", "Factor @", "Factored Value","Pledge POA Facttored Val.","", "NBFC Value", "NBFC Factored", "NON NBFC Value", "NON NBFC Factored", "Illiquid",
                    "Illiquid Total", "Non-Illiquid Total","P.POA Value", "P. POA Factored", "Term Code", "BR Code", "Family", "Sub Code", "Sub Family", "Dealer Code", "Team Leader", "Introducer Code",
                    "Relationship Code", "Ben. Value", "POA Value","Pledge POA Value", "Margin Value","P.POA Value","Ben. Fact Value", "POA. Fact Value", "Margin Fact Value", "P.POA Fact Value" });
            frmBrowse.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C",
                "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "N2", "N2", "N2", "N2", "N2", "N2", "N2", "N2", "N2" });
            frmBrowse.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y",
                "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            frmBrowse.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
                "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            frmBrowse.SetColumnWidth(new string[] { "80", "150", "80", "150", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90",
                "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90" });
        }

        /// <summary>
        /// Printing Beneficiary POA stock
        /// </summary>
        private void PrintClick()
        {
            // The print window receives this control, opens with a zoom animation at the top-left,
            // and stretches to fill.
            objStockPrint = new BeneficiaryPOAStockPrint(this);
            objStockPrint.Title = "Stock Across Categories Print";
            objStockPrint.Top = 0;
            objStockPrint.Left = 0;
            objStockPrint.KeepPosition = false;
            objStockPrint.HorizontalAlignment = HorizontalAlignment.Stretch;
            objStockPrint.VerticalAlignment = VerticalAlignment.Stretch;
            objStockPrint.AnimationType = WindowAnimationType.ZoomIn;
            // The Opened handler focuses the output selector after a delay, because focusing it
            // straight away may happen before the window is ready.
            objStockPrint.Opened += new EventHandler(objStockPrint_Opened);
            objStockPrint.ShowDialog();
            objStockPrint.Closed += new EventHandler(objStockPrint_Closed);
            objStockPrint.cboSendOutputto.IsEnabled = true;
            objStockPrint.cboSendOutputto.Focus();
        }
        void objStockPrint_Closed(object sender, EventArgs e)
        {
            // Releases the window reference so the next PrintClick creates a fresh one.
            objStockPrint = null;
        }

        void objStockPrint_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () => { objStockPrint.cboSendOutputto.Focus(); });
        }
        #endregion

        #region "Generic Functions"
        /// <summary>
        /// Navigation Buttons Actions
        /// </summary>
        private void ButtonCrudActions()
        {
            // Connects the navigation buttons to this screen's actions; each delegate always
            // reports success.
            navCrud.RefreshFunc = new Func<bool>(() => { RefreshClick(); return true; });
            navCrud.ExportToExcelFunc = new Func<bool>(() => { ExcelClick(); return true; });
            navCrud.PrintFunc = new Func<bool>(() => { PrintClick(); return true; });
            navCrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        /// <summary>
        /// Shows the short cut key info
        /// </summary>
        private void InfoClick()
        {
            // Setting this flag makes the base control show the key list filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Short cut key help
        /// </summary>
        private void ShortCutBind()
        {
            // Rows for the shortcut help grid: STr1 is the action, STr2 the key and STr3 the
            // description.
            List<tbllds> lstKeyInfo = new List<tbllds>();
            lstKeyInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstKeyInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstKeyInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            ShortcutKeyInfo.FillGrid(lstKeyInfo);
        }

        /// <summary>
        /// Doubles the single quotes of a value placed in a quoted SQL literal
        /// </summary>
        private static string SqlText(string value)
        {
            // Doubles single quotes so the value stays inside one quoted SQL literal, so a'b
            // becomes a''b. Null is returned as null.
            return value == null ? value : value.Replace("'", "''");
        }

        /// <summary>
        /// Function To Generate Column Using LD Search.
        /// </summary>
        string FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary;
        /// <summary>
        /// Defines the two search-window columns, Company Code over COMPANYCODE and Company Name
        /// over TELNOFEN, as pipe-separated settings that mBrowseBox turns into grid columns.
        /// </summary>
        public void ScripColumnGenerator()                                   
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                FieldHeader = "Company Code|Company Name";
                FieldName = "COMPANYCODE|TELNOFEN";
                ColumnVisible = "Y|Y";
                ColumnWidth = "100|350";
                DataType = "C|C";
                ColumnSummary = "N|N";
                mBrowseBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Calling Search Window
        /// </summary>
        private void ScripUDS()
        {
            // Creates a new search window each time, starts it with no rows, and attaches the
            // done, closed and letter-filter handlers before showing it.
            mSearchBox = new LDSearchWindow();
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += UdsSearch_Closed;
            mSearchBox.RadioButtonChecked += mSearchBox_RadioButtonChecked;
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// Passing The Value 
        /// </summary>
        /// <param name="completedWork"></param>
        void mSearchBox_SearchDone(bool completedWork)
        {
            // Detached straight away, so each opened window handles only one completed search.
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            try
            {
                if (completedWork)
                {
                    GetCashCompanySearch objUds = mSearchBox.GridControl.SelectedItem as GetCashCompanySearch;
                    if (objUds != null)
                    {
                        // The picked company's COMPANYCODE goes to the start or end scrip code, as
                        // chosen by the button that opened the window.
                        if (StartScript)
                            objBeneficiaryPOAStock.tcStartscripcode = objUds.COMPANYCODE;
                        if (EndScript)
                            objBeneficiaryPOAStock.tcEndscripcode = objUds.COMPANYCODE;
                    }
                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.DataContext = null;
                    mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Closing Browse Windw
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            // Closing hides the window and detaches every handler ScripUDS attached, so the
            // discarded window raises no further events here.
            mSearchBox.Hide();
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
        }
        #endregion

        #region "Script"
        /// <summary>
        /// Entire Scrip locks both scrip editors and clears the range held on the entity, so the
        /// report call sends empty scrip codes.
        /// </summary>
        private void chkEntireScrip_Checked(object sender, RoutedEventArgs e)
        {
            leStartScrip.IsEnabled = leEndScrip.IsEnabled = false;
            objBeneficiaryPOAStock.tcStartscripcode = string.Empty;
            objBeneficiaryPOAStock.tcEndscripcode = string.Empty;
        }

        private void chkEntireScrip_Unchecked(object sender, RoutedEventArgs e)
        {
            leStartScrip.IsEnabled = leEndScrip.IsEnabled = true;
        }

        /// <summary>
        /// The start button marks the start bound before opening the search window; the end button
        /// below does the same for the end bound.
        /// </summary>
        private void btnStartUDS_Click(object sender, RoutedEventArgs e)
        {
            StartScript = true;
            EndScript = false;
            ScripUDS();
        }
        private void btnEndUDS_Click(object sender, RoutedEventArgs e)
        {
            StartScript = false;
            EndScript = true;
            ScripUDS();
        }

        /// <summary>
        /// Counterpart of StartScript for the end of the scrip range.
        /// </summary>
        bool EndScript = false;
        #endregion

        #region "Class"
        /// <summary>
        /// Filter text for the company search, rebuilt on each letter click.
        /// </summary>
        string tcSubString = string.Empty;        
        string lcFilter = string.Empty;
        /// <summary>
        /// The clicked button's content picks the filter. All sends no filter, 0-9 selects fibsacct
        /// values whose first character's ASCII code is below 65 or above 90, and a letter such as
        /// K sends "where fibsacct like 'K%'". Refresh and Confirm send nothing.
        /// </summary>
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            tcSubString = string.Empty;
            lcFilter = ((ContentControl)sender).Content.ToString();
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All") tcSubString = string.Empty;
                else if (lcFilter == "0-9")
                    tcSubString = " where (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                else tcSubString = " where fibsacct like '" + SqlText(lcFilter) + "%' ";
                // Shows the loading panel until objMaster_SearchCashCompanyMasterCompleted hides
                // it. The handler is attached on each click and detaches itself.
                mSearchBox.GridControl.ShowLoadingPanel = true;
                objMaster.SearchCashCompanyMasterCompleted += objMaster_SearchCashCompanyMasterCompleted;
                objMaster.SearchCashCompanyMasterAsync("", tcSubString, "Button");
            }
        }
        #endregion

        #region "Variables"
        /// <summary>
        /// Identifier created by RefreshClick that links the report call to the zip name ExcelClick
        /// downloads.
        /// </summary>
        string ExcelFileName = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        string strError = string.Empty;
        #endregion

        #region "Constructor"
        /// <summary>
        /// InitializeComponent must come first so the named controls exist before FillComboBox and
        /// ButtonCrudActions use them. Excel and Refresh start disabled until data and defaults
        /// exist.
        /// </summary>
        public BenefetPOAStocksPopup()
        {
            InitializeComponent();
            ShortCutBind();//For KeyShortcut Display
            this._CurrActionControl = navCrud;
            FillComboBox();//To Fill the Combo Boxes
            ButtonCrudActions();//To Perform the Actions
            navCrud.EnableButton(ButtonType.Excel, false);//Disable the Button
            navCrud.EnableButton(ButtonType.Refresh, false);     
            frmBrowse = new SearchBox();
        }
        #endregion

        #region "IDispose Member"
        /// <summary>
        /// Title text that the hosting shell shows for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Stock Across Categories";
        }
        /// <summary>
        /// Default Focus on First Combobox
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return cboExchange; } }
        #endregion

        #region "Dispose"
        /// <summary>
        /// Clearing all Services Memory Rest all Object Memory If It's Null..or Unsubscribing To Events
        /// </summary>
        public void Dispose()
        {
            // Each client present is aborted and has its handlers detached, so a late reply cannot
            // run against the cleared controls below.
            if (objQuanevo != null) { objQuanevo.Abort(); objQuanevo.getAllCompaniesCompleted -= objQuanevo_getAllCompaniesCompleted; objQuanevo.getBenMasterCompleted -= objQuanevo_getBenMasterCompleted; objQuanevo.getStockAcrossBeneficiaryCompleted -= objQuanevo_getStockAcrossBeneficiaryCompleted; objQuanevo = null; }
            if (objMaster != null) { objMaster.Abort(); objMaster.getProductMasterCompleted -= objMaster_getProductMasterCompleted; objMaster.getExchangeDetailsCompleted -= objMaster_getExchangeDetailsCompleted; objMaster.SearchCashCompanyMasterCompleted -= objMaster_SearchCashCompanyMasterCompleted; objMaster = null; }
            if (_AddonProxy != null) { _AddonProxy.Abort(); _AddonProxy.DownloadFileCompleted -= _AddonProxy_DownloadFileCompleted; _AddonProxy.OptionHistoryCompleted -= _AddonProxy_OptionHistoryCompleted; _AddonProxy = null; }
            tcProductcode = null;
            ExcelFileName = null;
            sRepHdr = null; lcStr = null; strError = null; strHeader = null; FieldHeader = null; FieldName = null; ColumnVisible = null; ColumnWidth = null; DataType = null; ColumnSummary = null; tcSubString = null; lcFilter = null;
            _listExchange = null; _listProductMaster = null; _listAllCompanies = null; _listBenMaster = null; _listBeneficiaryGrid = null; mContainer = null; mListContainer = null; ListSearchComp = null;
            // Item sources are released before the control references are cleared.
            cboCompanies.ItemsSource = null;
            leProduct.ItemsSource = null;
            // Detaches the check-box handlers while the captured references are still set; they
            // are set to null only afterwards.
            chkEntireEchange.Checked -= chkEntireExchange_Checked; chkEntireEchange.Loaded -= chkEntireExchange_Loaded; chkEntireEchange.Unchecked -= chkEntireExchange_Unchecked;
            chkEntierDp.Checked -= chkEntireDP_Checked; chkEntierDp.Unchecked -= chkEntireDP_Unchecked; chkEntierDp.Loaded -= chkEntireDP_Loaded; 
            chkEntireDate.Checked -= chkEntireDate_Checked; chkEntireDate.Unchecked -= chkEntireDate_Unchecked; chkEntireDate.Loaded -= chkEntireDate_Loaded; 
            chkEntireClients.Checked -= chkEntireCli_Checked; chkEntireClients.Unchecked -= chkEntireCli_Unchecked; chkEntireClients.Loaded -= chkEntireCli_Loaded; 
            chkEntireIlliquide.Checked -= chkIlliquidCre_Checked; chkEntireIlliquide.Unchecked -= chkIlliquidCre_Unchecked;
            cboDPCode.EditValueChanged -= cboDPCode_EditValueChanged;
            chkEntireCompanies.Checked -= chkEntireCompanies_Checked; chkEntireCompanies.Unchecked -= chkEntireCompanies_Unchecked; chkEntireCompanies.Loaded -= chkEntireCompanies_Loaded; 
            chkProdSelect.Checked -= chkProdselect_Checked; chkProdSelect.Loaded -= chkProdselect_Loaded; chkProdSelect.Unchecked -= chkProdselect_Unchecked; 
            // Clears the entity, windows, dialogs and every named control so the disposed screen
            // keeps none of them alive.
            objBeneficiaryPOAStock = null;  frmBrowse = null; chkEntireEchange = null; chkEntierDp = null; chkEntireCompanies = null; chkEntireIlliquide = null; chkEntireDate = null; chkEntireClients = null; chkProdSelect = null;
            objStockPrint = null; mSearchBox = null; objSFD = null; mBrowseBox = null; LayoutRoot=null;layGrpMain=null;
            layoutGroup4=null;layoutGroup2=null;laygrpExchange=null;layoutItem1=null;cboExchange=null;
            laygrpDP=null;layoutItem2=null;cboDPCode=null;layoutItem3=null;leStartScrip=null;leEndScrip=null;
            laygrpCompanies=null;layoutItem10=null;cboCompanies=null;layoutGroup3=null;laygroIlliquid=null;dtIlliquid=null;
            laygrpEntireDate=null;layoutItem4=null;dtstart=null;dtEnd=null;laygrpClients=null;layoutItem7=null;txtFrom=null;
            layoutItem8=null;txtto=null;laygrpProDesc=null;layoutItem6=null;leProduct=null;layoutGroup5=null;laygrpLAS=null;
            laygrpDematDt=null;layoutItem11=null;dtPOA=null;layoutItem12=null;dtMArketRate=null;laygrpTotals=null;layoutItem13=null;
            txtTotalValue=null;layoutItem14=null;txtFactored=null;layoutItem15=null;txtNetdiff=null;layoutFlip=null;myFlipper=null;
            layoutGroup6=null;navCrud=null;gridBenePOAStock=null;gcClientCode=null;gcClientName=null;gcScripCode=null;gcScripName=null;
            gcISINCode=null;gcBenQty=null;gcPOAQty=null;gcMarginQty=null;gcPPOAQty=null;gcTotalQty=null;gcMarket=null;gcValuation=null;
            gridColumn1=null;gridColumn2=null;gridColumn3=null;gridColumn4=null;gridColumn5=null;gridColumn6=null;gridColumn7=null;
            gridColumn8=null;gridColumn9=null;gridColumn10=null;gridColumn11=null;gcTermCode=null;gcBrCode=null;gcFamily=null;
            gcSubCode=null;gcSubFamily=null;gcDealerCode=null;gcTeamLeader=null;gcIntroCode=null;gcRelationCode=null;gcBenValue=null;
            gcPoaValue=null;gcMarginValue=null;gcperpoavalue=null;gcbenfactvalue=null;gcpofactvalue=null;gcMarginfactvalue=null;
            gcperpoafactvalue=null;gcNNBFCRATIO=null;gcCNBFCELIGIBLE=null;tableView1=null;
            // The DataContext and Content are cleared last, which detaches the whole visual tree
            // from this control.
            this.DataContext = null;
            Content = null;
        }
        #endregion
    }
}
