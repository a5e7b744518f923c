/*
 * Shows one client's stored details on a dashboard. The constructor sets up the column layouts of
 * five grids and places two KYC sub-views in tabs. GetClientInformation clears the view, reports
 * LOAD through the static UpdateTabIndicator callback and starts an asynchronous service call for
 * Clientcode and OptType. The completion handler drops replies from any proxy other than the
 * current one and reports LOADED. It then unpacks a nine-part container and binds each part to a
 * grid, a layout group or a sub-view. Dispose aborts the proxy and releases the data lists and
 * visual elements.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.ServiceModel;
using DevExpress.Xpf.Grid;
using System.Reflection;
using AppControls;
using FenraTo.ClientMaster;
using QueryDataProxy = FenraTo.QueryDataProxy;
using FenraTo.LDErrorWriter;

namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    /// <summary>
    /// Summary description for ClientInformation
    /// </summary>
    public partial class ClientInformation : BaseControl, IBaseControl
    {
        /// <summary>
        /// CreateGrid and CreateTab must run after InitializeComponent because they use grids and
        /// tab items declared in markup. CreateTab must also run before any ClearControls call,
        /// because ClearControls writes to both sub-views it creates.
        /// </summary>
        public ClientInformation()
        {
            InitializeComponent();  
            this.CreateGrid();
            this.CreateTab();
        }

        /// <summary>
        /// Static, so it is shared by every instance of this control. It is invoked with LOAD when
        /// a request starts and LOADED when a reply arrives. Dispose sets it to null, which clears
        /// it for all instances.
        /// </summary>
        public static Action<Model.DashBoardForms, Model.PageStatus> UpdateTabIndicator;
        /// <summary>
        /// Client code sent to the service. If it is null or whitespace, GetClientInformation only
        /// clears the view and makes no call.
        /// </summary>
        private string _Clientcode;
        public string Clientcode
        {
            get { return _Clientcode; }
            set { _Clientcode = value; }
        }
        /// <summary>
        /// Compared with "LDClientMaster" and "CCMClientMaster" to choose which dashboard form the
        /// tab indicator is told about. Any other value makes no indicator call. It is also passed
        /// to the service with the client code.
        /// </summary>
        private string _OptType;
        public string OptType
        {
            get { return _OptType; }
            set { _OptType = value; }
        }
        /// <summary>
        /// The proxy for the latest request. It is replaced on every GetClientInformation call, and
        /// the completion handler compares the reply's sender with it to discard stale replies.
        /// </summary>
        private QueryDataProxy.QuanevoDataServiceClient _QuanevoProxy = null;

        private System.Collections.Generic.List<Model.modDashClInfo> lstClInfo = null;
        private System.Collections.Generic.List<Model.modDashfatca> lstFatca = null;
        private System.Collections.Generic.List<Model.modDashClBnk> lstClBank = null;
        private System.Collections.Generic.List<Model.modDashclDp> lstClDP = null;
        private System.Collections.Generic.List<Model.modDashClibrok> lstClBrok = null;
        private System.Collections.Generic.List<Model.modDashCliSeg> lstClSeg = null;
        private System.Collections.Generic.List<Model.modDashCliExtra> lstClExtra = null;
        private System.Collections.Generic.List<Model.KraClientDetailsSC> lstKRADetailsI = null;
        private System.Collections.Generic.List<Model.CentralKycDetailsSC> lstCentralKYC = null;
        /// <summary>
        /// Decoded reply. Positions 0 to 8 map, in a fixed order, to the nine lists above.
        /// </summary>
        private System.Collections.Generic.List<Model.ListContainer> mContainer = null;
        /// <summary>
        /// Scratch column settings that CreateGrid rewrites for each grid before passing them to
        /// Generate.
        /// </summary>
        private string lcFieldHeader = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty, lcFieldName = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;

        private AppControls.SearchBox _GridGenerator = null;
        private KRADetailsI _KRADetailsI = null;
        private CentralKycDetails _CentralKycDetails = null;

        #region Grid Function    
        /// <summary>
        /// Each block fills six pipe-delimited lists in parallel, where segment i of every list
        /// describes column i. For example, the brokerage grid's first column is field CEXCHANGE,
        /// header "Exchange", visible "Y", width 90 and type "C". Every list in a block must have
        /// the same segment count: 15 for brokerage, 9 for bank and 6 for each of the other three
        /// grids.
        /// </summary>
        private void CreateGrid()
        {

            lcFieldName = "CEXCHANGE|NJOBBPERCENT|NJOBBMIN|NDELPERCENT|NDELMIN|NFUTPERCENT|NFUTMIN|NOPTPERCENT|NOPTMIN|NCURFUTPERCENT|NCURFUTMIN|NCUROPTPERCENT|NCUROPTMIN|DELIVERY|ONESIDE";
            lcFieldHeader = "Exchange|Jobbing Percent|Jobbing Minimum|Del. Percent|Del. Minimum|Future Percent|Future Minimum|Option Percent|Option Minimum|Curr. Future Percent|Curr. Future Minimum|Curr. Option Percent|Curr. Option Minimum|Delivery|One Side Flag";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lnColumnWidth = "90|100|100|100|100|100|100|100|100|100|100|100|100|50|50";
            lcDataType = "C|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|C|C";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            // A new SearchBox is built for each grid, and only the last one stays in
            // _GridGenerator.
            _GridGenerator = new AppControls.SearchBox();
            _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, this.grdBrokerage, "", false);

            lcFieldName = "CBANKNAME|CACCOUNTNUMBER|CBANKACCOUNTTYPE|CIFSICODE|CDEFAULT|CPOWEROFATTORNEY|CNACHNO|CMICRBANKCODE|CCHEQUEPRINTNAME ";
            lcFieldHeader = "Bank Name|Account Number|Account Type|IFSC|Default|Power Of Attorney|Nach Urn Number|MICR|Cheque Print Name";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lnColumnWidth = "175|100|100|100|50|50|90|100|175";
            lcDataType = "C|C|C|C|C|C|C|C|C";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N";
            _GridGenerator = new AppControls.SearchBox();
            _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, this.grdBank, "", false);

            lcFieldName = "CDPCODE|CDPID|CPOWEROFATTORNEY|CLDDEFAULT|CFIRMBENIFICIARY|CRESTRICTOUTGOING";
            lcFieldHeader = "Client DP Code|Client Dp Id|Power Of Attorney|Default|Ben. Account|Restrict Mark";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y";
            lnColumnWidth = "90|90|100|100|100|100";
            lcDataType = "C|C|C|C|C|C";
            lcColumnSummary = "N|N|N|N|N|N";
            _GridGenerator = new AppControls.SearchBox();
            _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, this.grdDepository, "", false);

            lcFieldName = "CEXCHANGE|CSEGMENT|CACTIVATION|DAGREEMENTDATE|DCLOSUREDATE|CREASONFORACTDEACT";
            lcFieldHeader = "Exchange|Segment|Activation|Agreement Date|Closure Date|Reason";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y";
            lnColumnWidth = "80|130|50|80|80|250";
            lcDataType = "C|C|C|D|D|C";
            lcColumnSummary = "N|N|N|N|N|N";
            _GridGenerator = new AppControls.SearchBox();
            _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, this.grdSegment, "", false);

            lcFieldName = "CEXCHANGE|CSEGMENT|CDESCRIPTION|NPERCENTAGE|NMINIMUM|NMAXIMUM";
            lcFieldHeader = "Exchange|Segment|Description|Percentage|Minimum|Maximum";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y";
            lnColumnWidth = "90|130|175|100|100|100";
            lcDataType = "C|C|C|N2|N2|N2";
            lcColumnSummary = "N|N|N|N|N|N";
            _GridGenerator = new AppControls.SearchBox();
            _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, this.grdMisc, "", false);

        }

        #endregion

        /// <summary>
        /// Each sub-view is hosted in its own tab. Setting IsEnabled to false on its LayoutRoot
        /// stops input to it, so it only displays what the completion handler binds.
        /// </summary>
        private void CreateTab()
        {
            _KRADetailsI = new KRADetailsI();
            _CentralKycDetails = new CentralKycDetails();

            this.tbKRAI.Content = _KRADetailsI;
            this.tbCentralKYC.Content = _CentralKycDetails;

            this._KRADetailsI.LayoutRoot.IsEnabled = false;
            this._CentralKycDetails.LayoutRoot.IsEnabled = false;
        }

        /// <summary>
        /// The view is cleared before the call, so old data disappears at once. With a blank client
        /// code, LOAD is still reported, but IsLoading stays unchanged and no LOADED follows, since
        /// no request is made.
        /// </summary>
        public void GetClientInformation()
        {
            if (UpdateTabIndicator != null)
            {
                if (OptType == "LDClientMaster") UpdateTabIndicator(Model.DashBoardForms.ClientInformation, Model.PageStatus.LOAD);
                if (OptType == "CCMClientMaster") UpdateTabIndicator(Model.DashBoardForms.CCMClientInformation, Model.PageStatus.LOAD);
            }
            this.ClearControls();


			if (!string.IsNullOrWhiteSpace(Clientcode)) {

				this.IsLoading = true;
				// Each request gets a fresh proxy that replaces the field. An earlier request that
				// is still pending is not aborted here; its reply arrives with a different sender
				// and the handler discards it.
				_QuanevoProxy = ServiceFactory.CreateQuanevoDataClient();
				this._QuanevoProxy.GetClientInformationCompleted += new EventHandler<QueryDataProxy.GetClientInformationCompletedEventArgs>(_QuanevoProxy_GetClientInformationCompleted);
				_QuanevoProxy.GetClientInformationAsync(Clientcode, OptType);
			}
        }

        /// <summary>
        /// Runs when a service reply arrives. Only the current proxy's reply updates indicators,
        /// loading state and bindings.
        /// </summary>
        private void _QuanevoProxy_GetClientInformationCompleted(object sender, QueryDataProxy.GetClientInformationCompletedEventArgs e)
        {
            // A reply from an older proxy is unhooked from that proxy and ignored.
            if (!object.ReferenceEquals(sender, this._QuanevoProxy))
            {
                // The sender is unhooked only if it really is a service client. Otherwise the
                // method just returns.
                var lOldProxy = sender as QueryDataProxy.QuanevoDataServiceClient;
                if (lOldProxy != null) lOldProxy.GetClientInformationCompleted -= new EventHandler<QueryDataProxy.GetClientInformationCompletedEventArgs>(_QuanevoProxy_GetClientInformationCompleted);
                return;
            }
            // LOADED is reported and IsLoading is cleared before the reply is checked. Both
            // therefore happen even when the reply carries an error or fails to decode.
            if (UpdateTabIndicator != null)
            {
                if (OptType == "LDClientMaster") UpdateTabIndicator(Model.DashBoardForms.ClientInformation, Model.PageStatus.LOADED);
                if (OptType == "CCMClientMaster") UpdateTabIndicator(Model.DashBoardForms.CCMClientInformation, Model.PageStatus.LOADED);
            }
            this.IsLoading = false;
            // Drops this proxy's subscription once its single reply has been handled.
            this._QuanevoProxy.GetClientInformationCompleted -= new EventHandler<QueryDataProxy.GetClientInformationCompletedEventArgs>(_QuanevoProxy_GetClientInformationCompleted);
            try
            {
                // All lists are replaced with empty ones before the error checks. An early return
                // or failed decode therefore leaves empty lists, not the previous client's data.
                lstClInfo = new System.Collections.Generic.List<Model.modDashClInfo>();
                lstFatca = new System.Collections.Generic.List<Model.modDashfatca>();
                lstClBank = new System.Collections.Generic.List<Model.modDashClBnk>();
                lstClDP = new System.Collections.Generic.List<Model.modDashclDp>();
                lstClBrok = new System.Collections.Generic.List<Model.modDashClibrok>();
                lstClSeg = new System.Collections.Generic.List<Model.modDashCliSeg>();
                lstClExtra = new System.Collections.Generic.List<Model.modDashCliExtra>();
                lstKRADetailsI = new System.Collections.Generic.List<Model.KraClientDetailsSC>();
                lstCentralKYC = new System.Collections.Generic.List<Model.CentralKycDetailsSC>();

                mContainer = new System.Collections.Generic.List<Model.ListContainer>();

                // Two error messages are treated as "nothing to show". Returning leaves the view
                // as ClearControls left it. The first match is case-sensitive. The second is
                // lowercased first and applies only when OptType is "CCMClientMaster".
                if (e.Error != null && e.Error.Message.Contains("No Details Exist for the Criteria Selected by You"))
                    return;
                else if (OptType == "CCMClientMaster" && e.Error != null && e.Error.Message.ToLower().Contains("table or view does not exist"))
                    return;

                // Binding happens only if ErrorHandle accepts e.Error and Execute decodes e.Result
                // into mContainer; both must return true. If the container holds fewer than nine
                // entries, indexing throws, the catch below logs it, and lists assigned before the
                // throw keep their values.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    // Each container slot is decoded separately into its typed list, in the fixed
                    // order 0 to 8.
                    lstClInfo = DeCompressor.Execute<System.Collections.Generic.List<Model.modDashClInfo>>(this.mContainer[0].ListItem);
                    lstFatca = DeCompressor.Execute<System.Collections.Generic.List<Model.modDashfatca>>(this.mContainer[1].ListItem);
                    lstClBank = DeCompressor.Execute<System.Collections.Generic.List<Model.modDashClBnk>>(this.mContainer[2].ListItem);
                    lstClDP = DeCompressor.Execute<System.Collections.Generic.List<Model.modDashclDp>>(this.mContainer[3].ListItem);
                    lstClBrok = DeCompressor.Execute<System.Collections.Generic.List<Model.modDashClibrok>>(this.mContainer[4].ListItem);
                    lstClSeg = DeCompressor.Execute<System.Collections.Generic.List<Model.modDashCliSeg>>(this.mContainer[5].ListItem);
                    lstClExtra = DeCompressor.Execute<System.Collections.Generic.List<Model.modDashCliExtra>>(this.mContainer[6].ListItem);
                    lstKRADetailsI = DeCompressor.Execute<System.Collections.Generic.List<Model.KraClientDetailsSC>>(this.mContainer[7].ListItem);
                    lstCentralKYC = DeCompressor.Execute<System.Collections.Generic.List<Model.CentralKycDetailsSC>>(this.mContainer[8].ListItem);

                    // Only the first client-info row is used. It becomes the control's DataContext
                    // and is also set directly on lygCTCL.
                    if (lstClInfo != null && lstClInfo.Count > 0)
                    {
                        this.DataContext = lstClInfo[0];
                       this.lygCTCL.DataContext = lstClInfo[0];
                    }
                    if (lstClBrok != null && lstClBrok.Count > 0)
                    {
                        // ItemsSource is reset to null before the new list is attached, so the
                        // grid drops its old source first. An empty or null list leaves the grid
                        // with the null source ClearControls gave it.
                        grdBrokerage.ItemsSource = null;
                        grdBrokerage.ItemsSource = lstClBrok;
                    }
                    if (lstClBank != null && lstClBank.Count > 0)
                    {
                        grdBank.ItemsSource = null;
                        grdBank.ItemsSource = lstClBank;
                    }
                    if (lstClDP != null && lstClDP.Count > 0)
                    {
                        grdDepository.ItemsSource = null;
                        grdDepository.ItemsSource = lstClDP;
                    }
                    if (lstClExtra != null && lstClExtra.Count > 0)
                    {
                        grdMisc.ItemsSource = null;
                        grdMisc.ItemsSource = lstClExtra;
                    }
                    if (lstClSeg != null && lstClSeg.Count > 0)
                    {
                        grdSegment.ItemsSource = null;
                        grdSegment.ItemsSource = lstClSeg;
                    }

                    if (lstFatca != null && lstFatca.Count > 0)
                    {
                        // Only the first FATCA record is shown.
                        this.lyFatcaDet.DataContext = lstFatca[0];
                  }
                    if (lstKRADetailsI != null && lstKRADetailsI.Count > 0)
                    {
                        // The sub-views get the first record of their lists. If a list is empty,
                        // they keep the empty records ClearControls gave them.
                        this._KRADetailsI.KRADetails1Context = lstKRADetailsI[0];
                    }
                    if (lstCentralKYC != null && lstCentralKYC.Count > 0)
                    {
                        this._CentralKycDetails.CentralKycDetailContext = lstCentralKYC[0];
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors from decoding or binding are logged with the method name and not
                // rethrown. The view may then be only partly bound.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Resets lists, grid sources and layout bindings so that no earlier client's data remains
        /// visible. The two sub-views receive new empty records rather than null, so they show
        /// blank values. This method needs CreateTab to have run first.
        /// </summary>
        public void ClearControls()
        {
            this.lstClInfo = null;
            this.lstClBrok = null;
            this.lstClBank = null;
            this.lstClDP = null;
            this.lstClSeg = null;
            this.lstClExtra = null;
            this.lstFatca = null;
            // The chained assignment sets all five grids' ItemsSource to null in one statement.
            grdSegment.ItemsSource = grdMisc.ItemsSource = grdDepository.ItemsSource = grdBrokerage.ItemsSource = grdBank.ItemsSource = null;
            DataContext = null;
            this.lyFatcaDet.DataContext = null;
            this.lygCTCL.DataContext = null;
            _KRADetailsI.KRADetails1Context = new Model.KraClientDetailsSC();
            _CentralKycDetails.CentralKycDetailContext = new Model.CentralKycDetailsSC();
        }




        /// <summary>
        /// Fixed title for this dashboard control.
        /// </summary>
        public string GetTitle()
        {
            return "Client Information";
        }
        /// <summary>
        /// Returns null, so no control is named for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }
        #region IDisposable Support
        /// <summary>
        /// Releases the proxy, the data and the visual tree references held by this control.
        /// </summary>
        public void Dispose()
        {
            // This clears the shared static callback for every instance, not just this one.
            UpdateTabIndicator = null;
            this._Clientcode = null;
            this._OptType = null;

            this.Clientcode = null;
            this.OptType = null;
            // The pending call is aborted and the handler unhooked, so a late reply cannot reach
            // this disposed control.
            if (_QuanevoProxy != null)
            {
                _QuanevoProxy.Abort();
                _QuanevoProxy.GetClientInformationCompleted -= new EventHandler<QueryDataProxy.GetClientInformationCompletedEventArgs>(_QuanevoProxy_GetClientInformationCompleted);
                _QuanevoProxy = null;
            }
            
            lstClInfo = null;
            lstFatca = null;
            lstClBank = null;
            lstClDP = null;
            lstClBrok = null;
            lstClSeg = null;
            lstClExtra = null;
            mContainer = null;

            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;

            // For each grid, summaries, source and columns are cleared before the field and its
            // view field are set to null. The grid fields are checked for null before use.
            if (this.grdBank != null)
            {
                this.grdBank.DataContext = null;
                this.grdBank.TotalSummary.Clear();
                this.grdBank.GroupSummary.Clear();
                this.grdBank.ItemsSource = null;
                this.grdBank.Columns.Clear();
            }
            this.vwBank = null;
            this.grdBank = null;

            if (this.grdBrokerage != null)
            {
                this.grdBrokerage.DataContext = null;
                this.grdBrokerage.TotalSummary.Clear();
                this.grdBrokerage.GroupSummary.Clear();
                this.grdBrokerage.ItemsSource = null;
                this.grdBrokerage.Columns.Clear();
            }
            this.vwBrok = null;
            this.grdBrokerage = null;

            if (this.grdDepository != null)
            {
                this.grdDepository.DataContext = null;
                this.grdDepository.TotalSummary.Clear();
                this.grdDepository.GroupSummary.Clear();
                this.grdDepository.ItemsSource = null;
                this.grdDepository.Columns.Clear();
            }
            this.vwDepo = null;
            this.grdDepository = null;

            if (this.grdMisc != null)
            {
                this.grdMisc.DataContext = null;
                this.grdMisc.TotalSummary.Clear();
                this.grdMisc.GroupSummary.Clear();
                this.grdMisc.ItemsSource = null;
                this.grdMisc.Columns.Clear();
            }
            this.vwMisc = null;
            this.grdMisc = null;

            if (this.grdSegment != null)
            {
                this.grdSegment.DataContext = null;
                this.grdSegment.TotalSummary.Clear();
                this.grdSegment.GroupSummary.Clear();
                this.grdSegment.ItemsSource = null;
                this.grdSegment.Columns.Clear();
            }
            this.vwSegment = null;
            this.grdSegment = null;

            // Chained assignments null the named layout items so the control no longer references
            // them.
            this.layclstatus = this.layclcode = this.layCity = this.layBrPhone = this.layBrName = this.layBrCOde = this.layBrAuth = this.layBrAdd3 = this.layBrAdd2 = this.layBrAdd1 = this.layAuthdate = this.layAdd3 = this.layAdd2 = this.layAdd1 = this.layDelEamilId = this.layDelCOde = this.layCountry = this.layCorTel3 = this.layCorTel2 = this.layCorTel1 = this.layCorStd = this.layCorState = this.layCorPin = this.layCorCountry = this.layCorCity = this.laycoraddr3 = this.laycoradd2 = this.laycoradd1 = null;
            this.layOpdate = this.layNorDp = this.layNameOnPan = this.layMobile = this.layInterTrd = this.layGender = this.layfullname = this.layFax = this.layEmailID = this.layEmailCC = this.layEconfirm = this.layDob = this.layDelName = this.layDelMobile = this.lyDateofBirth = this.lyFatSpouse = this.lyConBirth = this.lyAnnualInc = this.lyAddtype = this.layUniId = this.layState = this.laySEBI = this.layRelMobile = this.layRelManager = this.layRelCode = this.layPin = this.layPan = null;

            // These groups have no null check, so they must still be set when Dispose runs. Each
            // one loses its binding and children before its field is nulled.
            this.lyCorrAddress.DataContext = null;
            this.lyCorrAddress.Children.Clear();
            this.lyCorrAddress = null;
            this.DelDet.DataContext = null;
            this.DelDet.Children.Clear();
            this.DelDet = null;
            this.BranchDet.DataContext = null;
            this.BranchDet.Children.Clear();
            this.BranchDet = null;
            this.ClientPerDet.DataContext = null;
            this.ClientPerDet.Children.Clear();
            this.ClientPerDet = null;
            this.OtherDet.DataContext = null;
            this.OtherDet.Children.Clear();
            this.OtherDet = null;
            this.lyFatcaDet.DataContext = null;
            this.lyFatcaDet.Children.Clear();
            this.lyFatcaDet = null;
            this.lyBaseCtrl.DataContext = null;
            this.lyBaseCtrl.Children.Clear();
            this.lyBaseCtrl = null;
            this.lygClInfo.DataContext = null;
            this.lygClInfo.Children.Clear();
            this.lygClInfo = null;
            this.lytFatacaDet.DataContext = null;
            this.lytFatacaDet.Children.Clear();
            this.lytFatacaDet = null;
            this.lytsubctrl.DataContext = null;
            this.lytsubctrl.Children.Clear();
            this.lytsubctrl = null;
            this.lygClPerDet.DataContext = null;
            this.lygClPerDet.Children.Clear();
            this.lygClPerDet = null;
            this.lygDelDetails.DataContext = null;
            this.lygDelDetails.Children.Clear();
            this.lygDelDetails = null;

            // Chained assignments null the remaining layout groups, tab items and text fields
            // declared in markup.
            this.lygClientname = this.lygAdd123 = this.lyDpname = this.lyBank = this.lygBankDet = null;
            this.lygAuthDatetype = this.lygAdd3 = this.lygAdd123 = this.lygAdd2 = this.lygClientname = this.lygAdd1 = this.lygBrPhone = this.lygBrCodeName = this.lygCityPin = this.lygFax = this.lygDobOpdate = this.lygFax = this.lygPan = this.lygNameasperPan = this.lygEmailIdCC = this.lygCorstateCountry = this.lygtel23 = this.lygTaxStatusCountry = this.lygstatecountry = this.lygRelManager = this.RelcodeMobile = this.lygPayerID34 = this.lygPayerID12 = this.lygPan = this.lygNameasperPan = this.lygmobileGender = this.lygInterNetTrade = this.lygInterestSEBI = this.lygID3ID4 = this.lygID1ID2 = this.lygFax = this.lygEmailIdCC = this.lygAadharEconfirm = null;
            this.lygDelName = this.lygDelmobileemail = this.lygDelcode = this.lygcordtdtel1 = this.lygcorcityPin = this.lygcoradd3 = this.lygcoradd2 = this.lygcorAdd1 = this.lygCodeStatus = null;
            this.tbSegment = this.tbFatca = this.tbMisc = this.tbCliBrok = this.tbCliBank = this.tbSelction = null;
            this.tbClieInfo = null;
            this.lytCtrlBankDp = null;
            this.lyId1 = this.lyTaxstatus = this.lyTaxRes = this.lyTaxId4 = this.lyTaxId3 = this.lyTaxId2 = this.lyTaxId1 = this.lySourceW = this.lyPlaceofbirth = this.lyPepFlag = this.lyPAN = this.lyOccupation = this.lyKycRef = this.lyInvName = this.lyId4 = this.lyId3 = this.lyId2 = this.lyId1 = null;
            this.txtAdd1 = this.txtCity = this.txtBrPhone = this.txtBrName = this.txtBrlCode = this.txtBrAuth = this.txtBrAdd3 = this.txtBrAdd2 = this.txtBrAdd1 = this.txtAuthdate = this.txtAnnualInc = this.txtAddtype = this.txtAdd3 = this.txtAdd2 = this.txtAdd1 = null;
            this.txtGender = this.txtMobile = this.txtKycRef = this.txtInvName = this.txtIntertrade = this.txtId4 = this.txtId3 = this.txtId2 = this.txtId1 = this.txtGender = this.txtFullName = this.txtFormNumber = this.txtFax = this.txtFatSpouse = this.txtemailcc = this.txtemail = this.txtEconfirm = this.txtDob = this.txtDelName = null;
            this.txtpincode = this.txtRelCode = this.txtRelMobile = this.txtRelManager = this.txtPlaceofbirth = this.txtPepFlag = this.txtPAN = this.txtPan = this.txtstd = this.txtstate = this.txtSourceW = this.txtSebi = this.txtOpdate = this.txtOccupation = this.txtNorDp = this.txtNameOnPan = null;
            this.txtCorstate = this.txtCountry = this.txtDateofBirth = this.txtDelCode = this.txtDelEamilId = this.txtDelMob = null;
            this.txtstd = this.txtcoradd3 = this.txtcoradd2 = this.txtcoradd1 = this.txtCorCountry = this.txtCorCity = this.txtCorpincode = this.txtCorstate = this.txtConBirth = this.txtCliStatus = this.txtCorpincode = null;
            this.txttel1 = this.txttel2 = this.txttel3 = this.txtUniID = this.txtTaxstatus = this.txtTaxRes = this.txtTaxId4 = this.txtTaxId3 = this.txtTaxId2 = this.txtTaxId1 = null;

            // The control's own binding and the last grid generator are released last.
            this.DataContext = null;
            _GridGenerator = null;
        }
        #endregion


    }
}
