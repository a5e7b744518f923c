using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Docking;
using System.ServiceModel;
using DevExpress.Xpf.Grid;
using System.ComponentModel;
using DevExpress.Xpf.LayoutControl;
using AppControls;
using Model;
using Microsoft.Win32;

namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : BaseControl, IBaseControl, System.Windows.Markup.IComponentConnector, System.Windows.Markup.IStyleConnector
    {
        [System.Diagnostics.DebuggerNonUserCode()]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        public void InitializeComponent()
        {
            if (_contentLoaded)
            {
                return;
            }
            _contentLoaded = true;
            System.Uri resourceLocater = new System.Uri("/SolvoRa;component/mainreport/transactionbook/transactionbook.xaml", System.UriKind.Relative);

#line 1 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
            System.Windows.Application.LoadComponent(this, resourceLocater);

#line default
#line hidden
        }

        [System.Diagnostics.DebuggerNonUserCode()]
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        void System.Windows.Markup.IComponentConnector.Connect(int connectionId, object target)
        {
            switch (connectionId)
            {
                case 1:
                    this.LayoutRoot = ((DevExpress.Xpf.LayoutControl.LayoutControl)(target));
                    return;
                case 2:
                    this.layoutGroup1 = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 3:
                    this.lblIgnoreDate = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 4:
                    this.chkIgnoreDt = ((DevExpress.Xpf.Editors.CheckEdit)(target));

#line 67 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.chkIgnoreDt.Checked += new System.Windows.RoutedEventHandler(this.chkIgnoreDt_Checked);

#line default
#line hidden

#line 72 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.chkIgnoreDt.Unchecked += new System.Windows.RoutedEventHandler(this.chkIgnoreDt_Unchecked);

#line default
#line hidden
                    return;
                case 5:
                    this.lblTransDate = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 6:
                    this.dtTransaction = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 7:
                    this.lblInclDp = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 8:
                    this.chkInclDp = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 9:
                    this.lblInclIntlDp = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 10:
                    this.chkInclIntlDp = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 11:
                    this.lblPSNBrk = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 12:
                    this.chkPSNBrk = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 13:
                    this.lblToTransDate = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 14:
                    this.dtToTransaction = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 15:
                    this.lkpPledgeTyp = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 16:
                    this.cbPledgeType = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 17:
                    this.lkpRecordType = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 18:
                    this.cbRecordType = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 19:
                    this.lblExchangeBooktype = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 20:
                    this.cboExchangeBooktype = ((AppControls.MyLookUp)(target));

#line 189 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.cboExchangeBooktype.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.cboExchangeBooktype_PopupClosed);

#line default
#line hidden
                    return;
                case 21:
                    this.lblIgnoreOp = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 22:
                    this.chkIgnoreOp = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 23:
                    this.lblstatus = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 24:
                    this.cbstatus = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 25:
                    this.lblentrydt = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 26:
                    this.dtEntrydate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 27:
                    this.lblselling = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 28:
                    this.chkaddselling = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 29:
                    this.lblIgnoreLAS = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 30:
                    this.chkIgnoreLAS = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 31:
                    this.lblIgnoreNRI = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 32:
                    this.chkIgnoreNRI = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 33:
                    this.lblIgnoreSEBI = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 34:
                    this.chkIgnoreSEBI = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 35:
                    this.lytSelection = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 36:
                    this.cboSelection = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 37:
                    this.lytChkSlide = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 38:
                    this.chkIsFuClExcp = ((DevExpress.Xpf.Editors.ListBoxEdit)(target));
                    return;
                case 39:
                    this.lblFirmnumber = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 40:
                    this.ccboFirmnumber = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));

#line 253 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.ccboFirmnumber.KeyDown += new System.Windows.Input.KeyEventHandler(this.ccboFirmnumber_KeyDown);

#line default
#line hidden
                    return;
                case 41:
                    this.lytChkDel = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 42:
                    this.chkDel = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 43:
                    this.lytCustodian = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 44:
                    this.chkIncCustodian = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 45:
                    this.lytNewFormat = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 46:
                    this.chkNewFormat = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 47:
                    this.lytSumm = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 48:
                    this.chkSummFile = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 49:
                    this.lytExclPro = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 50:
                    this.chkExclpro = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 51:
                    this.lytInclFdrEpn = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 52:
                    this.chkInclFDREPN = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 53:
                    this.lytOnly = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 54:
                    this.chkOnlyComm = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 55:
                    this.lytGrossDrCr = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 56:
                    this.chkGrossDrCr = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 57:
                    this.lblExchOp = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 58:
                    this.ccboExchOp = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 59:
                    this.lblExchOpApi = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 60:
                    this.ccboExchOpApi = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 61:
                    this.lytfile = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 62:
                    this.ctxtFile = ((DevExpress.Xpf.Editors.ButtonEdit)(target));

#line 350 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.ctxtFile.DefaultButtonClick += new System.Windows.RoutedEventHandler(this.ctxtFile_DefaultButtonClick);

#line default
#line hidden
                    return;
                case 63:
                    this.lymarketrate = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 64:
                    this.txtMarketrate = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 65:
                    this.lblEndDate = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 66:
                    this.dtEndDate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 67:
                    this.lytMarkSettle = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 68:
                    this.cboMark = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));

#line 396 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.cboMark.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.cboMark_PopupClosed);

#line default
#line hidden
                    return;
                case 69:
                    this.lbldtStart = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 70:
                    this.dtStart = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 71:
                    this.lbldtEnd = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 72:
                    this.dtEnd = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 73:
                    this.lblOrderDataBy = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 74:
                    this.ccboOrderDataBy = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 75:
                    this.layoutSegment = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 76:
                    this.cboSegment = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 77:
                    this.layoutTrTyp = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 78:
                    this.cboTransType = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));

#line 474 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.cboTransType.LostFocus += new System.Windows.RoutedEventHandler(this.cboTransType_LostFocus);

#line default
#line hidden
                    return;
                case 79:
                    this.lbldp28file = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 80:
                    this.chkdp28file = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 81:
                    this.layCatType = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 82:
                    this.cboCatType = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 83:
                    this.lytTokenFrom = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 84:
                    this.ntxtTokenfrom = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 85:
                    this.lytTokenTo = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 86:
                    this.ntxtTokento = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 87:
                    this.lytStatus = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 88:
                    this.ccboStatus = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 89:
                    this.lytClientCode = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 90:
                    this.ctxtClientCode = ((DevExpress.Xpf.Editors.ButtonEdit)(target));

#line 559 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.ctxtClientCode.LostFocus += new System.Windows.RoutedEventHandler(this.ctxtClientCode_LostFocus);

#line default
#line hidden
                    return;
                case 91:
                    this.csClientCode = ((DevExpress.Xpf.Editors.ButtonInfo)(target));

#line 564 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.csClientCode.Click += new System.Windows.RoutedEventHandler(this.ctxtClientCode_DefaultButtonClick);

#line default
#line hidden
                    return;
                case 92:
                    this.lytClientName = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 93:
                    this.ctxtClientName = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 94:
                    this.layoutchk = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 95:
                    this.chkIncomplete = ((DevExpress.Xpf.Editors.CheckEdit)(target));

#line 606 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.chkIncomplete.Checked += new System.Windows.RoutedEventHandler(this.chkIncomplete_Checked);

#line default
#line hidden

#line 611 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.chkIncomplete.Unchecked += new System.Windows.RoutedEventHandler(this.chkIncomplete_Unchecked);

#line default
#line hidden
                    return;
                case 96:
                    this.lblPayoutExdt = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 97:
                    this.dtpayout = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 98:
                    this.lytAutoalo = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 99:
                    this.cboAutoall = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));

#line 646 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.cboAutoall.SelectedIndexChanged += new System.Windows.RoutedEventHandler(this.cboAutoall_SelectedIndexChanged);

#line default
#line hidden
                    return;
                case 100:
                    this.lytInt1 = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 101:
                    this.spnInterest1 = ((DevExpress.Xpf.Editors.SpinEdit)(target));
                    return;
                case 102:
                    this.lytInt2 = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 103:
                    this.spnInterest2 = ((DevExpress.Xpf.Editors.SpinEdit)(target));
                    return;
                case 104:
                    this.lytInt3 = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 105:
                    this.spnInterest3 = ((DevExpress.Xpf.Editors.SpinEdit)(target));
                    return;
                case 106:
                    this.lytPP = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 107:
                    this.chkPP = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 108:
                    this.lytScipCode = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 109:
                    this.ctxtScripCode = ((DevExpress.Xpf.Editors.ButtonEdit)(target));

#line 733 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.ctxtScripCode.LostFocus += new System.Windows.RoutedEventHandler(this.ctxtScripCode_LostFocus);

#line default
#line hidden
                    return;
                case 110:
                    this.csScripCode = ((DevExpress.Xpf.Editors.ButtonInfo)(target));

#line 738 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.csScripCode.Click += new System.Windows.RoutedEventHandler(this.ctxtScripCode_DefaultButtonClick);

#line default
#line hidden
                    return;
                case 111:
                    this.lytScipName = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 112:
                    this.ctxtScripName = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 113:
                    this.layoutItem6 = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 114:
                    this.BtnBasic = ((AppControls.ActionControl)(target));
                    return;
                case 115:
                    this.layoutFlip = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 116:
                    this.myFlipper = ((AppControls.TimeFlipper)(target));
                    return;
                case 117:
                    this.lytgProduct = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 118:
                    this.lblProduct = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 119:
                    this.cboProduct = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 120:
                    this.lblProductCr = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 121:
                    this.chkOnlyProdCr = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 122:
                    this.lytgSqOffSettlement = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 123:
                    this.lblTransactionDt = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 124:
                    this.dtxtTransactionDate = ((DevExpress.Xpf.Editors.DateEdit)(target));

#line 885 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.dtxtTransactionDate.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtxtTransactionDate_LostFocus);

#line default
#line hidden
                    return;
                case 125:
                    this.dateBtn2 = ((AppControls.MyButtonEdit)(target));

#line 892 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.dateBtn2.Click += new System.Windows.Input.MouseButtonEventHandler(this.DateSearchClick_Click2);

#line default
#line hidden
                    return;
                case 126:
                    this.lblExchBooktype = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 127:
                    this.cboExchangeBooktype2 = ((AppControls.MyLookUp)(target));

#line 923 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.cboExchangeBooktype2.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.cboExchangeBooktype2_PopupClosed);

#line default
#line hidden
                    return;
                case 128:
                    this.lblSquareOffExch = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 129:
                    this.cboSquareOffExch = ((AppControls.MyLookUp)(target));

#line 947 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.cboSquareOffExch.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.cboExchangeBooktype2_PopupClosed);

#line default
#line hidden
                    return;
                case 130:
                    this.lyJV = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 131:
                    this.chkJV = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 132:
                    this.cboSeriesCode = ((AppControls.MyLookUp)(target));
                    return;
                case 133:
                    this.lyiNarration = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 134:
                    this.cboNarration = ((AppControls.MyLookUp)(target));
                    return;
                case 135:
                    this.lytCrAc = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 136:
                    this.ctxtCrClientCode = ((DevExpress.Xpf.Editors.ButtonEdit)(target));

#line 1020 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.ctxtCrClientCode.LostFocus += new System.Windows.RoutedEventHandler(this.ctxtClientCode_LostFocus);

#line default
#line hidden
                    return;
                case 137:
                    this.csCrClientCode = ((DevExpress.Xpf.Editors.ButtonInfo)(target));

#line 1025 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.csCrClientCode.Click += new System.Windows.RoutedEventHandler(this.ctxtClientCode_DefaultButtonClick);

#line default
#line hidden
                    return;
                case 138:
                    this.lytSebiBrok = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 139:
                    this.grdSebiBrok = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 140:
                    this.tblSebibrok = ((AppControls.EvraNex)(target));
                    return;
                case 141:
                    this.lytGrpTrans = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 142:
                    this.lyGridCircular = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 143:
                    this.grdCircular = ((DevExpress.Xpf.Grid.GridControl)(target));

#line 1090 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.grdCircular.KeyUp += new System.Windows.Input.KeyEventHandler(this.grdTrnBook_KeyUp);

#line default
#line hidden

#line 1091 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.grdCircular.CurrentItemChanged += new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(this.grdTrnBook_CurrentItemChanged);

#line default
#line hidden
                    return;
                case 144:
                    this.gridDocDate = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 145:
                    this.gridDocDesc = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 146:
                    this.gridDocPath = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 147:
                    this.gridColumn24 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 149:
                    this.tblCircular = ((AppControls.EvraNex)(target));

#line 1117 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.tblCircular.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.tblTrnBook_RowDoubleClick);

#line default
#line hidden

#line 1117 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.tblCircular.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.tblTrnBook_CellValueChanged);

#line default
#line hidden
                    return;
                case 150:
                    this.lyGridResearch = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 151:
                    this.grdResearch = ((DevExpress.Xpf.Grid.GridControl)(target));

#line 1122 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.grdResearch.KeyUp += new System.Windows.Input.KeyEventHandler(this.grdTrnBook_KeyUp);

#line default
#line hidden

#line 1123 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.grdResearch.CurrentItemChanged += new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(this.grdTrnBook_CurrentItemChanged);

#line default
#line hidden
                    return;
                case 152:
                    this.grid1 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 153:
                    this.grid2 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 154:
                    this.grid3 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 155:
                    this.grid4 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 156:
                    this.grid5 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 157:
                    this.grid6 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 158:
                    this.grid7 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 159:
                    this.grid8 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 160:
                    this.grid9 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 161:
                    this.grid10 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 162:
                    this.grid11 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 163:
                    this.grid12 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 164:
                    this.grid13 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 165:
                    this.grid14 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 166:
                    this.grid15 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 167:
                    this.grid16 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 168:
                    this.grid17 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 169:
                    this.grid18 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 170:
                    this.grid19 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 171:
                    this.grid20 = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 172:
                    this.gridColumnresearch = ((DevExpress.Xpf.Grid.GridColumn)(target));
                    return;
                case 174:
                    this.tblResearch = ((AppControls.EvraNex)(target));

#line 1160 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.tblResearch.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.tblTrnBook_RowDoubleClick);

#line default
#line hidden

#line 1160 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.tblResearch.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.tblTrnBook_CellValueChanged);

#line default
#line hidden
                    return;
                case 175:
                    this.lyGrid1 = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 176:
                    this.grdTrnBook = ((DevExpress.Xpf.Grid.GridControl)(target));

#line 1165 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.grdTrnBook.KeyUp += new System.Windows.Input.KeyEventHandler(this.grdTrnBook_KeyUp);

#line default
#line hidden

#line 1166 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.grdTrnBook.CurrentItemChanged += new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(this.grdTrnBook_CurrentItemChanged);

#line default
#line hidden
                    return;
                case 177:
                    this.tblTrnBook = ((AppControls.EvraNex)(target));

#line 1170 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.tblTrnBook.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.tblTrnBook_RowDoubleClick);

#line default
#line hidden

#line 1170 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.tblTrnBook.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.tblTrnBook_CellValueChanged);

#line default
#line hidden
                    return;
                case 178:
                    this.lyGrid2 = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 179:
                    this.grdZoom = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 180:
                    this.tblZoom = ((AppControls.EvraNex)(target));
                    return;
                case 181:
                    this.grdZoom1 = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 182:
                    this.tblZoom1 = ((AppControls.EvraNex)(target));
                    return;
                case 183:
                    this.lyGrid3 = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 184:
                    this.grdPledBrk = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 185:
                    this.vwPledBrk = ((AppControls.EvraNex)(target));
                    return;
                case 186:
                    this.lytCashTrp = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 187:
                    this.grdCashTrp1 = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 188:
                    this.tblCashTrp1 = ((AppControls.EvraNex)(target));
                    return;
                case 189:
                    this.grdCashTrp2 = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 190:
                    this.tblCashTrp2 = ((AppControls.EvraNex)(target));
                    return;
                case 191:
                    this.layoutgroup3 = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 192:
                    this.lytGrpTransaction = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 193:
                    this.MainTabCtrl = ((DevExpress.Xpf.Core.DXTabControl)(target));
                    return;
                case 194:
                    this.tabTrn = ((DevExpress.Xpf.Core.DXTabItem)(target));
                    return;
                case 195:
                    this.layoutgroup2 = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 196:
                    this.grdFlushOutClient = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 197:
                    this.tblFlushOutClient = ((AppControls.EvraNex)(target));

#line 1248 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                    this.tblFlushOutClient.CellValueChanging += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.tblFlushOutClient_CellValueChanging);

#line default
#line hidden
                    return;
                case 198:
                    this.tbiStockRelease = ((DevExpress.Xpf.Core.DXTabItem)(target));
                    return;
                case 199:
                    this.grdSebiClientStockReport = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 200:
                    this.tblSebiClientStockReport = ((AppControls.EvraNex)(target));
                    return;
                case 201:
                    this.tbiFinanceRelease = ((DevExpress.Xpf.Core.DXTabItem)(target));
                    return;
                case 202:
                    this.grdSebiClientFinanceReport = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 203:
                    this.tblSebiClientFinanceReport = ((AppControls.EvraNex)(target));
                    return;
            }
            this._contentLoaded = true;
        }

        [System.Diagnostics.DebuggerNonUserCode()]
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        void System.Windows.Markup.IStyleConnector.Connect(int connectionId, object target)
        {
            switch (connectionId)
            {
            case 148:

#line 1111 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                ((System.Windows.Controls.Image)(target)).MouseLeftButtonDown += new System.Windows.Input.MouseButtonEventHandler(this.Image_MouseLeftButtonDown);

#line default
#line hidden
                break;
            case 173:

#line 1153 "..\..\..\MainReport\TransactionBook\TransactionBook.xaml"
                ((System.Windows.Controls.Image)(target)).MouseLeftButtonDown += new System.Windows.Input.MouseButtonEventHandler(this.Image_MouseLeftButtonDown);

#line default
#line hidden
                break;
            }
        }
    }
}
