/*
 * Shows a print-options dialog for the client dashboard and, on OK, exports the chosen dashboard
 * reports as a PDF. PrintClick builds a BillPrintOption control, hides its client, company and
 * report-output groups, fills its report list and client code, and hosts it in a modal
 * BaseDXWindow. The OK handler reads the selection back from that same control through the shared
 * usrBillPrintOption and dxWindow fields, so PrintClick must run first. The handler then records
 * the options in _PrintOptionsSC and starts PDF generation with the IsLoading flag raised.
 */
using AppControls;
using DevExpress.XtraPrinting;
using TalteTra;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    /// <summary>
    /// Interaction logic for DashBorad.xaml
    /// </summary>
    public partial class DashBorad : BaseControl
    {
        private void PrintClick()
        {
            usrBillPrintOption = new BillPrintOption(" ");
            usrBillPrintOption.Loaded += (Src, ex) =>
            {
                // The output list is narrowed only once the control has loaded, dropping the
                // WindowPreview, Email, DosPreview, Printer and File entries from the ComboFill
                // resource list so that only the remaining outputs can be picked.
                this.usrBillPrintOption.ccboOutput.ItemsSource = ((PrintComboSC)usrBillPrintOption.Resources["ComboFill"]).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.WindowPreview.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString() && Z.CValueMember != PrintOutputSC.DosPreview.ToString() && Z.CValueMember != PrintOutputSC.Printer.ToString() && Z.CValueMember != PrintOutputSC.File.ToString()).ToList();
                
            };
           
            if (!CurrentUser.OleClass)
                usrBillPrintOption.navPrintOk.ShowWhatsApp = true;
            usrBillPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
             usrBillPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;

            usrBillPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            // The chained assignment makes both the dashboard group and the UDS client group
            // visible.
            usrBillPrintOption.lytDashBoard.Visibility = usrBillPrintOption.lytUDSCl.Visibility = Visibility.Visible;

            // SelCri2 is rebuilt on every call, so the report list always holds these fifteen
            // criteria in this order; the indexes below depend on that order.
            SelCri2 = new List<GetMarRiskMonitor>();
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "Financial Statement"});
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "Today Trades"});
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "Ultimate Delivery Status" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "Beneficiary Holding"});
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "Global Report Cash" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "Global Report Derivative" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "Cash+Derivatives+Finance Portfolio" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "NSDL Holding" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "NSDL Instruction" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "NSDL Statement" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "NSDL Ledger" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "CDSL Holding" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "CDSL Instructions" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "CDSL Statement" });
            SelCri2.Add(new GetMarRiskMonitor() { Criteria = "CDSL Ledger" });
                 
            usrBillPrintOption.cboSelectionCriteria.DisplayMember = "Criteria";
            usrBillPrintOption.cboSelectionCriteria.ValueMember = "Criteria";
            usrBillPrintOption.cboSelectionCriteria.ItemsSource =SelCri2;
            // All fifteen entries are preselected, so every report is included unless the user
            // clears some.
            usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[0]);
            usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[1]);
            usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[2]);
  usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[3]);
  usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[4]);
  usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[5]);
  usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[6]);
  usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[7]);
  usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[8]);
    usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[9]);
  usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[10]);
  usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[11]);
  usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[12]);
  usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[13]);
    usrBillPrintOption.cboSelectionCriteria.SelectedItems.Add(SelCri2[14]);
            
            // The lookup text wins; the account code is used only when the lookup is blank. For
            // example, an empty lookup with account code "A1" gives "A1", and if both are blank
            // the empty text is kept.
            string clientCode = this.lkpClientCode.Text;
            if (string.IsNullOrWhiteSpace(clientCode) &&
                !string.IsNullOrWhiteSpace(txtAccCode.Text))
                clientCode = txtAccCode.Text;

            usrBillPrintOption.ctxtUdsCl.Text = clientCode;
            usrBillPrintOption.ctxtFilename.Text = "DashBoard PDF";
            usrBillPrintOption.ccboOutput.Focus();

            // The window opens at the top-left corner without keeping its position, and navPrintOk
            // is set as its action control.
            dxWindow = new BaseDXWindow()
            {
                _CurrActionControl = usrBillPrintOption.navPrintOk,
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.Slide,
                Title = this.Title,
                Content = usrBillPrintOption
            };

            usrBillPrintOption.OkClickEvent += usrBillPrintOption_OkClickEvent;
            // ShowDialog blocks until the window closes, and the OK handler runs while it is open.
            dxWindow.ShowDialog();
            dxWindow.Closed += dxBillPrint_Closed;
        }

        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            usrBillPrintOption = null;
            dxWindow.Content = null;
            dxWindow.Close();
        }
      
        private void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            // The sender must be a PrintOptionsSC, otherwise this cast throws.
            _PrintOptionsSC = (PrintOptionsSC)sender;
            dxWindow.Content = null;
            dxWindow.Close();
            // Only output index 0 maps to "Export To PDF"; any other index gives an empty string,
            // so the later branch just clears the loading flag.
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Export To PDF" : "";
            
            if (_PrintOptionsSC.PrintOption != null)
            {
                IsLoading = true;

                // An empty combo text means no report is selected. The loading flag is cleared
                // before the message so the indicator does not stay on.
                if (string.IsNullOrWhiteSpace(usrBillPrintOption.cboSelectionCriteria.Text))
                {
                    IsLoading = false;
                    MessageHelper.Show("No Report Selected");
                }
                
                
                else
                {
                    if (_PrintOptionsSC.OutputIndex == 0)
                    {
                        // GetCDSLClosingDate22 runs before the report text is stored, and
                        // generatePdf receives the same combo text that is saved in
                        // objTodayTrd.tcReportPDF.
                        GetCDSLClosingDate22();
                        objTodayTrd.tcReportPDF = usrBillPrintOption.cboSelectionCriteria.Text;
                        generatePdf(objTodayTrd.tcReportPDF);
                    }
                    else
                        IsLoading = false;
                }
            }
        }
    }
}
