/*
 * Shows a client's segment and product activation rows in two DevExpress grids and loads them
 * through an asynchronous master-service proxy. getRecord fetches an existing client's rows.
 * AddClick, for insert ("I") or update ("U") actions, may instead fetch master lists and build
 * default rows, and AddDefault attaches combo-box and date editors to fixed column positions. Both
 * completion handlers run when the proxy reports back and clear the loading indicator before using
 * the result. The two CellValueChanging handlers can copy a changed flag down the grid, and they
 * share _CancelFlag, which stops the prompt once the user cancels it.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using Model;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;

namespace FenraTo.ClientMasterInst
{
    public partial class ProductSegment : BaseControl, IBaseControl
    {
        /// <summary>
        /// Backed directly by the grid's ItemsSource, so the getter returns null when no source is
        /// bound and throws InvalidCastException if the source is some other collection type.
        /// </summary>
        public List<SegmentActivationDetailsSC> SegmentDetailContext
        {
            get { return (List<SegmentActivationDetailsSC>)grdSegment.ItemsSource; }
            set { grdSegment.ItemsSource = value; }
        }

        public List<ProductActivationDetailsSC> ProductDetailContext
        {
            get { return (List<ProductActivationDetailsSC>)grdProduct.ItemsSource; }
            set { grdProduct.ItemsSource = value; }
        }
        App app = (App)Application.Current;
        MasterServiceClient _MasterProxy = null;
        StaticCollection _static = new StaticCollection();
        ComboBoxEditSettings lcdpidcond = new ComboBoxEditSettings();
        bool _CancelFlag = false;
        /// <summary>
        /// Binds empty lists so both grids start with a non-null source before any data arrives.
        /// </summary>
        public ProductSegment()
        {
            InitializeComponent();
            SegmentDetailContext = new List<SegmentActivationDetailsSC>();
            ProductDetailContext = new List<ProductActivationDetailsSC>();
        }

        /// <summary>
        /// Locks both views against editing and shows the loading indicator only when the tab is
        /// not active. Each call creates and subscribes a new proxy, and the rows arrive later in
        /// _MasterProxy_getSegmentProductDetailsCompleted.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            grvwProduct.AllowEditing = false;
            grvwSegment.AllowEditing = false;

            if (!_TabContainer.TabActive) IsLoading = true;

            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getSegmentProductDetailsCompleted += new EventHandler<getSegmentProductDetailsCompletedEventArgs>(_MasterProxy_getSegmentProductDetailsCompleted);
            _MasterProxy.getSegmentProductDetailsAsync(RecordNo, Clientcode, null);
        }

        public void AddClick(string UserAction)
        {
            // Only the first character of UserAction selects the branch; an empty string makes
            // Substring throw ArgumentOutOfRangeException.
            if (UserAction.Substring(0, 1) == "I")
            {
                // For insert, master lists are requested only when the tab is not active;
                // otherwise the call does nothing.
                if (!_TabContainer.TabActive)
                {
                    if (SegmentDetailContext == null) SegmentDetailContext = new List<SegmentActivationDetailsSC>();
                    if (ProductDetailContext == null) ProductDetailContext = new List<ProductActivationDetailsSC>();

                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                    _MasterProxy.getMasterDetailsAsync(34, "");
                }
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                grvwProduct.AllowEditing = false;
                grvwSegment.AllowEditing = false;

                // For update, master lists are requested only when neither grid has a source.
                // AddDefault runs immediately in every case and runs again when the response
                // arrives.
                if (grdSegment.ItemsSource == null && grdProduct.ItemsSource == null)
                {
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                    _MasterProxy.getMasterDetailsAsync(34, "");
                }
                AddDefault();
            }
        }

        /// <summary>
        /// Clears the loading indicator before checking the result and continues only when both
        /// error handling and decompression succeed. A grid gets new rows only if it shows zero
        /// rows, so rows already present are kept.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> _ListContainer = null;
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _ListContainer))
            {
                List<SegmentActivationDetailsSC> _BindSegp = new List<SegmentActivationDetailsSC>();
                if (grdSegment.VisibleRowCount == 0)
                {
                    // Each segment row copies exchange code, activation and reason from the list
                    // at position 12. It sets the closure date to 31/12/2999, parsed with the
                    // invariant culture so the result does not depend on machine settings, and
                    // sets both flags to "N".
                    foreach (SegmentActivationDetailsSC _SegmentActivationDetailsSC in DeCompressor.Execute<List<SegmentActivationDetailsSC>>(_ListContainer[12].ListItem))
                        _BindSegp.Add(new SegmentActivationDetailsSC
                        {
                            Cexchcode = _SegmentActivationDetailsSC.Cexchcode,
                            Csegmentactivation = _SegmentActivationDetailsSC.Csegmentactivation,
                            Dtclosuredate = DateTime.ParseExact("31/12/2999", "dd/MM/yyyy", CultureInfo.InvariantCulture),
                            Creasonforactivation = _SegmentActivationDetailsSC.Creasonforactivation,
                            Cflag = "N",
                            cOdindietflag = "N",
                        });

                    grdSegment.ItemsSource = _BindSegp;
                }


                List<ProductActivationDetailsSC> _BindPrd = new List<ProductActivationDetailsSC>();
                if (grdProduct.VisibleRowCount == 0)
                {
                    // Product rows come from the list at position 3 and copy only code, name and
                    // product flag.
                    foreach (ProductMasterDetailSC _ProductMasterDetailSC in DeCompressor.Execute<List<ProductMasterDetailSC>>(_ListContainer[3].ListItem))
                        _BindPrd.Add(new ProductActivationDetailsSC
                        {
                            Cproductcode = _ProductMasterDetailSC.Productcode,
                            Productname = _ProductMasterDetailSC.Productname,
                            Cprodflag = _ProductMasterDetailSC.Cprodflag,
                        });

                    grdProduct.ItemsSource = _BindPrd;
                }

                AddDefault();
            }
        }

        /// <summary>
        /// Editors are attached by column index, so reordering the grid's columns changes which
        /// field gets which editor. Each combo gets a fresh ComboBoxEditSettings and shows
        /// DisplayMember while storing CValueMember.
        /// </summary>
        void AddDefault()
        {
            lcdpidcond = new ComboBoxEditSettings();
            lcdpidcond.DisplayMember = "DisplayMember";
            lcdpidcond.ValueMember = "CValueMember";
            lcdpidcond.ItemsSource = _static.Flag;
            lcdpidcond.AutoComplete = true;
            lcdpidcond.ImmediatePopup = true;
            grdProduct.Columns[1].EditSettings = lcdpidcond;
            grdProduct.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

            lcdpidcond = new ComboBoxEditSettings();
            lcdpidcond.DisplayMember = "DisplayMember";
            lcdpidcond.ValueMember = "CValueMember";
            lcdpidcond.ItemsSource = _static.PayoutStatus;
            lcdpidcond.AutoComplete = true;
            lcdpidcond.ImmediatePopup = true;
            grdProduct.Columns[2].EditSettings = lcdpidcond;
            grdProduct.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

            lcdpidcond = new ComboBoxEditSettings();
            lcdpidcond.DisplayMember = "DisplayMember";
            lcdpidcond.ValueMember = "CValueMember";
            lcdpidcond.ItemsSource = _static.Flag;
            lcdpidcond.AutoComplete = true;
            lcdpidcond.ImmediatePopup = true;
            grdSegment.Columns[2].EditSettings = lcdpidcond;
            grdSegment.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

            // Segment columns 2 and 7 share the same settings instance, both bound to
            // _static.Flag.
            grdSegment.Columns[7].EditSettings = lcdpidcond;
            grdSegment.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

            DateEditSettings _date = new DateEditSettings();
            _date.Mask = "dd/MM/yyyy";
            _date.DisplayFormat = "dd/MM/yyyy";
            _date.MaskUseAsDisplayFormat = true;
            _date.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
            // The dd/MM/yyyy mask is used for both input and display of column 5.
            grdSegment.Columns[5].EditSettings = _date;
            grdSegment.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

            // Marks segment columns 3 to 7 as non-editable, skipping any index past Count or any
            // null column. With eight columns, indexes 3 through 7 all exist and are updated.
            for (var i = 3; i <= 7; i++)
                if (i <= grdSegment.Columns.Count && grdSegment.Columns[i] != null) grdSegment.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

            for (var i = 3; i <= 4; i++)
                if (i <= grdProduct.Columns.Count && grdProduct.Columns[i] != null) grdProduct.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }

        /// <summary>
        /// The field name comes from the grid's CurrentColumn, not from the event arguments.
        /// Setting Cflag to "Y" stamps the agreement date with the current time.
        /// </summary>
        private void grvwSegment_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            string _Column = grdSegment.CurrentColumn.FieldName.ToString();

            if (e.Value.ToString() == "Y" && _Column == "Cflag")
                grdSegment.SetCellValue(e.RowHandle, "Dtagreementdate", DateTime.Now);

            if (_Column == "Cflag")
            {
                if (!_CancelFlag)
                {
                    ErrorWindow.Result _Result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);
                    // Yes copies the value downward. Cancel sets _CancelFlag, which no shown code
                    // resets, so neither grid prompts again for the life of the control. No
                    // changes nothing further.
                    if (_Result == ErrorWindow.Result.Yes)
                    {
                        int _Row = e.RowHandle;
                        // Updates from the changed row to VisibleRowCount - 1. For example, a
                        // change on row 2 with 5 visible rows sets the flag and agreement date on
                        // rows 2, 3 and 4, even when the new value is not "Y".
                        for (int _UpdLoop = _Row; _UpdLoop <= grdSegment.VisibleRowCount - 1; _UpdLoop++)
                        {
                            grdSegment.SetCellValue(_UpdLoop, "Cflag", e.Value.ToString());
                            grdSegment.SetCellValue(_UpdLoop, "Dtagreementdate", DateTime.Now);
                        }
                    }
                    else if (_Result == ErrorWindow.Result.Cancel)
                        _CancelFlag = true;
                }
            }
        }

        /// <summary>
        /// Both contexts are cleared to null first, so after an error or failed decompression both
        /// grids stay without a source. Position 0 holds segment rows and position 1 holds product
        /// rows.
        /// </summary>
        void _MasterProxy_getSegmentProductDetailsCompleted(object sender, getSegmentProductDetailsCompletedEventArgs e)
        {
            List<ListContainer> _ListContainer = null;
            SegmentDetailContext = null;
            ProductDetailContext = null;
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _ListContainer))
            {
                SegmentDetailContext = DeCompressor.Execute<List<SegmentActivationDetailsSC>>(_ListContainer[0].ListItem);
                ProductDetailContext = DeCompressor.Execute<List<ProductActivationDetailsSC>>(_ListContainer[1].ListItem);

                // Editors are attached here only when the current CRUD state is "Updated".
                if (UserAction.CrudState == "Updated")
                {
                    AddDefault();
                }
            }
        }

        /// <summary>
        /// Turns off view-level editing and sets the column-level AllowEditing of segment columns 1
        /// to 7 and product columns 1 to 4 to True. The indexes are not bounds-checked, so a grid
        /// with fewer columns throws.
        /// </summary>
        public void IsReadOnly()
        {
            grvwProduct.AllowEditing = false;
            grvwSegment.AllowEditing = false;

            for (var i = 1; i <= 7; i++)
                grdSegment.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            for (var i = 1; i <= 4; i++)
                grdProduct.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
        }

        public string GetTitle()
        {
            return "Segment & Product Details";
        }

        /// <summary>
        /// Returning null means no control receives default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Aborts the proxy before detaching its handlers. Removing a newly built delegate works
        /// because delegates compare equal by target and method.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getSegmentProductDetailsCompleted -= new EventHandler<getSegmentProductDetailsCompletedEventArgs>(_MasterProxy_getSegmentProductDetailsCompleted);
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy = null;
            }

            grvwSegment.CellValueChanging -= new CellValueChangedEventHandler(grvwSegment_CellValueChanging);

            // After these are cleared, a later AddDefault call would fail on _static.
            _static = null;
            lcdpidcond = null;
        }

        /// <summary>
        /// Follows the same prompt-and-copy pattern as the segment handler but sets no date. It
        /// uses the same _CancelFlag, so cancelling in either grid silences both.
        /// </summary>
        private void grvwProduct_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            string _Column = grdProduct.CurrentColumn.FieldName.ToString();
            if (_Column == "Cprodflag")
            {
                if (!_CancelFlag)
                {
                    ErrorWindow.Result _Result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);
                    if (_Result == ErrorWindow.Result.Yes)
                    {
                        int _Row = e.RowHandle;
                        for (int _UpdLoop = _Row; _UpdLoop <= grdProduct.VisibleRowCount - 1; _UpdLoop++)
                            grdProduct.SetCellValue(_UpdLoop, "Cprodflag", e.Value.ToString());
                    }
                    else if (_Result == ErrorWindow.Result.Cancel)
                        _CancelFlag = true;
                }
            }
        }
    }
}
