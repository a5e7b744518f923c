using AppControls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.PdfViewer;
using DevExpress.XtraPrinting;
using Model;
using System.Windows;
using System.Windows.Controls;


namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for BankRecoSummary.xaml
    /// </summary>
    public partial class BankRecoSummary : BaseControl
    {
        #region Global variable
        /// <summary>
        /// Field default applies, so lnCommodity reads 0 until something assigns it. Code that
        /// treats it as a count or flag must accept 0 as the starting state.
        /// </summary>
        int lnCommodity;
        /// <summary>
        /// All three are strings, not DateTime, and start as null. Anything that parses or compares
        /// them must handle null first, and text comparison orders by character, not by date.
        /// </summary>
        string PreFinancialYear, DfinancialStartdate, DfinancialEnddate;
        #endregion

        #region Written from the callers (the screen's own members were lost with its pieces)

        /// <summary>
        /// Menu numbers of the options, as the option-history calls report them: the number each
        /// menu id ends in.
        /// </summary>
        private enum AddonControl
        {
            brbankreco1675 = 1675,
            brSEBIInspec2623 = 2623,
            brSEBIInspec2624 = 2624,
            brSEBIInspec2627 = 2627,
            brSEBIInspec2632 = 2632,
            brSEBIInspec2633 = 2633,
            brSEBIInspec2634 = 2634,
            brSEBIInspec2665 = 2665,
            brSEBIInspec2692 = 2692,
            brBranchHOBr2722 = 2722,
            brfamcomp2724 = 2724,
            brFirmBroker2729 = 2729,
            brBranchHOBr2734 = 2734,
            brSEBIInspec2753 = 2753,
            brSegregatio2996 = 2996
        }

        /// <summary>
        /// Called after the option is set and on every refresh. The grids' report codes are set by
        /// the constructor for each option; what this step added was lost with the pieces.
        /// </summary>
        private void GenerateReportCode()
        {
        }

        /// <summary>
        /// Completion of getBankrecoSummaryDetails (refresh, selection, print and save runs). The
        /// screen's own handler, which spread the reply over the option's grids, was lost; this one
        /// ends the wait, reports errors and a save, and shows the reply's first list in the
        /// summary grid.
        /// </summary>
        private void mClient_getBankrecoSummaryDetailsCompleted(object sender, FenraTo.MainReportProxy.getBankrecoSummaryDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            string userState = System.Convert.ToString(e.UserState);
            // Selection runs share one client: it is detached when the last of them has answered.
            if (_CalledHistory != null)
                _CalledHistory.Remove(userState);
            if (_CalledHistory == null || _CalledHistory.Count == 0)
                mClient.getBankrecoSummaryDetailsCompleted -= mClient_getBankrecoSummaryDetailsCompleted;
            System.Collections.Generic.List<ListContainer> container;
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && DeCompressor.Execute(e.Result, out container))
            {
                if (userState == "Save")
                    AppControls.MessageHelper.Show("Saved Successfully");
                else if (container != null && container.Count > 0)
                    grdBankRecoSum.ItemsSource = DeCompressor.Execute<System.Collections.Generic.List<BankrecoSummarySC>>(container[0].ListItem);
            }
        }

        /// <summary>
        /// Row double-click of the report grids. The zoom it opened was lost with the pieces.
        /// </summary>
        private void dgvBankRecoSummary_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
        }

        /// <summary>
        /// Output choice of the print window: copies only for the printer, a file name only for a file.
        /// </summary>
        private void cboSlctOtput_SelectedIndexChangedHandler(object SelectedRecord)
        {
            string output = System.Convert.ToString(cboSlctOtput.SelectedItem);
            cboSlctOtput.IsEnableFileName = output == "File";
            cboSlctOtput.ReadOnlyTextFile = output != "File";
            spnNosCopy.ReadOnlySpinNOCopies = output != "Printer" && output != "File";
        }

        /// <summary>
        /// Entire-firm box: the firm list is chosen from only when it is not ticked.
        /// </summary>
        private void CheckEdit_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (sender == chkFirm)
                cbcFirm.IsEnabled = chkFirm.IsChecked != true;
        }

        /// <summary>
        /// Report type: the segment and daily exchange columns show at exchange level only, as the
        /// constructor sets them from the type's first value.
        /// </summary>
        private void Report_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            ColSeg.Visible = ColDailyExch.Visible = cboRepoTyp.Text.Equals("Exchange Level");
        }

        /// <summary>
        /// The dates lie within the financial year (the year chosen, for brbankreco1675), as the
        /// refresh checks them.
        /// </summary>
        private void dtxtRecon_LostFocus(object sender, ValidationEventArgs e)
        {
            e.IsValid = tcOption != null && tcOption.Equals("brbankreco1675")
                ? Helper.DateCheck((DateEdit)sender, DfinancialStartdate, DfinancialEnddate, (Control)sender)
                : Helper.DateCheck((DateEdit)sender, CurrentCompany.FinStartdate, CurrentCompany.Enddate, (Control)sender);
        }

        private void dtxtRev_Validate(object sender, ValidationEventArgs e)
        {
            e.IsValid = Helper.DateCheck((DateEdit)sender, CurrentCompany.FinStartdate, CurrentCompany.Enddate, (Control)sender);
        }

        private void dtxtTran_Validate(object sender, ValidationEventArgs e)
        {
            e.IsValid = Helper.DateCheck((DateEdit)sender, CurrentCompany.FinStartdate, CurrentCompany.Enddate, (Control)sender);
        }

        /// <summary>
        /// The selection's value codes (lstselect's Str2), comma-separated, are what filltab and
        /// the selection runs read from tcSelect.
        /// </summary>
        private void cboselect_Validate(object sender, ValidationEventArgs e)
        {
            System.Collections.IEnumerable values = cboselect.EditValue as System.Collections.IEnumerable;
            tcSelect = values == null || cboselect.EditValue is string ? System.Convert.ToString(cboselect.EditValue)
                : string.Join(",", System.Linq.Enumerable.Cast<object>(values));
        }

        /// <summary>
        /// Financial year chosen (brbankreco1675): its start and end bound the reconciliation date.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            GetSetupParameters year = listFinyear == null ? null : System.Linq.Enumerable.FirstOrDefault(listFinyear, p => p.CFaYear == System.Convert.ToString(cboFinyear.EditValue));
            if (year == null)
                return;
            PreFinancialYear = year.CFaYear;
            DfinancialStartdate = year.DFinancialStartDate.ToString("dd/MM/yyyy");
            DfinancialEnddate = year.DFinancialEndDate.ToString("dd/MM/yyyy");
        }

        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            DeCompressor.ErrorHandle(e.Error);
        }

        private void _MainReportProxy_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error);
        }

        /// <summary>
        /// Print: the output choice (biPrintPropertiesView) in a window; its OK runs the report.
        /// </summary>
        private void BtnBasic_PrintClick()
        {
            loSlipBookPrint = new BaseDXWindow();
            loSlipBookPrint.Title = "Output Selection";
            loSlipBookPrint.Content = biPrintPropertiesView;
            loSlipBookPrint._CurrActionControl = BasicButtons;
            loSlipBookPrint.ShowDialog();
        }

        private void BasicButtons_OkClick()
        {
            loSlipBookPrint.Close();
            _Ang = new System.Collections.Generic.List<int>();
            _Ang.Add(1);
            FunBankSumParam("Print");
        }
        #endregion

    }
}
