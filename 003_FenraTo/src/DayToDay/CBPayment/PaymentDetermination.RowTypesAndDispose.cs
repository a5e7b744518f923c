/*
 * Holds four small row types with plain string properties, and the Dispose method that tears the
 * control down. Dispose first detaches event handlers from the grid view, the service clients, the
 * uploader and the editors, aborting loSvc1, objService and mOptionHistory when they are set. It
 * then clears the item sources of grids and lookups, nulls control and data fields, resets numeric
 * fields to zero, and empties Content and DataContext last. Handlers must be detached before
 * fields are nulled, because a handler can only be removed through a live reference. Most controls
 * are used here without a null check, so Dispose expects to run once on a fully loaded control.
 */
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
        /// <summary>
        /// Row type holding three strings, each exposed through a property over a private backing
        /// field, with no checks and no change notification.
        /// </summary>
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

        /// <summary>
        /// Wraps a single string exposed as CExchange; the setter does no validation, so null and
        /// empty values are stored as given.
        /// </summary>
        public class ExchangeDtl
        {
            string Exch;

            public string CExchange
            {
                set { Exch = value; }
                get { return Exch; }
            }
        }

        /// <summary>
        /// Pairs a Name with a Str1 value, both null until set.
        /// </summary>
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

        /// <summary>
        /// Exposes its only string as SERIESCODE; the backing field is named mcStr1, like the first
        /// field of tblld.
        /// </summary>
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
        /// <summary>
        /// Order matters: handlers are removed first, while their sources still exist, and fields
        /// are nulled afterwards. After one call grvwRelRiskFact is null, so a second call throws
        /// on the first statement.
        /// </summary>
        public void Dispose()
        {
            ((GridViewBase)grvwRelRiskFact).CellValueChanged -= grvwRelRiskFact_CellValueChanged;
            // This runs before the null check on objService below, so objService must still be set
            // when Dispose starts. The same handler is removed again inside that block, and
            // removing a handler that is not attached does nothing.
            objService.getLastChqNoCompleted -= new EventHandler<getLastChqNoCompletedEventArgs>(objService_getLastChqNoCompleted);
            if (loSvc1 != null)
            {
                // Abort ends the channel without waiting for pending calls, and the completion
                // handlers are detached right after, so this control stops receiving their
                // results.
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
                // Both upload handlers are removed; removing one that was never attached has no
                // effect.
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

            // Once these check boxes are nulled they can no longer be unhooked, which is why their
            // Loaded, Checked and Unchecked handlers were removed above.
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
            // loSvc1, objService and objUploader are already null after their blocks above; these
            // lines leave them null whether or not those blocks ran.
            loSvc1 = null;
            objService = null;
            objUploader = null;
            pymentImport  = null;
            grdColumnGenerate = null;


            // The grid's source is dropped and its columns cleared before the field is nulled, so
            // the grid itself releases the row list and column objects.
            grdRelRiskFact.ItemsSource = null;
            grdRelRiskFact.Columns.Clear();
            grdRelRiskFact = null;
            DpChargesZoom = null;
            // Each lookup's ItemsSource is cleared before its field is nulled. These lines have no
            // null check, so every such control must still be set when Dispose runs.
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
            // Numeric fields cannot be null, so they are reset to zero instead.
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

            // lePurpose is the only control in this method checked for null before its source is
            // cleared, so Dispose does not depend on it being set.
            if (lePurpose != null)
            {
                lePurpose.ItemsSource = null;
                lePurpose = null;
            }


            // Clearing Content and DataContext last releases the visual tree and its bindings
            // after every named element has been let go.
            Content = null;
            DataContext = null;

        }
        #endregion
    }
}
