/*
 * Loads filter choices (exchanges, book types, products, firms and a date range) from a data
 * service, sends the chosen filters to a reports service, and shows the returned turnover rows in
 * a grid with optional trend and bar charts. The constructor wires the navigation bar's OK, info
 * and chart actions, starts the asynchronous filter load, fills the shortcut list and builds the
 * grid columns. OkClick turns each multi-select into a flag plus a comma-joined code list, where
 * "all selected" becomes flag 1 with an empty list, and its completion handler fills gridTPB.
 * ChartClick and the bar-chart click handler read gridTPB's items, so they need a loaded report.
 * Dispose aborts the reports client, detaches handlers and clears fields and controls.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Windows.Controls;
using DevExpress.Xpf.Charts;
using System.Windows;
using System.Windows.Input;
using FenraTo.QueryDataProxy;
using FenraTo.MISReportProxy;
using AppControls;
using Model;
using System.Linq;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using DevExpress.Data;
using DevExpress.Xpf.Grid;

namespace FenraTo.MISReports
{
    /// <summary>
    /// Interaction logic for GraphicalRepresentation.xaml
    /// </summary>
    public partial class GraphicalRepresentation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Data-service client used by FillDetails to fetch the filter lists.
        /// </summary>
        QuanevoDataServiceClient objClient = null;
        /// <summary>
        /// Reports client that OkClick recreates for each request and Dispose aborts.
        /// </summary>
        MISReportsServiceClient objMisRep = null;
        BarStackedSeries2D oBarStackedSeries2D = null;
        AxisX2D oAxisX2D = null;
        AxisY2D oAxisY2D = null;
        XYDiagram2D diagram = null;
        SeriesLabel mSeriesLabel = null;
        Bar2DSlideFromLeftAnimation oBar2DSlideFromLeftAnimation = null;
        Storyboard mStoryBoard = null;
        DoubleAnimation mDoubleAnimation = null;
        MyChartControl _ChartControl = null;
        MyChartControl _BarChartControl = null;
        List<Model.Booktype> _BookType = null;
        List<GetProductMaster> listProduct = null;
        List<GetFirmMaster> listFirmDetails = null;
        /// <summary>
        /// Out target for decoding in both FillDetails and the report handler. Each result's lists
        /// are read by position, so the positions used below must match what each service returns.
        /// </summary>
        List<ListContainer> mList = null;
        List<Booktype> lcBookType = null;
        List<tbllds> lstShortcutInfo = null;

        const int _PieChartClickDelta = 200;

        System.Windows.Point _PieChartstartPosition;
        DateTime _PieChartMouseDownTime;
        bool _PieChartRotete;

        int _Month = 0, _Year = 0;

        /// <summary>
        /// Sent unchanged with both service calls, so one control class can serve several report
        /// variants.
        /// </summary>
        public string OptionType = string.Empty;
        /// <summary>
        /// Pipe-separated grid column specs. Each string holds one entry per column, in the same
        /// order.
        /// </summary>
        string lcFileName = string.Empty, FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty,
               ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty;

        /// <summary>
        /// Filter values sent with the report request. An empty value goes with a list flag of 1.
        /// </summary>
        string lcExchFilter = string.Empty, lcBookTypeFilter = string.Empty, lcFirmFilter = string.Empty, lcProductFilter = string.Empty;

        /// <summary>
        /// Working buffers for building comma-joined code lists in OkClick.
        /// </summary>
        string BookTypeSelected = string.Empty, BookTypeName = string.Empty, lcBooktypeSel = string.Empty,
               SelectedText = string.Empty, lcProductSel = string.Empty;


        /// <summary>
        /// Creates the control for the given option type
        /// </summary>
        /// <param name="pOptionType"></param>
        public GraphicalRepresentation(string pOptionType)
        {
            // This must run first, because every call below touches controls named in the XAML.
            InitializeComponent();
            OptionType = pOptionType;
            ButtonNavigation();
            // Returns before any data arrives. The combos are filled later, when the data-service
            // Completed event fires.
            FillDetails();
            ShortCutBind(false);
            TurnOverPlusGridColumnGenerator(gridTPB);
        }
        /// <summary>
        /// Generation of the grid headers
        /// </summary>
        /// <param name="grid1"></param>
        void TurnOverPlusGridColumnGenerator(GridControl grid1)
        {
            // Eleven columns. Each spec string below must keep eleven pipe-separated entries, in
            // the order FieldHeader sets.
            FieldHeader = "Tran.Dt.|Total Volume|Cash Volume|Fut. Volume|Opt. Volume|Derv. Ex Value|Cur. Ex Value|Derv. As Value|Cur. As Value|Cur. Fut Value|Cur. Opt. Value";
            FieldName = "DTRANSACTIONDATE|NTOTALVOL|NCASHVOL|NFUTVOL|NOPTVOL|NEXOPTVOL|NCUREXOPTVOL|NEXOPTVOL1|NCURASOPTVOL|NCURFUTVOL|NCUROPTVOL";
            ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            ColumnWidth = "80|100|100|100|100|100|100|100|100|100|100";
            // "D" marks the date column and "N2" the ten numeric columns.
            DataType = "D|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
            // Summaries go on every numeric column but not on the date.
            ColumnSummary = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            // The SearchBox is only used to build the grid columns and is disposed right after.
            using (SearchBox SB = new SearchBox())
            {
                SB.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grid1, "", false, "", "");
                SB.ShowColumnChooser(false);
            }
        }
        /// <summary>
        /// Execute when Ok button clicked
        /// </summary>
        void OkClick()
        {
            // A firm is mandatory. Without one, no request is sent.
            if (string.IsNullOrWhiteSpace(cbcFirm.Text))
            {
                MessageHelper.Show("Select Atleast One Firm");
                return;
            }

            // cbcExchFilterIndex is 1 for every request. The exchange choice is carried by
            // cbcExchbList and lcExchFilter instead.
            int cbcExchFilterIndex = 1, cbcExchbList = 0;
            lcExchFilter = string.Empty;
            int cbcBookTypeFilterIndex = 0;
            lcBookTypeFilter = string.Empty;
            // Convert.ToInt32 throws FormatException if the spinner text is not an integer.
            // Nothing in this method catches it.
            int SettleFrom = Convert.ToInt32(spnSettlement.Text);
            int SettleTo = Convert.ToInt32(spnSettleTo.Text);
            DateTime FDate = ddpFromDate.DateTime;
            DateTime TDate = ddpToDate.DateTime;
            int FirmFilterIndex = 0;
            lcFirmFilter = string.Empty;
            int cboProductFilterIndex = 1;
            lcProductFilter = string.Empty;

            //Exchange Selection
            //----------------------------------
            int navFilterByExch = Convert.ToInt32(chkTurnonStrike.IsChecked);

            if (cbcExchange.ItemsSource != null)
            {
                // The cast relies on FillDetails having set a List<getExchangemaster> as the items
                // source.
                int ExchCount = ((IList<getExchangemaster>)cbcExchange.ItemsSource).Count;
                // With every exchange selected, the list flag is 1 and the filter is empty.
                // Otherwise the combo's display text is sent as the filter.
                if (ExchCount == cbcExchange.SelectedItems.Count)
                {
                    cbcExchbList = 1; lcExchFilter = string.Empty;
                }
                else
                {
                    cbcExchbList = 0; lcExchFilter = cbcExchange.Text;
                }
            }
            else
            {
                // If exchanges have not loaded yet, the request is treated as all exchanges.
                cbcExchbList = 1; lcExchFilter = string.Empty;
            }
            //Booktype Selection
            //----------------------------------
            if (cbcBookType.ItemsSource != null && cbcBookType.IsEnabled)
            {
                int BookCount = ((IList<Booktype>)cbcBookType.ItemsSource).Count;
                if (BookCount == cbcBookType.SelectedItems.Count)
                {
                    cbcBookTypeFilterIndex = 1;
                    lcBookTypeFilter = string.Empty;
                }
                else
                {
                    cbcBookTypeFilterIndex = 0;
                    BookTypeSelected = string.Empty;
                    BookTypeName = string.Empty;
                    lcBooktypeSel = string.Empty;
                    // Appends each selected GroupCode with a trailing comma. For example, codes A
                    // and B give "A,B,".
                    for (int i = 0; i <= cbcBookType.SelectedItems.Count - 1; i++)
                    {
                        string GrpCode = ((Booktype)cbcBookType.SelectedItems[i]).GroupCode;
                        BookTypeSelected = BookTypeSelected + GrpCode + ",";
                    }
                    // Guards the zero-selection case, where the buffer stays empty and Substring
                    // would get a length of -1.
                    if (BookTypeSelected.Length > 0)
                    {
                        // Drops the trailing comma, so "A,B," becomes "A,B".
                        lcBooktypeSel = BookTypeSelected.Substring(0, BookTypeSelected.Length - 1);
                    }

                    lcBookTypeFilter = lcBooktypeSel;
                }
            }
            else
            {
                cbcBookTypeFilterIndex = 1;
                lcBookTypeFilter = string.Empty;
            }


            //Firm Selection
            //----------------------
            if (cbcFirm.Text == CurrentCompany.Firmnumber)
                FirmFilterIndex = 0;
            else
                FirmFilterIndex = 1;

            lcFirmFilter = cbcFirm.Text;

            //Product Selection
            //----------------------
            if (cboProduct.ItemsSource != null && cboProduct.IsEnabled)
            {
                // Same all-or-list rule as book types, using integer product codes. For example,
                // codes 5 and 12 give "5,12".
                int ProdCount = ((IList<GetProductMaster>)cboProduct.ItemsSource).Count;
                if (ProdCount == cboProduct.SelectedItems.Count)
                {
                    cboProductFilterIndex = 1;
                    lcProductFilter = string.Empty;
                }
                else
                {
                    SelectedText = string.Empty; lcProductSel = string.Empty;
                    for (int i = 0; i <= cboProduct.SelectedItems.Count - 1; i++)
                    {
                        int ProdSCode = ((GetProductMaster)cboProduct.SelectedItems[i]).NPRODUCTCODE;
                        SelectedText = SelectedText + ProdSCode + ",";
                    }
                    if (SelectedText.Length > 0) lcProductSel = SelectedText.Substring(0, SelectedText.Length - 1);
                    lcProductFilter = lcProductSel;
                    cboProductFilterIndex = 0;
                }
            }
            else
            {
                cboProductFilterIndex = 1;
                lcProductFilter = string.Empty;
            }
            // A new reports client is created for each click. IsLoading is cleared by the
            // completion handler only when the result decodes.
            mList = null; objMisRep = ServiceFactory.CreateMISReportsClient(); IsLoading = true;
            // The handler is attached before the call starts and detaches itself when it runs.
            objMisRep.getFirmTurnplusbrokCompleted += new EventHandler<getFirmTurnplusbrokCompletedEventArgs>(objMisRep_getFirmTurnplusbrokCompleted);
            objMisRep.getFirmTurnplusbrokAsync(cbcExchFilterIndex, cbcExchbList,
                                               lcExchFilter, cbcBookTypeFilterIndex,
                                               lcBookTypeFilter, SettleFrom, SettleTo,
                                               FDate, TDate, FirmFilterIndex,
                                               lcFirmFilter, cboProductFilterIndex,
                                               lcProductFilter, navFilterByExch, OptionType, null);
        }
        /// <summary>
        /// Set DataContext for Loading Combobox
        /// </summary>
        public void FillDetails()
        {
            EventHandler<getCashSegmentCumulCompletedEventArgs> _getCashSegmentCumulCompleted = null;
            try
            {
                mList = null;
                listFirmDetails = new List<GetFirmMaster>();
                listProduct = new List<GetProductMaster>();
                objClient = ServiceFactory.CreateQuanevoDataClient(); IsLoading = true;
                // The result is delivered through the Completed event handled just below.
                objClient.getCashSegmentCumulAsync(OptionType, null);

                objClient.getCashSegmentCumulCompleted += (_getCashSegmentCumulCompleted = (src, e) =>
                {
                    IsLoading = false;

                    // Both checks must pass before mList is read. Positions 0 to 3 hold exchanges,
                    // book types, products and firms.
                    if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out mList))
                    {
                        //Exchange Code
                        cbcExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem, "");
                        cbcExchange.DisplayMember = "CODE";
                        cbcExchange.ValueMember = "CODE";
                        // Every exchange starts selected, so an unchanged form sends exchange list
                        // flag 1.
                        cbcExchange.SelectAllItems();

                        //Booktype Code
                        lcBookType = new List<Booktype>();
                        // For each selected exchange, decodes the book-type list again and keeps
                        // the rows whose Code equals that exchange's CODE.
                        foreach (var cbcExchSelectedItem in cbcExchange.SelectedItems)
                        {
                            lcBookType.AddRange(DeCompressor.Execute<List<Booktype>>(mList[1].ListItem, "")
                                        .Where(BookType => BookType.Code == ((getExchangemaster)cbcExchSelectedItem).CODE)
                                        .ToList() // first select the Where()
                                        .Distinct()); // after that select Distinct()
                        }

                        // Keeps the first row for each BookType name and sorts by name, so a book
                        // type shared by several exchanges appears once.
                        List<Booktype> lstBooktype = lcBookType.GroupBy(p => p.BookType)
                                              .Select(g => g.First()).OrderBy(s => s.BookType).ToList();
                        cbcBookType.ItemsSource = lstBooktype;
                        cbcBookType.DisplayMember = "BookType";
                        cbcBookType.ValueMember = "BookType";
                        cbcBookType.SelectAllItems();
                        // Keeps the unfiltered book-type list for the exchange selection handler,
                        // which does nothing while this is null.
                        _BookType = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem, "");

                        //products codes
                        cboProduct.ItemsSource = listProduct = DeCompressor.Execute<List<GetProductMaster>>(mList[2].ListItem, "");
                        cboProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                        // OkClick reads NPRODUCTCODE directly from the selected items, matching
                        // this value member.
                        cboProduct.ValueMember = "NPRODUCTCODE";
                        cboProduct.SelectAllItems();

                        //Firm codes
                        cbcFirm.ItemsSource = listFirmDetails = DeCompressor.Execute<List<GetFirmMaster>>(mList[3].ListItem, "");
                        cbcFirm.DisplayMember = "CUSERFIRMCODE";
                        cbcFirm.ValueMember = "CFIRMNAME";
                        // First() throws if no firm's CUSERFIRMCODE equals the current firm
                        // number. This handler runs after FillDetails' try block has already
                        // returned.
                        cbcFirm.SelectedItem = listFirmDetails.Where(p => p.CUSERFIRMCODE.Equals(CurrentCompany.Firmnumber)).First();

                        //From Date
                        ddpFromDate.DateTime = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        //To Date
                        ddpToDate.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    }
                });
                this.DelayedExecute(() => { cbcExchange.Focus(); });
            }
            catch (Exception ex)
            {
                // Only exceptions raised while starting the call reach this handler.
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// for ItemsSource  up-down move
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            // The cast assumes the handler is attached only to controls.
            System.Windows.Controls.Control Tb = (System.Windows.Controls.Control)sender;
            // Only Space is handled. For a ComboBoxEdit, it closes an open read-only popup and
            // otherwise opens it.
            if (e.Key == Key.Space)
            {
                if (Tb is ComboBoxEdit)
                {
                    ComboBoxEdit oEdit = (ComboBoxEdit)Tb;
                    if (oEdit.IsPopupOpen && oEdit.IsReadOnly)
                        oEdit.ClosePopup();
                    else
                        oEdit.ShowPopup();
                }
                else if (Tb is LookUpEditBase)
                {
                    LookUpEditBase oEdit = (LookUpEditBase)Tb;
                    if (oEdit.IsPopupOpen && oEdit.IsReadOnly)
                        oEdit.ShowPopup();
                    else
                        oEdit.ClosePopup();
                }
            }
        }
        /// <summary>
        /// To Assign the Button Click event to the Navigation Cntrols
        /// </summary>
        private void ButtonNavigation()
        {
            // Each delegate runs its action and returns true to the navigation control.
            navCrudOK.OkFunc = () =>
                                    {
                                        OkClick();
                                        return true;
                                    };
            navCrudOK.InfoFunc = () =>
            {
                InfoClick(false);
                return true;
            };
            navCrudOK.ChartFunc = () =>
            {
                ChartClick();
                return true;
            };
        }
        /// <summary>
        /// Shows the trend chart of the grid data
        /// </summary>
        private void ChartClick()
        {
            // Without a loaded report there is nothing to chart, so a message is shown instead.
            if (gridTPB.ItemsSource != null)
            {
                string CmbValue = string.Empty;
                CmbValue = "NTOTALVOL";
                // Builds a trend chart of NTOTALVOL against DTRANSACTIONDATE by default.
                // GetArgumentSource lets the user switch to another volume column.
                _ChartControl = new MyChartControl(MyChartType.TrendGraph);
                // A bar-chart click opens the per-column breakdown built in
                // _ChartControl_BarChart_Click.
                _ChartControl.BarChart_Click += new MyChartControl.BarChartClick_EventHandler(_ChartControl_BarChart_Click);
                _ChartControl.ChartArgumentDataMember = "DTRANSACTIONDATE";
                _ChartControl.ChartValueMember = CmbValue;
                _ChartControl.DefaultArgument = CmbValue;
                _ChartControl.ArgumentSource = GetArgumentSource();
                // The as-cast relies on the list type set by the report completion handler.
                var items = gridTPB.ItemsSource as List<getFirmTurnplusbrok>;
                foreach (var item in items)
                {
                    // Trims the dates in place on the grid's own rows, turning null into "", so
                    // the grid sees the trimmed values too.
                    item.DTRANSACTIONDATE = item.DTRANSACTIONDATE == null ? "" : item.DTRANSACTIONDATE.Trim();
                }
                _ChartControl.ChartSource = items;
                // Each click adds a new tab with a new chart control.
                base.AddTabItem(_ChartControl, "TurnOver Plus Brokerage");
            }
            else
                MyMessageHelper.ShowMessage("No Data Found", null);
        }
        /// <summary>
        /// Bar chat combo box source
        /// </summary>
        /// <returns></returns>
        List<ComboBoxData> GetArgumentSource()
        {
            // Each CValueMember must be a getFirmTurnplusbrok property name. The labels match the
            // CLIENTCODE labels in the bar-chart handler.
            return new List<ComboBoxData>()
                   {
                       new ComboBoxData(){DisplayMember="Total Volume",CValueMember="NTOTALVOL"},
                       new ComboBoxData(){DisplayMember="Currency Assign Volume",CValueMember="NCURASOPTVOL"},
                       new ComboBoxData(){DisplayMember="Currency Exercise Volume",CValueMember="NCUREXOPTVOL"},
                       new ComboBoxData(){DisplayMember="Currecncy Future Volume",CValueMember="NCURFUTVOL"},
                       new ComboBoxData(){DisplayMember="Currency Option Volume",CValueMember="NCUROPTVOL"},
                       new ComboBoxData(){DisplayMember="Derivatives Future Volume",CValueMember="NFUTVOL"},
                       new ComboBoxData(){DisplayMember="Derivatives Option Volumne",CValueMember="NOPTVOL"}
                   };
        }
        /// <summary>
        /// Pivots each grid row into seven rows, one per volume column. The label goes into
        /// CLIENTCODE and the value into NTOTALVOL, so one series member yields seven series. For
        /// example, three dates give 21 rows.
        /// </summary>
        void _ChartControl_BarChart_Click(object sender, EventArgs e)
        {
            List<getFirmTurnplusbrok> CRList = new List<getFirmTurnplusbrok>();
            foreach (getFirmTurnplusbrok Item in gridTPB.ItemsSource as List<getFirmTurnplusbrok>)
            {
                CRList.Add(new getFirmTurnplusbrok()
                {
                    CLIENTCODE = "Total Volume",
                    DTRANSACTIONDATE = Item.DTRANSACTIONDATE,
                    NTOTALVOL = Item.NTOTALVOL
                });
                CRList.Add(new getFirmTurnplusbrok()
                {
                    CLIENTCODE = "Currency Assign Volume",
                    DTRANSACTIONDATE = Item.DTRANSACTIONDATE,
                    NTOTALVOL = Item.NCURASOPTVOL
                });
                CRList.Add(new getFirmTurnplusbrok()
                {
                    CLIENTCODE = "Currency Exercise Volume",
                    DTRANSACTIONDATE = Item.DTRANSACTIONDATE,
                    NTOTALVOL = Item.NCUREXOPTVOL
                });

                CRList.Add(new getFirmTurnplusbrok()
                {
                    CLIENTCODE = "Currecncy Future Volume",
                    DTRANSACTIONDATE = Item.DTRANSACTIONDATE,
                    NTOTALVOL = Item.NCURFUTVOL
                });
                CRList.Add(new getFirmTurnplusbrok()
                {
                    CLIENTCODE = "Currency Option Volume",
                    DTRANSACTIONDATE = Item.DTRANSACTIONDATE,
                    NTOTALVOL = Item.NCUROPTVOL
                });
                CRList.Add(new getFirmTurnplusbrok()
                {
                    CLIENTCODE = "Derivatives Future Volume",
                    DTRANSACTIONDATE = Item.DTRANSACTIONDATE,
                    NTOTALVOL = Item.NFUTVOL
                });
                CRList.Add(new getFirmTurnplusbrok()
                {
                    CLIENTCODE = "Derivatives Option Volumne",
                    DTRANSACTIONDATE = Item.DTRANSACTIONDATE,
                    NTOTALVOL = Item.NOPTVOL
                });
            }
            _BarChartControl = new MyChartControl(MyChartType.BarChart);
            // CLIENTCODE splits the series and DTRANSACTIONDATE is the argument, which matches the
            // pivot built above.
            _BarChartControl.ChartSeriesDataMember = "CLIENTCODE";
            _BarChartControl.ChartArgumentDataMember = "DTRANSACTIONDATE";
            _BarChartControl.ChartValueMember = "NTOTALVOL";
            // The bar chart has no column picker, because every volume is already its own series.
            _BarChartControl.ArgumentSource = null;
            _BarChartControl.ChartSource = CRList;
            base.AddTabItem(_BarChartControl, "Bar Chart");
        }
        /// <summary>
        /// Informatio button enable
        /// </summary>
        /// <param name="ZoomOption"></param>
        private void InfoClick(bool ZoomOption)
        {
            // Setting this base flag shows the shortcut panel filled by ShortCutBind.
            base.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Load the data into the Shortcut key Binding
        /// </summary>
        /// <param name="ZoomOption"></param>
        void ShortCutBind(bool ZoomOption)
        {
            // Holds a single entry for the Alt + O OK shortcut.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        private void cbcBookType_KeyDown(object sender, KeyEventArgs e)
        {

            if (e.Key == Key.Space)
            {
                // The cast assumes exchanges have loaded.
                int count = ((IList<getExchangemaster>)cbcExchange.ItemsSource).Count;
                // && binds tighter than ||, so the popup closes either when it is open and
                // read-only or when every exchange is selected. Book types are not offered in the
                // second case.
                if (cbcBookType.IsPopupOpen && cbcBookType.IsReadOnly || count == cbcExchange.SelectedItems.Count)
                {
                    cbcBookType.ClosePopup();
                    cbcBookType.IsTextEditable = false;
                }
                else
                {
                    cbcBookType.ShowPopup();
                }
            }
        }

        void cbcExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Does nothing until FillDetails has stored the full book-type list.
                if (_BookType != null)
                {
                    // Delegates refreshing cbcBookType from the full list to DataSelection, based
                    // on the current exchange selection.
                    DataSelection.cbcExchangeSelectedValue(cbcExchange, cbcBookType, _BookType);
                    if (cbcExchange.ItemsSource != null && cbcExchange.IsEnabled)
                    {
                        int ExchCount = ((IList<getExchangemaster>)cbcExchange.ItemsSource).Count;
                        // With every exchange selected, book type and the settlement range are
                        // disabled. OkClick then sends all book types.
                        if (ExchCount == cbcExchange.SelectedItems.Count)
                        {
                            cbcBookType.IsEnabled = false;
                            spnSettlement.IsEnabled = false;
                            spnSettleTo.IsEnabled = false;
                        }
                        else
                        {
                            cbcBookType.IsEnabled = true;
                            spnSettlement.IsEnabled = true;
                            spnSettleTo.IsEnabled = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        void objMisRep_getFirmTurnplusbrokCompleted(object sender, getFirmTurnplusbrokCompletedEventArgs e)
        {
            // Detaches with an equal delegate. C# removes a handler by matching target and method,
            // so the separate instance works.
            objMisRep.getFirmTurnplusbrokCompleted -= new EventHandler<getFirmTurnplusbrokCompletedEventArgs>(objMisRep_getFirmTurnplusbrokCompleted);

            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out mList))
            {
                IsLoading = false;
                // Collapses the filter group so the grid has room.
                lyoutgrp.IsCollapsed = true;
                // Position 0 of the decoded result holds the report rows that ChartClick and the
                // bar-chart handler later read.
                List<getFirmTurnplusbrok> getFirmTurnplusBrokList = DeCompressor.Execute<List<getFirmTurnplusbrok>>(mList[0].ListItem, "");
                gridTPB.ItemsSource = getFirmTurnplusBrokList;
                // Keeps the XML file name the service returns alongside the rows.
                lcFileName = e.tcXMLFileName.ToString();

                // Leaves a fresh client in objMisRep, which Dispose will abort.
                objMisRep = ServiceFactory.CreateMISReportsClient();
            }
        }

        public string GetTitle()
        {
            // Title text supplied to the IBaseControl host.
            return "Graphical Representation";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Null means no default focus control is offered.
            get { return null; }
        }

        #region IDisposable Members

        public void Dispose()
        {
            // Abort is called before the handler is detached, and only if a client exists.
            if (objMisRep != null)
            {
                objMisRep.Abort();
                objMisRep.getFirmTurnplusbrokCompleted -= new EventHandler<getFirmTurnplusbrokCompletedEventArgs>(objMisRep_getFirmTurnplusbrokCompleted);
                objMisRep = null;
            }
            _ChartControl = null; _BarChartControl = null; _BookType = null; listProduct = null;
            listFirmDetails = null; mList = null; lcBookType = null; lstShortcutInfo = null;
            // The chained assignment clears all five items sources in one statement.
            cbcBookType.ItemsSource = cbcExchange.ItemsSource = cbcFirm.ItemsSource = cboProduct.ItemsSource = gridTPB.ItemsSource = null;
            OptionType = lcFileName = FieldHeader = FieldName = ColumnVisible = ColumnWidth = DataType = ColumnSummary =
                                                                lcExchFilter = lcBookTypeFilter = lcFirmFilter = lcProductFilter =
                                                                BookTypeSelected = BookTypeName = lcBooktypeSel = SelectedText = lcProductSel = null;
            // The handlers must be detached before the control fields are nulled below; otherwise
            // these lines would dereference null.
            this.cbcBookType.KeyDown -= cbcBookType_KeyDown;
            this.cbcExchange.SelectedIndexChanged -= cbcExchange_SelectedIndexChanged;
            oBarStackedSeries2D = null; oAxisX2D = null; oAxisY2D = null; diagram = null; mSeriesLabel = null;
            oBar2DSlideFromLeftAnimation = null; mStoryBoard = null; mDoubleAnimation = null;
            // Clears the control fields so the disposed view's controls are no longer referenced
            // from here.
            cbcExchange = null; cbcBookType = null; spnSettlement = null; spnSettleTo = null;
            lytTurnonStrike = null; chkTurnonStrike = null; LayForBillSum = null; cbcFirm = null;
            lytProd = null; cboProduct = null; lblDateFrom = null; ddpFromDate = null; ddpToDate = null;
            layoutGroup7 = null; myTabControl = null; tabDefault1 = null; gridTPB = null; dgvTPB = null;
            navCrudOK = null; _CurrActionControl = null;
            // Clearing DataContext detaches any remaining bindings from their source.
            this.DataContext = null;
        }

        #endregion
    }
}
