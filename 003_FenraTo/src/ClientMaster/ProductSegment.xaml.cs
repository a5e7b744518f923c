/*
 * Loads, edits and releases a client's segment, product and commodity activation rows in three
 * DevExpress grids fed by an asynchronous master service. getRecord fetches a saved client's rows,
 * and its completion handler fills the grids. AddClick, for insert or update, fetches master lists
 * instead and builds default rows only into grids that are empty; AddDefault then attaches combo
 * and date editors and opens columns by position. Cell-change handlers apply segment rules, offer
 * to copy a flag to the following rows and publish a BSE cash-segment flag through shared static
 * fields. Dispose aborts the latest service client, detaches handlers and releases the grids.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.Bars.Native;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Ribbon;
using DevExpress.XtraPrinting.Native;
using DevExpress.Xpf.PdfViewer;
using AppControls;
using Model;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Themes;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// The fields are static, so every ProductSegment instance shares and overwrites the same
    /// values.
    /// </summary>
    public class segmentdetailsGoldReceipt
    {
        /// <summary>
        /// These start as "N" and a single space, and change only when the segment flag column is
        /// edited in grvwSegment_CellValueChanged.
        /// </summary>
        public static string cSegmentBSEexchangeactivate = "N",cstate=" ";
    }
    
    public partial class ProductSegment : BaseControl, IBaseControl 
    {
        #region Public Functions

        /// <summary>
        /// Locks both grids and clears the commodity grid. Then, for a non-empty client code, it
        /// starts an asynchronous fetch whose result arrives in
        /// _MasterProxy_getSegmentProductDetailsCompleted. A null or empty code leaves the rows as
        /// they were and changes only those locks.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            this.grvwProduct.AllowEditing = false;
            this.grvwSegment.AllowEditing = false ;
            this.gridConCommodityDetails.ItemsSource = null ;
           

            if ((!string.IsNullOrEmpty(Clientcode)))
            {
                // The loading indicator is raised only when the tab is not active, and the
                // completion handler lowers it in every case.
                if (!(_TabContainer.TabActive))
                    this.IsLoading = true;
                // Empty lists replace any earlier client's rows while the request runs.
                SegmentDetailContext = new System.Collections.Generic.List<Model.SegmentActivationDetailsSC>();
                ProductDetailContext = new System.Collections.Generic.List<Model.ProductActivationDetailsSC>();
                CommodityitemContext = new System.Collections.Generic.List<Model.CommodityitemsSC>();
                this.grvwSegment.CellValueChanged -= grvwSegment_CellValueChanged;
                this.grvwSegment.CellValueChanged += grvwSegment_CellValueChanged;
                // Each call creates a new client and stores it in the field, so Dispose acts on
                // the most recent one.
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getSegmentProductDetailsCompleted += new System.EventHandler<getSegmentProductDetailsCompletedEventArgs>(_MasterProxy_getSegmentProductDetailsCompleted);
                _MasterProxy.getSegmentProductDetailsAsync(RecordNo, Clientcode, null);
            }
        }

        public void AddClick(string UserAction)
        {
            // Only the first character of UserAction counts: "I" prepares a new record and "U" an
            // update, while any other first character does nothing. An empty string throws from
            // Substring.
            if (UserAction.Substring(0, 1) == "I")
            {
                if (!(_TabContainer.TabActive))
                {
                    this.gridConCommodityDetails.IsEnabled=true;
                    this.grVWCommodityDetails.AllowEditing = true ;
                	// Lists are created only when missing, so existing rows survive. The master
                	// fetch then fills only grids whose visible row count is zero.
                	if (SegmentDetailContext == null)
                        SegmentDetailContext = new System.Collections.Generic.List<Model.SegmentActivationDetailsSC>();
                    if (ProductDetailContext == null)
                        ProductDetailContext = new System.Collections.Generic.List<Model.ProductActivationDetailsSC>();

                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getMasterDetailsCompleted += new System.EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                    // The completion handler builds the default rows and then calls AddDefault.
                    _MasterProxy.getMasterDetailsAsync(34, null);
                }
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                //uccr client editable commodity code
                this.gridConCommodityDetails.IsEnabled = true;
                this.grVWCommodityDetails.AllowEditing = true;

                this.grvwProduct.AllowEditing = false;
                this.grvwSegment.AllowEditing = false;
                // Master lists are fetched only when neither grid has a source. Otherwise the
                // loaded rows are kept and only the editors are set up.
                if (this.grdSegment.ItemsSource == null && this.grdProduct.ItemsSource == null)
                {
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getMasterDetailsCompleted += new System.EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                    _MasterProxy.getMasterDetailsAsync(34, null);
                }
                // This runs at once, without waiting for the fetch, and runs again from the
                // completion handler when a fetch was started.
                AddDefault();
               
            }
        }

        /// <summary>
        /// Sets editors and edit rights by column position, so it depends on the column order of
        /// both grids. Product columns 1 and 2 get the Flag and PayoutStatus combos, segment
        /// columns 2 and 3 the Flag combo, and segment column 5 a dd/MM/yyyy date editor. Segment
        /// columns 8 to 10 are locked.
        /// </summary>
        private void AddDefault()
        {
            lcdpidcond = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
            lcdpidcond.DisplayMember = "DisplayMember";
            lcdpidcond.ValueMember = "CValueMember";
            lcdpidcond.ItemsSource = _static.Flag;
            lcdpidcond.AutoComplete = true;
            lcdpidcond.ImmediatePopup = true;
            this.grdProduct.Columns[1].EditSettings = lcdpidcond;
            this.grdProduct.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            lcdpidcond = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
            lcdpidcond.DisplayMember = "DisplayMember";
            lcdpidcond.ValueMember = "CValueMember";
            lcdpidcond.ItemsSource = _static.PayoutStatus;
            lcdpidcond.AutoComplete = true;
            lcdpidcond.ImmediatePopup = true;
            this.grdProduct.Columns[2].EditSettings = lcdpidcond;
            this.grdProduct.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            lcdpidcond = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
            lcdpidcond.DisplayMember = "DisplayMember";
            lcdpidcond.ValueMember = "CValueMember";
            lcdpidcond.ItemsSource = _static.Flag;
            lcdpidcond.AutoComplete = true;
            lcdpidcond.ImmediatePopup = true;
            this.grdSegment.Columns[2].EditSettings = lcdpidcond;
            this.grdSegment.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            // Segment columns 2 and 3 share one settings object.
            this.grdSegment.Columns[3].EditSettings = lcdpidcond;
            this.grdSegment.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            this.grdSegment.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            this.grdSegment.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            this.grdSegment.Columns[10].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            // With DateTimeAdvancingCaret the caret moves on to the next date part as each part is
            // typed, and the mask also serves as the display format.
            DevExpress.Xpf.Editors.Settings.DateEditSettings dateMask = new DevExpress.Xpf.Editors.Settings.DateEditSettings();
            dateMask.Mask = "dd/MM/yyyy";
            dateMask.DisplayFormat = "dd/MM/yyyy";
            dateMask.MaskUseAsDisplayFormat = true;
            dateMask.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
            this.grdSegment.Columns[5].EditSettings = dateMask;
            this.grdSegment.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            // With the lines above, this opens segment columns 2 to 7 and product columns 1 to 4.
            // Segment column 1 stays locked once IsReadOnly has closed it.
            for (int i = 3; i <= 7; i++)
                this.grdSegment.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            for (int i = 3; i <= 4; i++)
                this.grdProduct.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
          
            
        }

        /// <summary>
        /// Locks editing both at view level and per column. Segment columns past 7 and product
        /// columns past 4 keep whatever AddDefault gave them.
        /// </summary>
        public void IsReadOnly()
        {
            this.grvwProduct.AllowEditing = false;
            this.grvwSegment.AllowEditing = false ;
            for (int i = 1; i <= 7; i++)
                this.grdSegment.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            for (int i = 1; i <= 4; i++)
                this.grdProduct.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }
        #endregion Public Functions

        #region Private Functions

        /// <summary>
        /// Handles a Cflag change in the segment grid. A "Y" stamps Dtagreementdate with the
        /// current time before any prompt, and unless a prompt was cancelled earlier the user is
        /// asked whether to copy the value. Yes writes the value and current time to this row
        /// handle and every handle after it up to VisibleRowCount - 1; for example, handle 2 with 5
        /// visible rows updates handles 2, 3 and 4. No writes them to this row only. Cancel writes
        /// nothing more and turns the prompt off.
        /// </summary>
        private void grvwSegment_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {

            string curField = this.grdSegment.CurrentColumn.FieldName.ToString();
            if ((e.Value != null))
            {
                // This runs only while a data row, with handle 0 or above, has focus.
                if (this.grvwSegment.FocusedRowHandle >= 0)
                {
                    if (System.Convert.ToString(e.Value) == "Y" & curField == "Cflag")
                        this.grdSegment.SetCellValue(e.RowHandle, "Dtagreementdate", System.DateTime.Now);

                    if (curField == "Cflag")
                    {
                        if (!_CancelFlag)
                        {
                            AppControls.ErrorWindow.Result resMsg = AppControls.MessageHelper.Show("Mark this to All?", "Confirmation", AppControls.MsgBoxBtnType.YesNoCancel);
                            if (resMsg == AppControls.ErrorWindow.Result.Yes)
                            {
                                int rowhandle = e.RowHandle;
                                for (int i = rowhandle; i <= (this.grdSegment.VisibleRowCount - 1); i++)
                                {
                                    this.grdSegment.SetCellValue(i, "Cflag", System.Convert.ToString(e.Value));
                                    
                                    this.grdSegment.SetCellValue(i, "Dtagreementdate", System.DateTime.Now);
                                }
                            }
                            if (resMsg == AppControls.ErrorWindow.Result.No)
                            {
                                int rowhandle = e.RowHandle;
                                this.grdSegment.SetCellValue(rowhandle, "Cflag", System.Convert.ToString(e.Value));
                                this.grdSegment.SetCellValue(rowhandle, "Dtagreementdate", System.DateTime.Now);
                            }
                            else if (resMsg == AppControls.ErrorWindow.Result.Cancel)
                                _CancelFlag = true;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Applies rules after a segment cell changes. If cOdindietflag is edited on a row whose
        /// Cflag is "N", the user is told and the flag goes back to "N". For the lcflag column, a
        /// "Y" or "N" on a row whose Csegmentactivation is "Cash Segment" and whose Cexchcode is
        /// "BSE" is stored in cSegmentBSEexchangeactivate.
        /// </summary>
        private void grvwSegment_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // This works on the grid's current item, and does nothing when that item is not a
            // segment row.
            Model.SegmentActivationDetailsSC SegmentDetail = this.grdSegment.CurrentItem as Model.SegmentActivationDetailsSC;
            if ((SegmentDetail != null))
            {
                // Both handlers are detached while the row is reset and attached again after. This
                // is also where CellValueChanging gets attached; because it is removed before
                // being added, it stays attached only once.
                this.grvwSegment.CellValueChanging -= grvwSegment_CellValueChanging;
                this.grvwSegment.CellValueChanged -= grvwSegment_CellValueChanged;
                if (e.Column.FieldName == "cOdindietflag" && SegmentDetail.Cflag == "N")
                {                    
                        AppControls.MyMessageHelper.ShowMessage("Segment is not activated.", null);
                         SegmentDetail.cOdindietflag = "N";
                }
                this.grvwSegment.CellValueChanging += grvwSegment_CellValueChanging;
                this.grvwSegment.CellValueChanged += grvwSegment_CellValueChanged;
                if (e.Column == this.lcflag)
                {
                    if (System.Convert.ToString(e.Value) == "Y" && SegmentDetail.Csegmentactivation == "Cash Segment" && SegmentDetail.Cexchcode == "BSE")
                    {
                        segmentdetailsGoldReceipt.cSegmentBSEexchangeactivate = "Y";
                        segmentdetailsGoldReceipt.cstate = "Gridchanged";
                    }
                    else
                        if (System.Convert.ToString(e.Value) == "N" && SegmentDetail.Csegmentactivation == "Cash Segment" && SegmentDetail.Cexchcode == "BSE")
                            segmentdetailsGoldReceipt.cSegmentBSEexchangeactivate = "N";

                    // cstate is set on every change of this column, including other values and
                    // rows of other segments or exchanges.
                    segmentdetailsGoldReceipt.cstate = "Gridchanged";
                    

                }
            
            }
            
        }

        /// <summary>
        /// Offers to copy a changed Cprodflag from this product row to every following row handle
        /// up to VisibleRowCount - 1. A null value returns at once. No leaves only the edited row
        /// changed, and Cancel turns the prompt off through the same _CancelFlag the segment grid
        /// uses.
        /// </summary>
        private void grvwProduct_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {

            string curField = this.grdProduct.CurrentColumn.FieldName.ToString();
            if ((e.Value == null))
                return;
            if (curField == "Cprodflag")
            {
                if (!_CancelFlag)
                {
                    AppControls.ErrorWindow.Result resMsg = AppControls.MessageHelper.Show("Mark this to All?", "Confirmation", AppControls.MsgBoxBtnType.YesNoCancel);
                    if (resMsg == AppControls.ErrorWindow.Result.Yes)
                    {
                        int rowhandle = e.RowHandle;
                        for (int i = rowhandle; i <= (this.grdProduct.VisibleRowCount - 1); i++)
                            this.grdProduct.SetCellValue(i, "Cprodflag", System.Convert.ToString(e.Value));
                    }
                    else if (resMsg == AppControls.ErrorWindow.Result.Cancel)
                        _CancelFlag = true;
                }
            }
        }

        /// <summary>
        /// Fills empty grids with default rows from the master lists and then sets up the editors.
        /// IsLoading is cleared before the result is checked, so a failed call also ends loading.
        /// After an error, or a result that cannot be unpacked, nothing else happens.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            System.Collections.Generic.List<ListContainer> objResult = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<System.Collections.Generic.List<ListContainer>>(e.Result, out objResult))
            {
                System.Collections.Generic.List<Model.SegmentActivationDetailsSC> SegmentDetail = new System.Collections.Generic.List<Model.SegmentActivationDetailsSC>();
                // Only an empty grid is filled, so rows already loaded or edited are never
                // replaced.
                if (this.grdSegment.VisibleRowCount == 0)
                {
                    // Each master segment becomes an inactive row: Cflag and cOdindietflag are
                    // "N", the closure date is 31/12/2999, and the UCC registration date, PAN
                    // validation date and PAN status are empty.
                    foreach (Model.SegmentActivationDetailsSC objSegment in DeCompressor.Execute<System.Collections.Generic.List<Model.SegmentActivationDetailsSC>>(objResult[12].ListItem, ""))
                        SegmentDetail.Add(new SegmentActivationDetailsSC { Cexchcode = objSegment.Cexchcode, Csegmentactivation = objSegment.Csegmentactivation, Dtclosuredate = Convert.ToDateTime("31/12/2999"), Creasonforactivation = objSegment.Creasonforactivation, Cflag = "N",cOdindietflag="N" , dUCCRegddate=null, dPanValidationdate=null, cPanstatus=""});
                    this.grdSegment.ItemsSource = SegmentDetail;
                }
                System.Collections.Generic.List<Model.ProductActivationDetailsSC> ProductDetail = new System.Collections.Generic.List<Model.ProductActivationDetailsSC>();
                if (this.grdProduct.VisibleRowCount == 0)
                {
                    // Each product row copies its code, name and flag from the master product
                    // list.
                    foreach (Model.ProductMasterDetailSC obProduct in DeCompressor.Execute<System.Collections.Generic.List<Model.ProductMasterDetailSC>>(objResult[3].ListItem, ""))
                        ProductDetail.Add(new Model.ProductActivationDetailsSC { Cproductcode = obProduct.Productcode, Productname = obProduct.Productname,Cprodflag = obProduct.Cprodflag});
                    this.grdProduct.ItemsSource = ProductDetail;
                }

                // This runs even when both grids already had rows.
                AddDefault();

            }
        }

        /// <summary>
        /// Shows a saved client's rows. Both contexts are cleared first, so after an error or an
        /// unreadable result both grids stay empty. Item 0 of the result holds the segments and
        /// item 1 the products; item 2, when present, holds the commodity rows, shown with a Flag
        /// combo in column 2.
        /// </summary>
        private void _MasterProxy_getSegmentProductDetailsCompleted(object sender, getSegmentProductDetailsCompletedEventArgs e)
        {
            List<Model.ListContainer> objResult = null;
            this.SegmentDetailContext = null;
            this.ProductDetailContext = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<System.Collections.Generic.List<Model.ListContainer>>(e.Result, out objResult))
            {
                this.SegmentDetailContext = DeCompressor.Execute<System.Collections.Generic.List<Model.SegmentActivationDetailsSC>>(objResult[0].ListItem, "");
                this.ProductDetailContext = DeCompressor.Execute<System.Collections.Generic.List<Model.ProductActivationDetailsSC>>(objResult[1].ListItem, "");

                // Editors and edit rights are set up only when the record is in the "Updated"
                // state.
                if (UserAction.CrudState == "Updated")
                {
                    
                    AddDefault();
                }



                // Without a third list, the commodity grid keeps the null source that getRecord
                // gave it.
                if (objResult.Count > 2)
                {
                    this.CommodityitemContext = DeCompressor.Execute<System.Collections.Generic.List<Model.CommodityitemsSC>>(objResult[2].ListItem, "");
                    lcFlag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                    lcFlag.DisplayMember = "DisplayMember";
                    lcFlag.ValueMember = "CValueMember";
                    lcFlag.ItemsSource = _static.Flag;
                    lcFlag.AutoComplete = true;
                    lcFlag.ImmediatePopup = true;
                    if (gridConCommodityDetails.Columns != null && gridConCommodityDetails.Columns.Count >= 2)
                        gridConCommodityDetails.Columns[2].EditSettings = lcFlag;

                    this.gridConCommodityDetails.ItemsSource = CommodityitemContext;
                }
            }
        }
        #endregion Private Functions

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Segment & Product Details";
        }
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }
        /// <summary>
        /// Releases the control. The latest service client is aborted before its completion
        /// handlers are removed, the grid handlers are detached, and then each grid is emptied and
        /// its fields are set to null. No other member may be called afterwards, because they use
        /// the grids set to null here.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy !=null)
            {
                _MasterProxy.Abort ();
                _MasterProxy.getSegmentProductDetailsCompleted -= _MasterProxy_getSegmentProductDetailsCompleted;
                _MasterProxy.getMasterDetailsCompleted -= _MasterProxy_getMasterDetailsCompleted ;
			    _MasterProxy = null;
            }
			this.grvwSegment.CellValueChanged -= grvwSegment_CellValueChanged;
            this.grvwSegment.CellValueChanging -= grvwSegment_CellValueChanging;
            this.grvwProduct.CellValueChanging -= grvwProduct_CellValueChanging;
        
           if (grdSegment != null)
            {
                grdSegment.DataContext = null;
                grdSegment.TotalSummary.Clear();
                grdSegment.ItemsSource = null;
                grdSegment.Columns.Clear();
                grdSegment = null;
                grvwSegment = null;
            }
            if (grdProduct != null)
            {
                grdProduct.DataContext = null;
                grdProduct.TotalSummary.Clear();
                grdProduct.ItemsSource = null;
                grdProduct.Columns.Clear();
                grdProduct = null;
                grvwProduct = null;
            }
            // The list is cleared before it is released, so any other holder of the same list sees
            // it empty.
            if (CommodityitemContext != null)
                CommodityitemContext.Clear();
            CommodityitemContext = null;
            if (gridConCommodityDetails != null)
            {
                gridConCommodityDetails.DataContext = null ;
                gridConCommodityDetails.ItemsSource = null;
                gridConCommodityDetails.Columns.Clear();
                gridConCommodityDetails = null;
                grVWCommodityDetails = null;
                
            }
            _static = null;
            lcdpidcond = null;
            _CancelFlag = false ;
			// InitializeComponent checks _contentLoaded before loading the XAML, so clearing it
			// lets the visual tree load again.
			_contentLoaded = false;
            _CurrActionControl = null;
            _CurrActionControl1=null;
            _CurrCRUDControl = null;
            this.LayoutRoot.DataContext = null;
            this.LayoutRoot = null ;
        }

        #endregion IBaseControl Members
    }
}
