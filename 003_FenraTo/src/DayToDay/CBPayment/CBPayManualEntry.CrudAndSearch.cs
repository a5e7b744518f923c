/*
 * Drives the delete, edit, print and search commands of a manual cash/bank payment entry screen,
 * together with the field validation and asynchronous service callbacks around saving a voucher.
 * The commands set the lcMode string ("ADD", "EDIT" or "DEL") and ZoomFlag, and later handlers
 * read them to decide whether to rebuild the voucher number, load a voucher through JVEdit, or
 * fetch the next cheque number. The account search dialog gcUds is filled from CashBankPaySearch
 * results and narrowed by its letter radio buttons. Its selection is written into the focused row
 * of the entry grid grAutoCashBank. After a save, the completion handler clears the grid, reloads
 * the series list and asks again for the selected bank's last cheque number and balance.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using DevExpress.Xpf.Grid.LookUp;
using AppControls;
using FenraTo.DayToDayProxy;
using System.ServiceModel;
using System.Windows.Controls;
using Model;
using FenraTo.LDErrorWriter;
using System.Xml.Serialization;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Editors;
using System.Globalization;
using TalteTra;
using System.Windows.Documents;
using Microsoft.Win32;
using System.Windows.Interactivity;
using System.Windows.Markup;

namespace FenraTo.DayToDay.CBPayment
{
    /// <summary>
    /// Interaction logic for CBPayManualEntry.xaml
    /// </summary>
    public partial class CBPayManualEntry : BaseControl
    {
        #region CRUD Operation area
        /// <summary>
        /// Sets the mode to DEL. When a voucher is already displayed (ZoomFlag), the delete goes
        /// straight to CommandSave. Otherwise the header is opened so the user picks a series and
        /// voucher number, and txtVouhcerLostfocus then loads that voucher with JVEdit("DEL").
        /// </summary>
        private void CommandDelete()
        
        {
            try
            {
                lcMode = "DEL";
                if (ZoomFlag)
                {
                    CommandSave();
                }
                else
                {
                    ZoomFlag = false;
                    txtvoucher.Text = string.Empty;                   
                    DisableHead(false);
                    leSeries.IsEnabled = true;                    
                    txtvoucher.IsEnabled = true;
                    // All five toolbar buttons stay disabled while the user chooses the voucher to
                    // delete.
                    BtnEnableDissable(false, false, false, false, false);
                    leSeries.Focus();
                    lypdf.Visibility = lyImage.Visibility = System.Windows.Visibility.Visible;
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
           
        }

        /// <summary>
        /// Switches to EDIT and keeps the branch locked. If voucher details are already on screen
        /// (lShowDtls), JVEdit("") loads them for editing at once and the flag is cleared.
        /// Otherwise focus goes to the series, and the voucher number's lost-focus handler later
        /// calls JVEdit("EDIT").
        /// </summary>
        private void CommandEdit()
        {
            try
            {
                lcMode = "EDIT";
                ZoomFlag = false;
                BranchEnable = true;
                // Sorting is turned off so rows keep their list order while being edited;
                // gcUds_SearchDone indexes loBrowse22 by the focused row handle.
                if (grvwAutoCashBank != null) grvwAutoCashBank.AllowSorting = false;                
                DisableHead(true);
                leBranchMaster.IsEnabled = false;
                BtnEnableDissable(false, false, false, false, false);
                if (lShowDtls)
                {
                    txtvoucher.IsEnabled = true;
                    lShowDtls = false;
                    JVEdit("");
                }
                else leSeries.Focus();
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Raises OpenPrintWindow only if something is subscribed, and returns true in every case.
        /// </summary>
        private bool CommandPrint()
        {
            if (OpenPrintWindow != null) OpenPrintWindow(this, new EventArgs());
            return true;
        }

        /// <summary>
        /// Rebuilds the search columns and hooks the radio-button filter. If earlier results exist,
        /// calling the handler with a null sender reruns SearchClick with the last filter,
        /// tcSubString, before the dialog is shown.
        /// </summary>
        private void CommandSearch()
        {
            GridColumnGenerator();
            gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
            if (searchSC != null && searchSC.Count > 0)
            {
                gcUds_RadioButtonChecked(null, null);
            }
            
            gcUds.ShowDialog();
        }

        #region Narration Master

        /// <summary>
        /// Space opens the narration lookup popup without typing into it.
        /// </summary>
        private void lePurpose_KeyDown(object sender, KeyEventArgs e)
        {
            if(e.Key==Key.Space) lePurpose.ShowPopup();
        }

      
        #endregion

       
        #endregion

 

        /// <summary>
        /// Both keys are ignored in view (zoom) mode. Delete removes the current row. Return adds a
        /// row only while txtPrchs and txtSale show different content; txtSale holds the payment
        /// amount set by txtAmount_LostFocus.
        /// </summary>
        private void grvwAutoCashBank_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (!ZoomFlag && e.Key == Key.Delete) DeleteRow();            

            if (!ZoomFlag && e.Key == Key.Return)
            
                                          {
                                              if (!object.Equals(txtPrchs.Content, txtSale.Content)) CreateRow();
                                          }
                                      

        }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
       

        }

        #region Bank Validation

        /// <summary>
        /// On the first selection (index 0 while the header is still plain "Selection Criteria"),
        /// the bank name is appended and the cached BankBalance is shown without a service call.
        /// Otherwise, in ADD mode only, the last cheque number is requested for the bank's OOWNCODE
        /// and the selected series code. A series must already be selected for this.
        /// </summary>
        private void leCashbank_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var leCashbank_SelectedItem = (leCashbank.ItemsSource as List<getClientlisttable>);
            if (leCashbank.SelectedIndex == 0 && this.lyoutTop.Header == "Selection Criteria")
            {
                lyoutTop.Header = "Selection Criteria - " + leCashbank_SelectedItem[leCashbank.SelectedIndex].FIBSACCT;
                lyItemBalance.Text = BankBalance;
            }
            else if (leCashbank.SelectedIndex >= 0 && lcMode == "ADD")
            {
                loWebSrv = FenraTo.ServiceFactory.CreateDayToDayClient();
                loWebSrv.getLastChqNoWithDRCRCompleted += loWebSrv_getLastChqNoWithDRCRCompleted;
                loWebSrv.getLastChqNoWithDRCRAsync(leCashbank_SelectedItem[leCashbank.SelectedIndex].OOWNCODE, (leSeries.SelectedItem as Model.getSeriesmaster).SERIESCODE);                
            }
        }

        #endregion

        #region Search Window events

        /// <summary>
        /// Turns the clicked radio button into an SQL fragment stored in tcSubString. "All" clears
        /// the filter. "0-9" keeps accounts whose first character's ASCII code is outside 65–90
        /// (A–Z), so "7SAVINGS" (55) passes and "SAVINGS" (83) does not. Any other caption X
        /// becomes LIKE 'X%'. "Refresh" and "Confirm" are ignored, and a null sender reruns the
        /// stored filter.
        /// </summary>
        private void gcUds_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                if (sender != null)
                {
                    var RowRadioButton = (sender as ContentControl).Content.ToString();
                    if (RowRadioButton != "Refresh" && RowRadioButton != "Confirm")
                    {
                        if (RowRadioButton == "All") tcSubString = string.Empty;
                        else if (RowRadioButton == "0-9") tcSubString = "And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)";
                        else tcSubString = "And Ldfibs.Fibsacct like '" + RowRadioButton + "%' ";

                        SearchClick(tcSubString);
                    }
                }
                else SearchClick(tcSubString);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Copies the AccountCode of the focused search row into the AcCode cell of the focused
        /// entry row.
        /// </summary>
        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"], gcUds.GridControl.GetCellValue(gcUds.GridControl.View.FocusedRowHandle, gcUds.Columns["AccountCode"]));

        }

        void _NarrationMaster_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                String Text1 = _NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION1").ToString();
                String Text2 = Convert.ToString(_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION2"));
                String Text3 = Convert.ToString(_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION3"));
                String Text4 = Convert.ToString(_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION4"));
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narration"], Text1);
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat2"], Text2);
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat3"], Text3);
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat4"], Text4);
                // The values are committed first, then the editor reopens on the Narration column
                // so the user can adjust the text.
                grAutoCashBank.View.CommitEditing();
                grAutoCashBank.CurrentColumn = colNarration;
                grAutoCashBank.View.ShowEditor();
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Expects numeric voucher text: empty, blank or non-positive input shows a message. ADD
        /// only rebuilds the voucher number. EDIT and DEL also load the voucher with JVEdit in that
        /// mode.
        /// </summary>
        private void txtVouhcerLostfocus()
        {
            if (string.IsNullOrEmpty(txtvoucher.Text) || string.IsNullOrWhiteSpace(txtvoucher.Text) || System.Convert.ToDouble(txtvoucher.Text) <= 0)
            {
                MessageHelper.Show("Voucher Number should be Greater than Zero", "Message", txtvoucher);
            }
            else if (lcMode == "ADD") BuildVoucherNo();
            else if (lcMode == "EDIT" | lcMode == "DEL") { BuildVoucherNo(); JVEdit(lcMode); }
        }

        #region TextBox bring value events

        /// <summary>
        /// Acts only on validation caused by losing focus, and only while no voucher details are
        /// displayed.
        /// </summary>
        private void txtvoucher_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !lShowDtls)
            {
                txtVouhcerLostfocus();
            }
        }

        /// <summary>
        /// Series-dependent settings are applied in SeriesTagSetting.
        /// </summary>
        private void leSeries_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            SeriesTagSetting();
        }

        /// <summary>
        /// The date is formatted as dd/MM/yyyy and parsed back with en-GB, which drops any time of
        /// day, so the comparison with the financial year bounds is by day only. A date outside
        /// those bounds shows a message and stops. A valid display text goes on to JVDateCheck.
        /// </summary>
        private void dtpVchrDt_LostFocus(object sender, ValidationEventArgs e)
        {
            try
            {
                if (dtpVchrDt != null && e != null && e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    DateTime? date = dtpVchrDt.DateTime;
                    string inputDate = default(String);
                    if (date.HasValue)
                        inputDate = Convert.ToDateTime(date).ToString("dd/MM/yyyy");
                    else return;
                    DateTime lDate = DateTime.ParseExact(inputDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (lDate < Convert.ToDateTime(CurrentCompany.FinStartdate) || lDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
                    {
                        AppControls.MessageHelper.Show("Voucher Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtpVchrDt);
                        return;
                    }
                    if (dtpVchrDt != null && e.UpdateSource == UpdateEditorSource.LostFocus)
                    {
                        if (!string.IsNullOrWhiteSpace(dtpVchrDt.DisplayText) && CommonMethod.IsDate(dtpVchrDt.DisplayText.Trim())) JVDateCheck();
                        else AppControls.MessageHelper.Show("Please Enter the valid Date", "Message", dtpVchrDt);                        
                    }
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region VoucherHelpPage



        /// <summary>
        /// Applies the chosen account after the user confirms a search row. In EDIT, if the row's
        /// account was a contra account (lcCode "BANKACCTS" or "CASH") and the chosen account is in
        /// another group, the old code is restored in loBrowse22 and a message is shown. Otherwise
        /// AcCode is set, and lSearch tells gcUds_Closed to return focus to the grid.
        /// </summary>
        private void gcUds_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    var father = gcUds.GridControl.SelectedItem as Search;
                    if (father != null)
                    {
                        completedWork = false;
                        gcUds.Hide();

                        if (lcMode == "EDIT" && ((father.Groupcode.Trim() != "BANKACCTS" && lcCode == "BANKACCTS") || (father.Groupcode.Trim() != "CASH" && lcCode == "CASH")))
                        {
                            loBrowse22[grAutoCashBank.View.FocusedRowHandle].AcCode = loBrowse22[grAutoCashBank.View.FocusedRowHandle].OldAcCode;
                            AppControls.MessageHelper.Show("You cannot edit Contra Account to Normal Account");
                            return;
                        }
                        grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"], father.AccountCode);
                        lSearch = true;
                    }
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs after the search dialog closes. Only when an account was applied does it refocus
        /// the AcCode column, and it clears the flag so a later plain close leaves focus alone.
        /// </summary>
        private void gcUds_Closed(object sender, System.EventArgs e)
        {
            try
            {
                if (lSearch)
                {
                    grAutoCashBank.Focus();
                    grAutoCashBank.CurrentColumn = colAcCode;
                    lSearch = false;
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// A positive amount is shown in txtSale in n2 format (1234.5 becomes "1,234.50" where
        /// comma grouping applies). It enables the account column unless this is a reconcile entry
        /// and enables Ok unless details are shown. Focus moves through the Dispatcher so it
        /// happens after validation finishes.
        /// </summary>
        private void txtAmount_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e != null && e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                if(!string.IsNullOrWhiteSpace(txtAmount.Text) && Convert.ToDouble(txtAmount.Text) > 0)
                {
                    txtSale.Content = Convert.ToDouble(txtAmount.Text).ToString("n2");
                    
                    
                    if(!ReconcileEntry) colAcCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    if (!lShowDtls) crud.SetEnable(ButtonType.Ok, true);
                    Dispatcher.BeginInvoke(() => chkAutoVoucher.Focus());
                }
                else
                {
                    // The Validate handler is detached while the message box is open so that
                    // losing focus to it does not run this validation again. It is reattached
                    // right after.
                    txtAmount.Validate -= txtAmount_LostFocus;
                    var result = MessageHelper.Show("Payment Amount should be greater than Zero");
                    txtAmount.Validate += txtAmount_LostFocus;
                    Dispatcher.BeginInvoke(() => txtAmount.Focus());
                }
            }
        }

        /// <summary>
        /// Handles the result of a save. On error, the transaction is cancelled and a specific
        /// message is shown when "Oracle E-Financial" appears after the start of the error text. On
        /// success, the screen is reset for the next voucher, the series list is reloaded and the
        /// bank's cheque number and balance are fetched again.
        /// </summary>
        void loWebSrv_CashBankProcedureCompleted(object sender, CashBankProcedureCompletedEventArgs e)
        {
            loWebSrv.CashBankProcedureCompleted -= loWebSrv_CashBankProcedureCompleted;
            if (e.Error != null)
            {
                crud.CancelTransaction();
                IsLoading = false;
                if (e.Error.ToString().IndexOf("Oracle E-Financial") > 0) AppControls.MessageHelper.Show("Oracle E-Financial data transmitted. Finance cannot Re-Process", "Message", leSeries);
                else AppControls.MessageHelper.Show(e.Error);
            }
            else
            {
                VouIncFirst = true;
                var tsMessage = e.UserState.ToString();
                // In ADD the first three characters of the result are dropped to get the voucher
                // number shown, so the result must have at least three characters.
                if (lcMode == "ADD") tsMessage = "Voucher No : " + e.Result.Substring(3) + " Inserted";
                var result = MessageHelper.Show("Payment Entry " + tsMessage + " Successfully");
                // txtDoc is read for the first and last saved voucher before it is cleared below.
                if (string.IsNullOrWhiteSpace(FirstSavedVoucher)) FirstSavedVoucher = txtDoc.Text;
                ImageCtrl = new ImageCtrl();
                LastSavedVoucher = txtDoc.Text;
                // UserState is cast to CRUDString here, so the save call must pass one.
                if (result == ErrorWindow.Result.Ok) crud.AfterSaveButtonSetting((CRUDString)e.UserState);
                DisableHead(true);
                ClearGrid();
                txtDoc.Text = string.Empty;

                
                AllowEditGrid();
                int nCqNo = 0;
                int.TryParse(txtCheque.Text, out nCqNo);
                // In ADD a numeric cheque number steps forward, for example "1045" becomes "1046";
                // non-numeric text stays. The cheque callback requested below later sets it to the
                // server's last number plus one.
                if (lcMode == "ADD" && nCqNo > 0) txtCheque.Text = (++nCqNo).ToString();
                if (lcMode == "EDIT")
                {
                    txtvoucher.Text = string.Empty;
                }
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                // After the series list reloads, the bank, exchange and series selections saved
                // beforehand are put back. The series is set to 0 before the saved index is
                // restored.
                loWebSrv.CashBankPayDetailsCompleted += (src1, e1) =>
                {
                    IsLoading = false;
                    List<getSeriesmaster> lstSeries = new List<getSeriesmaster>();
                    if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute(e1.Result, out lstSeries))
                    {

                        var bankIndx = leCashbank.SelectedIndex;
                        var exchangeIndx = cboExchange.SelectedIndex;
                        if (leBranchMaster.SelectedItem != null) lcSeriesBrCode = (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE;
                        int seriesSelected = leSeries.SelectedIndex;
                        leSeries.ItemsSource = null;
                        leSeries.ItemsSource = lstSeries;
                        leSeries.SelectedIndex = 0;
                        leSeries.SelectedIndex = seriesSelected;

                        leCashbank.SelectedIndex = bankIndx;
                        cboExchange.SelectedIndex = exchangeIndx;
                        Dispatcher.BeginInvoke(() => leSeries.Focus());
                    }
                };
                loWebSrv.CashBankPayDetailsAsync("PYSeries", lcMode);
                loWebSrv.getLastChqNoWithDRCRCompleted += loWebSrv_getLastChqNoWithDRCRCompleted;
                // Needs both a bank and a series to be selected when the save completes.
                loWebSrv.getLastChqNoWithDRCRAsync((leCashbank.ItemsSource as List<getClientlisttable>)[leCashbank.SelectedIndex].OOWNCODE, (leSeries.SelectedItem as Model.getSeriesmaster).SERIESCODE);

                txtAmount.Text = string.Empty;
                grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
            }
        }

        #region Search window Binding
        /// <summary>
        /// The source is cleared before rebinding, with column generation off so
        /// GridColumnGenerator defines the columns. Focus goes to the auto-filter row on the first
        /// column with its editor open, so the user can type a filter right away.
        /// </summary>
        private void FillSearchWind()
        {
            gcUds.GridControl.ItemsSource = null;
            gcUds.GridControl.AutoGenerateColumns = AutoGenerateColumnsMode.None;
            gcUds.GridControl.ItemsSource = searchSC;
            GridColumnGenerator();
            gcUds.GridControl.Focus();
            gcUds.GridControl.View.FocusedRowHandle = GridControl.AutoFilterRowHandle;
            gcUds.GridControl.CurrentColumn = gcUds.GridControl.Columns.First();
            gcUds.GridControl.View.ShowEditor();
        }

        /// <summary>
        /// The handler unsubscribes first. The search window is filled only when the result has no
        /// error and decompresses into searchSC.
        /// </summary>
        private void loWebSrv_CashBankPaySearchCompleted(object sender, CashBankPaySearchCompletedEventArgs e)
        {
            loWebSrv.CashBankPaySearchCompleted -= loWebSrv_CashBankPaySearchCompleted;
            gcUds.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out searchSC))
            {
                FillSearchWind();

            }
        }
        #endregion

        /// <summary>
        /// Reads the bank selected when the reply arrives. It writes the bank name into the header,
        /// the returned balance into lyItemBalance and the next cheque number, so a LastChqNo of
        /// 500 gives "501".
        /// </summary>
        void loWebSrv_getLastChqNoWithDRCRCompleted(object sender, getLastChqNoWithDRCRCompletedEventArgs e)
        {
            loWebSrv.getLastChqNoWithDRCRCompleted -= loWebSrv_getLastChqNoWithDRCRCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                var clientlist = (leCashbank.ItemsSource as List<getClientlisttable>);
                lyoutTop.Header = "Selection Criteria - " + clientlist[leCashbank.SelectedIndex].FIBSACCT;
                lyItemBalance.Text = e.Result;
                txtCheque.Text = Convert.ToString((e.LastChqNo + 1));
            }
        }
    }
}
