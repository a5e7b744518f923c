/*
 * Handles the results of asynchronous report and client-list service calls for a notional profit
 * and loss criteria screen, and drives its selection checkboxes and output combo. Report callbacks
 * detach themselves, close the dialog, hide the loader and re-enable New. Then, when the call
 * succeeded, they unzip the returned file into the download folder, fill report parameters from
 * the current company and the active criteria object, and pass the report to a new ReportModel
 * with a parent screen. Client-list callbacks store the decoded list in _listClients and call
 * GetClientList, except a PDF-tagged getClientList result, which builds a pending email log and
 * starts per-client PDF generation. The Loaded handlers put each sender CheckEdit into a field,
 * which the checked handlers test for null before use.
 */
#region NameSpaces

using System;
using System.Linq;
using System.IO;
using System.Windows;
using System.Collections.Generic;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.DelSharesDemat;
using Model;
using TalteTra;
using System.Windows.Input;
using DevExpress.XtraReports.UI;
using FenraTo.LDErrorWriter;

#endregion

namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    public partial class NotionalProfitLossClientFile : BaseControl
    {
        #region Private Methods

        /// <summary>
        /// Completion of the delivery position request. Cleanup runs before the error check, so the
        /// screen is unlocked and New re-enabled even when the call failed.
        /// </summary>
        private void objReport_DeliveryPositionCompleted(object sender, DeliveryPositionCompletedEventArgs e)
        {
            Close();
            ShowLoading(false);
            objReport.DeliveryPositionCompleted -= new EventHandler<DeliveryPositionCompletedEventArgs>(objReport_DeliveryPositionCompleted);
            navCrud.EnableButton(ButtonType.New, true);

            // The result is read only when ErrorHandle returns true.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // A result whose text starts with "01~" is treated as no data, so the message is
                // shown instead of a report.
                if (e.Result.ToString().Substring(0, 3) != "01~")
                {
                    DeCompressor.UnZipFile(e.Result, ".txt", false);
                    // The report reads the unzipped text file by name, for example "pos12.zip"
                    // becomes "pos12.txt".
                    string fileName = e.Result.ZipName.Replace(".zip", ".txt");

                    FenraTo.Web.Reports.QueryData.ClientwiseDetails.RPTDeliveryPosition objRpt = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.RPTDeliveryPosition();
                    objRpt.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                    objRpt.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                    objRpt.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                    objRpt.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                    // Any IsChecked value other than true, null included, gives "N".
                    objRpt.Parameters["IsPageSkip"].Value = chkPageSkip.IsChecked == true ? "Y" : "N";
                    objRpt.Parameters["TxnDate"].Value = _objDelSharesDematCriteria.TransactionDate.ToString("dd/MM/yyyy");
                    byte[] abc = Serialization.Server.Serialize(_objDelSharesDematCriteria);
                    objRpt.Parameters["FileName"].Value = fileName;
                    objRpt.Parameters["OrderBy"].Value = e.OrderBy;
                    // The header is picked from the criteria form type. A form type other than
                    // these three leaves ReportHeader at its existing value.
                    if (_objDelSharesDematCriteria.FormType == FormTypeName.Client)
                    {
                        objRpt.Parameters["ReportHeader"].Value = "CLIENT DELIVERY POSITION";
                    }
                    else if (_objDelSharesDematCriteria.FormType == FormTypeName.Script)
                    {
                        objRpt.Parameters["ReportHeader"].Value = "SCRIP DELIVERY POSITION";
                    }
                    else if (_objDelSharesDematCriteria.FormType == FormTypeName.Exchange)
                    {
                        objRpt.Parameters["ReportHeader"].Value = "EXCHANGE DELIVERY POSITION";
                    }
                    // The ReportModel is created and not stored. It receives the report together
                    // with _DelSharesDemat.
                    new ReportModel(objRpt, _DelSharesDemat, null, true);
                }
                else
                {
                    MessageHelper.Show("Data does not Exist for Criteria Specified", "No Data");
                }

            }
        }

        /// <summary>
        /// Completion of the running balance or financial summary request. It follows the same
        /// cleanup order and "01~" no-data rule as the delivery position handler.
        /// </summary>
        private void objReport_GetRunningBalanceNameCompleted(object sender, GetRunningBalanceNameCompletedEventArgs e)
        {
            Close();
            ShowLoading(false);
            objReport.GetRunningBalanceNameCompleted -= new EventHandler<GetRunningBalanceNameCompletedEventArgs>(objReport_GetRunningBalanceNameCompleted);
            navCrud.EnableButton(ButtonType.New, true);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result.Substring(0, 3) != "01~")
                {
                    string Filename = string.Empty;
                    // The server returns a base name, and ".xml" is appended before it is looked
                    // up. If FiletoClszip returns null, Filename stays empty and the report gets
                    // an empty FileName parameter.
                    clsZipFile s8 = objReport.FiletoClszip(e.Result + ".xml");
                    if (s8 != null)
                    {
                        DeCompressor.UnZipFile(s8, ".xml", false);
                        Filename = s8.ZipName.Replace(".zip", ".xml");
                        // The download is renamed to the .xml name. For a ZipName of "rb1.zip",
                        // Filename is "rb1.xml", the source name has no ".xml" to swap and stays
                        // "rb1.zip", so the file moves from "rb1.zip" to "rb1.xml" in the download
                        // path.
                        File.Move(bllBase.getDownloadPath() + s8.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + Filename);
                    }
                    FenraTo.Web.Reports.QueryData.ClientwiseDetails.RunningBalanceRpt objRpt = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.RunningBalanceRpt();
                    objRpt.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                    // FinancialYear is set only when this report defines that parameter, unlike
                    // TelnoFen and the addresses, which are set directly.
                    if (objRpt.Parameters["FinancialYear"] != null)
                        objRpt.Parameters["FinancialYear"].Value = CurrentCompany.FinancialYear;
                    objRpt.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                    objRpt.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                    // The caption depends on the form type. RunningBalance gets the client
                    // interest wording and any other type gets the financial summary wording, both
                    // with dd/MM/yyyy dates.
                    if (_FormTypeName == FormTypeName.RunningBalance)
                        objRpt.Parameters["DateCriteria"].Value = "Client Interest Details From : " + _objRunningBalanceCriteria.Intstartdate.ToString("dd/MM/yyyy") + " To : " + _objRunningBalanceCriteria.Intenddate.ToString("dd/MM/yyyy");
                    else
                        objRpt.Parameters["DateCriteria"].Value = "FINANCIAL SUMMARY FROM : " + _objRunningBalanceCriteria.Intstartdate.ToString("dd/MM/yyyy") + " TO : " + _objRunningBalanceCriteria.Intenddate.ToString("dd/MM/yyyy");
                    byte[] abc = Serialization.Server.Serialize(_objRunningBalanceCriteria);
                    // The whole criteria object is serialized and passed to the report as a Base64
                    // string.
                    objRpt.Parameters["CustomeParameter"].Value = Convert.ToBase64String(abc);
                    // The report takes the name without extension, for example "rb1.xml" becomes
                    // "rb1".
                    objRpt.Parameters["FileName"].Value = Filename.Replace(".xml", "");
                    objRpt.Parameters["Sorting"].Value = _objRunningBalanceCriteria.SortingBy;
                    objRpt.Parameters["SelectionCriteria"].Value = _objRunningBalanceCriteria.SelectionCriteria;

                    new ReportModel(objRpt, _TransactionsScreen, null, true);
                }
                else
                {
                    MessageHelper.Show("Data does not Exist for Criteria Specified", "No Data");
                }
            }
        }

        /// <summary>
        /// Stores the net final client list. _listClients is replaced with an empty list first, so
        /// a failed call leaves it empty rather than holding the previous result.
        /// </summary>
        private void objQuanevo_getNetFinalClientListCompleted(object sender, getNetFinalClientListCompletedEventArgs e)
        {
            objQuanevo.getNetFinalClientListCompleted -= new EventHandler<getNetFinalClientListCompletedEventArgs>(objQuanevo_getNetFinalClientListCompleted);

            try
            {
                _listClients = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error))
                    DeCompressor.Execute(e.Result, out _listClients);
                GetClientList();
            }
            catch (Exception ex)
            {
                // Exceptions are only logged with the method name. The user sees no message.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Addon variant of the client list. The result decodes to a list of ListContainer
        /// wrappers, and the clients are decoded from the first wrapper's ListItem.
        /// </summary>
        private void objAddon_getClientlisttableCompleted(object sender, FenraTo.AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> _list = null;
            objAddon.getClientlisttableCompleted -= new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(objAddon_getClientlisttableCompleted);

            try
            {
                _listClients = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _list, true))
                    {
                        // Only the first container is read, and only when the outer decode
                        // returned true. Otherwise _listClients stays the empty list made above.
                        _listClients = DeCompressor.Execute<List<getClientlisttable>>(_list[0].ListItem);
                    }
                GetClientList();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion of getClientList, which serves two callers. A UserState whose text contains
        /// "PDF" marks a request for individual PDFs. Any other state refreshes the client list
        /// through GetClientList.
        /// </summary>
        private void objQuanevo_getClientListCompleted(object sender, getClientListCompletedEventArgs e)
        {
            objQuanevo.getClientListCompleted -= new EventHandler<getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);

            try
            {
                // lstClientsPDF is rebuilt on each call, so rows from an earlier run are
                // discarded.
                lstClientsPDF = new List<EmailLogGrid>();
                if (DeCompressor.ErrorHandle(e.Error))
                    DeCompressor.Execute(e.Result, out _listClients);
                if (e.UserState != null && e.UserState.ToString().Contains("PDF"))
                {
                    if (_listClients != null && _listClients.Count > 0)
                    {
                        _listClients.ForEach(X =>
                            {
                                // Each client becomes one row marked "Pending", taking its code
                                // from OOWNCODE, its name from FIBSACCT and its branch from
                                // BRCODE.
                                lstClientsPDF.Add(new EmailLogGrid { CCLIENTCODE = X.OOWNCODE, CCLIENTNAME = X.FIBSACCT, CSENDSTATUS = "Pending", CBRANCHCODE = X.BRCODE });
                            });

                        IsLoading = false;

                        // FormName selects which screen generates the PDFs. Both screens receive
                        // the same parameters, the pending rows and the file name returned by the
                        // service.
                        if (FormName == FormNameDefined.Notional)
                            _NotionalProfitLossDerScreen.GenIndividualPDF(_objSpecParam, lstClientsPDF, null, e.tcFileName, _objNotionalPrfLossFilterCriteria);
                        else
                            _TransactionsScreen.GenIndividualPDF(_objSpecParam, lstClientsPDF, null, e.tcFileName, _objNotionalPrfLossFilterCriteria);
                    }
                    else
                    {
                        // IsLoading is cleared on this path too, since no clients were found.
                        IsLoading = false;
                        MessageHelper.Show("No record found for selected criteria.", "No Record", MsgBoxBtnType.Ok);
                    }
                }
                else
                    GetClientList();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Stores the client list details result in _listClients and then refreshes through
        /// GetClientList. _listClients is not reset first.
        /// </summary>
        private void objQuanevo_getClientListDetailsCompleted(object sender, getClientListDetailsCompletedEventArgs e)
        {
            objQuanevo.getClientListDetailsCompleted -= new EventHandler<getClientListDetailsCompletedEventArgs>(objQuanevo_getClientListDetailsCompleted);

            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                    DeCompressor.Execute(e.Result, out _listClients);
                GetClientList();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion of the Share I/O report. Unlike the other report handlers, it has no "01~"
        /// no-data check, so the report is built whenever ErrorHandle returns true.
        /// </summary>
        private void objReport_GetShareIOReportNameCompleted(object sender, GetShareIOReportNameCompletedEventArgs e)
        {
            Close();
            ShowLoading(false);
            objReport.GetShareIOReportNameCompleted -= new EventHandler<GetShareIOReportNameCompletedEventArgs>(objReport_GetShareIOReportNameCompleted);
            navCrud.EnableButton(ButtonType.New, true);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                FenraTo.Web.Reports.QueryData.ClientwiseDetails.ShareIODemat.ShareIODematRpt objRpt = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.ShareIODemat.ShareIODematRpt();
                string Filename = string.Empty;
                // Same unzip and rename steps as the running balance handler. An empty Filename
                // yields an empty FileName parameter.
                clsZipFile s8 = objReport.FiletoClszip(e.Result + ".xml");
                if (s8 != null)
                {
                    DeCompressor.UnZipFile(s8, ".xml", false);
                    Filename = s8.ZipName.Replace(".zip", ".xml");
                    File.Move(bllBase.getDownloadPath() + s8.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + Filename);
                }
                objRpt.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                objRpt.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                objRpt.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                objRpt.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                // Start, end and market dates are all formatted as dd/MM/yyyy text.
                objRpt.Parameters["StartDate"].Value = _objNotionalPrfLossFilterCriteria.StartDate.ToString("dd/MM/yyyy");
                objRpt.Parameters["EndDate"].Value = _objNotionalPrfLossFilterCriteria.EndDate.ToString("dd/MM/yyyy");
                objRpt.Parameters["MarketDate"].Value = _objNotionalPrfLossFilterCriteria.TransactionDate.ToString("dd/MM/yyyy");
                byte[] abc = Serialization.Server.Serialize(_objNotionalPrfLossFilterCriteria);
                objRpt.Parameters["CustomeParameter"].Value = Convert.ToBase64String(abc);
                objRpt.Parameters["FileName"].Value = Filename.Replace(".xml", "");
                // Any Pickltp value other than true gives "No".
                objRpt.Parameters["PickupLtp"].Value = _objNotionalPrfLossFilterCriteria.Pickltp == true ? "Yes" : "No";
                new ReportModel(objRpt, _NotionalProfitLossDerScreen, null, true);
            }
        }

        /// <summary>
        /// Completion of the Share I/O demat file request. The returned zip is saved through
        /// CreateFile under its own name, and a null result is skipped.
        /// </summary>
        private void objQuanevo_getShareIODematDosFileCompleted(object sender, getShareIODematDosFileCompletedEventArgs e)
        {
            ShowLoading(false);
            objQuanevo.getShareIODematDosFileCompleted -= new EventHandler<getShareIODematDosFileCompletedEventArgs>(objQuanevo_getShareIODematDosFileCompleted);

            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                CreateFile(e.Result.ZipName, e.Result.ZipStream, "ShareI/O Demat");
            }
        }

        /// <summary>
        /// Fills the exchange combo and selects the first entry. Both the shown text and the value
        /// are the CEXCHCODE of each ExchwithFirm.
        /// </summary>
        private void objQuanevo_getExchCompleted(object sender, getExchCompletedEventArgs e)
        {
            IsLoading = false;
            objQuanevo.getExchCompleted -= new EventHandler<getExchCompletedEventArgs>(objQuanevo_getExchCompleted);
            try
            {
                _listExchange = new List<ExchwithFirm>();
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute(e.Result, out _listExchange))
                    {
                        ccboExchange.ItemsSource = _listExchange;
                        ccboExchange.SelectedIndex = 0;
                        ccboExchange.DisplayMember = "CEXCHCODE";
                        ccboExchange.ValueMember = "CEXCHCODE";
                    }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion of the collateral statement request, handled like the demat file: a non-null
        /// result is saved through CreateFile.
        /// </summary>
        private void objQuanevo_getCollateralStatementCompleted(object sender, getCollateralStatementCompletedEventArgs e)
        {
            IsLoading = false;
            objQuanevo.getCollateralStatementCompleted -= new EventHandler<getCollateralStatementCompletedEventArgs>(objQuanevo_getCollateralStatementCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
                if (e.Result != null)
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Collateral Statement");
        }

        #region ComboBox Events...

        /// <summary>
        /// The comparison ignores case through ToUpperInvariant. The file name box is enabled only
        /// for "FILE", and the copies spinner only for the two preview outputs.
        /// </summary>
        private void cboSendOutputto_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtFileName.IsEnabled = cboSendOutputto.Text.ToUpperInvariant() == "FILE" ? true : false;
            spNoOfCopies.IsEnabled = cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW" || cboSendOutputto.Text.ToUpperInvariant() == "WINDOW PREVIEW" ? true : false;
        }

        /// <summary>
        /// The Space key toggles the dropdown open or closed.
        /// </summary>
        private void cboSendOutputto_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                if (cboSendOutputto.IsPopupOpen == false)
                    cboSendOutputto.IsPopupOpen = true;
                else
                    cboSendOutputto.IsPopupOpen = false;
        }

        #endregion ComboBox Events...

        #region CheckBox Events...

        /// <summary>
        /// Puts the sender into chkAlphabeticalSelect and disables the inputs. The handler then
        /// detaches itself, so this runs only on the first load.
        /// </summary>
        private void chkAlphabeticalSelects_Loaded(object sender, RoutedEventArgs e)
        {
            chkAlphabeticalSelect = (CheckEdit)sender;
            DisabledAllControls();
            chkAlphabeticalSelect.Loaded -= new RoutedEventHandler(chkAlphabeticalSelects_Loaded);
        }

        /// <summary>
        /// Alphabetical mode clears all four inputs and disables the code boxes. It enables the
        /// name pickers and the Range and UDS choices.
        /// </summary>
        private void chkAlphabeticalSelects_Checked(object sender, RoutedEventArgs e)
        {
            txtTo.IsEnabled = txtFrom.IsEnabled = false;
            txtTo.Text = txtFrom.Text = butNameFrom.Text = butNameTo.Text = string.Empty;
            butNameFrom.IsEnabled = butNameTo.IsEnabled = chkRange.IsEnabled = chkUDS.IsEnabled = true;
        }

        /// <summary>
        /// Reverses alphabetical mode: the code boxes are enabled, and the name pickers and mode
        /// choices are cleared or disabled.
        /// </summary>
        private void chkAlphabeticalSelects_Unchecked(object sender, RoutedEventArgs e)
        {
            txtTo.IsEnabled = txtFrom.IsEnabled = true;
            butNameFrom.Text = butNameTo.Text = string.Empty;
            butNameFrom.IsEnabled = butNameTo.IsEnabled = chkUDS.IsEnabled = chkRange.IsEnabled = false;
        }

        /// <summary>
        /// Range mode shows the To row and makes the From picker read-only with no mask, so its
        /// value is set from the search dialog. Clearing UDS here fires chkUDS_Unchecked, which
        /// sets Range to true, and Range is already checked, so the chain stops.
        /// </summary>
        private void chkRange_Checked(object sender, RoutedEventArgs e)
        {
            chkUDS.IsChecked = false;

            layItemTo.Visibility = Visibility.Visible;
            layItemFrom.Label = "From";
            butNameFrom.Text = butNameTo.Text = string.Empty;
            butNameFrom.IsTextEditable = false;
            butNameFrom.IsReadOnly = true;
            butNameFrom.MaskType = MaskType.None;
        }

        /// <summary>
        /// Puts the sender into chkRange and disables the inputs. Unlike the alphabetical and
        /// entire-accounts Loaded handlers, this one stays attached.
        /// </summary>
        private void chkRange_Loaded(object sender, RoutedEventArgs e)
        {
            chkRange = (CheckEdit)sender;
            DisabledAllControls();
        }

        /// <summary>
        /// Unchecking Range checks UDS, whose handler clears Range again, so the two options stay
        /// mutually exclusive.
        /// </summary>
        private void chkRange_Unchecked(object sender, RoutedEventArgs e)
        {
            chkUDS.IsChecked = true;
        }

        /// <summary>
        /// UDS mode hides the To row and lets the user type a list into From. The mask allows up to
        /// 300 characters from uppercase letters, digits, spaces and commas, for example "A01,B22
        /// C3".
        /// </summary>
        private void chkUDS_Checked(object sender, RoutedEventArgs e)
        {
            chkRange.IsChecked = false;

            layItemTo.Visibility = Visibility.Collapsed;
            layItemFrom.Label = "Selection ";
            butNameFrom.Text = butNameTo.Text = string.Empty;
            butNameFrom.IsTextEditable = true;
            butNameFrom.IsReadOnly = false;
            butNameFrom.MaskType = MaskType.RegEx;
            butNameFrom.Mask = "[A-Z 0-9,]{0,300}";
        }

        /// <summary>
        /// Unchecking UDS checks Range, which mirrors chkRange_Unchecked.
        /// </summary>
        private void chkUDS_Unchecked(object sender, RoutedEventArgs e)
        {
            chkRange.IsChecked = true;
        }

        private void chkUDS_Loaded(object sender, RoutedEventArgs e)
        {
            chkUDS = (CheckEdit)sender;
            DisabledAllControls();
        }

        #endregion CheckBox Events...

        #region Button Events

        /// <summary>
        /// IsRangeFromSelected records which picker opened the search: ButtonInfo_Click passes true
        /// and ButtonInfo_Click_1 passes false. The grid columns are rebuilt for the form type, and
        /// any other form type keeps its current columns before the modal dialog opens.
        /// </summary>
        private void ShowSearch(bool RangeSelected)
        {
            IsRangeFromSelected = RangeSelected;

            if (_FormTypeName == FormTypeName.Script)
                GridColumnGeneratorForScrip();
            else if (_FormTypeName == FormTypeName.Client || _FormTypeName == FormTypeName.Exchange || _FormTypeName == FormTypeName.RunningBalance)
                GridColumnGenerator();

            frmSearch.ShowDialog();
        }

        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            ShowSearch(true);
        }

        private void ButtonInfo_Click_1(object sender, RoutedEventArgs e)
        {
            ShowSearch(false);
        }

        #endregion Button Events

        #region CheckBox Selected/Unselected Events

        /// <summary>
        /// Ticks alphabetical select, if that checkbox has loaded, which runs its own clearing
        /// handler. It then enables the controls and clears the four inputs.
        /// </summary>
        private void chkEntireAccounts_Checked(object sender, RoutedEventArgs e)
        {
            if (chkAlphabeticalSelect != null)
                chkAlphabeticalSelect.IsChecked = true;

            EnabledControls(true);

            txtTo.Text = txtFrom.Text = butNameFrom.Text = butNameTo.Text = string.Empty;
        }


        private void chkEntireAccounts_Unchecked(object sender, RoutedEventArgs e)
        {
            EnabledControls(false);
        }

        /// <summary>
        /// Entire accounts is disabled while Selected Client is already checked when it loads. The
        /// handler detaches after the first load.
        /// </summary>
        private void chkEntireAccounts_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireAccounts = (CheckEdit)sender;
            if (chkSelectedClient.IsChecked == true)
            {
                chkEntireAccounts.IsEnabled = false;
            }
            else
                chkEntireAccounts.IsEnabled = true;
            DisabledAllControls();
            chkEntireAccounts.Loaded -= new RoutedEventHandler(chkEntireAccounts_Loaded);
        }

        #endregion CheckBox Selected/Unselected Events

        #region Chekbox Checked Unchecked
        /// <summary>
        /// Forces Entire accounts on and disables the other inputs. Entire accounts itself is
        /// locked only when _listClients holds at least one client. Nothing happens before
        /// chkEntireAccounts has loaded, and _listClients must not be null here.
        /// </summary>
        private void chkSelectedClient_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireAccounts != null)
            {
                if (_listClients.Count > 0)
                {
                    chkEntireAccounts.IsEnabled = false;
                    chkEntireAccounts.IsChecked = true;
                    EnabledControls(false);

                }
                else
                {
                    chkEntireAccounts.IsChecked = true;
                    EnabledControls(false);
                }
            }
        }

        /// <summary>
        /// Unlocks Entire accounts again but leaves its checked state unchanged.
        /// </summary>
        private void chkSelectedClient_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkEntireAccounts != null)
                chkEntireAccounts.IsEnabled = true;
        }
        #endregion
        #endregion Private Methods
    }
}
