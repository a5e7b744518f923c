/*
 * Handles grid edits, key presses, file upload callbacks, criteria selection and print setup for
 * the transaction book control, branching throughout on the OptionType string. Cell edits for two
 * option types check three sale quantities against a retained quantity. The Space key toggles a
 * row's ROWSTATE. Upload events forward or report their results. PrintClick maps OptionType to a
 * title and file name, trims a print option form and shows it modally. The methods share
 * OptionType, grdTrnBook, IsLoading, mClient, _Title, dxBillPrint and usrPrintOption.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows;
using FenraTo.MainReportProxy;
using System.Windows.Input;
using System.ServiceModel;
using AppControls;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Controls;
using System.Reflection;
using MainsReport = FenraTo.MainReports;
using Model;

namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : BaseControl
    {
        /// <summary>
        /// Validates only for brDematStock829 and brVallanWise294. Each branch computes the same
        /// sum and differs only in the column it refocuses, so the first nonzero field of
        /// NSALEQTY1..3 decides. Example: NRETAINQTY 100 with quantities 0, 60 and 50 sums to 110.
        /// The first field is zero and is skipped, so focus goes to NSALEQTY2. A sum equal to the
        /// limit passes, and a row with all three zero is never checked.
        /// </summary>
        private void tblTrnBook_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (OptionType.Equals("brDematStock829") || OptionType.Equals("brVallanWise294"))
            {
                // The as-cast gives null for any other row type, and then the handler does
                // nothing.
                var EntryPhysicalRetention = e.Row as Model.ModAutoholdsettlSC;

                if (EntryPhysicalRetention != null)
                {
                    if (EntryPhysicalRetention.NSALEQTY1 != 0)
                    {
                        double Accsum = EntryPhysicalRetention.NSALEQTY1 + EntryPhysicalRetention.NSALEQTY2 + EntryPhysicalRetention.NSALEQTY3;
                        if (Accsum > EntryPhysicalRetention.NRETAINQTY)
                        {
                            MessageHelper.Show("Total Retention Quantity exceeds Limit Permitted", "Retention Problem", grdTrnBook);
                            // Moving to the offending column and reopening its editor lets the
                            // user correct it at once. The return keeps the message from showing
                            // twice for one edit.
                            grdTrnBook.CurrentColumn = grdTrnBook.Columns["NSALEQTY1"];
                            grdTrnBook.View.ShowEditor();
                            return;
                        }
                    }
                    if (EntryPhysicalRetention.NSALEQTY2 != 0)
                    {
                        double Accsum = EntryPhysicalRetention.NSALEQTY1 + EntryPhysicalRetention.NSALEQTY2 + EntryPhysicalRetention.NSALEQTY3;

                        if (Accsum > EntryPhysicalRetention.NRETAINQTY)
                        {
                            MessageHelper.Show("Total Retention Quantity exceeds Limit Permitted", "Retention Problem", grdTrnBook);
                            grdTrnBook.CurrentColumn = grdTrnBook.Columns["NSALEQTY2"];
                            grdTrnBook.View.ShowEditor();
                            return;
                        }
                    }
                    if (EntryPhysicalRetention.NSALEQTY3 != 0)
                    {
                        double Accsum = EntryPhysicalRetention.NSALEQTY1 + EntryPhysicalRetention.NSALEQTY2 + EntryPhysicalRetention.NSALEQTY3;
                        if (Accsum > EntryPhysicalRetention.NRETAINQTY)
                        {
                            MessageHelper.Show("Total Retention Quantity exceeds Limit Permitted", "Retention Problem", grdTrnBook);
                            grdTrnBook.CurrentColumn = grdTrnBook.Columns["NSALEQTY3"];
                            grdTrnBook.View.ShowEditor();
                            return;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Only for brMainReport2317, and only when the chkImage cell becomes true. It starts an
        /// asynchronous fetch keyed by the row's transaction date and client code. The result is
        /// handled by mClient_getImageSEBICompleted.
        /// </summary>
        private void tblFlushOutClient_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (OptionType == "brMainReport2317")
            {
                if (e.Row != null)
                {
                    if (e.Cell.Property == "chkImage")
                    {
                        // The value is unboxed as bool, so the cell must hold a boolean.
                        // Unchecking sends no request.
                        if ((bool)e.Cell.Value)
                        {

                            var CurrentrowC = e.Row as ModSebiFlushClient;
                            // IsLoading is raised before the call so the control shows as busy
                            // until the completion handler runs.
                            IsLoading = true;
                            // A new client is created and a handler attached on every check, so
                            // each request has its own completion subscription.
                            mClient = ServiceFactory.CreateMainReportsClient();
                            mClient.getImageSEBICompleted += new EventHandler<getImageSEBICompletedEventArgs>(mClient_getImageSEBICompleted);
                            mClient.getImageSEBIAsync(CurrentrowC.dTransactiondate, CurrentrowC.cClientcode, null);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Space toggles the marking of the current row. It does nothing when the grid has no items
        /// source.
        /// </summary>
        private void grdTrnBook_KeyDown(object sender, KeyEventArgs e)
        {
            if (grdTrnBook.ItemsSource != null)
            {
                if (e.Key == Key.Space)
                {
                    if (OptionType == "brMarginPled2937")
                    {
                        List<Model.getotpnonconfirmationsqoff> _GetChkDebit = new List<Model.getotpnonconfirmationsqoff>();
                        _GetChkDebit = grdTrnBook.ItemsSource as List<Model.getotpnonconfirmationsqoff>;
                        Model.getotpnonconfirmationsqoff _CheckSelect = grdTrnBook.CurrentItem as Model.getotpnonconfirmationsqoff;
                        // Both "U" and "UA" count as marked, so Space returns either to "A". Any
                        // other state, including "A", becomes "U".
                        if (_CheckSelect.ROWSTATE == "U" || _CheckSelect.ROWSTATE == "UA")
                        {
                            _CheckSelect.ROWSTATE = "A";
                            return;
                        }
                        _CheckSelect.ROWSTATE = "U";
                    }
                    else
                    {
                        // For the other option types, the row is read as modDeleteStockTransfer.
                        // Marking sets ROWSTATE "U" with CDELETEFLAG "Y", and unmarking restores
                        // "A" with a single-space flag.
                        Model.modDeleteStockTransfer _CheckSelect1 = grdTrnBook.CurrentItem as Model.modDeleteStockTransfer;
                        if (_CheckSelect1.ROWSTATE == "U")
                        {
                            _CheckSelect1.ROWSTATE = "A";
                            _CheckSelect1.CDELETEFLAG = " ";
                        }
                        else
                        {
                            _CheckSelect1.ROWSTATE = "U";
                            _CheckSelect1.CDELETEFLAG = "Y";
                        }
                    }
                }
            }
        }

        private void ctxtFile_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            // UploadFile runs for every option type, but only two of them copy the returned full
            // file name into ctxtFile.
            string Fullfilename = UploadFile();
            if (OptionType == "brGeneralDed1746" || OptionType == "brCorporateB2678")
            {
                string Fname = Fullfilename;
                ctxtFile.Text = Fname;
            }
        }

        private void UploadVar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
            }
        }

        private void UploadVar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // The handler detaches itself before showing the error. Later UploadVar errors are not
            // reported here unless it is attached again.
            UploadVar.UploadError -= new EventHandler<UploadErrorEventArgs>(UploadVar_UploadError);
            MyMessageHelper.ShowError(e.Message);
        }

        /// <summary>
        /// The upload result is forwarded to UploadedSuccessfully when a listener is set. Any exception from the
        /// listener is logged and not rethrown, so it never reaches the upload control.
        /// </summary>
        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                if (UploadedSuccessfully != null)
                {
                    UploadedSuccessfully(sender, e);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Clearing IsLoading ends the busy state when an upload fails, then the message is
            // shown.
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }



        /// <summary>
        /// The branches are tested in order against the combined display text. When both Gross
        /// Payin entries appear, the selection is rebuilt as SelCri[0] and SelCri[1]. Otherwise
        /// Beneficiary Transfer, then POA Transfer, each reduce it to a single item. Example: text
        /// holding both "POA Transfer" and "Beneficiary Transfer" ends with only SelCri[2].
        /// </summary>
        private void cboAutoall_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboAutoall.Text.Contains("CDSL Gross Payin") && cboAutoall.Text.Contains("NSDL Gross Payin"))
            {
                cboAutoall.UnselectAllItems();
                cboAutoall.Clear();
                cboAutoall.SelectedItems.Add(SelCri[0]);
                cboAutoall.SelectedItems.Add(SelCri[1]);
            }
            else if (cboAutoall.Text.Contains("Beneficiary Transfer"))
            {
                cboAutoall.UnselectAllItems();
                cboAutoall.SelectionLength = 0;
                cboAutoall.SelectedItems.Add(SelCri[2]);
            }
            else if (cboAutoall.Text.Contains("POA Transfer"))
            {
                cboAutoall.UnselectAllItems();
                cboAutoall.SelectedItems.Add(SelCri[3]);
            }
        }

        /// <summary>
        /// An unmatched OptionType keeps the previous _Title and leaves XMLFName empty.
        /// brDematStock829 is such a case: the later check still shows the dialog for it.
        /// </summary>
        private void PrintClick()
        {
            string XMLFName = string.Empty;
            if (OptionType == "brMainReport485")
            {
                _Title = "Transaction Book";
                XMLFName = "TRANSACTION BOOK";
            }
            else if (OptionType == "brBrokerageD344")
            {
                _Title = "Transaction wise Brokerage";
                XMLFName = "TRANSACTIONWISEBROKERAGE";
            }
            else if (OptionType == "brShareRegis1441")
            {
                _Title = "Share Inward/ Outward Book(Demat Shares)";
                XMLFName = "SHAREINWARDOUTWARDBOOK";
            }
            else if (OptionType == "brShareRegis1443")
            {
                _Title = "POA To NBFC Beneficiary Transfer";
                XMLFName = "POANBFC";
            }
            else if (OptionType == "brShareRegis1488")
            {
                _Title = "Notional Pool to Pool Transfer Details";
                XMLFName = "NOTPLTPL";
            }
            else if (OptionType == "brShareRegis1581")
            {
                _Title = "Pledge Transfer";
                XMLFName = "PLEDREG";
            }
            else if (OptionType == "brMISReports583")
            {
                _Title = "Daily Transaction Summary";
                XMLFName = "Transaction Summary";
            }
            else if (OptionType == "brMISReports791" || OptionType == "brMISReports791~")
            {
                _Title = "Basket Trading Report";
                XMLFName = "BASKET";
            }
            else if (OptionType == "brMISReports559")
            {
                _Title = "Margin Money Checklist Report";
                XMLFName = "MARGINMONEY";
            }
            else if (OptionType == "brSpanMargin1154")
            {
                _Title = "Span Margin Concentration Client Wise Report";
                XMLFName = "SPANCON";
            }
            else if (OptionType == "brSpanMargin1156")
            {
                // 1154 and 1156 share the SPANCON file name and differ only in title. 2885 and
                // 2899 likewise share RPLEDBAL.
                _Title = "Span Margin Concentration Scrip Wise Report";
                XMLFName = "SPANCON";
            }
            else if (OptionType == "brMarginPled2885")
            {
                _Title = "Pledgor-RePledge Balance";
                XMLFName = "RPLEDBAL";
            }
            else if (OptionType == "brMarginPled2899")
            {
                _Title = "Repledge-Pledge Reconcilation";
                XMLFName = "RPLEDBAL";
            }
            else if (OptionType == "brMarginPled2886")
            {
                _Title = "POA - Pledge Reconcilation";
                XMLFName = "POARECONL";
            }
            else if (OptionType == "brMarginPled2888")
            {
                _Title = "Margin Pledge Register";
                XMLFName = "MPLEDREG";
            }
            else if (OptionType == "brAddonUtili2892")
            {
                _Title = "Margin Pledge Register";
                XMLFName = "PLEDSTAT";
            }
            else if (OptionType == "brclistats2894")
            {
                _Title = "NAM V/s Utilization";
                XMLFName = "NAMUTLAZ";
            }
            else if (OptionType == "brMarginPled2898")
            {
                _Title = "Pledgor-Repledge Valuation";
                XMLFName = "PLRPLVAL";
            }

            // A new window and option control are built on each call. Handlers attached below
            // therefore never pile up on one instance.
            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = _Title + " Report";
            usrPrintOption = new BillPrintOption(" ");
            dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;
            // The output list is filtered when the control loads, removing the PDF and Email
            // choices from the PrintComboSC resource.
            usrPrintOption.Loaded += delegate
            {
                usrPrintOption.ccboOutput.ItemsSource = (usrPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString()).Where(Z => Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };

            // Hiding these groups leaves only the remaining fields, including the file name set
            // next from XMLFName.
            usrPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
            usrPrintOption.ctxtFilename.Text = XMLFName;
            // The allowed set matches the mapped options above plus brDematStock829. Every other
            // option gets "Option Not Enable" and no dialog.
            if (OptionType == "brShareRegis1441" || OptionType == "brMainReport485" || OptionType == "brBrokerageD344" || OptionType == "brShareRegis1443" || OptionType == "brShareRegis1488"
                || OptionType == "brShareRegis1581" || OptionType == "brMISReports583" || OptionType == "brMISReports791" || OptionType == "brMISReports791~"
                || OptionType == "brMISReports559" || OptionType == "brSpanMargin1154" || OptionType == "brSpanMargin1156"
                || OptionType == "brMarginPled2885" || OptionType == "brMarginPled2899" || OptionType == "brMarginPled2886" || OptionType == "brMarginPled2888"
                || OptionType == "brAddonUtili2892" || OptionType.Equals("brDematStock829") || OptionType.Equals("brclistats2894") || OptionType.Equals("brMarginPled2898"))
            {
                // The OK and Closed handlers drive the actual printing and cleanup. ShowDialog
                // blocks until the window closes.
                usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);
                dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);
                dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;
                dxBillPrint.Content = usrPrintOption;
                // Focus is requested on the output combo before the window is shown, so it is the
                // first field the user reaches.
                usrPrintOption.ccboOutput.Focus();
                dxBillPrint.ShowDialog();
            }
            else
            {
                MessageHelper.Show("Option Not Enable");
            }
        }

    }
}
