/*
 * Part of the BankRecoSummary screen. It picks a report title and first-tab header from the
 * tcOption key, chooses which date editor receives initial focus, and tears the screen down.
 * GetTitle and DefaultFocusableControl branch on the same tcOption string with the same paired
 * keys, so their cases stay aligned. Dispose works in stages: it detaches completion handlers from
 * the service proxies and aborts them, then unhooks grid and editor events, then clears grids,
 * layouts, cached lists and finally the control's own DataContext and Content. Dispose sets
 * tcOption to null, so the title and focus members must be read before it runs.
 */
using System;
using System.ComponentModel;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using AppControls;
using DevExpress.Data;
using DevExpress.Printing;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.ConditionalFormatting;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.InteropServices.ReflectionExtension;
using DevExpress.Xpf.Printing;
using Model;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Editors;

namespace FenraTo.MainReport
{
    public partial class BankRecoSummary
    {
       

        /// <summary>
        /// Matches tcOption against a fixed set of keys and returns the matching caption. As a side
        /// effect, it writes the same caption into the header of the first tab. It needs tcOption
        /// to be non-null, and it needs TabControl.Items[0] to exist and be a DXTabItem, or the
        /// cast throws.
        /// </summary>
        public string GetTitle()
        {
            // string.Equals here is an ordinal, case-sensitive comparison. A key that differs only
            // in letter case falls through to the default title. The checks run top to bottom and
            // the first match returns, so the order only matters if a key were ever listed twice.
            if (tcOption.Equals("brSEBIInspec2623"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Funds For Own Purpose";
                return "Funds For Own Purpose";
            }
            if (tcOption.Equals("brSEBIInspec2624"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Funds For Margin Purpose";
                return "Funds For Margin Purpose";
            }
            if (tcOption.Equals("brSEBIInspec2627"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Commodity Ledger Balance";
                return "Commodity Ledger Balance";
            }
            if (tcOption.Equals("brSEBIInspec2632"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "BSE Details Of Client Assets";
                return "BSE Details Of Client Assets";
            }
            if (tcOption.Equals("brInspection2970"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Inspection Client Assets";
                return "Inspection Client Assets";
            }
            if (tcOption.Equals("brSEBIInspec2633"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "BSE Clients Fund Securities Balance";
                return "BSE Clients Fund Securities Balance";
            }
            if (tcOption.Equals("brSEBIInspec2634"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Funds For Proprietary Purpose";
                return "Funds For Proprietary Purpose";
            }
            if (tcOption.Equals("brSEBIInspec2665"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Commodity Clients Fund Securities Balance";
                return "Commodity Clients Fund Securities Balance";
            }
            if (tcOption.Equals("brSEBIInspec2692"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Debtor - Creditor Reconcilation";
                return "Debtor - Creditor Reconcilation";
            }
            // Two different option keys share one caption here, and the same pair selects
            // dtxtTrans in DefaultFocusableControl. Changing one grouping without the other breaks
            // the link between title and focus.
            if (tcOption.Equals("brfamcomp2724") || tcOption.Equals("brBranchHOBr2722"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Unique Clients";
                return "Unique Clients";
            }
            // This pair also shares a caption, and it maps to dtxtStart in
            // DefaultFocusableControl.
            if (tcOption.Equals("brFirmBroker2729") || tcOption.Equals("brBranchHOBr2734"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Daily Analysis";
                return "Daily Analysis";
            }
            if (tcOption.Equals("brSEBIInspec2870"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Bank Account Balances";
                return "Bank Account Balances";
            }
            if (tcOption.Equals("brSEBIInspec2753"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Securities Transaction";
                return "Securities Transaction";
            }
            if (tcOption.Equals("brSegregatio2974"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Segregation And Monitoring of Cash Collateral Transfer";
                return "Segregation And Monitoring of Cash Collateral Transfer";
            }
            if (tcOption.Equals("brSegregatio2975"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Segregation And Monitoring of Cash Collateral Withdraw";
                return "Segregation And Monitoring of Cash Collateral Withdraw";
            }
            if (tcOption.Equals("brSegregatio2976"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Segregation And Monitoring of Other Collateral Transfer";
                return "Segregation And Monitoring of Other Collateral Transfer";
            }
            if (tcOption.Equals("brSegregatio2977"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Segregation And Monitoring of Other Collateral Withdraw";
                return "Segregation And Monitoring of Other Collateral Withdraw";
            }
            if (tcOption.Equals("brSegregatio2978"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Segregation And Monitoring of Collateral Export";
                return "Segregation And Monitoring of Collateral Export";
            }
            if (tcOption.Equals("brSegregatio2991"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Segregation Allocation Export";
                return "Segregation Allocation Export";
            }
            if (tcOption.Equals("brSegregatio2980"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Saved Fund Retained";
                return "Saved Fund Retained";
            }
            if (tcOption.Equals("brSegregatio2981"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Segregation Collateral Register";
                return "Segregation Collateral Register";
            }
            // This key does not use the "br" prefix the other keys share. It is still matched
            // exactly as written.
            if (tcOption.Equals("CollExportZoom"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Collateral Export - Zoom";
                return "Collateral Export - Zoom";
            }
            if (tcOption.Equals("brSegregatio2996"))
            {
                ((DXTabItem)TabControl.Items[0]).Header = "Common Segregation Allocation";
                return "Common Segregation Allocation";
            }

            // The fallback returns a title but leaves the first tab's header as it was. For an
            // unrecognised key, the header keeps whatever it held before.
            return "Reconciliation Summary";
        }

        /// <summary>
        /// Returns the date editor that should take focus first for the current report option. It
        /// uses the same key pairs as GetTitle.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { 
                
                    // Example: tcOption "brBranchHOBr2722" selects dtxtTrans, and
                    // "brBranchHOBr2734" selects dtxtStart. Any other key, including every
                    // single-key report in GetTitle, gets dtxtRecon.
                    if (tcOption.Equals("brfamcomp2724") || tcOption.Equals("brBranchHOBr2722"))
                        return dtxtTrans;
                    else if (tcOption.Equals("brFirmBroker2729") || tcOption.Equals("brBranchHOBr2734"))
                        return dtxtStart;
                    // After Dispose, tcOption and dtxtRecon are null, so reading this property
                    // would throw on the Equals call.
                    return dtxtRecon; 
               }
            
        }

        /// <summary>
        /// Releases the screen's resources in a fixed order. Service proxies come first, so no
        /// completion callback lands on half-cleared controls. Then event handlers are unhooked
        /// from views and editors, and last the grids, layouts and the control's own content are
        /// detached.
        /// </summary>
        public void Dispose()
        {
            _CsvFileName = null;
            // mClient carries three completion handlers. Each is removed before Abort and before
            // the field is nulled, so a late completion event no longer reaches this screen.
            if (mClient != null)
            {

                mClient.getBankrecoSummaryDetailsCompleted -=
                    new EventHandler<FenraTo.MainReportProxy.getBankrecoSummaryDetailsCompletedEventArgs>(
                      mClient_getBankrecoSummaryDetailsCompleted);

                mClient.GetExchangeCompleted -= new System.EventHandler<FenraTo.MainReportProxy.GetExchangeCompletedEventArgs>(mClient_GetExchangeCompleted);

                mClient.getPreFinancialYearCompleted -=
                    new EventHandler<FenraTo.MainReportProxy.getPreFinancialYearCompletedEventArgs>(
                      mClient_getPreFinancialYearCompleted);

                mClient.Abort();
                mClient = null;
            }

            // mUtility has no handlers detached here; it is only aborted and released.
            if (mUtility != null)
            {
                mUtility.Abort();
                mUtility = null;
            }

            // mOptionHistory is aborted, and its three completion handlers (option history, firm
            // master, roles details) are then detached before the reference is dropped.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted-=new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                
                mOptionHistory.GetFirmMasterCompleted -= new System.EventHandler<FenraTo.AddonProxy.GetFirmMasterCompletedEventArgs>(mOptionHistory_GetFirmMasterCompleted);
                
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }

            // _MainReportProxy has a single settlement-master completion handler to detach
            // alongside the abort.
            if (_MainReportProxy != null)
            {
                _MainReportProxy.Abort();
                _MainReportProxy.getSettlementmasterCompleted-=new System.EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);
                
                _MainReportProxy = null;
            }

            // dgvBankRecoSummary_RowDoubleClick is shared by several table views: tblBseFund,
            // tblOwenPurp, tblMargPurp and tblBankRecoSum. Each has to be unhooked separately.
            if (tblBseFund != null)
            {
                tblBseFund.RowDoubleClick -= dgvBankRecoSummary_RowDoubleClick;
                tblBseFund.DataContext = null;
                tblBseFund = null;
            }

            tcOption = null;
            txtNet = null;

            // The null check guards nothing here, since the field ends up null either way.
            if (tblDynamic != null)  tblDynamic = null;
            if (tblFundForPropPur != null)
            {
                tblFundForPropPur.DataContext = null;
                tblFundForPropPur = null;
            }
            if (tblOwenPurp != null)
            {
                tblOwenPurp.DataContext = null;
                tblOwenPurp = null;
            }

            if (tblFundForPropPur != null)
            {
                tblFundForPropPur.DataContext = null;
                tblFundForPropPur = null;
            }
            if (tblOwenPurp != null)
            {
                tblOwenPurp.RowDoubleClick -= dgvBankRecoSummary_RowDoubleClick;
                tblOwenPurp = null;
            }

            // These two views are only unhooked here. They are nulled later, and tblBankRecoSum
            // also has its DataContext cleared near the end.
            if (tblMargPurp != null) tblMargPurp.RowDoubleClick -= dgvBankRecoSummary_RowDoubleClick;
            if (tblBankRecoSum != null) tblBankRecoSum.RowDoubleClick -= dgvBankRecoSummary_RowDoubleClick;

            // This line has no null check, so cboSlctOtput must still be set when Dispose runs.
            cboSlctOtput.SelectedIndexChangedHandler -= cboSlctOtput_SelectedIndexChangedHandler;
            cboSlctOtput = null;

            // chkBentoPooldt and chkFirm share CheckEdit_EditValueChanged as their handler. Both
            // are detached, chkFirm a little further down.
            if (chkBentoPooldt != null)
            {
                chkBentoPooldt.EditValueChanged -= CheckEdit_EditValueChanged;
                chkBentoPooldt = null;
            }

            // Validate handlers are removed from each date editor before its field is cleared.
            // dtxtRecon keeps its field until the later grouped assignment.
            if(dtxtRev!=null) 
            {
                dtxtRev.Validate -= dtxtRev_Validate;
                dtxtRev = null;
            }


            if (dtxtTrans != null)
            {
                dtxtTrans.Validate -= dtxtTran_Validate;
                dtxtTrans = null;
            }

            if (cboRepoTyp != null)
                cboRepoTyp.EditValueChanged -= Report_EditValueChanged;

            if (chkFirm != null)
                chkFirm.EditValueChanged -= CheckEdit_EditValueChanged;

            if (cboselect != null)
                cboselect.Validate -= cboselect_Validate;

            // dtxtRecon's Validate event is wired to a handler named dtxtRecon_LostFocus. The same
            // name is removed here so the unsubscribe matches.
            if (dtxtRecon != null) dtxtRecon.Validate -= dtxtRecon_LostFocus;

            // The financial-year list is emptied before the reference is dropped. Any other holder
            // of the same list instance therefore also sees it empty.
            if(listFinyear!=null)listFinyear.Clear();
            listFinyear = null;

            if(cboFinyear!=null)
            {
                // The combo's binding members are cleared together with its ItemsSource so no
                // stale binding remains on the editor.
                cboFinyear.SelectedIndexChanged -= cboFinyear_SelectedIndexChanged;
                cboFinyear.ItemsSource = null;
                cboFinyear.ValueMember = null;
                cboFinyear.DisplayMember = null;
                cboFinyear = null;
            }
            // layoutItemfinyear is dereferenced without a check, so it must still exist at this
            // point.
            layoutItemfinyear.Content = null;
            layoutItemfinyear = null;            
            // These are the financial-year values loaded through the pre-financial-year call,
            // whose completion handler was detached above.
            PreFinancialYear = null;
            DfinancialStartdate = null;
            DfinancialEnddate = null;
            chkFirm = null;
            lytFirm = null;
            lytGrpPrious = null;
            // Chained assignments set every named layout item in the chain to null in one
            // statement.
            layStartDt = layTranDt = layRevDt = lytEntFirm = null;
            lytExch = layoutItemDRCR = layoutItem6 = layoutItem3 = layoutItem2 = layoutItem1 = layMktDt = null;
            lytExchCode = lytNosCopy = lytRepSlctn = lytChkIncBen = null;
            spnNosCopy = null;
            GrpBento = GrpBseFund = GrpFundForPropPur = GrpgrdBankSumm = GrpGripDynamic = GrpMargPurp = GrpOwnPurp = null;
            // mDeGrid's DataContext is cleared first so its bindings let go of the data before the
            // field is dropped.
            mDeGrid.DataContext = null;
            mDeGrid = null;

            chkRecoBal = chkinclMarg = chkInclExAs = chkInclBen = chkIncCash = chkExclCUST = null;
            ctxtDebitTot = ctxtDRCR = null;
            loGrdView = null;
            loGrid = null;
            dtxtRecon = dtxtMkt = dtFrom = dtEnd = null;

            GCBandMail= GCBandMobile=GCBandPage=GRBandEndDay=GRBandFundBal=GRBPlg=GRBSetDate = null;
            // cboExch and cboExchange both have their ItemsSource detached before release.
            cboExch.ItemsSource = null;
            cboExch = null;

            gridColumn9 = gridColumn8 = gridColumn7 = gridColumn6 = gridColumn5 = gridColumn4 = gridColumn3 = gridColumn2 = gridColumn17 = gridColumn16 = gridColumn15 = gridColumn14
                = gridColumn13 = gridColumn12 = gridColumn11 = gridColumn10 = gridColumn1 = grFundBSE = GCTotCommRais = GCTotCommPlg = GCTotComm = gcMobile = gcEmail = null;
            cboExchange.ItemsSource = null;
            cboExchange = null;

            // Each grid follows the same pattern: clear the columns, detach ItemsSource, then null
            // the field. This repeats for every grid below. All of these grids are dereferenced
            // without a null check.
            grdBankRecoSum.Columns.Clear();
            grdBankRecoSum.ItemsSource = null;
            grdBankRecoSum = null;

            wndPrintBankSt = null;

            GrpDailyAnyl = null;

            grdDynamic.Columns.Clear();
            grdDynamic.ItemsSource = null;
            grdDynamic = null;

            grdMatgPurp.Columns.Clear();
            grdMatgPurp.ItemsSource = null;
            grdMatgPurp = null;

            grdOwenPurp.Columns.Clear();
            grdOwenPurp.ItemsSource = null;
            grdOwenPurp = null;

            grdDailyAny.Columns.Clear();
            grdDailyAny.ItemsSource = null;
            grdDailyAny = null;
            tblDailyAny = null;


            grdDateWise.Columns.Clear();
            grdDateWise.ItemsSource = null;
            grdDateWise = null;

            grdDateWise2.Columns.Clear();
            grdDateWise2.ItemsSource = null;
            grdDateWise2 = null;

            

            // The day-wise table views are cleared after both day-wise grids, and the month-wise
            // views after both month-wise grids.
            tblDayeWise = tblDayeWise2 = null;

            grdMonthWise.Columns.Clear();
            grdMonthWise.ItemsSource = null;
            grdMonthWise = null;

            grdMonthWise2.Columns.Clear();
            grdMonthWise2.ItemsSource = null;
            grdMonthWise2 = null;


            // Emptying the tab items' Content detaches the grids placed inside them before the tab
            // references are dropped.
            if (tabItmMonth != null) tabItmMonth.Content = null;
            tabItmMonth = null;

            if (tabItmDay != null) tabItmDay.Content = null;
            tabItmDay = null;

            // Clearing the items removes the nested day and month tabs from the unique-clients tab
            // control.
            if (tbCntlUnqClient != null) tbCntlUnqClient.Items.Clear();
            tbCntlUnqClient = null;

            tblMonthWise = tblMonthWise2 = null;

            
            tblMargPurp = null;

            mMarGrid = null;
            mVarGrid = null;
            mRecoGrid = null;

            // These fields hold the report data loaded for the grids. Nulling them releases the
            // lists once the grids no longer reference them.
            _Ledger = null;
            _SpanMar = null;
            _VarMar = null;
            _Debt = null;
            _BankSum = null;
            _BankBal = null;
            _Ang = null;
            _lstFirm = null;
            lytFirm = null;
            // cbcFirm and cboRepoTyp are dereferenced without checks here. cboRepoTyp's
            // EditValueChanged handler was already detached above.
            cbcFirm.ItemsSource = null;
            cbcFirm = null;

            cboRepoTyp.ItemsSource = null;
            cboRepoTyp = null;
            
            lytReport = null;
            lytGrpPrious = null;

            grdBseFund.Columns.Clear();
            grdBseFund.ItemsSource = null;
            grdBseFund = null;

            grdFundForPropPur.Columns.Clear();
            grdFundForPropPur.ItemsSource = null;
            grdFundForPropPur = null;

            _ModParam = null;
            BtnBasic = null;
            strReportHeader = null;
            biPrintPropertiesView = null;

            BasicButtons = null;

            // tblBankRecoSum's RowDoubleClick handler was removed earlier. Here its DataContext is
            // cleared before the field is dropped.
            tblBankRecoSum.DataContext = null;
            tblBankRecoSum = null;

            mGridGenrater.DataContext = null;
            mGridGenrater = null;
            loSlipBookPrint.DataContext = null;
            loSlipBookPrint = null;

            lytBenDtFrom = lytBenDtTo = lytBentopool = lytCashColl = lytChkExclCUST = null;
            lytChkRecoBal = lytChkIncMarg = lytChkIncExAs = null;

            SelectCriteriaTop = null;
            lytGrpChk = null;

            // The outer containers are released last, after every named child has already been
            // detached.
            mDetails.DataContext = null;
            mDetails = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            // Clearing the control's own DataContext and Content detaches the whole visual tree
            // from this instance as the final step.
            this.DataContext = null;
            this.Content = null;

        }
    }
}
