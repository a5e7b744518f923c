/*
 * Builds this screen's controls in code and later releases them. InitializeComponent creates a
 * vertical layout of three groups and attaches validation, selection and click handlers as it
 * goes. The top group holds the voucher header editors. The middle group holds the twelve-column
 * entry grid with its add and delete menu items and a button-adding editor style. The bottom group
 * holds two balance grids, an image and a PDF viewer. Dispose reverses this: it aborts both
 * service clients and detaches their completion handlers, detaches control handlers, empties the
 * lookups, search windows and grids, and then drops the references, removing each handler before
 * the field it reaches is set to null.
 */
using System;
using System.ComponentModel;
using System.CodeDom.Compiler;
using System.Collections.Concurrent;
using System.Diagnostics.CodeAnalysis;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media.Animation;
using System.Windows.Interop;
using AppControls;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.LayoutControl;
using Model;
using Model.DayToDay;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.XtraPrinting;
using System.ServiceModel;
using System.Security.Cryptography;
using LD;
using System.Windows.Controls.Primitives;

namespace FenraTo.DayToDay.CBPayment
{
    public partial class CBPayManualEntry : BaseControl, IBaseControl 
    {
        // Controls the code-built InitializeComponent below creates.
        private bool _contentLoaded;
        /// <summary>
        /// Root of the visual tree and the control's Content; its three children are stacked
        /// vertically.
        /// </summary>
        private DevExpress.Xpf.LayoutControl.LayoutControl layoutItems;
        private DevExpress.Xpf.LayoutControl.LayoutGroup lyoutTop;
        private MyLookUp leSeries;
        private TextEdit txtvoucher;
        private DateEdit dtpVchrDt;
        private ComboBoxEdit cboMode;
        private LookupEditBranchMaster leBranchMaster;
        private ComboBoxEdit cboExchange;
        private DevExpress.Xpf.Grid.LookUp.LookUpEdit leCashbank;
        private MyLookUp lePurpose;
        private TextEdit txtDoc;
        private ComboProductMaster cboProduct;
        private TextEdit txtCheque;
        private TextBlock lyItemBalance;
        /// <summary>
        /// Placed in the top group among the header editors, and dropped with the other references
        /// in Dispose.
        /// </summary>
        private Operations crud;
        private TextEdit txtAmount;
        private CheckEdit chkAutoVoucher;
        /// <summary>
        /// The entry grid's key handler adds a row only while txtPrchs.Content and txtSale.Content
        /// differ, so these two decide when Enter or Tab grows the grid.
        /// </summary>
        private MyCrocine txtPrchs;
        private MyCrocine txtSale;
        private DevExpress.Xpf.LayoutControl.LayoutGroup lyoutGrid;
        /// <summary>
        /// The entry grid, internal rather than private. Its ButtonEdit style hooks KeyUp to
        /// PART_Editor_KeyDown and gives any button editor that loads with no buttons a single
        /// button wired to ButtonInfo_Click.
        /// </summary>
        internal DevExpress.Xpf.Grid.GridControl grAutoCashBank;
        private DevExpress.Xpf.Grid.GridColumn colAcCode;
        private DevExpress.Xpf.Grid.GridColumn colAcName;
        private DevExpress.Xpf.Grid.GridColumn colDrCr;
        private DevExpress.Xpf.Grid.GridColumn colDrAmount;
        private DevExpress.Xpf.Grid.GridColumn colCrAmount;
        private DevExpress.Xpf.Grid.GridColumn colBankName;
        /// <summary>
        /// Edit settings for colBankName; its default button raises leBankName_DefaultButtonClick.
        /// </summary>
        private DevExpress.Xpf.Grid.LookUp.LookUpEditSettings leBankName;
        private DevExpress.Xpf.Grid.GridColumn colAcNo;
        private DevExpress.Xpf.Grid.GridColumn colCheque;
        /// <summary>
        /// The key handler chains focus through these four fields in order, Narration to Narrat2 to
        /// Narrat3 to Narrat4, so their order here matters.
        /// </summary>
        private DevExpress.Xpf.Grid.GridColumn colNarration;
        private DevExpress.Xpf.Grid.GridColumn colNarrat2;
        private DevExpress.Xpf.Grid.GridColumn colNarrat3;
        private DevExpress.Xpf.Grid.GridColumn colNarrat4;
        /// <summary>
        /// View of grAutoCashBank whose ShowingEditor, CellValueChanging and PreviewKeyPressed
        /// handlers enforce the Dr/Cr, reconcile and narration rules.
        /// </summary>
        private EvraNex grvwAutoCashBank;
        /// <summary>
        /// Right-click cell menu items; each first focuses the clicked row and does nothing else in
        /// zoom mode.
        /// </summary>
        private DevExpress.Xpf.Bars.BarButtonItem addRowItem;
        private DevExpress.Xpf.Bars.BarButtonItem deleteRowItem;
        private DevExpress.Xpf.LayoutControl.LayoutGroup lyoutGridBott;
        /// <summary>
        /// Each bottom grid gets its own view, and Dispose clears both the same way as the entry
        /// grid.
        /// </summary>
        private DevExpress.Xpf.Grid.GridControl grIndExchBal;
        private EvraNex grvwIndExchBal;
        private DevExpress.Xpf.Grid.GridControl grIndFirmBal;
        private EvraNex grvwIndFirmBal;
        private DevExpress.Xpf.LayoutControl.LayoutItem lyImage;
        private MyExtendedImage imagebox1;
        private DevExpress.Xpf.LayoutControl.LayoutItem lypdf;
        private DevExpress.Xpf.PdfViewer.PdfViewerControl pdfViewer;

        /// <summary>
        /// Builds the whole visual tree in code. The _contentLoaded guard makes a second call a
        /// no-op, so handlers are never attached twice and controls are never recreated over live
        /// ones.
        /// </summary>
        public void InitializeComponent()
        {
            if (_contentLoaded)
                return;
            _contentLoaded = true;

            layoutItems = new DevExpress.Xpf.LayoutControl.LayoutControl();
            layoutItems.Orientation = System.Windows.Controls.Orientation.Vertical;

            lyoutTop = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            leSeries = new MyLookUp();
            txtvoucher = new TextEdit();
            txtvoucher.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtvoucher_LostFocus);
            dtpVchrDt = new DateEdit();
            dtpVchrDt.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtpVchrDt_LostFocus);
            cboMode = new ComboBoxEdit();
            leBranchMaster = new LookupEditBranchMaster();
            cboExchange = new ComboBoxEdit();
            leCashbank = new DevExpress.Xpf.Grid.LookUp.LookUpEdit();
            leCashbank.SelectedIndexChanged += new System.Windows.RoutedEventHandler(leCashbank_SelectedIndexChanged);
            lePurpose = new MyLookUp();
            txtDoc = new TextEdit();
            cboProduct = new ComboProductMaster();
            txtCheque = new TextEdit();
            txtCheque.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtCheque_Validate);
            lyItemBalance = new TextBlock();
            crud = new Operations();
            txtAmount = new TextEdit();
            txtAmount.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtAmount_LostFocus);
            chkAutoVoucher = new CheckEdit();
            txtPrchs = new MyCrocine();
            txtSale = new MyCrocine();

            lyoutTop.Children.Add(leSeries);
            lyoutTop.Children.Add(txtvoucher);
            lyoutTop.Children.Add(dtpVchrDt);
            lyoutTop.Children.Add(cboMode);
            lyoutTop.Children.Add(leBranchMaster);
            lyoutTop.Children.Add(cboExchange);
            lyoutTop.Children.Add(leCashbank);
            lyoutTop.Children.Add(lePurpose);
            lyoutTop.Children.Add(txtDoc);
            lyoutTop.Children.Add(cboProduct);
            lyoutTop.Children.Add(txtCheque);
            lyoutTop.Children.Add(lyItemBalance);
            lyoutTop.Children.Add(crud);
            lyoutTop.Children.Add(txtAmount);
            lyoutTop.Children.Add(chkAutoVoucher);
            lyoutTop.Children.Add(txtPrchs);
            lyoutTop.Children.Add(txtSale);

            lyoutGrid = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            grAutoCashBank = new DevExpress.Xpf.Grid.GridControl();

            Style editorStyle = new Style(typeof(ButtonEdit));
            editorStyle.Setters.Add(new EventSetter(UIElement.KeyUpEvent, new System.Windows.Input.KeyEventHandler(PART_Editor_KeyDown)));
            editorStyle.Setters.Add(new EventSetter(FrameworkElement.LoadedEvent, new RoutedEventHandler((sender, e) =>
            {
                ButtonEdit editor = (ButtonEdit)sender;
                if (editor.Buttons.Count == 0)
                {
                    ButtonInfo button = new ButtonInfo();
                    button.Click += new RoutedEventHandler(ButtonInfo_Click);
                    editor.Buttons.Add(button);
                }
            })));
            grAutoCashBank.Resources.Add(typeof(ButtonEdit), editorStyle);

            colAcCode = new DevExpress.Xpf.Grid.GridColumn();
            colAcName = new DevExpress.Xpf.Grid.GridColumn();
            colDrCr = new DevExpress.Xpf.Grid.GridColumn();
            colDrAmount = new DevExpress.Xpf.Grid.GridColumn();
            colCrAmount = new DevExpress.Xpf.Grid.GridColumn();
            colBankName = new DevExpress.Xpf.Grid.GridColumn();
            leBankName = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
            leBankName.DefaultButtonClick += new System.Windows.RoutedEventHandler(leBankName_DefaultButtonClick);
            colBankName.EditSettings = leBankName;
            colAcNo = new DevExpress.Xpf.Grid.GridColumn();
            colCheque = new DevExpress.Xpf.Grid.GridColumn();
            colNarration = new DevExpress.Xpf.Grid.GridColumn();
            colNarrat2 = new DevExpress.Xpf.Grid.GridColumn();
            colNarrat3 = new DevExpress.Xpf.Grid.GridColumn();
            colNarrat4 = new DevExpress.Xpf.Grid.GridColumn();

            grAutoCashBank.Columns.Add(colAcCode);
            grAutoCashBank.Columns.Add(colAcName);
            grAutoCashBank.Columns.Add(colDrCr);
            grAutoCashBank.Columns.Add(colDrAmount);
            grAutoCashBank.Columns.Add(colCrAmount);
            grAutoCashBank.Columns.Add(colBankName);
            grAutoCashBank.Columns.Add(colAcNo);
            grAutoCashBank.Columns.Add(colCheque);
            grAutoCashBank.Columns.Add(colNarration);
            grAutoCashBank.Columns.Add(colNarrat2);
            grAutoCashBank.Columns.Add(colNarrat3);
            grAutoCashBank.Columns.Add(colNarrat4);

            grvwAutoCashBank = new EvraNex();
            addRowItem = new DevExpress.Xpf.Bars.BarButtonItem();
            addRowItem.ItemClick += new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem = new DevExpress.Xpf.Bars.BarButtonItem();
            deleteRowItem.ItemClick += new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
            grvwAutoCashBank.RowCellMenuCustomizations.Add(addRowItem);
            grvwAutoCashBank.RowCellMenuCustomizations.Add(deleteRowItem);
            grAutoCashBank.View = grvwAutoCashBank;
            lyoutGrid.Children.Add(grAutoCashBank);

            lyoutGridBott = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            grIndExchBal = new DevExpress.Xpf.Grid.GridControl();
            grvwIndExchBal = new EvraNex();
            grIndExchBal.View = grvwIndExchBal;
            grIndFirmBal = new DevExpress.Xpf.Grid.GridControl();
            grvwIndFirmBal = new EvraNex();
            grIndFirmBal.View = grvwIndFirmBal;
            lyImage = new DevExpress.Xpf.LayoutControl.LayoutItem();
            imagebox1 = new MyExtendedImage();
            lyImage.Content = imagebox1;
            lypdf = new DevExpress.Xpf.LayoutControl.LayoutItem();
            pdfViewer = new DevExpress.Xpf.PdfViewer.PdfViewerControl();
            lypdf.Content = pdfViewer;

            lyoutGridBott.Children.Add(grIndExchBal);
            lyoutGridBott.Children.Add(grIndFirmBal);
            lyoutGridBott.Children.Add(lyImage);
            lyoutGridBott.Children.Add(lypdf);

            layoutItems.Children.Add(lyoutTop);
            layoutItems.Children.Add(lyoutGrid);
            layoutItems.Children.Add(lyoutGridBott);

            this.Content = layoutItems;
        }

        /// <summary>
        /// Expects InitializeComponent to have run, since it reaches leSeries, grvwAutoCashBank,
        /// chkAutoVoucher and the text editors without checks before their own guarded blocks
        /// further down.
        /// </summary>
        public void Dispose()
		{
            // Skipped when the service client was never created or was already released.
            if (loWebSrv != null)
            {
                // Abort comes before the handlers are detached, so a pending call is cancelled and
                // its completion handler is still removed whether or not the channel faults on
                // abort.
                loWebSrv.Abort();
                // Each -= builds a new delegate over the same target and method. Delegate equality
                // makes it remove the handler that was added earlier.
                loWebSrv.CashBankPayDetailsCompleted -= new EventHandler<CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
                loWebSrv.CashBankPaySearchCompleted -= new EventHandler<CashBankPaySearchCompletedEventArgs>(loWebSrv_CashBankPaySearchCompleted);
                loWebSrv.CashBankProcedureCompleted -= new EventHandler<CashBankProcedureCompletedEventArgs>(loWebSrv_CashBankProcedureCompleted);
                loWebSrv.getLastChqNoWithDRCRCompleted -= new EventHandler<getLastChqNoWithDRCRCompletedEventArgs>(loWebSrv_getLastChqNoWithDRCRCompleted);
                loWebSrv.fnVoucherClientValidateCompleted -= new EventHandler<fnVoucherClientValidateCompletedEventArgs>(loWebSrv_fnVoucherClientValidateCompleted);
                // Once cleared, a later pass through Dispose skips this block.
                loWebSrv = null;
            }

            if (loWebAddonSrv != null)
            {
                loWebAddonSrv.Abort();
                // The only handler detached from this client, using the plain
                // AsyncCompletedEventArgs type.
                loWebAddonSrv.DuplicateChequeNoCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(loWebAddonSrv_DuplicateChequeNoCompleted);
            
                loWebAddonSrv = null;
            }

            // _NarrationMaster is dereferenced here without a null check, but its null check comes
            // further down. Detaching must run while the reference is still set.
            _NarrationMaster.GridDoubleClickHandler -= new NarrationMaster.GridRowSelected(_NarrationMaster_GridDoubleClickHandler);
            // The grid view handlers must come off before grvwAutoCashBank is set to null below.
            // After that point they can no longer be reached.
            grvwAutoCashBank.KeyDown -= grvwAutoCashBank_KeyDown;
            // Removing a handler that is not attached leaves a C# event unchanged, so the second
            // removal of the leSeries handler further down does not throw.
            leSeries.SelectedIndexChanged -= new RoutedEventHandler(leSeries_SelectedIndexChanged);
            this.grvwAutoCashBank.ShowingEditor -= grvwAutoCashBank_ShowingEditor;
            this.grvwAutoCashBank.CellValueChanging -= grvwAutoCashBank_CellValueChanging;
            this.grvwAutoCashBank.CellValueChanged -= grvwAutoCashBank_CellValueChanged;
            // This handler reads CurrentNarration.Length, and CurrentNarration is set to null
            // further down, so it has to be detached first.
            this.grvwAutoCashBank.PreviewKeyPressed -= grvwAutoCashBank_PreviewKeyPressed;
            this.chkAutoVoucher.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.chkAutoVoucher_LostFocus);
            this.leCashbank.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(this.leCashbank_SelectedIndexChanged);
            this.txtvoucher.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.txtvoucher_LostFocus);
            this.leSeries.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(this.leSeries_SelectedIndexChanged);
            this.txtAmount.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.txtAmount_LostFocus);
            this.txtCheque.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.txtCheque_Validate);
            // The menu and lookup key handlers follow the same rule and are detached while their
            // controls are still referenced.
            this.grvwAutoCashBank.ShowGridMenu -= grvwAutoCashBank_ShowGridMenu;
            this.lePurpose.KeyDown -= new System.Windows.Input.KeyEventHandler(this.lePurpose_KeyDown);

            // The search window is kept only while it exists. Its handlers are detached and its
            // grid is emptied so the window holds no rows or columns tied to this screen.
            if (this.gcUds != null)
            {
                this.gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                this.gcUds.Closed -= new System.EventHandler(this.gcUds_Closed);
                this.gcUds.RadioButtonChecked -= new System.EventHandler(gcUds_RadioButtonChecked);
                this.gcUds.ItemsSource = null;
                this.gcUds.GridControl.Columns.Clear();
                this.gcUds = null;
            }

            // Its double-click handler was already detached above, so here only its grid is
            // emptied and the reference dropped.
            if (this._NarrationMaster != null)
            {
                this._NarrationMaster.GridControl.ItemsSource = null;
                this._NarrationMaster.GridControl.Columns.Clear();
                this._NarrationMaster = null;
            }

            // ShowingEditor indexes these rows by row handle, and that handler is already
            // detached, so no editor event reads this list after it is dropped.
            loBrowse22 = null;
            OpenPrintWindow = null;
            listProduct= null;
            lcFinyear = null;
            tcSubString = null;
            lcVoucherNo = null;
            lcCode = null;
            lcMode = null;
            lcString = null;
            lcSeriesBrCode = null;
            CurrentNarration = null;
            FirstSavedVoucher = null;
            LastSavedVoucher = null;
            BankBalance = null;
            // Editors with no separate teardown are only dereferenced here.
            dtpVchrDt = null;
            chkAutoVoucher = null;
            txtSale = null;
            txtPrchs = null;
            // Text is cleared before the field is dropped, so the editor releases its current
            // value while it is still referenced.
            txtvoucher.Text = null;
            txtvoucher = null;
            txtDoc.Text = null;
            txtDoc = null;
            txtCheque.Text = null;
            txtCheque = null;
            txtAmount.Text = null;
            txtAmount = null;
            lyItemBalance.Text = null;
            lyItemBalance = null;
            searchSC = null;

            if (SelCri != null)
            {
                // The selection criteria collection is emptied before the reference is dropped.
                // Any other holder of the same collection then sees it empty too.
                SelCri.Clear();
                SelCri = null;
            }

            cboMode = null;

            // Each combo and lookup is released the same way: ItemsSource is detached and then the
            // reference is dropped, and the null guard skips the block if the control is already
            // gone.
            if (cboExchange != null)
            {
                cboExchange.ItemsSource = null;
                cboExchange = null;
            }

            if (cboProduct != null)
            {
                cboProduct.ItemsSource = null;
                cboProduct = null;
            }

            // Besides ItemsSource, the lookups with a popup grid also have that grid's columns
            // cleared.
            if (leSeries != null)
            {
                leSeries.ItemsSource = null;
                // GetGridControl can return null when the popup grid was never created. The check
                // guards the Columns.Clear call.
                if(leSeries.GetGridControl() != null)
                    leSeries.GetGridControl().Columns.Clear();
                leSeries = null;
            }

            if (leCashbank != null)
            {
                leCashbank.ItemsSource = null;
                if(leCashbank.GetGridControl() != null)
                    leCashbank.GetGridControl().Columns.Clear();
                leCashbank=null;
            }

            if (lePurpose != null)
            {
                lePurpose.ItemsSource = null;
                if(lePurpose.GetGridControl() != null)
                    lePurpose.GetGridControl().Columns.Clear();
                lePurpose = null;
            }

            if (leBranchMaster != null)
            {
                leBranchMaster.ItemsSource = null;
                leBranchMaster = null;
            }

            // For each grid the order is: summaries, then the data source, then the columns, then
            // the references. Detaching ItemsSource before the columns are cleared releases the
            // bound rows first. The view reference goes together with its grid.
            if (grAutoCashBank != null)
            {
                grAutoCashBank.TotalSummary.Clear();
                grAutoCashBank.ItemsSource = null;
                grAutoCashBank.Columns.Clear();
                grAutoCashBank = null;
                // The view is dropped together with its grid; its handlers were detached earlier.
                grvwAutoCashBank = null;
            }

            if (grIndExchBal != null)
            {
                grIndExchBal.TotalSummary.Clear();
                grIndExchBal.ItemsSource = null;
                grIndExchBal.Columns.Clear();
                grIndExchBal = null;
                grvwIndExchBal = null;
            }

            if (grIndFirmBal != null)
            {
                grIndFirmBal.TotalSummary.Clear();
                grIndFirmBal.ItemsSource = null;
                grIndFirmBal.Columns.Clear();
                grIndFirmBal = null;
                grvwIndFirmBal = null;
            }

            // The bar items still hold their ItemClick handlers. Dropping the references only
            // releases this control's hold on them.
            addRowItem = null;
            // Read only by the AcNo branch of ShowingEditor, which is detached above.
            BankNameSC = null;
            mLookUpEdit = null;
            // Columns.Clear above has already removed these columns from grAutoCashBank, so this
            // only drops the fields.
            colNarration = null;
            colNarrat4 = null;
            colNarrat3 = null;
            colNarrat2 = null;
            colDrCr = null;
            colDrAmount = null;
            colCrAmount = null;
            colAcName = null;
            colAcCode = null;
            crud = null;
 
            deleteRowItem = null;
            layoutItems = null;
            lyoutTop = null;
            lyoutGridBott = null;
            lyoutGrid = null;
            // The layout groups above are released only from this control's side, since Content
            // still refers to the LayoutControl that holds them.
            NarrationSC = null;

		}
	}
}
