/*
 * Builds the whole receipt entry screen in code and sets it as the control's content. A layout
 * control holds four groups: header editors, the cash/bank entry grid, two balance grids, and an
 * image and PDF pane. Validation, selection, key-up, search-button, bank-lookup and add/delete-row
 * menu handlers are attached while each control is created.
 */
using System.Windows;
using System.Windows.Input;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.PdfViewer;
using AppControls;

namespace FenraTo.DayToDay.CBReceipt
{

    public partial class CBManualEntry : BaseControl, IBaseControl
    {
        #region LAYOUT DECLARATIONS
        // Controls the code-built InitializeComponent below creates.
        private LayoutControl layoutItems;
        private LayoutGroup lyoutTop;
        /// <summary>
        /// Its selected item is read as getSeriesmaster, and the trimmed SERIESCODE goes into the
        /// account validation request.
        /// </summary>
        private MyLookUp leSeries;
        private TextEdit txtvoucher;
        private DateEdit dtpVchrDt;
        private ComboBoxEdit cboMode;
        /// <summary>
        /// Its selected BRANCHCODE is placed in both saved records and, for more than one row, in
        /// the validation request.
        /// </summary>
        private LookupEditBranchMaster leBranchMaster;
        private ComboBoxEdit cboExchange;
        private LookUpEdit leCashbank;
        private MyLookUp lePurpose;
        private TextEdit txtDoc;
        private ComboBoxEdit cboProduct;
        private TextEdit txtAmount;
        private TextEdit txtUTRNo;
        private Operations crud;
        /// <summary>
        /// When checked, the validation request sends an empty branch, and its value is saved as
        /// icAutoVoucher.
        /// </summary>
        private CheckEdit chkAutoVoucher;
        private MyCrocine txtNet;
        private MyCrocine txtPrchs;
        private MyCrocine txtSale;
        private LayoutGroup lyoutGrid;
        /// <summary>
        /// Rows come from loBrowse22, and the first row's AcCode becomes the contra account on
        /// save.
        /// </summary>
        internal GridControl grAutoCashBank;
        private GridColumn colAcName;
        private GridColumn colDrCr;
        private LookUpEditSettings leBankName;
        private GridColumn colAcNo;
        private GridColumn colCheque;
        private GridColumn colNarration;
        private GridColumn colNarrat2;
        private GridColumn colNarrat3;
        private GridColumn colNarrat4;
        private EvraNex grvwAutoCashBank;
        private BarButtonItem addRowItem;
        private BarButtonItem deleteRowItem;
        private LayoutGroup lyoutGridBott;
        /// <summary>
        /// GetPersonalDetail fills this grid from the first returned list and grIndFirmBal from the
        /// second.
        /// </summary>
        private GridControl grIndExchBal;
        private EvraNex grvwIndExchBal;
        private GridControl grIndFirmBal;
        private EvraNex grvwIndFirmBal;
        private LayoutGroup lgimagepdf;
        private LayoutItem lyImage;
        /// <summary>
        /// Save refuses to go on while this image and pdfViewer both hold an attachment.
        /// </summary>
        private MyExtendedImage imagebox1;
        private LayoutGroup lgpdf;
        private LayoutItem lypdf;
        private PdfViewerControl pdfViewer;
        private GridColumn colAcCode;
        private GridColumn colDrAmount;
        private GridColumn colCrAmount;
        private GridColumn colBankName;

        /// <summary>
        /// Builds the whole screen in code; every control and grid column must exist here before
        /// any event handler can reference it.
        /// </summary>
        private void InitializeComponent()
        {
            layoutItems = new LayoutControl();

            #region Top Group
            lyoutTop = new LayoutGroup();
            leSeries = new MyLookUp();
            txtvoucher = new TextEdit();
            txtvoucher.Validate += txtvoucher_Validateion;
            dtpVchrDt = new DateEdit();
            dtpVchrDt.Validate += dtpVchrDt_LostFocus;
            cboMode = new ComboBoxEdit();
            leBranchMaster = new LookupEditBranchMaster();
            cboExchange = new ComboBoxEdit();
            leCashbank = new LookUpEdit();
            leCashbank.SelectedIndexChanged += leCashbank_SelectedIndexChanged;
            lePurpose = new MyLookUp();
            txtDoc = new TextEdit();
            cboProduct = new ComboBoxEdit();
            txtAmount = new TextEdit();
            txtUTRNo = new TextEdit();
            crud = new Operations();
            chkAutoVoucher = new CheckEdit();
            txtNet = new MyCrocine();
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
            lyoutTop.Children.Add(txtAmount);
            lyoutTop.Children.Add(txtUTRNo);
            lyoutTop.Children.Add(crud);
            lyoutTop.Children.Add(chkAutoVoucher);
            lyoutTop.Children.Add(txtNet);
            lyoutTop.Children.Add(txtPrchs);
            lyoutTop.Children.Add(txtSale);
            #endregion

            #region Cash Bank Grid
            lyoutGrid = new LayoutGroup();
            grAutoCashBank = new GridControl();

            var buttonEditStyle = new Style(typeof(ButtonEdit));
            buttonEditStyle.Setters.Add(new EventSetter(UIElement.KeyUpEvent, new KeyEventHandler(PART_Editor_KeyUp)));
            grAutoCashBank.Resources.Add(typeof(ButtonEdit), buttonEditStyle);

            var searchButton = new ButtonInfo();
            searchButton.Click += ButtonInfo_Click;
            var accountSettings = new ButtonEditSettings();
            accountSettings.Buttons.Add(searchButton);

            colAcCode = new GridColumn { FieldName = "AcCode" };
            colAcCode.EditSettings = accountSettings;
            colAcName = new GridColumn();
            colDrCr = new GridColumn();
            colDrAmount = new GridColumn { FieldName = "DrAmt" };
            colCrAmount = new GridColumn { FieldName = "CrAmt" };
            colBankName = new GridColumn { FieldName = "BankName" };
            leBankName = new LookUpEditSettings();
            leBankName.DefaultButtonClick += leBankName_DefaultButtonClick;
            colBankName.EditSettings = leBankName;
            colAcNo = new GridColumn();
            colCheque = new GridColumn();
            colNarration = new GridColumn();
            colNarrat2 = new GridColumn();
            colNarrat3 = new GridColumn();
            colNarrat4 = new GridColumn();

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
            addRowItem = new BarButtonItem();
            addRowItem.ItemClick += addRowItem_ItemClick;
            deleteRowItem = new BarButtonItem();
            deleteRowItem.ItemClick += deleteRowItem_ItemClick;
            grvwAutoCashBank.RowCellMenuCustomizations.Add(addRowItem);
            grvwAutoCashBank.RowCellMenuCustomizations.Add(deleteRowItem);
            grAutoCashBank.View = grvwAutoCashBank;

            lyoutGrid.Children.Add(grAutoCashBank);
            #endregion

            #region Balance Grids
            lyoutGridBott = new LayoutGroup();
            grIndExchBal = new GridControl();
            grvwIndExchBal = new EvraNex();
            grIndExchBal.View = grvwIndExchBal;
            grIndFirmBal = new GridControl();
            grvwIndFirmBal = new EvraNex();
            grIndFirmBal.View = grvwIndFirmBal;

            lyoutGridBott.Children.Add(grIndExchBal);
            lyoutGridBott.Children.Add(grIndFirmBal);
            #endregion

            #region Image And Pdf
            lgimagepdf = new LayoutGroup();
            lyImage = new LayoutItem();
            imagebox1 = new MyExtendedImage();
            lyImage.Content = imagebox1;
            lgpdf = new LayoutGroup();
            lypdf = new LayoutItem();
            pdfViewer = new PdfViewerControl();
            lypdf.Content = pdfViewer;
            lgpdf.Children.Add(lypdf);

            lgimagepdf.Children.Add(lyImage);
            lgimagepdf.Children.Add(lgpdf);
            #endregion

            layoutItems.Children.Add(lyoutTop);
            layoutItems.Children.Add(lyoutGrid);
            layoutItems.Children.Add(lyoutGridBott);
            layoutItems.Children.Add(lgimagepdf);

            Content = layoutItems;
        }
        #endregion LAYOUT DECLARATIONS
    }
}
