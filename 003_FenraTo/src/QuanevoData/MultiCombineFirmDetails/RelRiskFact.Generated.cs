/*
 * Builds the RelRiskFact control's whole layout in code. Nested layout groups hold date, text,
 * check, spin and combo editors, and their events are wired to the class's handlers. A grid gets
 * its columns and an EvraNex view whose row double-click is handled. The finished root is then set
 * as the control's Content. Two small nested classes carry string values.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using Model;
using System;
using System.Windows;
using System.Windows.Threading;

namespace FenraTo.QuanevoData.MultiCombineFirmDetails
{
    public partial class RelRiskFact : BaseControl
    {
        /// <summary>
        /// Built only once: when LayoutRoot is already set, the call returns at once, so calling it
        /// again never adds controls, handlers or columns a second time.
        /// </summary>
        public void InitializeComponent()
        {
            if (LayoutRoot != null)
                return;

            LayoutRoot = new LayoutControl { Orientation = System.Windows.Controls.Orientation.Vertical };

            lyoutTop = new LayoutGroup { Orientation = System.Windows.Controls.Orientation.Vertical };
            LayoutRoot.Children.Add(lyoutTop);

            lytGrpSlctMain = new LayoutGroup { Orientation = System.Windows.Controls.Orientation.Vertical };
            lyoutTop.Children.Add(lytGrpSlctMain);

            lytGrpSlct1 = new LayoutGroup { Orientation = System.Windows.Controls.Orientation.Vertical };
            lytGrpSlctMain.Children.Add(lytGrpSlct1);

            lytGrpSlct2 = new LayoutGroup();
            lytGrpSlct1.Children.Add(lytGrpSlct2);

            // Dates and selection criteria
            lytGrpSlct3 = new LayoutGroup { Orientation = System.Windows.Controls.Orientation.Vertical };
            lytGrpSlct2.Children.Add(lytGrpSlct3);

            dtxtTransactiondate = new DateEdit();
            dtxtTransactiondate.Validate += dtxtTransactiondate_LostFocus;
            lblTransactionDate = AddItem(lytGrpSlct3, dtxtTransactiondate);

            dtxtCashPayindate = new DateEdit();
            dtxtCashPayindate.Validate += dtxtCashPayindate_LostFocus;
            lblCashPayinDate = AddItem(lytGrpSlct3, dtxtCashPayindate);

            dtxtFOPayindate = new DateEdit();
            lblFOPayinDate = AddItem(lytGrpSlct3, dtxtFOPayindate);

            cboSelectionCriteria = new ComboBoxEdit();
            cboSelectionCriteria.PopupClosed += cboSelectionCriteria_PopupClosed;
            lblSelectionCriteria = AddItem(lytGrpSlct3, cboSelectionCriteria);

            // Percentages
            lytGrpSlct4 = new LayoutGroup { Orientation = System.Windows.Controls.Orientation.Vertical };
            lytGrpSlct2.Children.Add(lytGrpSlct4);

            ntxtHaircut = new TextEdit();
            lblHairCut = AddItem(lytGrpSlct4, ntxtHaircut);

            ntxtOssalesper = new TextEdit();
            lblOSSales = AddItem(lytGrpSlct4, ntxtOssalesper);

            ntxtlosspercentage = new TextEdit();
            lblLoss = AddItem(lytGrpSlct4, ntxtlosspercentage);

            ntxtProfitpercentage = new TextEdit();
            lblProfit = AddItem(lytGrpSlct4, ntxtProfitpercentage);

            // Actions
            lytGrpSlct5 = new LayoutGroup { Orientation = System.Windows.Controls.Orientation.Vertical };
            lytGrpSlct2.Children.Add(lytGrpSlct5);

            navCrud = new ActionControl();
            lytGrpSlct5.Children.Add(navCrud);

            myFlipper = new TimeFlipper();
            lytGrpSlct5.Children.Add(myFlipper);

            lytGrpSlct6 = new LayoutGroup();
            lytGrpSlct1.Children.Add(lytGrpSlct6);

            // Accrued interest
            var nchkAccruedInterest = new CheckEdit();
            nchkAccruedInterest.Loaded += nchkAccruedInterest_Loaded;
            nchkAccruedInterest.EditValueChanged += nchkAccruedInterest_EditValueChanged;

            var nchkDelayPayChrg = new CheckEdit();
            nchkDelayPayChrg.Loaded += nchkDelayPayChrg_Loaded;

            var accruedInterestHeader = new System.Windows.Controls.StackPanel { Orientation = System.Windows.Controls.Orientation.Horizontal };
            accruedInterestHeader.Children.Add(nchkAccruedInterest);
            accruedInterestHeader.Children.Add(nchkDelayPayChrg);

            lytgAccruedInterest = new LayoutGroup
            {
                View = LayoutGroupView.GroupBox,
                Orientation = System.Windows.Controls.Orientation.Vertical,
                Header = accruedInterestHeader
            };
            lytGrpSlct6.Children.Add(lytgAccruedInterest);

            nchkCrBalInt = new CheckEdit();
            lblCrBalInt = AddItem(lytgAccruedInterest, nchkCrBalInt);

            nchkSetoffBal = new CheckEdit();
            lblSetoffBal = AddItem(lytgAccruedInterest, nchkSetoffBal);

            ntxtIntAbove = new TextEdit();
            lblIntAbove = AddItem(lytgAccruedInterest, ntxtIntAbove);

            nchkExclFO = new CheckEdit();
            lblExclFO = AddItem(lytgAccruedInterest, nchkExclFO);

            nchkSetOffCash = new CheckEdit();
            lblSetOffCash = AddItem(lytgAccruedInterest, nchkSetOffCash);

            dtxtStartDate = new DateEdit();
            dtxtStartDate.Validate += dtxtCashPayindate_LostFocus;
            lblStartDate = AddItem(lytgAccruedInterest, dtxtStartDate);

            dtxtEndDate = new DateEdit();
            dtxtEndDate.Validate += dtxtCashPayindate_LostFocus;
            lblEndDate = AddItem(lytgAccruedInterest, dtxtEndDate);

            // Exchange
            var nchkEntireExchange = new CheckEdit();
            nchkEntireExchange.Loaded += nchkEntireExchange_Loaded;
            nchkEntireExchange.Checked += nchkEntireExch_Checked;
            nchkEntireExchange.Unchecked += nchkEntireExch_Unchecked;

            lytgExchange = new LayoutGroup
            {
                View = LayoutGroupView.GroupBox,
                Orientation = System.Windows.Controls.Orientation.Vertical,
                Header = nchkEntireExchange
            };
            lytGrpSlct6.Children.Add(lytgExchange);

            ccboExchange = new ComboBoxEdit();
            ccboExchange.KeyDown += ccboExchange_KeyDown;
            lblExchange = AddItem(lytgExchange, ccboExchange);

            // Firm number
            var nchkEntireFirmnumber = new CheckEdit();
            nchkEntireFirmnumber.Loaded += nchkEntireFirmnumber_Loaded;
            nchkEntireFirmnumber.Checked += nchkEntireFirmnumber_Checked;
            nchkEntireFirmnumber.Unchecked += nchkEntireFirmnumber_Unchecked;

            lytgFirmnumber = new LayoutGroup
            {
                View = LayoutGroupView.GroupBox,
                Orientation = System.Windows.Controls.Orientation.Vertical,
                Header = nchkEntireFirmnumber
            };
            lytGrpSlct6.Children.Add(lytgFirmnumber);

            ccboFirmnumber = new ComboBoxEdit();
            ccboFirmnumber.KeyDown += ccboFirmnumber_KeyDown;
            lblFirmnumber = AddItem(lytgFirmnumber, ccboFirmnumber);

            // Client and product filters
            lytGrpSlct7 = new LayoutGroup { Orientation = System.Windows.Controls.Orientation.Vertical };
            lytGrpSlct1.Children.Add(lytGrpSlct7);

            nspnClTypeforComp = new SpinEdit();
            nspnClTypeforComp.EditValueChanged += nspnClTypeforComp_EditValueChanged;
            lblClTypeforComp = AddItem(lytGrpSlct7, nspnClTypeforComp);

            nspnProdTypeforComp = new SpinEdit();
            nspnProdTypeforComp.EditValueChanged += nspnProdTypeforComp_EditValueChanged;
            lblProdTypeforComp = AddItem(lytGrpSlct7, nspnProdTypeforComp);

            nspnBDRCode = new SpinEdit();
            nspnBDRCode.EditValueChanged += nspnBDRCode_EditValueChanged;
            lblBDRCode = AddItem(lytGrpSlct7, nspnBDRCode);

            dtxtCommodityDate = new DateEdit();
            lblCommodityDate = AddItem(lytGrpSlct7, dtxtCommodityDate);

            dtxtSapn = new DateEdit();
            lblSpan = AddItem(lytGrpSlct7, dtxtSapn);

            dtxtPOADt = new DateEdit();
            lblPOA = AddItem(lytGrpSlct7, dtxtPOADt);

            nspnClientCategory = new SpinEdit();
            nspnClientCategory.EditValueChanged += nspnClientCategory_EditValueChanged;
            lblClientCategory = AddItem(lytGrpSlct7, nspnClientCategory);

            ntxtSchemePer = new TextEdit();
            lblSchemePer = AddItem(lytGrpSlct7, ntxtSchemePer);

            spinage = new SpinEdit();
            lblage = AddItem(lytGrpSlct7, spinage);

            // Result grid
            lyoutGrid = new LayoutGroup();
            LayoutRoot.Children.Add(lyoutGrid);

            grdRelRiskFact = new GridControl();
            lyoutGrid.Children.Add(grdRelRiskFact);

            Col1 = AddColumn();
            Col2 = AddColumn();
            Col3 = AddColumn();
            Col4 = AddColumn();
            Col5 = AddColumn();
            Col6 = AddColumn();
            Col7 = AddColumn();
            Col8 = AddColumn();
            Col9 = AddColumn();
            Colfreepoarel = AddColumn();
            Col10 = AddColumn();
            Colfreerelpoa = AddColumn();
            Col11 = AddColumn();
            Col12 = AddColumn();
            Col13 = AddColumn();
            Col14 = AddColumn();
            Col15 = AddColumn();
            Col16 = AddColumn();
            Col17 = AddColumn();
            Col18 = AddColumn();
            Col19 = AddColumn();
            Col20 = AddColumn();
            Col21 = AddColumn();
            Col22 = AddColumn();
            Col23 = AddColumn();
            Col24 = AddColumn();
            Col25 = AddColumn();
            Col26 = AddColumn();
            Col27 = AddColumn();
            Col28 = AddColumn();
            Col29 = AddColumn();
            Col30 = AddColumn();
            Col31 = AddColumn();
            Col32 = AddColumn();
            Col33 = AddColumn();
            Col34 = AddColumn();
            Col35 = AddColumn();
            Col36 = AddColumn();
            Col37 = AddColumn();
            Col38 = AddColumn();
            Col39 = AddColumn();
            Col40 = AddColumn();
            Col41 = AddColumn();
            Col42 = AddColumn();
            Col43 = AddColumn();
            Col44 = AddColumn();
            Col45 = AddColumn();
            Col46 = AddColumn();
            Col47 = AddColumn();
            Col48 = AddColumn();
            Col49 = AddColumn();
            Col50 = AddColumn();
            Col51 = AddColumn();
            Col52 = AddColumn();
            Col53 = AddColumn();
            Col54 = AddColumn();
            Col55 = AddColumn();
            Col56 = AddColumn();
            Col57 = AddColumn();
            Col58 = AddColumn();
            Col59 = AddColumn();
            Col60 = AddColumn();
            Col61 = AddColumn();
            Col62 = AddColumn();
            Col63 = AddColumn();
            Col64 = AddColumn();
            Col65 = AddColumn();
            Col66 = AddColumn();
            Col6fre6 = AddColumn();
            Col67 = AddColumn();
            Col68 = AddColumn();
            Col69 = AddColumn();
            Col70 = AddColumn();
            Col71 = AddColumn();
            Col72 = AddColumn();
            Col72f = AddColumn();
            Col73 = AddColumn();
            Col73f = AddColumn();
            Col74 = AddColumn();
            Col74f = AddColumn();
            Col75 = AddColumn();
            Col75f = AddColumn();
            Col76 = AddColumn();
            Col76f = AddColumn();
            Col77 = AddColumn();
            Col77F = AddColumn();
            Col78 = AddColumn();
            Col78f = AddColumn();
            Col79 = AddColumn();
            Col79f = AddColumn();
            Col80 = AddColumn();
            Col81 = AddColumn();
            Col82 = AddColumn();
            Col83 = AddColumn();
            Col84 = AddColumn();
            Col85 = AddColumn();
            Col86 = AddColumn();
            Col87 = AddColumn();
            Col88 = AddColumn();
            Col89 = AddColumn();
            Col90 = AddColumn();
            Col91 = AddColumn();
            Col92 = AddColumn();
            Col93 = AddColumn();
            Col94 = AddColumn();
            Col95 = AddColumn();
            Col96 = AddColumn();
            Col97 = AddColumn();
            Col98 = AddColumn();
            Col99 = AddColumn();
            Col100 = AddColumn();
            Col101 = AddColumn();
            Col102 = AddColumn();
            Col103 = AddColumn();
            Col104 = AddColumn();
            Col105 = AddColumn();
            Col106 = AddColumn();
            Col107 = AddColumn();
            Col108 = AddColumn();
            Col109 = AddColumn();
            Col110 = AddColumn();
            Colfreepoa = AddColumn();
            Col111 = AddColumn();
            Col11fd1 = AddColumn();
            Col112 = AddColumn();
            Col113 = AddColumn();
            Colfremf3 = AddColumn();
            Col114 = AddColumn();
            Col116 = AddColumn();
            Col117 = AddColumn();
            Col118 = AddColumn();
            Col119 = AddColumn();
            Col120 = AddColumn();
            Col121 = AddColumn();
            Col122 = AddColumn();
            Col123 = AddColumn();
            Col124 = AddColumn();
            Col125 = AddColumn();
            Col126 = AddColumn();
            Col127 = AddColumn();
            Col128 = AddColumn();
            Col129 = AddColumn();
            Col130 = AddColumn();
            Col131 = AddColumn();
            Col132 = AddColumn();
            Col133 = AddColumn();
            Col134 = AddColumn();
            Col135 = AddColumn();
            Col136 = AddColumn();
            Col137 = AddColumn();
            Col138 = AddColumn();
            Col139 = AddColumn();
            Col140 = AddColumn();
            Col141 = AddColumn();
            Col142 = AddColumn();
            Col143 = AddColumn();
            Col145 = AddColumn();
            Col144 = AddColumn();
            Col146 = AddColumn();
            Col147 = AddColumn();
            Col148 = AddColumn();
            age = AddColumn();

            grvwRelRiskFact = new EvraNex();
            grvwRelRiskFact.RowDoubleClick += grvwRelRiskFact_RowDoubleClick;
            grdRelRiskFact.View = grvwRelRiskFact;

            this.Content = LayoutRoot;
        }

        /// <summary>
        /// The returned item is kept as the label field for the editor it wraps.
        /// </summary>
        private LayoutItem AddItem(LayoutGroup group, UIElement content)
        {
            var item = new LayoutItem { Content = content };
            // Each item goes after the group's earlier children, so editors appear in the order of
            // the AddItem calls.
            group.Children.Add(item);
            return item;
        }

        /// <summary>
        /// grdRelRiskFact must already exist. Columns are appended in call order, so the grid shows
        /// them in the order of the calls (Col145 comes before Col144).
        /// </summary>
        private GridColumn AddColumn()
        {
            var column = new GridColumn();
            grdRelRiskFact.Columns.Add(column);
            return column;
        }

        /// <summary>
        /// Three string slots with plain backing fields; any value, null included, is stored and
        /// returned unchanged.
        /// </summary>
        public class tblld
        {
            string mcStr1;
            public string Str1
            {
                get { return this.mcStr1; }
                set { this.mcStr1 = value; }
            }

            string mcStr2;
            public string Str2
            {
                get { return this.mcStr2; }
                set { this.mcStr2 = value; }
            }

            string mcStr3;
            public string Str3
            {
                get { return this.mcStr3; }
                set { this.mcStr3 = value; }
            }

        }

        /// <summary>
        /// Wraps a single exchange string behind CExchange, with no checks on set.
        /// </summary>
        public class ExchangeDtl
        {
            private String Exch;
            public String CExchange
            {
                get { return Exch; }
                set { Exch = value; }
            }
        }
    }
}
