/*
 * Shows a client's NBFC fund control sheet, fetched from the data service, as a stock grid plus a
 * block of summary fields. The constructor builds the grid columns once. CommandRefresh clears the
 * view, marks the tab as waiting and starts an async Nbfcctrl call using the public client code
 * and date fields, so callers set those first. The completion handler frees the tab, ignores
 * replies from an older proxy and unpacks a two-item container: item 0 feeds the summary layout
 * and item 1 the grid rows. Dispose aborts the pending call and tears down bindings, editors and
 * layout.
 */
using System;
using System.Windows;
using System.Windows.Data;
using AppControls;
using System.Collections.Generic;
using System.Windows.Controls;

using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.LayoutControl;
using FenraTo.QuanevoData.ClientwiseDetails.DashBoard;
using Model;
using FenraTo.QueryDataProxy;
using System.ServiceModel;

namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    public partial class NBFCFund : BaseControl, IBaseControl
    {
        #region Member Variables
        /// <summary>
        /// Holds the proxy of the latest refresh; the completion handler compares the sender
        /// against it so only the newest reply is displayed.
        /// </summary>
        QuanevoDataServiceClient _QuanevoProxy = null;
        /// <summary>
        /// Static, so one delegate is shared by every instance, and Dispose setting it to null
        /// stops indicator updates for all of them.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;
        /// <summary>
        /// Passed unchanged to the service on each refresh, like the three dates below, which
        /// default to the construction time.
        /// </summary>
        public string tcClientcode = string.Empty;
        public DateTime tdPoadate = DateTime.Now;
        public DateTime tdFinancedate = DateTime.Now;
        public DateTime tdMarketdate = DateTime.Now;
        #endregion

        #region Constructor
        public NBFCFund()
        {
            InitializeComponent();
            GridColumGenerator();
        }
        #endregion

        #region Method
        public void GridColumGenerator()
        {
            SearchBox ObjColGen = new SearchBox();
            // These six strings are parallel: the nth segment of each describes the same column,
            // so all must keep 19 segments in the same order. For example, segment 3 is caption
            // "Qty", field NQUANTITY, width 90, type N, shown Y, summary Y.
            string ColName = "Scrip Code|Scrip Name|Qty|NBFC Eligible|Market Rate|Val Factor|Sec. Firm's Approved Stock|Sec. Firm's Unapproved Stock|Approved Collateral Stock|Unapproved Collateral Stock|NBFC Firm's Approved Stock|NBFC Firm's Unapproved Stock|Approved NBFC Collateral Stock|Unapproved NBFC Collateral Stock|Approved POA Stock|Unapproved POA Stock|Total Approved Stock |Total Unapproved Stock |Total Stock ";
            string ColData = "CCLIENTCODE|CCLIENTNAME|NQUANTITY|cNbfceligible|NMARKETRATE|NVALFACTOR|NSECAPPBENSTK|NSECUNAPPBENSTK|NAPPROVEDCOLLAT|NUNAPPROVEDCOLLAT|NNBFCSECAPPBENSTK|NNBFCSECUNAPPBENSTK|NNBFCAPPROVEDCOLLAT|NNBFCUNAPPROVEDCOLLAT|NCLIAPPPOASTOCK|NCLIUNAPPPOASTK|NTOTALAPPSTK|NTOTALUNAPPSTK|NTOTALSTK";
            string ColWidth = "100|175|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
            string ColType = "C|C|N|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
            string ColShow = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            // Y marks summarized columns; the code, name, eligibility flag, market rate and val
            // factor columns have no summary.
            string ColSummary = "N|N|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            ObjColGen.Generate(ColName, ColData, ColShow, ColWidth, ColType, ColSummary, grdNBFCStk, "", false, "", "");

        }

        public void CommandRefresh()
        {
            // Blanks the grid and binds an empty summary object, so the previous client's figures
            // are not shown while the call is pending.
            grdNBFCStk.ItemsSource = null;
            lytNBFC.DataContext = new ModNBFCControlSheetSC();
            if (UpdateTabIndicator != null) UpdateTabIndicator(DashBoardForms.NBFCFund, PageStatus.Waiting);
            int piFlag = 0;
            int piType = 0;
            string pcType = "";
            int piSalCust = 0;
            // Each refresh creates a new proxy and overwrites the field; an older proxy stays
            // subscribed until its own reply arrives and the handler unhooks it.
            _QuanevoProxy = ServiceFactory.CreateQuanevoDataClient();
            _QuanevoProxy.NbfcctrlCompleted += new EventHandler<NbfcctrlCompletedEventArgs>(_QuanevoProxy_NbfcctrlCompleted);
            _QuanevoProxy.NbfcctrlAsync(piFlag, piType, pcType, tdPoadate, tdFinancedate, tdMarketdate, piSalCust, tcClientcode);
        }

        void _QuanevoProxy_NbfcctrlCompleted(object sender, NbfcctrlCompletedEventArgs e)
        {
            // The tab is freed before any check, so stale, failed and ignored replies all clear
            // the waiting state.
            if (UpdateTabIndicator != null) UpdateTabIndicator(DashBoardForms.NBFCFund, PageStatus.Free);
            QuanevoDataServiceClient loSender = sender as QuanevoDataServiceClient;
            // Unhooks from the sender rather than the field, so superseded proxies are detached as
            // well.
            if (loSender != null) loSender.NbfcctrlCompleted -= new EventHandler<NbfcctrlCompletedEventArgs>(_QuanevoProxy_NbfcctrlCompleted);
            // A reply from a proxy that a later refresh replaced is discarded here.
            if (loSender != _QuanevoProxy) return;
            // A missing-NBFC-firm error, matched case-insensitively, returns quietly and leaves
            // the cleared grid and empty summary in place.
            if (e.Error != null && e.Error.Message.ToLower().Contains("nbfc firm has not been created")) return;
            List<ListContainer> loFundContainer = null;
            List<ModNBFCControlSheetSC> loTotal = new List<ModNBFCControlSheetSC>();
            // The body runs only when both calls return true; otherwise the view stays as
            // CommandRefresh left it.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loFundContainer, true))
            {
                // Grid rows come from the second container, so the result must hold at least two
                // items.
                grdNBFCStk.ItemsSource = DeCompressor.Execute<List<ModNBFCControlSheetSC>>(loFundContainer[1].ListItem);

                #region Top Detail DataContext

                loTotal = DeCompressor.Execute<List<ModNBFCControlSheetSC>>(loFundContainer[0].ListItem);
                // Only the first summary row is bound; a null or empty list keeps the blank object
                // set during refresh.
                if (loTotal != null && loTotal.Count > 0) lytNBFC.DataContext = loTotal[0];
                #endregion
            }
        }

        public string GetTitle()
        {
            return "Dash Board";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {
            if (_QuanevoProxy != null)
            {
                // Unhooked before Abort so no reply is handled after disposal.
                _QuanevoProxy.NbfcctrlCompleted -= new EventHandler<NbfcctrlCompletedEventArgs>(_QuanevoProxy_NbfcctrlCompleted);
                _QuanevoProxy.Abort();
                _QuanevoProxy = null;
            }
            UpdateTabIndicator = null;
            tcClientcode = null;
            
            #region Layout
            lytGrp1.Children.Clear();
            lytGrp1 = null;

            lytGrp2.Children.Clear();
            lytGrp2 = null;

            lytGrp3.Children.Clear();
            lytGrp3 = null;

            lytGrp4.Children.Clear();
            lytGrp4 = null;

            lytNBFC.Children.Clear();
            lytNBFC = null;
            #endregion

            #region Textbox
            // Bindings are removed first so that nulling Text, Mask and EditValue below changes
            // only the editors, not a bound source object.
            BindingOperations.ClearBinding(cTxtTotExp, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(cTxtAppExp, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(cTxtTotStk, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(cTxtUnAppStk, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(cTxtTotApp, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(cTxtOSLoan, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(cTxtLoanUtl, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(cTxtIntAmt, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(cTxtTotLmt, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(cTxtCashMar, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(cTxtSecLedBal, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);

            cTxtSecLedBal.Text = null; cTxtSecLedBal.Mask = null; cTxtSecLedBal.EditValue = null;
            cTxtSecLedBal = null;

            cTxtTotLmt.Text = null; cTxtTotLmt.Mask = null; cTxtTotLmt.EditValue = null;
            cTxtTotLmt = null;

            cTxtCashMar.Text = null; cTxtCashMar.Mask = null; cTxtCashMar.EditValue = null;
            cTxtCashMar = null;

            cTxtLoanUtl.Text = null; cTxtLoanUtl.Mask = null; cTxtLoanUtl.EditValue = null;
            cTxtLoanUtl = null;

            cTxtIntAmt.Text = null; cTxtIntAmt.Mask = null; cTxtIntAmt.EditValue = null;
            cTxtIntAmt = null;

            cTxtTotApp.Text = null; cTxtTotApp.Mask = null; cTxtTotApp.EditValue = null;
            cTxtTotApp = null;

            cTxtOSLoan.Text = null; cTxtOSLoan.Mask = null; cTxtOSLoan.EditValue = null;
            cTxtOSLoan = null;

            cTxtTotStk.Text = null; cTxtTotStk.Mask = null; cTxtTotStk.EditValue = null;
            cTxtTotStk = null;

            cTxtUnAppStk.Text = null; cTxtUnAppStk.Mask = null; cTxtUnAppStk.EditValue = null;
            cTxtUnAppStk = null;

            cTxtTotExp.Text = null; cTxtTotExp.Mask = null; cTxtTotExp.EditValue = null;
            cTxtTotExp = null;

            cTxtAppExp.Text = null; cTxtAppExp.Mask = null; cTxtAppExp.EditValue = null;
            cTxtAppExp = null;

            lyStk.Children.Clear();
            lyStk = null;
            #endregion

            #region Grid
            if (grdNBFCStk != null)
            {
                grdNBFCStk.DataContext = null;
                // Summaries and columns are removed, so this grid would need GridColumGenerator
                // again before it could be reused.
                grdNBFCStk.TotalSummary.Clear();
                grdNBFCStk.GroupSummary.Clear();
                grdNBFCStk.ItemsSource = null;
                grdNBFCStk.Columns.Clear();
            }
            vwNBFCStk = null;
            grdNBFCStk = null;
            #endregion

            // The root is emptied last, after its nested groups and controls have been cleared.
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;

        }
        #endregion
    }
}
