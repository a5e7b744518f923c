/*
 * Holds the state of a bank reconciliation and segregation report control, and the code that fills
 * its dropdowns and keeps its header totals current. A financial-year list is loaded
 * asynchronously and preset to the current company's year. Saved settings arrive from a day-to-day
 * service call and are applied. Edits in the fund grid are capped at the row's available balance,
 * and each edit refreshes the summary labels through SumHeader. The selection list maps report
 * labels to column codes, and filltab turns a comma-separated code string into tab indexes.
 * CheckRole requests role details only for six option codes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Bars;
using System.Windows.Markup;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using System.Windows.Threading;
using DevExpress.Xpf.Grid;
using AppControls;
using DevExpress.Xpf.Grid.Printing;
using ICSharpCode.SharpZipLib.Zip;
using System.Globalization;
using Model;
using System.Data;
using DevExpress.XtraPrinting;
using FenraTo.AddonProxy;
using FenraTo.MainReport;
using MessageBox = System.Windows.MessageBox;
using System.Windows.Media.Animation;

namespace FenraTo.MainReport
{
    public partial class BankRecoSummary : BaseControl, IBaseControl
    {
        private MainReportProxy.MainReportsServiceClient _MainReportProxy;
        private FenraTo.DayToDayProxy.DayToDayServiceClient loWebSrv;
        private string lcExportFile, lcfinalsegallocationFile;
        private DateTime ldStartsysdate;
        private DateTime ldEndsysdate;
        /// <summary>
        /// Six result sets, each a list of BankrecoSummarySC rows.
        /// </summary>
        private List<BankrecoSummarySC> _BankSum, _Ledger, _SpanMar, _VarMar, _BankBal, _Debt;
        private benoperation _benoperation;
        MainReportProxy.MainReportsServiceClient mClient;
        string tcOption = null;
        SearchBox mGridGenrater, mMarGrid, mVarGrid, mRecoGrid, mDeGrid, mMinSpanGrid;
        private bool ischkselct = false;
        private bool lczoomdata = false;
        bool isrefresh = false;
        SearchBox mDetails;
        GridControl loGrid;
        EvraNex loGrdView;
        private string tcSelect;
        List<int> _Ang;
        ModBankSumParamSC _ModParam = null;
        UtilityServiceProxy.UtilityServiceClient mUtility;
        string _CsvFileName = null;
        BaseDXWindow loSlipBookPrint;
        AddonServiceClient mOptionHistory;
        List<GetFirmMaster> _lstFirm;
        List<tblld> lstselect;
        public string lcZoomOpt;
        private string strReportHeader;
        private Dictionary<string, bool> _CalledHistory;
        private BankRecoSummarysetting _bankreco;
        private List<GetSetupParameters> listFinyear;
        private Uploader objUploader; bool lOptionSelect = false;

        List<CommonSegregationallocation> collexport, fundretained, deposit, fundreq, funavl, clactive, excoll, Finalall, Deallocation;
        List<CommSegAllDash> listSegDash;

        /// <summary>
        /// IsLoading is cleared before anything else, so the busy state ends even when the response
        /// carries an error. Settings are applied only when both the error check and the
        /// decompression succeed.
        /// </summary>
        private void loWebSrv_bentoclientDetailsCompleted(object sender, FenraTo.DayToDayProxy.bentoclientDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                List<ListContainer> lstcontainer;

                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out lstcontainer))
                    {

                        // Only the fifth container is read, which needs at least five containers.
                        // A null or empty payload leaves the current settings untouched. If the
                        // list is shorter, the exception is caught and logged below.
                        if (lstcontainer[4].ListItem != null && lstcontainer[4].ListItem.Length > 0)
                        {
                            BankRecoSummarysetting _GroupCSHEQ = ServerSerialization.Client.Deserialize(lstcontainer[4].ListItem) as BankRecoSummarysetting;
                            Assignsetting(_GroupCSHEQ);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        #region Only for CashWithdraw and Other Collateral Withdraw
        /// <summary>
        /// For options brSegregatio2975 and brSegregatio2977, any cell edit only recomputes the
        /// header. For other options, only edits in NFUNDTOTRF are checked, against
        /// NLEDBALAVAILABLE in the same row.
        /// </summary>
        private void tblDynamic_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            string ColumName = "NFUNDTOTRF";
            string ColumAvalName = "NLEDBALAVAILABLE";
            if (tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2977"))
            {
                SumHeader();
            }
            else
            {
                if (e.Column.FieldName == ColumName)
                {

                    BankrecoSummarySC _cmscg = grdDynamic.CurrentItem as BankrecoSummarySC;
                    // Minus signs are stripped from both amounts, so the check compares sizes. For
                    // example, an available balance of -500 with an entry of 700 fails the check
                    // because 700 > 500, and the cell is reset to 500.
                    double lnAvailamt = bllBase.Double(grdDynamic.GetCellValue(e.RowHandle, grdDynamic.Columns[ColumAvalName]).ToString().Replace("-", ""));
                    double lnTranamt = Convert.ToDouble(string.Format("{0:0.00}", e.Value.ToString().Replace("-", "")));
                    if (lnTranamt > lnAvailamt)
                    {
                        // An entry over the limit is reset to the available amount before the
                        // message, and the header totals are then recalculated.
                        grdDynamic.SetCellValue(e.RowHandle, grdDynamic.Columns[ColumName], lnAvailamt);
                        SumHeader();
                        ErrorWindow.Result result = MessageHelper.Show("Funt to Transfer cannot be greater than Available Fund ");

                    }
                    else
                    {
                        SumHeader();
                    }
                }
            }

        }


        /// <summary>
        /// Recomputes the header labels from the grid rows and the fund amount box. In transfer
        /// mode, dtot is the sum of NFUNDTOTRF and dfund1 is the fund amount minus dtot. With a
        /// fund of 1000 and transfers of 300, this gives 300, 700, and 1000 for label 7. In the two
        /// withdraw modes, the sum of NFUNDTOWITHDRAW is used instead and both values are negative.
        /// A fund of 1000 with withdrawals of 300 gives -300, -700, and -1000.
        /// </summary>
        private void SumHeader()
        {
            // If ItemsSource is not a List<BankrecoSummarySC>, the cast yields null and the row
            // total stays 0.
            List<BankrecoSummarySC> lstbankrecosum = grdDynamic.ItemsSource as List<BankrecoSummarySC>;
            double dtot = 0;
            if (lstbankrecosum != null && lstbankrecosum.Count > 0)
                dtot = (double)lstbankrecosum.Sum(x => x.NFUNDTOTRF);
            double dfund1 = Convert.ToDouble(ntxtFundAmt.Text) - dtot;
            if (tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2977"))
            {
                if (lstbankrecosum != null && lstbankrecosum.Count > 0)
                    dtot = (double)lstbankrecosum.Sum(x => x.NFUNDTOWITHDRAW);
                dfund1 = Convert.ToDouble(ntxtFundAmt.Text) * -1 + dtot;
                dtot *= -1;
            }
            // The three format sections cover positive, negative, and zero values. A zero shows as
            // a single space rather than 0.00.
            ctxtCroc_5.Content = dtot.ToString("0,0.00;-0,0.00; ", CultureInfo.InvariantCulture);
            ctxtCroc_6.Content = dfund1.ToString("0,0.00;-0,0.00; ", CultureInfo.InvariantCulture);
            ctxtCroc_7.Content = (dtot + dfund1).ToString("0,0.00;-0,0.00; ", CultureInfo.InvariantCulture);
            double dTot1 = 0, dfund2 = 0, dfund3 = 0;
            // A label that holds the blank zero text, or any text that won't parse, counts as 0
            // here because TryParse leaves its out value at 0.
            double.TryParse(Convert.ToString(ctxtCroc_1.Content), out dTot1);
            double.TryParse(Convert.ToString(ctxtCroc_2.Content), out dfund2);
            double.TryParse(Convert.ToString(ctxtCroc_3.Content), out dfund3);
            // Labels 9, 4, and 8 are running totals. Each adds the newly computed values to the
            // figures already shown in labels 1, 2, and 3.
            ctxtCroc_9.Content = (dTot1 + dtot).ToString("0,0.00;-0,0.00; ", CultureInfo.InvariantCulture);
            ctxtCroc_4.Content = (dfund2 + dfund1).ToString("0,0.00;-0,0.00; ", CultureInfo.InvariantCulture);
            ctxtCroc_8.Content = (dfund3 + dtot + dfund1).ToString("0,0.00;-0,0.00; ", CultureInfo.InvariantCulture);
        }
        #endregion


        #region Dropdownload
        /// <summary>
        /// Each call creates a new client and attaches the completion handler. The handler detaches
        /// itself, so one call gives one response.
        /// </summary>
        private void FillViewData()
        {

            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getPreFinancialYearCompleted += new EventHandler<FenraTo.MainReportProxy.getPreFinancialYearCompletedEventArgs>(mClient_getPreFinancialYearCompleted);
            mClient.getPreFinancialYearAsync("");
            IsLoading = true;
        }

        private void mClient_getPreFinancialYearCompleted(object sender, FenraTo.MainReportProxy.getPreFinancialYearCompletedEventArgs e)
        {
            try
            {
                // The handler is detached first, so a later FillViewData on a new client doesn't
                // leave this one handling further events.
                mClient.getPreFinancialYearCompleted -= mClient_getPreFinancialYearCompleted;
                IsLoading = false;
                List<ListContainer> container;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out container))
                {
                    listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(container[0].ListItem);
                    if (listFinyear != null && listFinyear.Count > 0)
                    {
                        // num[0] assumes the current company's financial year is in the returned
                        // list. If it isn't, the resulting exception is caught and logged, and the
                        // combo keeps its items but gets no dates.
                        List<GetSetupParameters> num = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();
                        cboFinyear.ItemsSource = listFinyear;
                        cboFinyear.SelectedItem = num[0].CFaYear;

                        cboFinyear.EditValue = CurrentCompany.FinancialYear;
                        // The start and end dates are kept as dd/MM/yyyy strings, not as DateTime
                        // values.
                        DfinancialStartdate = num[0].DFinancialStartDate.ToString("dd/MM/yyyy");
                        DfinancialEnddate = num[0].DFinancialEndDate.ToString("dd/MM/yyyy");
                    }
                }
            }

            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion


        /// <summary>
        /// Resets tcSelect and builds the twelve selectable report lines. Str1 is the label and
        /// Str2 the column code. Lines without Str2 have no code, so selecting them adds nothing
        /// filltab can match. Saved defaults are loaded only after the list is bound.
        /// </summary>
        private void FillDetail()
        {
            tcSelect = string.Empty;


            lstselect = new List<tblld>();

            lstselect.Add(new tblld { Str1 = "Total of day end balance in all Client Bank Accounts ( In Rs.)", Str2 = "NCLTOTALBALANCE" });
            lstselect.Add(new tblld { Str1 = "Collateral deposited with Clearing Corporations in form of Cash and Cash Equivalents (In Rs.)" });
            lstselect.Add(new tblld { Str1 = "Collateral deposited with clearing member in form of Cash and Cash Equivalents (In Rs.)" });
            lstselect.Add(new tblld { Str1 = "Total Credit Balance of all clients ( In Rs.)", Str2 = "NCREDITORS" });
            lstselect.Add(new tblld { Str1 = "Total Debit Balance of all clients ( In Rs.)", Str2 = "NDEBTORS" });
            lstselect.Add(new tblld { Str1 = "Value of own securities deposited as collateral with Clearing corporation  ( In Rs.)" });
            lstselect.Add(new tblld { Str1 = "Value of Own Securities Deposited as Collateral with Clearing Member  ( In Rs.)" });
            lstselect.Add(new tblld { Str1 = "Value of Non funded portion of the Bank Guarantee  ( In Rs.)" });
            lstselect.Add(new tblld { Str1 = "Proprietary margin Obligation  ( In Rs.)" });
            lstselect.Add(new tblld { Str1 = "Margin utilized for positions of Credit Balance Clients  ( In Rs.)", Str2 = "NFOCLIENTMARGINUSED" });
            lstselect.Add(new tblld { Str1 = "Free/unblocked  Collateral deposited with Clearing corporation ( In Rs.)", Str2 = "NEXCHCMUNUSED" });
            lstselect.Add(new tblld { Str1 = "Free/unblocked  Collateral deposited with Clearing Member ( In Rs.)" });
            cboselect.ItemsSource = lstselect;
            cboselect.DisplayMember = "Str1";
            cboselect.ValueMember = "Str2";
            GetFormDefaultSettings();

        }

        private void leOtherChrg_PopupClosed(object sender, ClosePopupEventArgs e)
        {

        }

        /// <summary>
        /// Lists exchanges as code and name text and selects the first one.
        /// </summary>
        private void getCommodity()
        {
            lnCommodity = 0;
            cboExch.Items.Add("B: BSE");
            cboExch.Items.Add("N: NSE");
            cboExch.Items.Add("M: CALTATRA");
            cboExch.Items.Add("X: NCDX");
            cboExch.Items.Add("MC: MCXC");
            cboExch.Items.Add("Z: NMCE");
            cboExch.Items.Add("E: ICEX");
            cboExch.SelectedIndex = 0;
            // The handler is attached after SelectedIndex is set, so the initial selection does
            // not trigger cboExch_SelectedIndexChanged.
            cboExch.SelectedIndexChanged += cboExch_SelectedIndexChanged;
            dtxtRecon.Focus();
        }
        #region ZoomGrid
        /// <summary>
        /// Rebuilds _Ang from the comma-separated codes in tcSelect. Each known code adds its tab
        /// indexes and calls FunBankSumParam once. Unknown codes, including the single empty string
        /// from an empty tcSelect, are ignored. Indexes can repeat: "NCREDITORS,NDEBTORS" gives [2,
        /// 3, 2, 4].
        /// </summary>
        private void filltab()
        {
            string[] _Tcking = tcSelect.Split(new char[] { ',' });
            _Ang = new List<int>();
            foreach (string txckSac in _Tcking)
            {
                if (txckSac == "NCREDITORS")
                {
                    _Ang.Add(2);
                    _Ang.Add(3);
                    FunBankSumParam(txckSac);
                }
                if (txckSac == "NDEBTORS")
                {
                    _Ang.Add(2);
                    _Ang.Add(4);
                    FunBankSumParam(txckSac);
                }
                if (txckSac == "NEXCHCMUNUSED")
                {
                    _Ang.Add(5);
                    _Ang.Add(6);
                    FunBankSumParam("NEXCHCMUNUSED");
                }
                if (txckSac == "NCLTOTALBALANCE")
                {
                    _Ang.Add(7);
                    FunBankSumParam("NCLTOTALBALANCE");
                }
                if (txckSac == "NFOCLIENTMARGINUSED")
                {
                    _Ang.Add(8);
                    FunBankSumParam("NFOCLIENTMARGINUSED");
                }
            }
        }
        #endregion

        /// <summary>
        /// CheckRole
        /// </summary>
        private void CheckRole()
        {
            // Role details are requested only for these six options. Every other option sends no
            // request and gets no handler.
            if (tcOption.Equals("brSegregatio2974") || tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2976") || tcOption.Equals("brSegregatio2977") || tcOption.Equals("brSegregatio2980") || tcOption.Equals("brSegregatio2996"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                // tcOption equals at most one of these codes, so each call sends a single request
                // with the role key for its option.
                if (tcOption.Equals("brSegregatio2974"))
                    mOptionHistory.GetRolesDetailsAsync("SEGCASHCOLLTRNSFER", "", "");
                if (tcOption.Equals("brSegregatio2975"))
                    mOptionHistory.GetRolesDetailsAsync("SEGCASHCOLLWITHDRAW", "", "");
                if (tcOption.Equals("brSegregatio2976"))
                    mOptionHistory.GetRolesDetailsAsync("SEGOTHERCOLLTRANSFER", "", "");
                if (tcOption.Equals("brSegregatio2977"))
                    mOptionHistory.GetRolesDetailsAsync("SEGOTHERCOLLWITHDRAW", "", "");
                if (tcOption.Equals("brSegregatio2980"))
                    mOptionHistory.GetRolesDetailsAsync("SAVEDFUNDRETAINED", "", "");
                if (tcOption.Equals("brSegregatio2996"))
                    mOptionHistory.GetRolesDetailsAsync("COMMONSEGALLOCATION", "", "");
            }
        }


    }
}
