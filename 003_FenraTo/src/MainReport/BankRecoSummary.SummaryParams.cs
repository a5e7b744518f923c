/*
 * Gathers the report options from the form's controls into the shared _ModParam object and sends
 * them to the main-reports service with getBankrecoSummaryDetailsAsync, whose results arrive in
 * mClient_getBankrecoSummaryDetailsCompleted. FunBankSumParam first copies every checkbox, date,
 * text and combo value. It then lets the report code in tcOption and the UserState override some
 * fields and the angle list _Ang. CheckDuplSele vets the charge-code lists for one report. In the
 * zoom path for two report codes, one request is sent for each key in tcSelect, and each key is
 * recorded in _CalledHistory.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using FenraTo.MainReportProxy;
using FenraTo.MainReport;
using Model;
using System.Windows;
using TalteTra;
using DevExpress.Xpf.Editors;
using Microsoft.VisualBasic;

namespace FenraTo.MainReport
{
    public partial class BankRecoSummary : AppControls.BaseControl
    {
        /// <summary>
        /// Walks loMain and compares each code first against loComp1, then against loComp2. At the
        /// first shared code it shows a message naming the lists by MainStr and Comp1 or Comp2,
        /// then returns false. An empty loMain, or lists with no common code, return true.
        /// </summary>
        bool CheckDuplSele(List<GetExtraCodeMaster> loMain, List<GetExtraCodeMaster> loComp1, List<GetExtraCodeMaster> loComp2, string MainStr, string Comp1, string Comp2)
        {
            foreach (var item in loMain)
            {
                // Both sides are upper-cased, so "abc" and "ABC" count as the same charge code.
                var ltRejCode = loComp1.Where(x => x.CHARGECODE.ToUpper() == item.CHARGECODE.ToUpper()).FirstOrDefault();
                if (ltRejCode != null)
                {
                    AppControls.MessageHelper.Show("This " + MainStr + " Charges code " + ltRejCode.CHARGECODE + " already selected in " + Comp1 + " charges code please unselect any one of charges code");
                    return false;
                }

                ltRejCode = loComp2.Where(x => x.CHARGECODE.ToUpper() == item.CHARGECODE.ToUpper()).FirstOrDefault();
                if (ltRejCode != null)
                {
                    AppControls.MessageHelper.Show("This " + MainStr + " Charges code " + ltRejCode.CHARGECODE + " already selected in " + Comp2 + " charges code please unselect any one of charges code");
                    return false;
                }
            }
            return true;
        }
        /// <summary>
        /// UserState is stored in _ModParam and, in the single-request path, sent as the request's
        /// second argument. Any early return leaves _ModParam partly filled, sends nothing and
        /// leaves IsLoading as it was.
        /// </summary>
        private void FunBankSumParam(string UserState)
        {
            // Logs a step marker with the current time through bllBase.FileWrite.
            bllBase.FileWrite("CommanAlloc", " 1 - " + DateTime.Now.ToString());

            // This is the list held in _Ang at entry; several report codes replace it further
            // down.
            this._ModParam.tnAngleselection = this._Ang;
            this._ModParam.UserState = UserState;
            // The reconciliation date becomes an eight-digit integer in year, month, day order,
            // built from its "yyyyMMdd" text.
            this._ModParam.tnRecomade = Convert.ToInt32(dtxtRecon.DateTime.ToString("yyyyMMdd"));
            // Each checkbox flag is 1 only when IsChecked is true; both false and the null
            // indeterminate state give 0.
            this._ModParam.tnIncludemarginaccount = chkinclMarg.IsChecked.GetValueOrDefault() && chkinclMarg.IsChecked.HasValue ? 1 : 0;
            this._ModParam.tnReconciledbalanceonly = (this.chkRecoBal.IsChecked.GetValueOrDefault() && this.chkRecoBal.IsChecked.HasValue ? 1 : 0);
            this._ModParam.tnUseAgreementnumber = (this.chkUseAgrNo.IsChecked.GetValueOrDefault() && this.chkUseAgrNo.IsChecked.HasValue ? 1 : 0);
            this._ModParam.tnCorporatevaluation = (this.chkCorpVal.IsChecked.GetValueOrDefault() && this.chkCorpVal.IsChecked.HasValue ? 1 : 0);
            this._ModParam.tnIncludeMtfcashcollateral = (this.chkInclMTFColl.IsChecked.GetValueOrDefault() && this.chkInclMTFColl.IsChecked.HasValue ? 1 : 0);
            this._ModParam.tnBodallocation = (this.chkBodallocation.IsChecked.GetValueOrDefault() && this.chkBodallocation.IsChecked.HasValue ? 1 : 0);
            this._ModParam.tnViewOnlyAloc = (this.chkViewOnlyAlloc.IsChecked.GetValueOrDefault() && this.chkViewOnlyAlloc.IsChecked.HasValue ? 1 : 0);
            this._ModParam.tnAutoPropFundAloc = (this.chkAutoPropFundAlloc.IsChecked.GetValueOrDefault() && this.chkAutoPropFundAlloc.IsChecked.HasValue ? 1 : 0);
            this._ModParam.tnAdditionalpercentage = Convert.ToDouble(this.ntxtAddMar.Text);
            this._ModParam.tdEpndate = dtxtEPNdt.DateTime;
            this._ModParam.tnIgnoresubbroker = (this.chkIgSubbrok.IsChecked.GetValueOrDefault() && this.chkIgSubbrok.IsChecked.HasValue ? 1 : 0);
            this._ModParam.tcOption = this.tcOption;
            this._ModParam.tcCccode = this.ccboCode.Text;
            this._ModParam.tcSegment = this.ccboSegment.Text;
            this._ModParam.tnIncludemarginaccountSeg = (this.chkCashinclMarg.IsChecked.GetValueOrDefault() && this.chkCashinclMarg.IsChecked.HasValue ? 1 : 0);
            this._ModParam.tnIncludeccpledgestocks = (this.chkCCRePldStk.IsChecked.GetValueOrDefault() && this.chkCCRePldStk.IsChecked.HasValue ? 1 : 0);

            double lnFundsAmount = 0;
            // On text that does not parse, TryParse leaves lnFundsAmount at 0.
            double.TryParse(ntxtFundAmt.Text, out lnFundsAmount);

            // These three report codes read chkUsevaluedate, and every other code reads
            // chkUseValueDate. These are two separate controls whose names differ only in letter
            // case.
            if (tcOption == "brSEBIInspec2623" || (tcOption == "brSEBIInspec2632") ||
                 tcOption == "brInspection2970")
            {
                this._ModParam.tnUsevaluedate = (this.chkUsevaluedate.IsChecked.GetValueOrDefault() && this.chkUsevaluedate.IsChecked.HasValue ? 1 : 0);
            }
            else
            {
                this._ModParam.tnUsevaluedate = (this.chkUseValueDate.IsChecked.GetValueOrDefault() && this.chkUseValueDate.IsChecked.HasValue ? 1 : 0);

            }
            this._ModParam.tnFundsamount = lnFundsAmount;
            this._ModParam.tdRecouptodate = dtxtRecon.DateTime;
            this._ModParam.tdIssuedate = dtxtIssueDt.DateTime;
            this._ModParam.tdExpirydate = dtxtExpDt.DateTime;
            this._ModParam.tcTypeofinstrument = this.ccboInst.Text;
            this._ModParam.tcInstrumentnumber = this.ntxtInstNo.Text;
            this._ModParam.tcIssuebank = this.ntxtIssuBk.Text;
            this._ModParam.tcRemarks = this.ntxtRemarks.Text;
            // For brInspection2970 outside the normal grid state, the date from dtxtRecon set
            // above is replaced by the dTranDate of the selected grid row.
            if (tcOption.Equals("brInspection2970") && UserState != "NormalGrd" && grdDynamic.SelectedItem != null)
                this._ModParam.tdRecouptodate = ((grdDynamic.SelectedItem) as BankrecoSummarySC).dTranDate;
            this._ModParam.tdMarketdate = this.dtxtMkt.DateTime;
            this._ModParam.tnIncludebenmarginaccount = this.chkInclBen.IsChecked.GetValueOrDefault() && this.chkInclBen.IsChecked.HasValue ? 1 : 0;
            this._ModParam.tnInExAsVal = this.chkInclExAs.IsChecked.GetValueOrDefault() && this.chkInclExAs.IsChecked.HasValue ? 1 : 0;
            this._ModParam.tnExcludecustodian = this.chkExclCUST.IsChecked.GetValueOrDefault() && this.chkExclCUST.IsChecked.HasValue ? 1 : 0;
            // The generated name is also copied to _CsvFileName further down, before some report
            // codes blank tcCsvName, so _CsvFileName keeps the generated name.
            this._ModParam.tcCsvName = bllBase.getFileName();
            this._ModParam.tnEquiteOrComm = lnCommodity;
            // The exchange code is picked from the first letter of the exchange text. For example,
            // "B…" gives "B,FX", "N…" gives "N,XC" and "M…" gives "M,MC,SX". X, Z and E map to
            // themselves, and any other text gives an empty string.
            this._ModParam.tcOperation = this.cboExch.Text.StartsWith("B") ? "B,FX" : this.cboExch.Text.StartsWith("N") ? "N,XC" : this.cboExch.Text.StartsWith("X") ? "X" :
                                this.cboExch.Text.StartsWith("M") ? "M,MC,SX" : this.cboExch.Text.StartsWith("Z") ? "Z" : this.cboExch.Text.StartsWith("E") ? "E" : string.Empty;
            // For brSEBIInspec2633 with the tnInExAsVal flag set, the same mapping keeps only the
            // single letter, so "M…" gives "M".
            if (tcOption.Equals("brSEBIInspec2633") && _ModParam.tnInExAsVal == 1) this._ModParam.tcOperation = this.cboExch.Text.StartsWith("B") ? "B" : this.cboExch.Text.StartsWith("N") ? "N" : this.cboExch.Text.StartsWith("X") ? "X" :
                                this.cboExch.Text.StartsWith("M") ? "M" : this.cboExch.Text.StartsWith("Z") ? "Z" : this.cboExch.Text.StartsWith("E") ? "E" : string.Empty;

            // When the exchange text is not blank, the segment comes from the selected item, which
            // is cast to getExchangemaster.
            this._ModParam.tcReportingexchangesegment = string.IsNullOrWhiteSpace(this.cboExchange.Text) ? string.Empty : ((getExchangemaster)this.cboExchange.SelectedItem).CSEGMENTPERMITTED;
            this._ModParam.tnIncludebentopoolstk = this.chkBentoPooldt.IsChecked.GetValueOrDefault() && this.chkBentoPooldt.IsChecked.HasValue ? 1 : 0;
            this._ModParam.tnOnlyUccRegistered = this.chkOnlyUccReg.IsChecked.GetValueOrDefault() && this.chkOnlyUccReg.IsChecked.HasValue ? 1 : 0;
            this._ModParam.tdBentopoolstartdate = dtFrom.DateTime;
            this._ModParam.tdBentopoolenddate = dtEnd.DateTime;
            this._ModParam.tnIncludecashcollateral = this.chkIncCash.IsChecked.GetValueOrDefault() && this.chkIncCash.IsChecked.HasValue ? 1 : 0;
            this._ModParam.tnIncludeInstclient = this.chkIncClin.IsChecked.GetValueOrDefault() && this.chkIncClin.IsChecked.HasValue ? 1 : 0;
            // This flag reads the same chkRecoBal checkbox as tnReconciledbalanceonly above.
            this._ModParam.tnExcludebill = this.chkRecoBal.IsChecked.GetValueOrDefault() && this.chkRecoBal.IsChecked.HasValue ? 1 : 0;
            this._ModParam.tnExcludePro = this.chkExclPro.IsChecked.GetValueOrDefault() && this.chkExclPro.IsChecked.HasValue ? 1 : 0;
            this._ModParam.tnDaytodaypledge = this.chkDaytodayPled.IsChecked.GetValueOrDefault() && this.chkDaytodayPled.IsChecked.HasValue ? 1 : 0;
            this._ModParam.tcExchangefilter = this.cbcExchange.Text;
            // The three charge-code fields start empty and are filled only for brSEBIInspec2753.
            this._ModParam.tcOtherchargecode = string.Empty;
            this._ModParam.tcClearingcode = string.Empty;
            // This starts from chkExclPro, the same box as tnExcludePro, and is replaced by
            // chkmg13var for the two report codes handled just below.
            this._ModParam.tnMg13varfile = chkExclPro.IsChecked.GetValueOrDefault() && chkExclPro.IsChecked.HasValue ? 1 : 0;
            this._ModParam.tcTurnovercode = string.Empty;
            this._ModParam.tdEPIDate = dtxtEPI.DateTime;
            if (tcOption == "brSEBIInspec2632" || tcOption == "brInspection2970") this._ModParam.tnMg13varfile = chkmg13var.IsChecked.GetValueOrDefault() && chkmg13var.IsChecked.HasValue ? 1 : 0;
            // The end date is set only for the listed report codes. For any other code, tdEndDate
            // keeps whatever _ModParam already held.
            if (tcOption == "brInspection2970" || tcOption == "brSegregatio2974" || tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2976") ||
                    tcOption.Equals("brSegregatio2977") || tcOption.Equals("brSegregatio2980") || tcOption.Equals("brSegregatio2996")) this._ModParam.tdEndDate = dtxtEnd.DateTime;
            this._ModParam.PreFinancialYear = cboFinyear.Text;
            this._ModParam.tnGrossDebtorsCreditors = this.chkGossDrCr.IsChecked.GetValueOrDefault() && this.chkGossDrCr.IsChecked.HasValue ? 1 : 0;
            // A null or blank firm combo both yield an empty string.
            _ModParam.tcCommodityfirmnumber = (null != cbcFirm) ? (!string.IsNullOrWhiteSpace(cbcFirm.Text) ? cbcFirm.Text : "") : "";
            if (tcOption.Equals("brSEBIInspec2753"))
            {
                // A null ItemsSource is treated as an empty list. Only rows whose NSelect is true
                // are kept.
                var llOther = (((List<GetExtraCodeMaster>)leOtherChrg.ItemsSource) ?? new List<GetExtraCodeMaster>()).Where(x => x.NSelect == true).ToList();
                var llClear = (((List<GetExtraCodeMaster>)leClearChrg.ItemsSource) ?? new List<GetExtraCodeMaster>()).Where(x => x.NSelect == true).ToList();
                var llTurn = (((List<GetExtraCodeMaster>)leTurnChrg.ItemsSource) ?? new List<GetExtraCodeMaster>()).Where(x => x.NSelect == true).ToList();
                // Each list is checked against the other two. Because && stops at the first false
                // call, at most one message is shown. Passing lists are joined with commas, so
                // codes A and B give "A,B".
                if (CheckDuplSele(llOther, llClear, llTurn, "Other", "Clear", "Turnover") && CheckDuplSele(llClear, llOther, llTurn, "Clear", "Other", "Turnover") &&
                    CheckDuplSele(llTurn, llOther, llClear, "Turnover", "Other", "Clear"))
                {
                    if (leOtherChrg.ItemsSource != null)
                        this._ModParam.tcOtherchargecode = string.Join(",", llOther.Select(x => x.CHARGECODE));
                    if (leClearChrg.ItemsSource != null)
                        this._ModParam.tcClearingcode = string.Join(",", llClear.Select(x => x.CHARGECODE));
                    if (leTurnChrg.ItemsSource != null)
                        this._ModParam.tcTurnovercode = string.Join(",", llTurn.Select(x => x.CHARGECODE));
                }
                else return;
            }
            this._CsvFileName = this._ModParam.tcCsvName;
            this._ModParam.tcReportingexchangecode = (cboExchange.Text);

            if (tcOption.Equals("brfamcomp2724") || tcOption.Equals("brBranchHOBr2722"))
            {
                // DateDiff with "d" counts day boundaries from dtxtRev to dtxtTrans. One day apart
                // gives 1 and passes. The same day gives 0, and an earlier transaction date gives
                // a negative number, and both are rejected.
                if (!(DateAndTime.DateDiff("d", dtxtRev.DateTime, dtxtTrans.DateTime, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0))
                {
                    AppControls.MessageHelper.Show("Previous Date cannot be greater then or equal to Transaction Date", "Validation Error", dtxtRev);
                    return;
                }
                
                // For these two report codes the transaction date fills the reconcile-to field,
                // the previous date fills the market date, and the firm text fills the reporting
                // exchange code.
                this._ModParam.tdRecouptodate = dtxtTrans.DateTime;
                this._ModParam.tdMarketdate = this.dtxtRev.DateTime;
                // This flag is inverted: a checked chkFirm gives 0 and anything else gives 1.
                this._ModParam.tnIncludebenmarginaccount = this.chkFirm.IsChecked.GetValueOrDefault() && this.chkFirm.IsChecked.HasValue ? 0 : 1;
                this._ModParam.tcReportingexchangecode = this.cbcFirm.Text;
                // The angle list is replaced with 3 and 4 for brBranchHOBr2722, or with 1 and 2
                // for brfamcomp2724.
                _Ang = new List<int>();
                if (tcOption.Equals("brBranchHOBr2722"))
                {
                    _Ang.Add(3);
                    _Ang.Add(4);
                }
                else
                {
                    _Ang.Add(1);
                    _Ang.Add(2);
                }
                _ModParam.tnAngleselection = _Ang;
            }

            // brSEBIInspec2753 reaches this block only when its charge-code check passed above.
            if (tcOption.Equals("brFirmBroker2729") || tcOption.Equals("brSEBIInspec2753") || tcOption.Equals("brBranchHOBr2734"))
            {
                // _Ang is reset to an empty list. In the DailyAnyZoom and STPIZoom states
                // tnAngleselection is not reassigned, so it still refers to the list stored at the
                // start of the method.
                _Ang = new List<int>();
                this._ModParam.tdRecouptodate = this.dtxtStart.DateTime;
                this._ModParam.tdBentopoolenddate = this.dtxtTrans.DateTime;
                this._ModParam.tdMarketdate = this.dtxtRev.DateTime;
                this._ModParam.tnIncludebenmarginaccount = this.chkFirm.IsChecked.GetValueOrDefault() && this.chkFirm.IsChecked.HasValue ? 0 : 1;
                this._ModParam.tcReportingexchangecode = this.cbcFirm.Text;
                if (UserState != "DailyAnyZoom" && UserState != "STPIZoom")
                {
                    if (tcOption.Equals("brFirmBroker2729"))
                    {
                        if ((this.chkOpPrm.IsChecked.GetValueOrDefault() && this.chkOpPrm.IsChecked.HasValue))
                            _Ang.Add(1);
                        else
                            _Ang.Add(2);
                        this._ModParam.tnAngleselection = _Ang;
                    }
                    else if (tcOption.Equals("brBranchHOBr2734"))
                    {
                        // The report type and the option box pick one angle: Consolidated gives 3
                        // when checked and 4 when not, and Exchange Level gives 1003 or 1004 the
                        // same way. Any other type, or a null IsChecked, adds nothing and leaves
                        // the list empty.
                        if ((this.cboRepoTyp.Text.Equals("Consolidated")) && (this.chkOpPrm.IsChecked.GetValueOrDefault() && this.chkOpPrm.IsChecked.HasValue))
                            _Ang.Add(3);
                        else if ((this.cboRepoTyp.Text.Equals("Consolidated")) && (!this.chkOpPrm.IsChecked.GetValueOrDefault() && this.chkOpPrm.IsChecked.HasValue))
                            _Ang.Add(4);
                        else if ((this.cboRepoTyp.Text.Equals("Exchange Level")) && (this.chkOpPrm.IsChecked.GetValueOrDefault() && this.chkOpPrm.IsChecked.HasValue))
                            _Ang.Add(1003);
                        else if ((this.cboRepoTyp.Text.Equals("Exchange Level")) && (!this.chkOpPrm.IsChecked.GetValueOrDefault() && this.chkOpPrm.IsChecked.HasValue))
                            _Ang.Add(1004);
                        this._ModParam.tnAngleselection = _Ang;
                    }
                    else if (tcOption.Equals("brSEBIInspec2753"))
                    {
                        _Ang.Add(1);
                        this._ModParam.tnAngleselection = _Ang;
                    }
                }

            }

            // The multi-request path applies only outside the normal grid, for these two report
            // codes, and when lczoomdata is false.
            if (UserState != "NormalGrd" && (tcOption == "brSEBIInspec2632" || tcOption=="brInspection2970") && !lczoomdata)// For multiselect we are doing only in report not in data
            {
                // tcSelect is split on commas, and blank pieces are skipped below.
                var Selection = tcSelect.Split(',');
                // A new client is created and the handler is attached before any call, so every
                // completion reaches the same handler.
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.getBankrecoSummaryDetailsCompleted += new EventHandler<getBankrecoSummaryDetailsCompletedEventArgs>(mClient_getBankrecoSummaryDetailsCompleted);
                _CalledHistory = new Dictionary<string, bool>();
                foreach (var key in Selection)
                {
                    if (!string.IsNullOrWhiteSpace(key))
                    {
                        // Dictionary.Add throws on a repeated key, so a selection like "A,A" fails
                        // on its second entry.
                        _CalledHistory.Add(key, true);
                        // Each key takes the place of UserState as the second argument, and all
                        // the requests share the same _ModParam object.
                        mClient.getBankrecoSummaryDetailsAsync(_ModParam, key);
                    }
                }
            }
            else
            {                
                // brSEBIInspec2665 requires a main exchange, and its text replaces the tcOperation
                // computed earlier.
                if (tcOption.Equals("brSEBIInspec2665"))
                {
                    if (string.IsNullOrWhiteSpace(this.cboExchangeChk.Text))
                    {
                        AppControls.MessageHelper.Show("Main Exchange not selected");
                        return;
                    }
                    this._ModParam.tcOperation = this.cboExchangeChk.Text;
                }

                if (tcOption.Equals("brSegregatio2974") || tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2976") ||
                    tcOption.Equals("brSegregatio2977") || tcOption.Equals("brSegregatio2978") || tcOption.Equals("brSegregatio2980") ||
                    tcOption.Equals("brSegregatio2981") || tcOption.Equals("brSegregatio2991"))
                {
                    // The CSV name sent to the service is blanked for these segregation reports.
                    // _CsvFileName was set before this point and still holds the generated name.
                    _ModParam.tcCsvName = "";
                }

                if (tcOption.Equals("brSegregatio2996"))
                {
                    // The nine result grids are emptied before the new request, so no old rows
                    // remain on screen.
                    gridFinall.ItemsSource =   gridexcoll.ItemsSource =   gridclientsegactivate.ItemsSource =
                    gridclientfundavl.ItemsSource =  gridclfundreq.ItemsSource =  gridtotalcashandFDBG.ItemsSource =
                    gridclfundretained.ItemsSource =  gridcollexport.ItemsSource =  gridFinallDash.ItemsSource =  null;
                }

                // A single request carries _ModParam together with the caller's UserState.
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.getBankrecoSummaryDetailsCompleted += new EventHandler<getBankrecoSummaryDetailsCompletedEventArgs>(mClient_getBankrecoSummaryDetailsCompleted);
                mClient.getBankrecoSummaryDetailsAsync(this._ModParam, UserState);
            }
            // This is reached only after the requests were issued, meaning no validation step
            // returned early.
            this.IsLoading = true;
        }
    }
}
