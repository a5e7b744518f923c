/*
 * Sets up the shared ContractRegister control for the report picked by OptionTyp. FillData chooses
 * one branch by that string. Each branch shows or collapses layout groups, relabels fields, seeds
 * dates and fills combo boxes. Some branches then start an async getZonalCompairDetail call,
 * attaching the completion handler first and setting IsLoading after the call. For the
 * brVallanWise2656 option, a popup-closed handler keeps "Clear Stocks" selected in the criteria
 * combo.
 */
#region NameSpaces

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using AppControls;
using Model;

#endregion

namespace FenraTo.MainReport.ContractNote
{
    public partial class ContractRegister : BaseControl
    {

        #region Data Filling

        /// <summary>
        /// Branches only on exact, case-sensitive matches of OptionTyp. An unmatched value leaves
        /// the layout as it is and starts no service call.
        /// </summary>
        void FillData()
        {
            if (OptionTyp.Equals("brContractNo1708") || OptionTyp.Equals("brContractNo1732"))
            {
                // Chained assignment: every control in the chain gets the same Visibility value,
                // read from right to left.
                GroupContract.Visibility = layoutgroup3.Visibility = System.Windows.Visibility.Visible;
                GroupExchBook.Visibility = GroupDate.Visibility = GroupCompbo.Visibility = lyGpChkComp.Visibility = System.Windows.Visibility.Collapsed;
                // Both dates default to now. The 1732 branch below overwrites them with the
                // company period.
                dtFrm.DateTime = DateTime.Now;
                dtTo.DateTime = DateTime.Now;

                if (OptionTyp.Equals("brContractNo1732"))
                {
                    lytItmInst.Visibility = layoutgroup3.Visibility = System.Windows.Visibility.Collapsed;
                    lytStartdt.Label = "Strat Date";
                    lytEnddt.Label = "End Date";
                    // ParseExact with "dd/MM/yyyy" and the en-GB culture throws FormatException if
                    // CurrentCompany.Startdate or Enddate is in any other shape. For example,
                    // "01/04/2023" parses to 1 April.
                    dtFrm.DateTime = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    dtTo.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    // Print and Export are turned off for 1732. Save stays visible because the
                    // else branch hides it only for 1708.
                    BtnBasic.ShowPrint = false;
                    BtnBasic.EnableButton(ButtonType.Export, false); if (OptionTyp.Equals("brContractNo1732"))
                        BtnBasic.EnableButton(ButtonType.Refresh, false);
                }

                else
                    BtnBasic.ShowSave = false;
            }

            else if (OptionTyp.Equals("brzonebrok1931"))
            {
                cboTranTyp.Clear();
                // Items are appended to the existing _Tratype field and not rebuilt here, so their
                // order sets the combo index: "All" is index 0.
                _Tratype.Add(new GetTransactionType { TrType = "All" });
                _Tratype.Add(new GetTransactionType { TrType = "Normal" });
                _Tratype.Add(new GetTransactionType { TrType = "B/F" });
                _Tratype.Add(new GetTransactionType { TrType = "EX" });
                _Tratype.Add(new GetTransactionType { TrType = "AS" });
                _Tratype.Add(new GetTransactionType { TrType = "Custodian" });

                cboTranTyp.ItemsSource = _Tratype;
                cboTranTyp.DisplayMember = "TrType";
                cboTranTyp.ValueMember = "TrType";
                // Index 0 selects "All".
                cboTranTyp.SelectedIndex = 0;

                // Index 0 selects "Total Brokerage".
                _Method.Add(new getMethods { Method = "Total Brokerage" });
                _Method.Add(new getMethods { Method = "Average Per Day" });
                cboMethod.ItemsSource = _Method;
                cboMethod.SelectedIndex = 0;
                // The settlement range defaults to 1..9999999, so the whole range is selected
                // until the user narrows it.
                spnSettlement.Value = 1;
                spnSettleTo.Value = 9999999;
                // The current and previous period pickers both start on the company start and end
                // dates.
                dtCurrFrm.DateTime = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtCurrTo.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtPrvFrm.DateTime = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtPrvTo.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                mClient = ServiceFactory.CreateMainReportsClient();
                // The handler is attached before the async call so that the completion event is
                // received. Each call to FillData adds another subscription.
                mClient.getZonalCompairDetailCompleted += new EventHandler<FenraTo.MainReportProxy.getZonalCompairDetailCompletedEventArgs>(mClient_getZonalCompairDetailCompleted);
                // This branch and brVallanWise1780 pass an empty string. The 2656 and 1148
                // branches pass tcoptname.
                mClient.getZonalCompairDetailAsync("");
                IsLoading = true;
                BtnBasic.ShowSave = false;
            }
            else if (OptionTyp.Equals("brVallanWise1780"))
            {
                lytSel.Visibility = System.Windows.Visibility.Visible;
                // Hides the contract, exchange/book, company, previous-to-date and method items.
                // The date and firm-selection groups are shown instead.
                GroupContract.Visibility = GroupExchBook.Visibility = lyGpChkComp.Visibility = lyiPrvDtTo.Visibility = lyiMethod.Visibility = layoutgroup3.Visibility = System.Windows.Visibility.Collapsed;
                GroupDate.Visibility = GroupCompbo.Visibility = System.Windows.Visibility.Visible;
                GroupCompbo.Header = "Firm Selection";
                // The three date pickers are reused under new labels: current-from holds the
                // Finance date, current-to the POA date and previous-from the Market date.
                lyiCuuDt.Label = "Finance Date";
                lyiCuurTo.Label = "Poa Date";
                lyiPrvDt.Label = "Market Date";
                dtCurrFrm.DateTime = DateTime.Now;
                dtCurrTo.DateTime = DateTime.Now;
                dtPrvFrm.DateTime = DateTime.Now;
                lyiTrans.Label = "POA Firm     ";
                cboTranTyp.Clear();
                // No items are added here. The display and value members point at a CUSERFIRMCODE
                // property, so the item source bound later must expose that member.
                cboTranTyp.DisplayMember = "CUSERFIRMCODE";
                cboTranTyp.ValueMember = "CUSERFIRMCODE";
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.getZonalCompairDetailCompleted += new EventHandler<FenraTo.MainReportProxy.getZonalCompairDetailCompletedEventArgs>(mClient_getZonalCompairDetailCompleted);
                mClient.getZonalCompairDetailAsync("");
                IsLoading = true;
                BtnBasic.ShowSave = false;

                // A fresh list replaces SelCri. "Clear Stocks" is put first so that SelCri[0]
                // always refers to it.
                SelCri = new List<GetMarRiskMonitor>();
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Clear Stocks" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Clear Fin. Balance" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Transfer Mode Clearance" });
                cboStockBal.ItemsSource = SelCri;
                cboStockBal.ValueMember = "Criteria";
                cboStockBal.DisplayMember = "Criteria";
                // Preselects "Clear Stocks" as the default criterion.
                cboStockBal.SelectedItems.Add(SelCri[0]);

            }
            else if (OptionTyp.Equals("brVallanWise2656"))
            {
                // Builds the same three base criteria plus six options specific to 2656. "Clear
                // Stocks" stays at index 0, which the popup handler relies on.
                SelCri = new List<GetMarRiskMonitor>();
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Clear Stocks" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Clear Fin. Balance" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Transfer Mode Clearance" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Funded Stock at Cost" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Include POA Stock" });

                SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore ELM" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Collateral Scrip Valfactor" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Use Agreement Number" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Add Total Margin to Finance" });


                cboStockBal.ItemsSource = SelCri;
                cboStockBal.ValueMember = "Criteria";
                cboStockBal.DisplayMember = "Criteria";
                cboStockBal.SelectedItems.Add(SelCri[0]);
                // Subscribed only in this branch, so the rule that "Clear Stocks" cannot be
                // removed applies only to the 2656 option.
                cboStockBal.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboStockBal_PopupClosed);

                layoutgroup2.Visibility = GroupCompbo.Visibility = layoutgroup3.Visibility = GroupContract.Visibility = GroupExchBook.Visibility = lyGpChkComp.Visibility = lyiPrvDtTo.Visibility = lyiMethod.Visibility = System.Windows.Visibility.Collapsed;
                lyAddPer.Visibility = layoutgroupTab.Visibility = GroupDate.Visibility = lyValFact.Visibility = lytSel.Visibility = lblPledEna.Visibility = lytItmPrd.Visibility = lyRiskPer.Visibility = lyRetainPer.Visibility = lblExpJv.Visibility = lblMTFVar.Visibility = lychkretainonvar.Visibility = lblCalcSqOffTrd.Visibility = lychkExclStk.Visibility = System.Windows.Visibility.Visible;
                // The square-off label is made visible above, but its check box stays disabled.
                chkCalcSqOffTrd.IsEnabled = false;
                lyiCuuDt.Label = "Finance Date";
                lyiCuurTo.Label = "Var Date";
                lyiPrvDt.Label = "Market Date";
                // The retain percentage defaults to 10, with retain-on-VaR and stock exclusion
                // unchecked.
                spnRetainPer.EditValue = 10;
                chkretaintiononvar.IsChecked = false;
                chkExclStk.IsChecked = false;
                dtCurrFrm.DateTime = DateTime.Now;
                dtCurrTo.DateTime = DateTime.Now;
                dtPrvFrm.DateTime = DateTime.Now;
                dtTodayDate.DateTime = DateTime.Now;
                BtnBasic.ShowPrint = false;
                chkExpJV.IsChecked = false;
                BtnBasic.ShowSettings = true;

                // This name is sent to the service so the zonal detail is fetched for this option.
                tcoptname = "VallanWise2656";
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.getZonalCompairDetailCompleted += new EventHandler<FenraTo.MainReportProxy.getZonalCompairDetailCompletedEventArgs>(mClient_getZonalCompairDetailCompleted);
                mClient.getZonalCompairDetailAsync(tcoptname);
                IsLoading = true;
            }
            else if (OptionTyp.Equals("brInternalMa1272"))
            {
                // Uses the transaction, purchase, demat and payout date pickers and hides the date
                // and company groups.
                GroupExchBook.Visibility = GroupDate.Visibility = GroupCompbo.Visibility = lyGpChkComp.Visibility = System.Windows.Visibility.Collapsed;
                lyGrpDematRevs.Visibility = lblPayOutDate.Visibility = System.Windows.Visibility.Visible;
                dtPayout.IsEnabled = true;
                BtnBasic.ShowSave = true;
                BtnBasic.ShowPrint = false;

                // A chained assignment gives all four pickers the same DateTime.Now value.
                dtTransaction.DateTime = dtPurTransaction.DateTime = dtDematTransaction.DateTime = dtPayout.DateTime = DateTime.Now;
            }
            else if (OptionTyp.Equals("brInternalMa1148"))
            {
                // Like 1272, but it also hides the purchase, demat and buy-in date groups and
                // shows the previous book-type and other-criteria items.
                GroupExchBook.Visibility = GroupDate.Visibility = GroupCompbo.Visibility = lyGpChkComp.Visibility = GrpPurTrandate.Visibility = GrpDemTrandate.Visibility = GrpBuyin.Visibility = System.Windows.Visibility.Collapsed;

                lyGrpDematRevs.Visibility = LIprvBooktyp.Visibility = lyGroupOtherCrit.Visibility = Visibility.Visible;
                BtnBasic.ShowSave = true;
                BtnBasic.ShowPrint = false;

                dtTransaction.DateTime = DateTime.Now;
                tcoptname = "InternalMa1148";
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.getZonalCompairDetailCompleted += new EventHandler<FenraTo.MainReportProxy.getZonalCompairDetailCompletedEventArgs>(mClient_getZonalCompairDetailCompleted);
                mClient.getZonalCompairDetailAsync(tcoptname);
                IsLoading = true;

            }
        }

        #endregion

        /// <summary>
        /// Runs when the criteria popup closes. Presence is checked by a substring match on the
        /// combo's combined display text. If "Clear Stocks" is missing, SelCri[0] is added back and
        /// a message is shown, so the selection always keeps that criterion.
        /// </summary>
        void cboStockBal_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (cboStockBal.Text.Contains("Clear Stocks")==false)
            {
                cboStockBal.SelectedItems.Add(SelCri[0]);
                MessageHelper.Show("Your cannot remove the Clear Stocks");
            }
        }
    }
}
