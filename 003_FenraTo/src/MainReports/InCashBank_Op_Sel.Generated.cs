/*
 * Builds in code the whole control tree for the InCashBank_Op_Sel selection screen and adds a
 * converter that turns a status string into a row brush. InitializeComponent nests layout groups
 * bottom-up: each child is created and filled before it is added to its parent, and the root
 * LayoutControl becomes this.Content last. The selection criteria, a main cash/bank grid and two
 * stacked summary grids live in that root. A separate print window with output, copies and
 * report-type choices is built too, but it is not part of that root. Event handlers are attached
 * here, while their bodies live in the other part of the partial class.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Printing;
using System.Windows.Data;
using System.Windows.Media;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.LayoutControl;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Model;
using DevExpress.Xpf.Grid;


using System.Windows.Markup;


using System.Windows.Data;
using System.Globalization;
using AppControls;

using FenraTo.MainReports;


namespace FenraTo.MainReports
{
    public partial class InCashBank_Op_Sel : BaseControl, IBaseControl
    {
        /// <summary>
        /// Set on the first InitializeComponent call, so any later call returns before anything is
        /// rebuilt.
        /// </summary>
        private bool _contentLoaded;
        /// <summary>
        /// Root of the visible tree, stacking the criteria, the main grid and the summary group top
        /// to bottom.
        /// </summary>
        internal LayoutControl LayoutRoot;
        internal LayoutGroup SelectCriteriaTop;
        internal LayoutGroup EntireSelectionGroup;
        internal LayoutGroup layoutGroup1;
        internal LayoutGroup layoutGroup9;
        /// <summary>
        /// The "entire" check boxes beside the zone, exchange, region, product and branch pickers
        /// are locals, not fields, so code reaches them only through their handlers or the tree.
        /// </summary>
        internal LayoutItem LayZone;
        internal ComboBoxEdit ccboZone;
        internal LayoutGroup layoutGroup3;
        internal LayoutItem LayExchange;
        internal ComboBoxEdit ccboExchange;
        internal LayoutGroup layoutGroup2;
        internal LayoutGroup layoutGroup7;
        internal LayoutItem LayReg;
        internal MyLookUp lcRegion;
        internal LayoutGroup layoutGr;
        internal LayoutItem LayProduct;
        internal ComboProductMaster ccboProductcategory;
        internal LayoutGroup layBranch;
        internal LayoutItem layoutItem1;
        internal MyLookUp leBranch;
        internal LayoutGroup layoutGroup5;
        /// <summary>
        /// Its info button raises NarationClick; the narration check box sits next to it in
        /// layoutGroup5.
        /// </summary>
        internal ButtonEdit ccboNarrationcode;
        internal ButtonInfo btnInfoNarCD;
        internal LayoutGroup layoutGroup4;
        internal LayoutGroup lgBankSel;
        internal LayoutItem layoutItem6;
        /// <summary>
        /// This lookup reacts through EditValueChanged, while the second code lookup, cboCbcode, is
        /// wired through PopupClosed to a handler named ccboCbcode_PopupClosed.
        /// </summary>
        internal MyLookUp ccboCbcode;
        internal LayoutItem layoutItem9;
        internal TextEdit ctxtCashbankname;
        internal LayoutGroup lgCBank;
        internal MyLookUp cboCbcode;
        internal LayoutItem lybankname;
        internal TextEdit txtcbName;
        internal LayoutItem layoutItem7;
        /// <summary>
        /// The start date sits alone in its item, while the end date shares lgfindate with the
        /// financial-year combo.
        /// </summary>
        internal DateEdit dtxtStartdate;
        internal LayoutGroup lgfindate;
        internal LayoutItem layoutItem8;
        internal DateEdit dtxtEnddate;
        internal LayoutItem layoutItemfinyear;
        /// <summary>
        /// Its selection changes raise cboFinyear_SelectedIndexChanged.
        /// </summary>
        internal ComboBoxEdit cboFinyear;
        internal LayoutGroup lgVisible;
        internal CheckEdit chkRevDtEntDt;
        internal LookupEditSeriesMaster leSeries;
        internal LayoutItem layoutItem2;
        internal ActionControl BtnBasic;
        internal LayoutItem layoutItem3;
        internal MyCrocine ctxtDebitTot;
        /// <summary>
        /// Main result grid; its first column uses CheckEdt, so each row shows a check box, and a
        /// double click on a row raises tableView1_RowDoubleClick.
        /// </summary>
        internal GridControl grdCashBank;
        internal CheckEditSettings CheckEdt;
        internal GridColumn SelectGrid;
        internal GridColumn gridColumn1;
        internal GridColumn gridColumn2;
        internal GridColumn gridColumn3;
        internal GridColumn gridColumn4;
        internal GridColumn gcUtrNumber;
        internal GridColumn gridColumn5;
        internal GridColumn gridColumn6;
        internal GridColumn gridColumn7;
        internal GridColumn gridColumn8;
        internal GridColumn gridColumn9;
        internal GridColumn gridColumn10;
        internal GridColumn gridColumn11;
        internal GridColumn gridColumn12;
        internal GridColumn gridColumn0;
        internal GridColumn gridColumn14;
        internal GridColumn gridColumn15;
        internal GridColumn gridColumn16;
        internal GridColumn gridColumn17;
        internal GridColumn gridColumn18;
        internal GridColumn gridColumn19;
        internal GridColumn gridColumn20;
        internal GridColumn gridColumn21;
        internal GridColumn gridColumn23;
        internal GridColumn gridColumn28;
        internal GridColumn gridColumn29;
        internal GridColumn gridColumn30;
        internal GridColumn gridColumn31;
        internal GridColumn gridColumn32;
        internal GridColumn gridColumn33;
        internal GridColumn gridColumn24;
        internal EvraNex tableView1;
        internal LayoutGroup lgCBankSmry;
        /// <summary>
        /// Upper summary grid in lgCBankSmry; grdCBankSmaryDetail is added under it, and each has
        /// its own row double-click handler.
        /// </summary>
        internal GridControl grdCBankSummary;
        internal EvraNex vwCashBankSumry;
        internal GridColumn gcBankCode;
        internal GridColumn gcBankName;
        internal GridColumn gc1;
        internal GridColumn gc2;
        internal GridColumn gc3;
        internal GridColumn gc4;
        internal GridColumn gc5;
        internal GridColumn gc6;
        internal GridControl grdCBankSmaryDetail;
        internal EvraNex vwCBankSumry;
        internal GridColumn gcCBankCode;
        internal GridColumn gcCBankName;
        internal GridColumn gcDate;
        internal GridColumn gcOpening;
        internal GridColumn gcReceipts;
        internal GridColumn gcPayment;
        internal GridColumn gcBalannce;
        /// <summary>
        /// Created and filled with lyctrlprint, but never added to LayoutRoot, so it is shown apart
        /// from the main tree.
        /// </summary>
        internal BaseDXWindowControl wndPrintCBReg;
        internal LayoutControl lyctrlprint;
        internal LayoutItem lytRepSlctn;
        internal ComboSelectOutput cboSlctOtput;
        internal LayoutItem lytNosCopy;
        internal SpinNoOfCopies spnNosCopy;
        internal LayoutItem layoutIteRepo;
        internal LayoutItem layoutItemDate;
        /// <summary>
        /// Both radio buttons share GroupName "ReportOutput", so checking one clears the other.
        /// </summary>
        internal System.Windows.Controls.RadioButton copgReportOutput;
        internal LayoutItem layoutItemJv;
        internal System.Windows.Controls.RadioButton copgReportOutput1;
        internal LayoutItem lyMonYear;
        internal CheckEdit chkMnthlyDaily;
        internal ActionControl BasicButtons;
        /// <summary>
        /// The _contentLoaded guard makes a second call return at once, so controls are not rebuilt
        /// and handlers are not attached twice.
        /// </summary>
        private void InitializeComponent()
        {
            if (_contentLoaded) return;
            _contentLoaded = true;

            LayoutRoot = new LayoutControl { Orientation = Orientation.Vertical };
            SelectCriteriaTop = new LayoutGroup { Orientation = Orientation.Horizontal };
            EntireSelectionGroup = new LayoutGroup { Orientation = Orientation.Vertical };
            layoutGroup1 = new LayoutGroup { Orientation = Orientation.Vertical };

            layoutGroup9 = new LayoutGroup { Orientation = Orientation.Horizontal };
            var chkentireZone = new CheckEdit();
            chkentireZone.Checked += chkentireZone_Checked;
            chkentireZone.Unchecked += chkentireZone_Unchecked;
            chkentireZone.Loaded += chkentireZone_Loaded;
            LayZone = new LayoutItem();
            ccboZone = new ComboBoxEdit();
            ccboZone.KeyDown += ccboZone_KeyDown;
            ccboZone.PopupClosed += ccboZone_PopupClosed;
            LayZone.Content = ccboZone;
            layoutGroup9.Children.Add(chkentireZone);
            layoutGroup9.Children.Add(LayZone);

            layoutGroup3 = new LayoutGroup { Orientation = Orientation.Horizontal };
            var chkentireExchange = new CheckEdit();
            chkentireExchange.Checked += chkentireExchange_Checked;
            chkentireExchange.Unchecked += chkentireExchange_Unchecked;
            chkentireExchange.Loaded += chkentireExchange_Loaded;
            LayExchange = new LayoutItem();
            ccboExchange = new ComboBoxEdit();
            ccboExchange.KeyDown += AllCombo_KeyDown;
            LayExchange.Content = ccboExchange;
            layoutGroup3.Children.Add(chkentireExchange);
            layoutGroup3.Children.Add(LayExchange);

            layoutGroup1.Children.Add(layoutGroup9);
            layoutGroup1.Children.Add(layoutGroup3);

            layoutGroup2 = new LayoutGroup { Orientation = Orientation.Vertical };

            layoutGroup7 = new LayoutGroup { Orientation = Orientation.Horizontal };
            var chkentireRegion = new CheckEdit();
            chkentireRegion.Checked += chkentireRegion_Checked;
            chkentireRegion.Unchecked += chkentireRegion_Unchecked;
            chkentireRegion.Loaded += chkentireRegion_Loaded;
            LayReg = new LayoutItem();
            lcRegion = new MyLookUp();
            lcRegion.PopupClosed += leRegion_PopupClosed;
            lcRegion.KeyDown += AllLook_KeyDown;
            LayReg.Content = lcRegion;
            layoutGroup7.Children.Add(chkentireRegion);
            layoutGroup7.Children.Add(LayReg);

            layoutGr = new LayoutGroup { Orientation = Orientation.Horizontal };
            var chkentireProd = new CheckEdit();
            chkentireProd.Checked += chkentireProd_Checked;
            chkentireProd.Unchecked += chkentireProd_Unchecked;
            chkentireProd.Loaded += chkentireProd_Loaded;
            LayProduct = new LayoutItem();
            ccboProductcategory = new ComboProductMaster();
            ccboProductcategory.KeyDown += AllCombo_KeyDown;
            LayProduct.Content = ccboProductcategory;
            layoutGr.Children.Add(chkentireProd);
            layoutGr.Children.Add(LayProduct);

            layBranch = new LayoutGroup { Orientation = Orientation.Horizontal };
            var chkentireBranch = new CheckEdit();
            chkentireBranch.Checked += chkentireBranch_Checked;
            chkentireBranch.Unchecked += chkentireBranch_Unchecked;
            chkentireBranch.Loaded += chkentireBranch_Loaded;
            layoutItem1 = new LayoutItem();
            leBranch = new MyLookUp();
            leBranch.KeyDown += AllLook_KeyDown;
            leBranch.PopupClosed += leBranch_PopupClosed;
            layoutItem1.Content = leBranch;
            layBranch.Children.Add(chkentireBranch);
            layBranch.Children.Add(layoutItem1);

            layoutGroup2.Children.Add(layoutGroup7);
            layoutGroup2.Children.Add(layoutGr);
            layoutGroup2.Children.Add(layBranch);

            layoutGroup5 = new LayoutGroup { Orientation = Orientation.Horizontal };
            var nchkSelectNarration = new CheckEdit();
            nchkSelectNarration.Checked += nchkSelectNarration_Checked;
            nchkSelectNarration.Unchecked += nchkSelectNarration_Unchecked;
            nchkSelectNarration.Loaded += nchkSelectNarration_Loaded;
            ccboNarrationcode = new ButtonEdit();
            btnInfoNarCD = new ButtonInfo();
            btnInfoNarCD.Click += NarationClick;
            ccboNarrationcode.Buttons.Add(btnInfoNarCD);
            layoutGroup5.Children.Add(nchkSelectNarration);
            layoutGroup5.Children.Add(ccboNarrationcode);

            EntireSelectionGroup.Children.Add(layoutGroup1);
            EntireSelectionGroup.Children.Add(layoutGroup2);
            EntireSelectionGroup.Children.Add(layoutGroup5);

            layoutGroup4 = new LayoutGroup { Orientation = Orientation.Vertical };

            lgBankSel = new LayoutGroup { Orientation = Orientation.Horizontal };
            layoutItem6 = new LayoutItem();
            ccboCbcode = new MyLookUp();
            ccboCbcode.KeyDown += AllLook_KeyDown;
            ccboCbcode.EditValueChanged += ccboCbcode_EditValueChanged;
            layoutItem6.Content = ccboCbcode;
            layoutItem9 = new LayoutItem();
            ctxtCashbankname = new TextEdit();
            layoutItem9.Content = ctxtCashbankname;
            lgBankSel.Children.Add(layoutItem6);
            lgBankSel.Children.Add(layoutItem9);

            lgCBank = new LayoutGroup { Orientation = Orientation.Horizontal };
            cboCbcode = new MyLookUp();
            cboCbcode.KeyDown += AllLook_KeyDown;
            cboCbcode.PopupClosed += ccboCbcode_PopupClosed;
            lybankname = new LayoutItem();
            txtcbName = new TextEdit();
            lybankname.Content = txtcbName;
            lgCBank.Children.Add(cboCbcode);
            lgCBank.Children.Add(lybankname);

            layoutItem7 = new LayoutItem();
            dtxtStartdate = new DateEdit();
            layoutItem7.Content = dtxtStartdate;

            lgfindate = new LayoutGroup { Orientation = Orientation.Horizontal };
            layoutItem8 = new LayoutItem();
            dtxtEnddate = new DateEdit();
            layoutItem8.Content = dtxtEnddate;
            layoutItemfinyear = new LayoutItem();
            cboFinyear = new ComboBoxEdit();
            cboFinyear.SelectedIndexChanged += cboFinyear_SelectedIndexChanged;
            layoutItemfinyear.Content = cboFinyear;
            lgfindate.Children.Add(layoutItem8);
            lgfindate.Children.Add(layoutItemfinyear);

            lgVisible = new LayoutGroup { Orientation = Orientation.Horizontal };
            chkRevDtEntDt = new CheckEdit();
            leSeries = new LookupEditSeriesMaster();
            lgVisible.Children.Add(chkRevDtEntDt);
            lgVisible.Children.Add(leSeries);

            layoutItem2 = new LayoutItem();
            BtnBasic = new ActionControl();
            layoutItem2.Content = BtnBasic;

            layoutItem3 = new LayoutItem();
            ctxtDebitTot = new MyCrocine();
            layoutItem3.Content = ctxtDebitTot;

            layoutGroup4.Children.Add(lgBankSel);
            layoutGroup4.Children.Add(lgCBank);
            layoutGroup4.Children.Add(layoutItem7);
            layoutGroup4.Children.Add(lgfindate);
            layoutGroup4.Children.Add(lgVisible);
            layoutGroup4.Children.Add(layoutItem2);
            layoutGroup4.Children.Add(layoutItem3);

            var imgLoad = new System.Windows.Controls.Image();
            imgLoad.MouseLeftButtonDown += Image_MouseLeftButtonDown;

            SelectCriteriaTop.Children.Add(EntireSelectionGroup);
            SelectCriteriaTop.Children.Add(layoutGroup4);
            SelectCriteriaTop.Children.Add(imgLoad);

            grdCashBank = new GridControl();
            CheckEdt = new CheckEditSettings();
            SelectGrid = new GridColumn { EditSettings = CheckEdt };
            gridColumn1 = new GridColumn();
            gridColumn2 = new GridColumn();
            gridColumn3 = new GridColumn();
            gridColumn4 = new GridColumn();
            gcUtrNumber = new GridColumn();
            gridColumn5 = new GridColumn();
            gridColumn6 = new GridColumn();
            gridColumn7 = new GridColumn();
            gridColumn8 = new GridColumn();
            gridColumn9 = new GridColumn();
            gridColumn10 = new GridColumn();
            gridColumn11 = new GridColumn();
            gridColumn12 = new GridColumn();
            gridColumn0 = new GridColumn();
            gridColumn14 = new GridColumn();
            gridColumn15 = new GridColumn();
            gridColumn16 = new GridColumn();
            gridColumn17 = new GridColumn();
            gridColumn18 = new GridColumn();
            gridColumn19 = new GridColumn();
            gridColumn20 = new GridColumn();
            gridColumn21 = new GridColumn();
            gridColumn23 = new GridColumn();
            gridColumn28 = new GridColumn();
            gridColumn29 = new GridColumn();
            gridColumn30 = new GridColumn();
            gridColumn31 = new GridColumn();
            gridColumn32 = new GridColumn();
            gridColumn33 = new GridColumn();
            gridColumn24 = new GridColumn();
            foreach (var column in new[] { SelectGrid, gridColumn1, gridColumn2, gridColumn3, gridColumn4, gcUtrNumber,
                gridColumn5, gridColumn6, gridColumn7, gridColumn8, gridColumn9, gridColumn10, gridColumn11, gridColumn12,
                gridColumn0, gridColumn14, gridColumn15, gridColumn16, gridColumn17, gridColumn18, gridColumn19, gridColumn20,
                gridColumn21, gridColumn23, gridColumn28, gridColumn29, gridColumn30, gridColumn31, gridColumn32, gridColumn33,
                gridColumn24 })
                grdCashBank.Columns.Add(column);
            tableView1 = new EvraNex();
            tableView1.RowDoubleClick += tableView1_RowDoubleClick;
            grdCashBank.View = tableView1;

            lgCBankSmry = new LayoutGroup { Orientation = Orientation.Vertical };

            grdCBankSummary = new GridControl();
            vwCashBankSumry = new EvraNex();
            vwCashBankSumry.RowDoubleClick += vwCashBankSumry_RowDoubleClick;
            grdCBankSummary.View = vwCashBankSumry;
            gcBankCode = new GridColumn();
            gcBankName = new GridColumn();
            gc1 = new GridColumn();
            gc2 = new GridColumn();
            gc3 = new GridColumn();
            gc4 = new GridColumn();
            gc5 = new GridColumn();
            gc6 = new GridColumn();
            foreach (var column in new[] { gcBankCode, gcBankName, gc1, gc2, gc3, gc4, gc5, gc6 })
                grdCBankSummary.Columns.Add(column);

            grdCBankSmaryDetail = new GridControl();
            vwCBankSumry = new EvraNex();
            vwCBankSumry.RowDoubleClick += vwCBankSumry_RowDoubleClick;
            grdCBankSmaryDetail.View = vwCBankSumry;
            gcCBankCode = new GridColumn();
            gcCBankName = new GridColumn();
            gcDate = new GridColumn();
            gcOpening = new GridColumn();
            gcReceipts = new GridColumn();
            gcPayment = new GridColumn();
            gcBalannce = new GridColumn();
            foreach (var column in new[] { gcCBankCode, gcCBankName, gcDate, gcOpening, gcReceipts, gcPayment, gcBalannce })
                grdCBankSmaryDetail.Columns.Add(column);

            lgCBankSmry.Children.Add(grdCBankSummary);
            lgCBankSmry.Children.Add(grdCBankSmaryDetail);

            LayoutRoot.Children.Add(SelectCriteriaTop);
            LayoutRoot.Children.Add(grdCashBank);
            LayoutRoot.Children.Add(lgCBankSmry);

            wndPrintCBReg = new BaseDXWindowControl();
            lyctrlprint = new LayoutControl { Orientation = Orientation.Vertical };
            lytRepSlctn = new LayoutItem();
            cboSlctOtput = new ComboSelectOutput();
            lytRepSlctn.Content = cboSlctOtput;
            lytNosCopy = new LayoutItem();
            spnNosCopy = new SpinNoOfCopies();
            lytNosCopy.Content = spnNosCopy;

            layoutIteRepo = new LayoutItem();
            var reportOutputGroup = new LayoutGroup { Orientation = Orientation.Horizontal };
            layoutItemDate = new LayoutItem();
            copgReportOutput = new System.Windows.Controls.RadioButton { GroupName = "ReportOutput" };
            layoutItemDate.Content = copgReportOutput;
            layoutItemJv = new LayoutItem();
            copgReportOutput1 = new System.Windows.Controls.RadioButton { GroupName = "ReportOutput" };
            layoutItemJv.Content = copgReportOutput1;
            reportOutputGroup.Children.Add(layoutItemDate);
            reportOutputGroup.Children.Add(layoutItemJv);
            layoutIteRepo.Content = reportOutputGroup;

            lyMonYear = new LayoutItem();
            chkMnthlyDaily = new CheckEdit();
            lyMonYear.Content = chkMnthlyDaily;
            BasicButtons = new ActionControl();

            lyctrlprint.Children.Add(lytRepSlctn);
            lyctrlprint.Children.Add(lytNosCopy);
            lyctrlprint.Children.Add(layoutIteRepo);
            lyctrlprint.Children.Add(lyMonYear);
            lyctrlprint.Children.Add(BasicButtons);
            wndPrintCBReg.Content = lyctrlprint;

            this.Content = LayoutRoot;
        }
    }
    /// <summary>
    /// Maps a status string to a brush for grid cells and can be used inline in XAML.
    /// </summary>
    public class GridRunTimeStatusConverter : MarkupExtension, IValueConverter
    {
        /// <summary>
        /// Returning this lets XAML use the converter inline as a markup extension, without
        /// declaring it as a resource.
        /// </summary>
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }
        /// <summary>
        /// "Y" gives green, "A" gives green, and "N", empty or null give transparent; each call
        /// returns a new brush.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Only a non-null value reaches the string casts below.
            if (value != null)
            {
                // Only "Y" and "A" give green. Any other string, empty included, gives
                // transparent. A non-string value makes the cast throw InvalidCastException.
                if ((string)value == "Y")
                    return new SolidColorBrush(Colors.Green);
                else if ((string)value == "A")
                    return new SolidColorBrush(Colors.Green);
                else if ((string)value != "")
                    return new SolidColorBrush(Colors.Transparent);
                // Reached only by the empty string, which gets the same transparent brush as other
                // unmatched strings.
                return new SolidColorBrush(Colors.Transparent);
            }
            // A null status also gives transparent.
            return new SolidColorBrush(Colors.Transparent);
        }
        /// <summary>
        /// The conversion is one-way, so any two-way binding on it throws here.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Any binding that writes back through this converter fails with this exception.
            throw new NotSupportedException();
        }
    }
}
