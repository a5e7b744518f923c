#region Namespaces

using System;
using System.ComponentModel;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Filtering;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using Model;
using FenraTo.ServiceReference1;
using FenraTo.DayToDayProxy;
using DevExpress.XtraReports.Wizards.Runtime;

#endregion

namespace FenraTo.DayToDay.CBPayment
{
    public partial class PaymentDetermination : BaseControl, IBaseControl, System.Windows.Markup.IComponentConnector, System.Windows.Markup.IStyleConnector
    {
        public class tblld
        {
            private string mcStr1;

            private string mcStr2;

            private string mcStr3;

            public string Str1
            {
                get
                {
                    return mcStr1;
                }
                set
                {
                    mcStr1 = value;
                }
            }

            public string Str2
            {
                get
                {
                    return mcStr2;
                }
                set
                {
                    mcStr2 = value;
                }
            }

            public string Str3
            {
                get
                {
                    return mcStr3;
                }
                set
                {
                    mcStr3 = value;
                }
            }
        }

        public class ExchangeDtl
        {
            string Exch;

            public string CExchange
            {
                set { Exch = value; }
                get { return Exch; }
            }
        }

        public class MultiSelectComboBoxItem
        {
            string _name = null;

            public string Name
            {
                set { _name = value; }
                get { return _name; }
            }

            string _Str1 = null;

            public string Str1
            {
                set { _Str1 = value; }
                get { return _Str1; }
            }
        }

        public class tblComboVal
        {
            private string mcStr1;

            public string SERIESCODE
            {
                get
                {
                    return mcStr1;
                }
                set
                {
                    mcStr1 = value;
                }
            }
        }

        #region Initialization
        public void Dispose()
        {
            ((GridViewBase)grvwRelRiskFact).CellValueChanged -= grvwRelRiskFact_CellValueChanged;
            objService.getLastChqNoCompleted -= new EventHandler<getLastChqNoCompletedEventArgs>(objService_getLastChqNoCompleted);
            if (loSvc1 != null)
            {
                loSvc1.Abort();
                loSvc1.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(loSvc1_LD_DatatableCompleted);
                loSvc1.LD_MarginFundingBreakupCompleted -= loSvc1_LD_MarginFundingBreakupCompleted;
                loSvc1 = null;
            }
            if (objService != null)
            {
                objService.Abort();

                objService.PaytoreleasenormalCompleted -= new EventHandler<PaytoreleasenormalCompletedEventArgs>(objService_PaytoreleasenormalCompleted);
                objService.PaytoreleasesaveCompleted -= new EventHandler<PaytoreleasesaveCompletedEventArgs>(objService_PaytoreleasesaveCompleted);
                objService.getLastChqNoCompleted -= new EventHandler<getLastChqNoCompletedEventArgs>(objService_getLastChqNoCompleted);
                objService.getPayDetLastChqNoCompleted -= new EventHandler<getPayDetLastChqNoCompletedEventArgs>(objService_getPayDetLastChqNoCompleted);
                objService = null;
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted_1);
                objUploader = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            ((PopupBaseEdit)cboSelectionCriteria).PopupClosed -= new ClosePopupEventHandler(cboSelectionCriteria_PopupClosed);
            ((UIElement)dtxtTransactiondate).LostFocus -= new RoutedEventHandler(dtxtTransactiondate_LostFocus);
            ((BaseEdit)dtxtCashPayindate).Validate -= new ValidateEventHandler(dtxtCashPayindate_LostFocus);
            ((FrameworkElement)(CheckEdit)nchkDelayPay).Loaded -= new RoutedEventHandler(nchkDelayPayChrg_Loaded);
            ((FrameworkElement)(CheckEdit)nchkAccrInt).Loaded -= new RoutedEventHandler(nchkAccruedInterest_Loaded);
            nchkAccrInt.Unchecked -= new RoutedEventHandler(nchkAccruedInterest_Unchecked);
            ((BaseEdit)nchkAccrInt).EditValueChanged -= new EditValueChangedEventHandler(nchkAccruedInterest_EditValueChanged);
            nchkAccrInt.Checked -= new RoutedEventHandler(nchkAccruedInterest_Checked);
            nchkEntireFirm.Checked -= new RoutedEventHandler(nchkEntireFirmnumber_Checked);
            ((FrameworkElement)(CheckEdit)nchkEntireFirm).Loaded -= new RoutedEventHandler(nchkEntireFirmnumber_Loaded);
            nchkEntireFirm.Unchecked -= new RoutedEventHandler(nchkEntireFirmnumber_Unchecked);
            ((UIElement)ccboFirmnumber).KeyDown -= new KeyEventHandler(ccboFirmnumber_KeyDown);
            ((UIElement)lePurpose).KeyDown -= new KeyEventHandler(lePurpose_KeyDown);

            nchkCrBalInt = null;
            nchkExclFO = null;
            nchkSetoffBal = null;
            nchkSetOffCash = null;
            nchkEntireFirm = null;
            nchkAccrInt = null;
            nchkDelayPay = null;

            _leBank = null;
            _benoperation = null;
            sDelayedPayCharges  = null;
            dxFinZoom  = null;
            loSvc1 = null;
            objService = null;
            objUploader = null;
            pymentImport  = null;
            grdColumnGenerate = null;


            grdRelRiskFact.ItemsSource = null;
            grdRelRiskFact.Columns.Clear();
            grdRelRiskFact = null;
            DpChargesZoom = null;
            cboSelectionCriteria.ItemsSource = null;
            cboSelectionCriteria = null;
            ccboExchange.ItemsSource = null;
            ccboExchange = null;
            ccboFirmnumber.ItemsSource = null;
            ccboFirmnumber = null;
            CsvFileName = null;
            dtxtCashPayindate = null;
            dtxtCommodityDate = null;
            dtxtEndDate = null;
            dtxtFOPayindate = null;
            dtxtSapn  = null;
            dtxtPOADt = null;
            dtxtStartDate = null;
            dtxtTransactiondate = null;
            dtxtVouchDt = null;
            FileName = null;
            grdFundTrans = null;
            grdMarginFund = null;
            grvwFundTrans = null;
            grvwMarginFund = null;
            grvwRelRiskFact = null;
            layoutFlip = null;
            layoutItems = null;
            lblBankNEFT = null;
            lblBDRCode = null;
            lblClientCategory  = null;
            lblClTypeforComp = null;
            lblCommodityDate = null;
            lblCrBalInt = null;
            lblEndDate = null;
            lblExclFO = null;
            lblFirmnumber = null;
            lblIntAbove = null;
            lblProdTypeforComp = null;
            lblSchemePer = null;
            lblSerRTGS = null;
            lblSetoffBal = null;
            lblSetOffCash = null;
            lblSpan = null;
            lblStartDate = null;
            lc_Option = null;
            lcXmlFileName = null;
            leBank.ItemsSource = null;
            leBank = null;
            leBankNEFT.ItemsSource = null;
            leBankNEFT = null;
            leNarration.ItemsSource = null;
            leNarration = null;
            leSeries.ItemsSource = null;
            leSeries = null;
            leSeriesRTGS.ItemsSource = null;
            leSeriesRTGS = null;
            lyoutTop = null;
            lytgAccruedInterest = null;
            lytgFirmnumber = null;
            myFlipper = null;
            navCrud = null;
            nspnBDRCode = null;
            nspnClientCategory = null;
            nspnClTypeforComp = null;
            nspnProdTypeforComp  = null;
            ntxtBatchNo  = null;
            ntxtHaircut = null;
            ntxtIntAbove = null;
            ntxtlosspercentage = null;
            ntxtOssalesper = null;
            ntxtProfitpercentage = null;
            ntxtSchemePer  = null;
            p_Error = null;
            tabControl = null;
            TabSelection = null;
            TabSelection2 = null;
            TabSelection3 = null;
            TabSelection4 = null;
            TabSelection5 = null;
            tcClpaygatexmlfile = null;
            tcDematfilter  = null;
            tnBentopoolcharge = 0;
            tnBothside = 0;
            tnExcludepoa = 0;
            tnInpercentage = 0;
            tnIntercharge = 0;
            tnOffmarket = 0;
            tnPerscriponlyonce = 0;
            lcExchangecode = null;
            lcFirmcode = null;
            tcClientcode = null;
            tcClientname = null;
            tcBranchcode = null;
            tcDatacriteria = null;
            tcDbfalias = null;
            tcBackend = null;
            tcExchangeFilter = null;
            lcIudsstring = null;
            lcCudsstring = null;
            lcFirmstring = null;
            lcFileName = null;
            loMarZoom = null;
            IlstCboFirm = null;
            lcFinancialPos = null;
            lcTaxes = null;
            lcTotalOSSettlement = null;
            lcTotalPCSpanTotal = null;
            lcTotalNetValue = null;
            loResult = null;
            lcStream = null;
            lcStreamReader = null;
            loNetStock = null;
            loOsSettle = null;
            loTaxes = null;
            loPCSpanTotal = null;
            loOsSettlement = null;
            loFinance = null ;
            loMarfinance = null;
            loMfnotional = null;
            loFoposition = null;
            loExSpantotal = null;
            loSpanbreakup = null;
            loCollateral = null;
            loScripcollateral = null ;           

            if (lePurpose != null)
            {
                lePurpose.ItemsSource = null;
                lePurpose = null;
            }


            Content = null;
            DataContext = null;

        }
        #endregion

        [System.Diagnostics.DebuggerNonUserCode()]
        [System.CodeDom.Compiler.GeneratedCode("PresentationBuildTasks", "4.0.0.0")]
        public void InitializeComponent()
        {
            if (_contentLoaded)
            {
                return;
            }
            _contentLoaded = true;
            System.Uri resourceLocater = new System.Uri("/FenraTo;component/daytoday/cbpayment/paymentdetermination.xaml", System.UriKind.Relative);
            System.Windows.Application.LoadComponent(this, resourceLocater);
        }

        [System.Diagnostics.DebuggerNonUserCode()]
        [System.CodeDom.Compiler.GeneratedCode("PresentationBuildTasks", "4.0.0.0")]
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        void System.Windows.Markup.IComponentConnector.Connect(int connectionId, object target)
        {
            switch (connectionId)
            {
                case 1:
                    this.layoutItems = ((DevExpress.Xpf.LayoutControl.LayoutControl)(target));
                    return;
                case 2:
                    this.lyoutTop = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 3:
                    this.dtxtTransactiondate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    this.dtxtTransactiondate.LostFocus += new System.Windows.RoutedEventHandler(this.dtxtTransactiondate_LostFocus);
                    return;
                case 4:
                    this.dtxtCashPayindate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 5:
                    this.dtxtFOPayindate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 6:
                    this.dtxtVouchDt = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 7:
                    this.ntxtOssalesper = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 8:
                    this.ntxtlosspercentage = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 9:
                    this.ntxtProfitpercentage = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 10:
                    this.cboSelectionCriteria = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    this.cboSelectionCriteria.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.cboSelectionCriteria_PopupClosed);
                    return;
                case 11:
                    this.leSeries = ((AppControls.MyLookUp)(target));
                    this.leSeries.SelectedIndexChanged += new System.Windows.RoutedEventHandler(this.leSeries_SelectedIndexChanged);
                    return;
                case 12:
                    this.ccboExchange = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 13:
                    this.leBank = ((DevExpress.Xpf.Grid.LookUp.LookUpEdit)(target));
                    this.leBank.PopupOpened += new System.Windows.RoutedEventHandler(this.leBank_PopupOpened);
                    this.leBank.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.leBank_PopupClosed);
                    return;
                case 14:
                    this.leNarration = ((DevExpress.Xpf.Grid.LookUp.LookUpEdit)(target));
                    return;
                case 15:
                    this.ntxtHaircut = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 16:
                    this.layoutFlip = ((DevExpress.Xpf.LayoutControl.LayoutControl)(target));
                    return;
                case 17:
                    this.myFlipper = ((AppControls.TimeFlipper)(target));
                    return;
                case 18:
                    this.lytgAccruedInterest = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 21:
                    this.lblCrBalInt = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 22:
                    this.nchkCrBalInt = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 23:
                    this.lblSetoffBal = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 24:
                    this.nchkSetoffBal = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 25:
                    this.lblIntAbove = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 26:
                    this.ntxtIntAbove = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 27:
                    this.lblExclFO = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 28:
                    this.nchkExclFO = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 29:
                    this.lblSetOffCash = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 30:
                    this.nchkSetOffCash = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
                case 31:
                    this.lblStartDate = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 32:
                    this.dtxtStartDate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    this.dtxtStartDate.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtxtCashPayindate_LostFocus);
                    return;
                case 33:
                    this.lblEndDate = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 34:
                    this.dtxtEndDate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    this.dtxtEndDate.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtxtCashPayindate_LostFocus);
                    return;
                case 35:
                    this.lytgFirmnumber = ((DevExpress.Xpf.LayoutControl.LayoutGroup)(target));
                    return;
                case 37:
                    this.lblFirmnumber = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 38:
                    this.ccboFirmnumber = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    this.ccboFirmnumber.KeyDown += new System.Windows.Input.KeyEventHandler(this.ccboFirmnumber_KeyDown);
                    return;
                case 39:
                    this.navCrud = ((AppControls.ActionControl)(target));
                    return;
                case 40:
                    this.lePurpose = ((AppControls.MyLookUp)(target));
                    return;
                case 41:
                    this.dtxtPOADt = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 42:
                    this.lblClTypeforComp = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 43:
                    this.nspnClTypeforComp = ((DevExpress.Xpf.Editors.SpinEdit)(target));
                    this.nspnClTypeforComp.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.nspnClTypeforComp_EditValueChanged);
                    return;
                case 44:
                    this.lblProdTypeforComp = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 45:
                    this.nspnProdTypeforComp = ((DevExpress.Xpf.Editors.SpinEdit)(target));
                    this.nspnProdTypeforComp.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.nspnProdTypeforComp_EditValueChanged);
                    return;
                case 46:
                    this.lblBDRCode = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 47:
                    this.nspnBDRCode = ((DevExpress.Xpf.Editors.SpinEdit)(target));
                    this.nspnBDRCode.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.nspnBDRCode_EditValueChanged);
                    return;
                case 48:
                    this.lblCommodityDate = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 49:
                    this.dtxtCommodityDate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 50:
                    this.lblClientCategory = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 51:
                    this.nspnClientCategory = ((DevExpress.Xpf.Editors.SpinEdit)(target));
                    this.nspnClientCategory.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.nspnClientCategory_EditValueChanged);
                    return;
                case 52:
                    this.lblSchemePer = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 53:
                    this.ntxtSchemePer = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 54:
                    this.lblSerRTGS = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 55:
                    this.leSeriesRTGS = ((AppControls.MyLookUp)(target));
                    return;
                case 56:
                    this.lblBankNEFT = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 57:
                    this.leBankNEFT = ((DevExpress.Xpf.Grid.LookUp.LookUpEdit)(target));
                    this.leBankNEFT.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.leBankNEFT_PopupClosed);
                    return;
                case 58:
                    this.ntxtBatchNo = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 59:
                    this.lblSpan = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 60:
                    this.dtxtSapn = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    this.dtxtSapn.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtxtCashPayindate_LostFocus);
                    return;
                case 61:
                    this.lblage = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
                    return;
                case 62:
                    this.spinage = ((DevExpress.Xpf.Editors.SpinEdit)(target));
                    return;
                case 63:
                    this.tabControl = ((DevExpress.Xpf.Core.DXTabControl)(target));
                    return;
                case 64:
                    this.TabSelection = ((DevExpress.Xpf.Core.DXTabItem)(target));
                    return;
                case 65:
                    this.grdRelRiskFact = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 66:
                    this.grvwRelRiskFact = ((AppControls.EvraNex)(target));
                    return;
                case 67:
                    this.TabSelection2 = ((DevExpress.Xpf.Core.DXTabItem)(target));
                    return;
                case 68:
                    this.grdFundTrans = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 69:
                    this.grvwFundTrans = ((AppControls.EvraNex)(target));
                    return;
                case 70:
                    this.TabSelection3 = ((DevExpress.Xpf.Core.DXTabItem)(target));
                    return;
                case 71:
                    this.grdMarginFund = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 72:
                    this.grvwMarginFund = ((AppControls.EvraNex)(target));
                    this.grvwMarginFund.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grvwMarRiskMonitor_RowDoubleClick);
                    return;
                case 73:
                    this.TabSelection4 = ((DevExpress.Xpf.Core.DXTabItem)(target));
                    return;
                case 74:
                    this.TabSelection5 = ((DevExpress.Xpf.Core.DXTabItem)(target));
                    return;
            }
            this._contentLoaded = true;
        }

        [System.Diagnostics.DebuggerNonUserCode()]
        [System.CodeDom.Compiler.GeneratedCode("PresentationBuildTasks", "4.0.0.0")]
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        void System.Windows.Markup.IStyleConnector.Connect(int connectionId, object target)
        {
            switch (connectionId)
            {
                case 19:
                    ((DevExpress.Xpf.Editors.CheckEdit)(target)).Loaded += new System.Windows.RoutedEventHandler(this.nchkAccruedInterest_Loaded);
                    ((DevExpress.Xpf.Editors.BaseEdit)(target)).EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.nchkAccruedInterest_EditValueChanged);
                    break;
                case 20:
                    ((DevExpress.Xpf.Editors.CheckEdit)(target)).Loaded += new System.Windows.RoutedEventHandler(this.nchkDelayPayChrg_Loaded);
                    break;
                case 36:
                    ((DevExpress.Xpf.Editors.CheckEdit)(target)).Loaded += new System.Windows.RoutedEventHandler(this.nchkEntireFirmnumber_Loaded);
                    ((DevExpress.Xpf.Editors.CheckEdit)(target)).Checked += new System.Windows.RoutedEventHandler(this.nchkEntireFirmnumber_Checked);
                    ((DevExpress.Xpf.Editors.CheckEdit)(target)).Unchecked += new System.Windows.RoutedEventHandler(this.nchkEntireFirmnumber_Unchecked);
                    break;
            }
        }
    }
}
