/*
 * Shows one DP client's information in a dashboard tab: personal details, CDSL nominee details and
 * a grid of fee charges. On first load the control builds the grid columns for its option type,
 * moves the grid into its own tab for tabDPInfo, and creates the service proxy. GetMethodData
 * clears the grid, reports loading through the static UpdateTabIndicator callback, subscribes to
 * the completion event and starts the async call. The completion handler unsubscribes, unpacks the
 * compressed result lists according to the user-state tag and binds them. GetMethodData needs the
 * proxy from Loaded and a filled _DPParam, so call it only after both exist.
 */
using AppControls;
using System.Windows;
using System.Windows.Data;
using FenraTo.QueryDataProxy;
using Model;
using System.Collections.Generic;
using System.ServiceModel;
using System;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Editors;

namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    public partial class DashBoardClientInfo : BaseControl, IBaseControl
    {
        /// <summary>
        /// Static, so every instance calls the same delegate; the host sets it and gets the current
        /// option type with DataLoading or DataLoaded.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;
        public DashBoardForms _CurrentOptionType { get; set; }
        public modDashBoardDPParam _DPParam { get; set; }
        /// <summary>
        /// Personal details come from the DataContext of lytPersnlDetail, so setting this swaps the
        /// binding source for the whole group.
        /// </summary>
        private modGridDataSource MydataContext
        {
            get
            {
                return lytPersnlDetail.DataContext as modGridDataSource;
            }
            set
            {
                lytPersnlDetail.DataContext = value;
            }
        }
        /// <summary>
        /// Same pattern for the nominee group: the first nominee record becomes the DataContext of
        /// lytGrpCDSL.
        /// </summary>
        private modGridDataSource MyNomineedataContext
        {
            get
            {
                return lytGrpCDSL.DataContext as modGridDataSource;
            }
            set
            {
                lytGrpCDSL.DataContext = value;
            }
        }
        QuanevoDataServiceClient _QuanevoProxy = null;
        string _Title = string.Empty;
        SearchBox _GridGenerator = null;

        /// <summary>
        /// Only stores the option type; layout changes wait for Loaded because they touch the named
        /// layout elements.
        /// </summary>
        public DashBoardClientInfo(DashBoardForms vOptionType)
        {
            InitializeComponent();

            this._CurrentOptionType = vOptionType;
            this.Loaded += new RoutedEventHandler(DashBoardClientInfo_Loaded);
        }


        void DashBoardClientInfo_Loaded(object sender, RoutedEventArgs e)
        {
            // Unsubscribing makes the tab move and column generation run once, even if Loaded
            // fires again when the control is re-added to the visual tree.
            this.Loaded -= DashBoardClientInfo_Loaded;

            if (_CurrentOptionType == DashBoardForms.tabDPInfo)
            {
                // The grid group has to leave LayoutRoot before it becomes tab content, because a
                // WPF element can have only one logical parent.
                LayoutRoot.Children.Remove(lytGrpGrid);
                tbCtrl.Items.Add(new DXTabItem() { Header = "Fees Details", Content = lytGrpGrid });
            }

            GridColumnGenerator(_CurrentOptionType, grdDashBoard);
            // The proxy is created once and reused by every GetMethodData call.
            if (_QuanevoProxy == null) _QuanevoProxy = ServiceFactory.CreateQuanevoDataClient();
        }

        public void GetMethodData(bool IsNSDL)
        {
            // Passing false clears only the grid, so the previous personal and nominee data stays
            // visible until new results replace it.
            ClearControls(false);

            //To Update TabPage Indicator
            if (UpdateTabIndicator != null) UpdateTabIndicator(_CurrentOptionType, PageStatus.DataLoading);

            this.IsLoading = true;
            // The handler is attached for each request and detached in the completion handler, so
            // only one subscription is active per completed call.
            _QuanevoProxy.DPClientInformationCompleted += new EventHandler<DPClientInformationCompletedEventArgs>(_QuanevoProxy_DPClientInformationCompleted);

            // IsNSDL picks the form value in the last argument: DPInfo for NSDL and tabDPInfo
            // otherwise.
            _QuanevoProxy.DPClientInformationAsync(_DPParam.cBoid, false, false, false, false, true, false, false, false, _DPParam.cFinancialYear, IsNSDL,
                                                Convert.ToInt32(_DPParam.nFirmNumber), _DPParam.cDPNumber, false, _DPParam.dStartDate, _DPParam.dEndDate, (IsNSDL) ? DashBoardForms.DPInfo : DashBoardForms.tabDPInfo);
        }


        #region Grid Column information
        /// <summary>
        /// Each pipe-separated string lists one value per column in the same order. DPInfo
        /// describes 11 columns; tabDPInfo describes 10, with "Incl.Chrg." in place of "Certificate
        /// Qty" and "Multiple Off".
        /// </summary>
        void GridColumnGenerator(DashBoardForms vOptionType, GridControl vGridControl)
        {
            string vGridHeader = string.Empty;
            string vGridBandColumn = string.Empty;
            string vGridDisplayFormat = string.Empty;
            string vGridColumnWidth = string.Empty;
            string vGridVisbleIndex = string.Empty;
            string vSummaryType = string.Empty;

            switch (vOptionType)
            {
                case DashBoardForms.DPInfo:
                    vGridHeader = "Fees Code|Description|Fixed Amount|Minimum|Maximum|Percentage|Per Certificate|Certificate Qty|Multiple Off|Charge Start|Charges End";
                    vGridBandColumn = "NINT_0|CSTRING_0|NDOUBLE_0|NDOUBLE_1|NDOUBLE_2|NDOUBLE_3|NDOUBLE_4|CSTRING_1|NDOUBLE_5|DDATE_0|DDATE_1";
                    vGridColumnWidth = "100|250|110|110|110|110|110|50|110|100|100";
                    vGridDisplayFormat = "N0|C|N2|N2|N2|N2|N2|C|N2|D|D";
                    vSummaryType = "N|N|N|N|N|N|N|N|N|N|N";
                    vGridVisbleIndex = "N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y";
                    break;
                case DashBoardForms.tabDPInfo:
                    vGridHeader = "Fees Code|Description|Fixed Amount|Minimum|Maximum|Percentage|Per Certificate|Incl.Chrg.|Charge Start|Charges End";
                    vGridBandColumn = "NINT_0|CSTRING_0|NDOUBLE_0|NDOUBLE_1|NDOUBLE_2|NDOUBLE_3|NDOUBLE_4|CSTRING_1|DDATE_0|DDATE_1";
                    vGridColumnWidth = "100|250|110|110|110|110|110|50|100|100";
                    vGridDisplayFormat = "N0|C|N2|N2|N2|N2|N2|C|D|D";
                    vSummaryType = "N|N|N|N|N|N|N|N|N|N";
                    vGridVisbleIndex = "N|Y|N|Y|Y|Y|Y|Y|Y|Y";
                    break;
            }
            // Any other option type leaves the strings empty, so no columns are generated.
            if (!string.IsNullOrWhiteSpace(vGridHeader) && !string.IsNullOrWhiteSpace(vGridBandColumn))
            {
                // One generator instance is kept and reused for later calls.
                if (_GridGenerator == null) _GridGenerator = new SearchBox();
                _GridGenerator.Generate(vGridHeader, vGridBandColumn, vGridVisbleIndex, vGridColumnWidth, vGridDisplayFormat, vSummaryType, vGridControl);
            }
        }
        #endregion

        #region Clear Dataform Place

        /// <summary>
        /// With true, this also resets both data contexts and _DPParam, which must then be set
        /// again before GetMethodData.
        /// </summary>
        public void ClearControls(bool WithDataContext)
        {
            grdDashBoard.ItemsSource = null;

            if (WithDataContext) ClearDataContext();
        }
        private void ClearDataContext()
        {
            MydataContext = new modGridDataSource();
            MyNomineedataContext = new modGridDataSource();
            _DPParam = new modDashBoardDPParam();
        }

        #endregion

        /// <summary>
        /// The indicator and IsLoading are reset before the error check, so a failed call never
        /// leaves the tab stuck in the loading state.
        /// </summary>
        void _QuanevoProxy_DPClientInformationCompleted(object sender, DPClientInformationCompletedEventArgs e)
        {
            if (UpdateTabIndicator != null) UpdateTabIndicator(_CurrentOptionType, PageStatus.DataLoaded);
            this.IsLoading = false;
            _QuanevoProxy.DPClientInformationCompleted -= _QuanevoProxy_DPClientInformationCompleted;

            List<ListContainer> vList = new List<ListContainer>();

            // Results are read only when ErrorHandle accepts e.Error and the outer payload
            // decompresses into a list of containers.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out vList,false).Equals(true))
            {
                List<modGridDataSource> vClientDetail = new List<modGridDataSource>();     // GetClientDetail
                List<modGridDataSource> lstGridDataSource = new List<modGridDataSource>();
                if (vList != null)
                {
                    // NSDL results use index 4 for client details and index 5 for fee rows. With
                    // exactly 5 lists, the details are bound and the grid gets an empty list.
                    if (Convert.ToString(e.UserState) == "NSDL_ClientInformation" && vList.Count > 4)
                    {
                        vClientDetail = DeCompressor.Execute<List<modGridDataSource>>(vList[4].ListItem);
                        if (vList != null && vList.Count > 5)
                            lstGridDataSource = DeCompressor.Execute<List<modGridDataSource>>(vList[5].ListItem);

                        grdDashBoard.ItemsSource = lstGridDataSource;
                    }
                    else if (Convert.ToString(e.UserState) == "CDSL_ClientInfo" && vList.Count > 0)
                    {
                        // CDSL results use index 0 for client details, index 1 for nominees and
                        // index 2 for fee rows; each index is read only if it exists.
                        List<modGridDataSource> vNomineeList = new List<modGridDataSource>();       // For CDSL
                        vClientDetail = DeCompressor.Execute<List<modGridDataSource>>(vList[0].ListItem);

                        if (vList.Count > 1)
                        {
                            vNomineeList = DeCompressor.Execute<List<modGridDataSource>>(vList[1].ListItem);
                            // Only the first nominee record is bound; an empty nominee list leaves
                            // the earlier nominee context in place.
                            if (vNomineeList != null && vNomineeList.Count > 0)
                                MyNomineedataContext = vNomineeList[0];
                        }

                        // If index 2 is absent, the grid stays empty because GetMethodData already
                        // cleared it.
                        if (vList.Count > 2)
                        {
                            lstGridDataSource = DeCompressor.Execute<List<modGridDataSource>>(vList[2].ListItem);
                            grdDashBoard.ItemsSource = lstGridDataSource;
                        }
                    }

                    // Only the first detail record is bound; with no records, the personal layout
                    // keeps its previous context.
                    if (vClientDetail != null && vClientDetail.Count > 0)
                        MydataContext = vClientDetail[0];
                }
            }
        }

        /// <summary>
        /// Returns the same title for every option type.
        /// </summary>
        public string GetTitle()
        {
            return "NSDL Client Information";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Focus goes to the first address field of the personal details.
            get { return cTxtBoAddress1; }
        }
        public void Dispose()
        {
            // Dispose Proxy
            if (_QuanevoProxy != null)
            {
                // The proxy is detached and aborted first, so no completion callback can reach the
                // controls that are torn down below.
                _QuanevoProxy.DPClientInformationCompleted -= _QuanevoProxy_DPClientInformationCompleted;
                _QuanevoProxy.Abort();
                _QuanevoProxy = null;
            }

            TxtEmail1 = null;
            // Releases the named field references by setting them to null.
            cTxtBoAddress1 = cTxtBoHolderII = cTxtBoHolderIII = txtNomineeName1 = DtDNomBirthDate1 = TxtNomineeSetupDt1 = txtNom1Add1
                = txtNomineeName2 = DtDNomBirthDate2 = TxtNomineeSetupDt2 = txtNom2Add1 = txtNomineeName3 = DtDNomBirthDate3
                = TxtNomineeSetupDt3 = txtNom3Add = txtBank1 = txtDPincode1 = cboDState1 = cboDSetup1 = TxtNomineePhone1 = null;

            // Removes the Text bindings from every TextEdit under this control before the data
            // contexts are cleared.
            foreach (TextEdit c in ControlFinder.FindAllChildren<TextEdit>(this, null))
            {
                BindingOperations.ClearBinding(c, TextEdit.TextProperty);
            }

            // Each group loses its DataContext, then its children, then its field reference.
            lytPersnlDetail.DataContext = null;
            lytPersnlDetail.Children.Clear();
            lytPersnlDetail = null;

            lytGrpGrid.DataContext = null;
            lytGrpGrid.Children.Clear();
            lytGrpGrid = null;

            lytGrpCDSL.DataContext = null;
            lytGrpCDSL.Children.Clear();
            lytGrpCDSL = null;

            // Tab contents are set to null before the tab items are cleared, so the content
            // elements lose their parent too.
            tbNominee1.Content = tbBankDetails.Content = null;
            tbNominee1 = tbBankDetails = null;
            tbCtrl.Items.Clear();
            tbCtrl = null;

            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }
    }
}
