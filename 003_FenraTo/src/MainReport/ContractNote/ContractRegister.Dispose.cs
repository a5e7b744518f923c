/*
 * Releases everything this report control holds so that it, its service proxies and its visual
 * children can be garbage-collected. The steps run in a fixed order. First, async completion
 * handlers are detached from the two service proxies, which are then aborted. Next, UI event
 * handlers are removed while every control field still points at its control. Then the data lists
 * are emptied and dropped, followed by the layout and label references, the popup window, the
 * child report control, the grids, the uploader, the editors and the combo boxes. Once this
 * returns, most fields are null, so the control should not be used again.
 */
using System;
using System.Windows;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Controls;
using FenraTo.MainReportProxy;
using AppControls;

namespace FenraTo.MainReport.ContractNote
{
    public partial class ContractRegister : BaseControl, IBaseControl
    {
        #region IBaseControl Members

        /// <summary>
        /// Implements IBaseControl cleanup by working through fields set elsewhere in this partial
        /// class. Several lists and controls are touched without a null check, so this is written
        /// to run once, on a fully built control.
        /// </summary>
        public void Dispose()
        {
            // Proxy teardown is skipped entirely when the service client was never created or has
            // already been released.
            if (mClient != null)
            {
                // Removing with a new delegate works because delegate equality compares target and
                // method, so it removes the handler added earlier for the same method. Without
                // this, the proxy's event list would keep this control reachable.
                mClient.ContractregisterCompleted -= new EventHandler<ContractregisterCompletedEventArgs>(mClient_ContractregisterCompleted);
                mClient.getbrokdatecompareCompleted -= new EventHandler<getbrokdatecompareCompletedEventArgs>(mClient_getbrokdatecompareCompleted);
                mClient.NbfcctrlCompleted -= new EventHandler<NbfcctrlCompletedEventArgs>(mClient_NbfcctrlCompleted);
                mClient.DematreversalCompleted -= new EventHandler<DematreversalCompletedEventArgs>(mClient_DematreversalCompleted);
                mClient.ProvisionalauctiondrCompleted -= new EventHandler<ProvisionalauctiondrCompletedEventArgs>(mClient_ProvisionalauctiondrCompleted);
                mClient.SebimtfctrlCompleted -= new EventHandler<SebimtfctrlCompletedEventArgs>(mClient_SebimtfctrlCompleted);
                mClient.getZonalCompairDetailCompleted -= new EventHandler<getZonalCompairDetailCompletedEventArgs>(mClient_getZonalCompairDetailCompleted);
                mClient.getTransactionDetailsCompleted -= new EventHandler<getTransactionDetailsCompletedEventArgs>(mClient_getTransactionDetailsCompleted);
                #region Report Trial
                // These argument types carry their full namespace because the second proxy's
                // namespace, ReportDataProxy, declares types with the same names. The short names
                // elsewhere resolve to MainReportProxy through the using directive.
                mClient.getDosContractregisterCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosContractregisterCompletedEventArgs>(mClient_getDosContractregisterCompleted);
                mClient.getdosbrokdatecompareCompleted -= new EventHandler<FenraTo.MainReportProxy.getdosbrokdatecompareCompletedEventArgs>(mClient_getdosbrokdatecompareCompleted);
                mClient.DosNbfcctrlCompleted -= new EventHandler<FenraTo.MainReportProxy.DosNbfcctrlCompletedEventArgs>(mClient_DosNbfcctrlCompleted);
                mClient.SebimtfctrlbreakupCompleted -= new EventHandler<SebimtfctrlbreakupCompletedEventArgs>(mClient_SebimtfctrlbreakupCompleted);
                mClient.SaveDematreversalCompleted -= new EventHandler<SaveDematreversalCompletedEventArgs>(mClient_SaveDematreversalCompleted);
                mClient.SaveProvauctiondrCompleted -= new EventHandler<SaveProvauctiondrCompletedEventArgs>(mClient_SaveProvauctiondrCompleted);
                mClient.SaveSebiMTFshortfallCompleted -= new EventHandler<SaveSebiMTFshortfallCompletedEventArgs>(mClient_SaveSebiMTFshortfallCompleted);
                mClient.SEBIMTF_MalphodoCompleted -= new EventHandler<SEBIMTF_MalphodoCompletedEventArgs>(mClient_SEBIMTF_MalphodoCompleted);
                mClient.SaveSebiMTFshortfallCompleted -= new EventHandler<SaveSebiMTFshortfallCompletedEventArgs>(mClient_SaveSebiMTFshortfallCompleted);                                      
                #endregion
                // Abort runs only after every handler is detached, so a call still in flight that
                // ends because of the abort finds nothing on this control to run. Nulling the
                // field then marks the client as gone.
                mClient.Abort();
                mClient = null;
            }
            // The second proxy follows the same pattern: detach its three handlers, abort it, then
            // drop the reference. Its handlers use the mReport_ prefix and ReportDataProxy
            // argument types, separate from the mClient_ handlers that share these event names.
            if (mReport != null)
            {
                #region Report Trial
                mReport.getDosContractregisterCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosContractregisterCompletedEventArgs>(mReport_getDosContractregisterCompleted);
                mReport.getdosbrokdatecompareCompleted -= new EventHandler<FenraTo.ReportDataProxy.getdosbrokdatecompareCompletedEventArgs>(mReport_getdosbrokdatecompareCompleted);
                mReport.DosNbfcctrlCompleted -= new EventHandler<FenraTo.ReportDataProxy.DosNbfcctrlCompletedEventArgs>(mReport_DosNbfcctrlCompleted);
                #endregion
                mReport.Abort();
                mReport = null;
            }
            // UI handlers are removed here, while the control fields are still set. Later blocks
            // null these same fields, for example tblSebimtfctrl, chkBookType, cbcExchange and
            // grdContractReg, so moving these lines below them would throw NullReferenceException.
            // tblSebimtfctrl and the combo boxes here have no null check, so they must exist when
            // Dispose runs.
            tblSebimtfctrl.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(tblSebimtfctrl_RowDoubleClick);
            cboDematExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboDematExchangeBooktype_PopupClosed);
            cboDematExchangeBooktype.PopupOpened -= new RoutedEventHandler(cboDematExchangeBooktype_PopupOpened);
            // brtable is guarded because it may never have been created, and its reference is
            // dropped as soon as its handler is gone.
            if (brtable != null)
            {
                brtable.CellValueChanging -= new CellValueChangedEventHandler(brtable_CellValueChanging);
                brtable = null;
            }
            cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
            cboPurExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboPurExchangeBooktype_PopupClosed);
            grdContractReg.CurrentItemChanged -= new CurrentItemChangedEventHandler(grdContractReg_CurrentItemChanged);
            tblContractReg.CellValueChanging -= new CellValueChangedEventHandler(tblContractReg_CellValueChanging);
            chkBookType.Unchecked -= new RoutedEventHandler(chkBookType_Unchecked);
            chkBookType.Checked -= new RoutedEventHandler(chkBookType_Checked);
            chkEntireExch.Checked -= new RoutedEventHandler(chkEntireExch_Checked);
            chkEntireExch.Unchecked -= new RoutedEventHandler(chkEntireExch_Unchecked);
            cbcExchange.SelectedIndexChanged -= new RoutedEventHandler(cbcExchange_SelectedIndexChanged);
            cbcBookType.PopupClosed -= new ClosePopupEventHandler(cbcBookType_PopupClosed);
            chkCalcSqOffTrd.Checked -= new RoutedEventHandler(chkCalcSqOffTrd_Checked);
            // Each data list is emptied first and then released. Clear acts on the list object
            // itself, so any other holder of the same instance, such as a bound items source, also
            // sees it empty. Setting the field to null only drops this control's own reference.
            // None of these lists is null-checked, so each must exist at this point.
            _ContractReg.Clear();
            _ContractReg = null;
            _BrokDetail.Clear();
            _BrokDetail = null;
            _Tratype.Clear();
            _Tratype = null;
            _Method.Clear();
            _Method = null;
            // _PrintOptionsSC is only released, not cleared.
            _PrintOptionsSC = null;
            _Booktype.Clear();
            _Booktype = null;
            _Exch.Clear();
            _Exch = null;
            // In this chained assignment, OptionTyp is set to null and that result is then
            // assigned to OptionCalledFor, so both end up null.
            OptionCalledFor = OptionTyp = null;
            _Firm.Clear();
            _Firm = null;
            _NBFCControl.Clear();
            _NBFCControl = null;
            _SebiMTBreakup.Clear();
            _SebiMTBreakup = null;
            _listSettlementEntity.Clear();
            _listSettlementEntity = null;
            _listPurSettlementEntity.Clear();
            _listPurSettlementEntity = null;
            _DematRev.Clear();
            _DematRev = null;
            _listDemSettlementEntity.Clear();
            _listDemSettlementEntity = null;
            _listMergeSettlement.Clear();
            _listMergeSettlement = null;
            _ProvAuct.Clear();
            _ProvAuct = null;
            // Layout groups, layout items and labels have no handlers or data to unhook here, so
            // clearing the fields just drops this control's references to them.
            lyGroupSelect = null;
            lyGroupOtherCrit = null;
            lyGpChkComp = null;
            LytGrpPrevDt = null;
            layoutgroupTab = null;
            layoutgroup3 = null;
            layoutgroup2 = null;
            GrpTrandate = null;
            GrpPurTrandate = null;
            GrpDemTrandate = null;
            GrpBuyin = null;
            GroupExchBook = null;
            GroupContract = null;
            GroupDate = null;
            GroupCompbo = null;
            lyValFact = null;
            lytTranRef = null;
            lytStartdt = null;
            lytSel = null;
            lytPurTranRef = null;
            lyTodayDate = null;
            lytItmPrd = null;
            lytItmInst = null;
            lytEnddt = null;
            lytDematTranRef = null;
            lyRiskPer = null;
            lyRetainPer = null;
            lyiTrans = null;
            lyiPrvDtTo = null;
            lyiPrvDt = null;
            lyiMethod = null;
            lyiCuurTo = null;
            lyiCuuDt = null;
            lychkretainonvar = null;
            LIStckExc = null;
            LIprvBooktyp = null;
            LImarkup = null;
            LIIncldShort = null;
            LIAtLeastAvg = null;
            LIAppStanRate = null;
            lblTransDate = null;
            lblPurTransDate = null;
            lblPurExchangeBooktype = null;
            lblPayOutDate = null;
            lblExpJv = null;
            lblExchangeBooktype = null;
            lblExch = null;
            lblDematTransDate = null;
            lblDematExchangeBooktype = null;
            lblCalcSqOffTrd = null;
            lblBuyin = null;
            #region FO Contract Note Spreading in New format
            // Unlike the lists above, _productcode is guarded, so this step works whether or not
            // it was ever created.
            if (_productcode != null)
            {
                _productcode.Clear();
                _productcode = null;
            }
            #endregion

            // The popup window loses both its Opened and Closed handlers. Its DataContext and
            // Content are cleared so it no longer holds the bound data or the hosted element after
            // the field is dropped.
            if (dxWindow != null)
            {
                dxWindow.Opened -= new EventHandler(dxWindow_Opened);
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow.DataContext = null;
                dxWindow.Content = null;
                dxWindow = null;
            }
            // The child report control has its OK event detached before it is disposed, so its
            // disposal cannot call back into this control. The reference is dropped afterwards.
            if (ReportContrReg != null)
            {
                ReportContrReg.OkClickEvent -= new EventHandler(ReportContrReg_OkClickEvent);
                ReportContrReg.Dispose();
                ReportContrReg = null;
            }
            // For the generated grid, columns are removed and the items source is cleared through
            // its GridControl. The field is nulled outside the guard, which has no effect when it
            // is already null.
            if (mGridGenrater != null)
            {
                mGridGenrater.GridControl.Columns.Clear();
                mGridGenrater.GridControl.ItemsSource = null;
                mGridGenrater.DataContext = null;
            }
            mGridGenrater = null;
            if (brgrid != null)
            {
                brgrid.Columns.Clear();
                brgrid.ItemsSource = null;
                brgrid.DataContext = null;
                brgrid = null;
            }

            // vwSebiMtfSqrOff is cleared only inside this guard, so it keeps its value when the
            // grid field is already null. The grid field itself is nulled unconditionally
            // afterwards.
            if (grdSebiMtfSqrOff != null)
            {
                grdSebiMtfSqrOff.Columns.Clear();
                grdSebiMtfSqrOff.ItemsSource = null;
                grdSebiMtfSqrOff.DataContext = null;
                vwSebiMtfSqrOff = null;
            }
            grdSebiMtfSqrOff = null;
            // The uploader's error and completion handlers are removed before Dispose, so no
            // upload event raised while it shuts down reaches this control.
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
                objUploader = null;
            }
            // Date editors, check boxes and spin editors are released by reference only. Their
            // event handlers, where they had any, were detached above.
            dtFrm = null;
            dtTo = null;
            dtCurrFrm = null;
            dtCurrTo = null;
            dtPrvFrm = null;
            dtPrvTo = null;
            dtPayout = null;
            dtPurTransaction = null;
            dtTransaction = null;
            dtDematTransaction = null;
            chkExpJV = null;
            chkCalcSqOffTrd = null;
            chkInclShort = null;
            chkAtleastAvg = null;
            chkStockExch = null;
            chkAppltStand = null;
            chkPY = null;
            chkSubBrok = null;
            chkBookType = null;
            chkEntireExch = null;
            chkretaintiononvar = null;
            chkExclStk = null;
            spnSettlement = null;
            spnSettleTo = null;
            spnValFact = null;
            spnRiskPer = null;
            spnRetainPer = null;
            // Each element's Content is cleared before its field is dropped, releasing whatever it
            // was showing. These seven fields are not null-checked, so they must be set.
            croQty.Content = null;
            croAvgMkt.Content = null;
            croMarkVal.Content = null;
            CrocAvgNet.Content = null;
            CroNetVal.Content = null;
            CroBrok.Content = null;
            CroTot.Content = null;
            croQty = null;
            croAvgMkt = null;
            croMarkVal = null;
            CrocAvgNet = null;
            CroNetVal = null;
            CroBrok = null;
            CroTot = null;
            // Each combo box block clears DataContext, ItemsSource, DisplayMember and ValueMember
            // so the editor stops referencing the list it displayed, then drops the field. Every
            // block is guarded, so an absent combo is skipped.
            if (cboStockBal != null)
            {
                cboStockBal.DataContext = null;
                cboStockBal.ItemsSource = null;
                cboStockBal.DisplayMember = null;
                cboStockBal.ValueMember = null;
                cboStockBal = null;
            }
            if (cboProduct != null)
            {
                cboProduct.DataContext = null;
                cboProduct.ItemsSource = null;
                cboProduct.DisplayMember = null;
                cboProduct.ValueMember = null;
                cboProduct = null;
            }
            if (cbcExchange != null)
            {
                cbcExchange.DataContext = null;
                cbcExchange.ItemsSource = null;
                cbcExchange.DisplayMember = null;
                cbcExchange.ValueMember = null;
                cbcExchange = null;
            }
            if (cbcBookType != null)
            {
                cbcBookType.DataContext = null;
                cbcBookType.ItemsSource = null;
                cbcBookType.DisplayMember = null;
                cbcBookType.ValueMember = null;
                cbcBookType = null;
            }
            if (cbcFirm != null)
            {
                cbcFirm.DataContext = null;
                cbcFirm.ItemsSource = null;
                cbcFirm.DisplayMember = null;
                cbcFirm.ValueMember = null;
                cbcFirm = null;
            }
            if (cboTranTyp != null)
            {
                cboTranTyp.DataContext = null;
                cboTranTyp.ItemsSource = null;
                cboTranTyp.DisplayMember = null;
                cboTranTyp.ValueMember = null;
                cboTranTyp = null;
            }
            if (cboMethod != null)
            {
                cboMethod.DataContext = null;
                cboMethod.ItemsSource = null;
                cboMethod.DisplayMember = null;
                cboMethod.ValueMember = null;
                cboMethod = null;
            }
            if (cboExchangeBooktype != null)
            {
                cboExchangeBooktype.DataContext = null;
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.DisplayMember = null;
                cboExchangeBooktype.ValueMember = null;
                cboExchangeBooktype = null;
            }
            if (cboBuyin != null)
            {
                cboBuyin.DataContext = null;
                cboBuyin.ItemsSource = null;
                cboBuyin.DisplayMember = null;
                cboBuyin.ValueMember = null;
                cboBuyin = null;
            }
            if (cboPurExchangeBooktype != null)
            {
                cboPurExchangeBooktype.DataContext = null;
                cboPurExchangeBooktype.ItemsSource = null;
                cboPurExchangeBooktype.DisplayMember = null;
                cboPurExchangeBooktype.ValueMember = null;
                cboPurExchangeBooktype = null;
            }
            if (cboDematExchangeBooktype != null)
            {
                cboDematExchangeBooktype.DataContext = null;
                cboDematExchangeBooktype.ItemsSource = null;
                cboDematExchangeBooktype.DisplayMember = null;
                cboDematExchangeBooktype.ValueMember = null;
                cboDematExchangeBooktype = null;
            }
            // Mask and Text are cleared before each field is dropped. These two editors are used
            // without a null check.
            ntxtMarkup.Mask = null;
            ntxtMarkup.Text = null;
            ntxtMarkup = null;
            ctxtBuyin.Mask = null;
            ctxtBuyin.Text = null;
            ctxtBuyin = null;
            BtnBasic = null;
            // Each grid block clears its data context, total summaries, items source and columns,
            // then drops both the grid and its table view field. The view field is cleared only
            // when its grid is present.
            if (grdContractReg != null)
            {
                grdContractReg.DataContext = null;
                grdContractReg.TotalSummary.Clear();
                grdContractReg.ItemsSource = null;
                grdContractReg.Columns.Clear();
                grdContractReg = null;
                tblContractReg = null;
            }
            if (grdSebimtfctrl != null)
            {
                grdSebimtfctrl.DataContext = null;
                grdSebimtfctrl.TotalSummary.Clear();
                grdSebimtfctrl.ItemsSource = null;
                grdSebimtfctrl.Columns.Clear();
                grdSebimtfctrl = null;
                tblSebimtfctrl = null;
            }
            if (grdSebimtfBreak != null)
            {
                grdSebimtfBreak.DataContext = null;
                grdSebimtfBreak.TotalSummary.Clear();
                grdSebimtfBreak.ItemsSource = null;
                grdSebimtfBreak.Columns.Clear();
                grdSebimtfBreak = null;
                tblSebimtfBreak = null;
            }
            // SelCri is emptied and dropped last, with a guard so a missing criteria collection is
            // skipped.
            if (SelCri != null)
            {
                SelCri.Clear();
                SelCri = null;
            }
        }

        #endregion
    }
}
