/*
 * Event handlers for a report filter window, plus the teardown that releases it. chkRange and
 * chkUDS behave as a pair: unchecking one checks the other. Checking chkUDS collapses the From/To
 * layout into a single "Selection :" box, which is layItemFrom2/butNameFrom2 for five listed
 * OptionType codes and layItemFrom/butNameFrom otherwise. The client check boxes switch the input
 * controls on or off through EnabledControls and clear the typed bounds. Import fills the
 * selection box from the first column of a CSV file. Dispose unhooks handlers, aborts the service
 * proxies and nulls controls, lists and strings, so it must be the last call made on the window.
 */
#region Using Directives
using System;
using System.IO;
using System.Collections.Generic;
using System.ComponentModel;
using System.ServiceModel;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Shapes;
using DevExpress.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using AppControls;
using Microsoft.Win32;
using QueryDataProxy = FenraTo.QueryDataProxy;
using ReportDataProxy = FenraTo.ReportDataProxy;
using MainReportProxy = FenraTo.MainReportProxy;
using DevExpress.Xpf.LayoutControl;
using System.Windows.Markup;

#endregion

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    public partial class CashSegmentCumulativeFile : BaseDXWindow
    {
        #region Events
        #region Control Events

        #region Other Events

        /// <summary>
        /// Keeps the loaded control in the field and disables the inputs, then detaches itself so
        /// this setup runs only for the first Loaded event.
        /// </summary>
        private void chkRange_Loaded(object sender, RoutedEventArgs e)
        {
            chkRange = (DevExpress.Xpf.Editors.CheckEdit)sender;
            this.DisabledAllControls();
            chkRange.Loaded -= new RoutedEventHandler(chkRange_Loaded);
        }

        /// <summary>
        /// Unchecking chkRange turns chkUDS on. chkUDS_Checked then sets chkRange to false, which
        /// it already is, so the two handlers do not loop.
        /// </summary>
        private void chkRange_Unchecked(object sender, RoutedEventArgs e)
        {
            chkUDS.IsChecked = true;
        }

        private void chkUDS_Checked(object sender, RoutedEventArgs e)
        {
            // Clearing chkRange here and checking it in chkUDS_Unchecked keeps exactly one of the
            // two modes checked after either box changes.
            chkRange.IsChecked = false;
            layItemTo.Visibility = Visibility.Collapsed;
            layItemFrom.Label = "Selection :";
            // Any bounds typed in range mode are discarded, so a selection never starts with a
            // leftover From or To code.
            butNameFrom.Text = string.Empty;
            butNameFrom2.Text = string.Empty;
            butNameTo.Text = string.Empty;
            #region Check point..Wont make it false if it is in selection
            butNameFrom.IsTextEditable = true;
            butNameFrom.IsReadOnly = false;
            butNameFrom2.IsTextEditable = true;
            butNameFrom2.IsReadOnly = false;
            #endregion
            // For these five option codes the selection is entered in butNameFrom2, so layItemFrom
            // is hidden in its place. Every other code keeps using butNameFrom.
            if ((OptionType == "glnocade235") || (OptionType == "glnocade239") || (OptionType == "glnocade2936") || (OptionType == "glnocade1575") || (OptionType == "glnocade1453"))
            {
                layItemFrom.Visibility = Visibility.Collapsed;
                layItemFrom2.Visibility = Visibility.Visible;
                butNameFrom2.Visibility = Visibility.Visible;
                layItemFrom2.Label = "Selection :";
                // butNameFrom2 and butNameTo were already cleared above, so clearing them again
                // changes nothing.
                butNameFrom2.Text = string.Empty;
                butNameTo.Text = string.Empty;
                #region Check point..Wont make it false if it is in selection
                butNameFrom2.IsTextEditable = true;
                butNameFrom2.IsReadOnly = false;
                #endregion
            }


        }

        /// <summary>
        /// Reverses the swap made by chkUDS_Checked for the same five codes, bringing back
        /// layItemFrom and re-enabling chkRange. Import disables chkRange. Checking chkRange
        /// afterwards completes the pairing, so one mode is always selected.
        /// </summary>
        private void chkUDS_Unchecked(object sender, RoutedEventArgs e)
        {
            if ((OptionType == "glnocade235") || (OptionType == "glnocade239") || (OptionType == "glnocade2936") || (OptionType == "glnocade1575") || (OptionType == "glnocade1453"))
            {
                layItemFrom2.Visibility = Visibility.Collapsed;
                butNameFrom2.Visibility = Visibility.Collapsed;
                layItemFrom.Visibility = Visibility.Visible;
                chkRange.IsEnabled = true;
            }
            chkRange.IsChecked = true;
        }

        /// <summary>
        /// Unlike chkRange_Loaded, this handler is not detached here, so DisabledAllControls runs
        /// again on every Loaded event of chkUDS until Dispose removes it.
        /// </summary>
        private void chkUDS_Loaded(object sender, RoutedEventArgs e)
        {
            chkUDS = (DevExpress.Xpf.Editors.CheckEdit)sender;
            this.DisabledAllControls();
        }

        #endregion

        #region --Clients

        /// <summary>
        /// chkAlphabeticalSelect may still be null if its own Loaded handler has not run yet, hence
        /// the guard. The inputs are enabled and all five bound and selection boxes are cleared.
        /// </summary>
        private void chkEntireAccounts_Checked(object sender, RoutedEventArgs e)
        {
            if (chkAlphabeticalSelect != null)
                chkAlphabeticalSelect.IsChecked = true;
            this.EnabledControls(true);
            butNameFrom.Text = string.Empty;
            butNameFrom2.Text = string.Empty;
            butNameTo.Text = string.Empty;
            txtFrom.Text = string.Empty;
            txtTo.Text = string.Empty;
        }

        /// <summary>
        /// Only takes effect when chkSelectedClient is explicitly false. A null (indeterminate)
        /// value does not match. Setting IsChecked to false again raises no further Unchecked
        /// event.
        /// </summary>
        private void chkEntireAccounts_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkSelectedClient.IsChecked == false)
            {
                chkEntireAccounts.IsChecked = false;
                this.EnabledControls(false);
            }
        }

        /// <summary>
        /// chkEntireAccounts is disabled whenever IsClientListEmpty is false. The handler then
        /// detaches itself so this runs once.
        /// </summary>
        private void chkEntireAccounts_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireAccounts = (DevExpress.Xpf.Editors.CheckEdit)sender;
            if (IsClientListEmpty == false)
            {
                chkEntireAccounts.IsEnabled = false;
            }
            this.DisabledAllControls();
            chkEntireAccounts.Loaded -= new RoutedEventHandler(chkEntireAccounts_Loaded);
        }

        private void chkSelectedClient_Checked(object sender, RoutedEventArgs e)
        {
            // For this option code the inputs are enabled and cleared without checking the client
            // list or locking the other check boxes.
            if (OptionType == "brInspection2758")
            {
                this.EnabledControls(true);
                butNameFrom.Text = string.Empty;
                butNameFrom2.Text = string.Empty;
                butNameTo.Text = string.Empty;
                txtFrom.Text = string.Empty;
                txtTo.Text = string.Empty;
                return;
            }
            if (chkEntireAccounts != null)
            {
                // With clients already in _listClients, the bounds are cleared and both
                // chkAlphabeticalSelect and chkEntireAccounts are locked until this box is
                // unchecked. With an empty list the selection falls back to entire accounts and
                // the inputs are disabled.
                if (_listClients.Count > 0)
                {
                    this.EnabledControls(true);
                    butNameFrom.Text = string.Empty;
                    butNameFrom2.Text = string.Empty;
                    butNameTo.Text = string.Empty;
                    txtFrom.Text = string.Empty;
                    txtTo.Text = string.Empty;
                    chkAlphabeticalSelect.IsEnabled = false;
                    chkEntireAccounts.IsEnabled = false;
                }
                else
                {
                    chkEntireAccounts.IsChecked = true;
                    this.EnabledControls(false);
                }
            }
        }
        /// <summary>
        /// Only one control is re-enabled: chkAlphabeticalSelect is touched only when
        /// chkEntireAccounts is null.
        /// </summary>
        private void chkSelectedClient_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkEntireAccounts != null)
            {
                chkEntireAccounts.IsEnabled = true;
            }
            else if (chkAlphabeticalSelect != null)
            {
                chkAlphabeticalSelect.IsEnabled = true;
            }
        }
        #endregion

        #region -- MPC---
        /// <summary>
        /// Builds a comma-separated list from the first field of every CSV line and places it in
        /// the active selection box. Example: lines "A1,x", ",y" and "B2" give "A1,B2,". The empty
        /// first field is skipped and a trailing comma is kept. Every path returns true, including
        /// cancel, a wrong extension and a caught exception.
        /// </summary>
        private bool Import()
        {
            StreamReader objFile = default(StreamReader);
            System.IO.Stream fileStream = default(System.IO.Stream);
            try
            {
                string strTemp = string.Empty;
                OpenFileDialog dialog = new OpenFileDialog();
                dialog.Multiselect = false;
                // The dialog accepts any file, so the extension test below is the only format
                // check.
                dialog.Filter = "All files (*.*)|*.*";

                string senLine;
                string[] arrMultiClients;
                if (dialog.ShowDialog() == true)
                {
                    // GetExtension includes the dot, and ToUpper lets ".csv" match as well as
                    // ".CSV".
                    if (System.IO.Path.GetExtension(dialog.FileName).ToUpper() == ".CSV")
                    {
                        fileStream = dialog.OpenFile();
                        // The second argument turns off byte-order-mark detection, so the reader's
                        // default UTF-8 decoding is used.
                        objFile = new StreamReader(fileStream, false);
                        senLine = objFile.ReadLine();
                        while (senLine != null)
                        {
                            // Split always returns at least one element, so index 0 exists even
                            // for an empty line.
                            arrMultiClients = senLine.Split(',');
                            if (arrMultiClients[0] != string.Empty)
                                strTemp = strTemp + Convert.ToString(arrMultiClients[0]) + ",";
                            senLine = objFile.ReadLine();
                        }
                        senLine = null;
                    }
                    else
                    {
                        MessageHelper.Show("File is in an incorrect format", "", navCrudOK);
                        return true;
                    }
                    // lcUDShugeStr is reset here and later set to the new list, after the check
                    // boxes below have changed.
                    lcUDShugeStr = string.Empty;
                }
                else
                {
                    // Cancelling the dialog returns before any control is touched.
                    return true;
                }

                // Both client modes are turned off so the imported list becomes the only
                // selection.
                chkEntireAccounts.IsChecked = false;
                chkSelectedClient.IsChecked = false;
                #region Check Point
                chkRange.IsEnabled = false;
                chkUDS.IsEnabled = true;
                // Checking chkUDS can run chkUDS_Checked, which empties butNameFrom and
                // butNameFrom2. The imported text is therefore assigned only after this line.
                chkUDS.IsChecked = true;
                // Overwrites the "Selection :" label set by chkUDS_Checked. With chkUDS just
                // checked, the result is "From".
                layItemFrom.Label = chkUDS.IsChecked == true ? "From" : "Selection :";
                lcUDShugeStr = strTemp;
                // The same five codes that use butNameFrom2 in chkUDS_Checked receive the list
                // there. Focus moves to whichever box received it.
                if ((OptionType == "glnocade235") || (OptionType == "glnocade239") || (OptionType == "glnocade2936") || (OptionType == "glnocade1575") || (OptionType == "glnocade1453"))
                {
                    butNameFrom2.IsEnabled = true;
                    butNameFrom2.Text = strTemp;
                    butNameFrom2.Focus();
                }
                else
                {
                    butNameFrom.IsEnabled = true;
                    butNameFrom.Text = strTemp;
                    butNameFrom.Focus();
                }
                #endregion
                dialog = null;
            }
            catch (Exception excp1)
            {
                // Failures are written to the error log, not shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(excp1.Message, excp1.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
            finally
            {
                // Closing the reader also closes the underlying stream. Closing a stream that is
                // already closed has no effect.
                if (objFile != null) objFile.Close();
                if (fileStream != null) fileStream.Close();
            }
            return true;



        }
        #endregion
        #endregion

        #region Form Events

        private void layoutControl1_Loaded(object sender, RoutedEventArgs e)
        {
            // The focus request is passed to DelayedExecute and not made directly inside the
            // Loaded handler.
            this.DelayedExecute(() =>
            {
                cboSendOutputto.Focus();
            });
        }
        private void CashSegmentCumulativeFile_Closing(object sender, CancelEventArgs e)
        {
            // e.Cancel is left unchanged, so the close proceeds. Only the IsClosing flag records
            // that the window is going.
            IsClosing = true;
        }
        #endregion

        #region Other Events

        private void txtMailBody_KeyDown(object sender, KeyEventArgs e)
        {
            // e.Handled is not set, so the Space key still routes on after the butNameFrom2 popup
            // is opened.
            if (e.Key == Key.Space)
            {
                butNameFrom2.ShowPopup();
            }
        }
        #endregion
        #endregion
        #region Routines

        /// <summary>
        /// Detaches every handler before the controls and proxies are set to null further down. The
        /// controls used in these first lines are not null-checked, and they are nulled below, so
        /// this method can run only once.
        /// </summary>
        public void Dispose()
        {
            this.chkEntireAccounts.Checked -= new RoutedEventHandler(chkEntireAccounts_Checked);
            this.chkEntireAccounts.Unchecked -= new RoutedEventHandler(chkEntireAccounts_Unchecked);
            this.chkEntireAccounts.Loaded -= new RoutedEventHandler(chkEntireAccounts_Loaded);
            this.Closing -= new CancelEventHandler(CashSegmentCumulativeFile_Closing);
            this.chkUDS.Checked -= new RoutedEventHandler(chkUDS_Checked);
            this.chkUDS.Unchecked -= new RoutedEventHandler(chkUDS_Unchecked);
            this.chkUDS.Loaded -= new RoutedEventHandler(chkUDS_Loaded);
            this.chkRange.Checked -= new RoutedEventHandler(chkRange_Checked);
            this.chkRange.Unchecked -= new RoutedEventHandler(chkRange_Unchecked);
            this.chkRange.Loaded -= new RoutedEventHandler(chkRange_Loaded);
            this.cboSendOutputto.SelectedIndexChanged -= new RoutedEventHandler(cboSendOutputto_SelectedIndexChanged);
            this.cboSendOutputto.KeyDown -= new KeyEventHandler(cboSendOutputto_KeyDown);
            this.chkAlphabeticalSelect.Checked -= new RoutedEventHandler(chkAlphabeticalSelects_Checked);
            this.chkAlphabeticalSelect.Loaded -= new RoutedEventHandler(chkAlphabeticalSelects_Loaded);
            this.chkAlphabeticalSelect.Unchecked -= new RoutedEventHandler(chkAlphabeticalSelects_Unchecked);
            this.chkSelectedClient.Checked -= new RoutedEventHandler(chkSelectedClient_Checked);
            this.chkSelectedClient.Unchecked -= new RoutedEventHandler(chkSelectedClient_Unchecked);
            this.layoutControl1.Loaded -= new RoutedEventHandler(layoutControl1_Loaded);
            if (objservice != null)
            {
                // Abort closes the client channel at once without waiting for outstanding calls.
                // Its completion handlers are then detached and the reference dropped.
                objservice.Abort();

                objservice.getBillsummaryInformationCompleted -= new EventHandler<ReportDataProxy.getBillsummaryInformationCompletedEventArgs>(objservice_getBillsummaryInformationCompleted);
                objservice.GetCashSegmentReportCompleted -= new EventHandler<ReportDataProxy.GetCashSegmentReportCompletedEventArgs>(objQuery_GetCashSegmentReportCompleted);
                objservice.getCashSegmentDetailsCompleted -= new EventHandler<ReportDataProxy.getCashSegmentDetailsCompletedEventArgs>(
                    objQuery_getCashSegmentDetailsCompleted);
                objservice.getWinActualprofitlossCompleted -= new EventHandler<ReportDataProxy.getWinActualprofitlossCompletedEventArgs>(objservice_getWinActualprofitlossCompleted);
                objservice.getCashSegmentCostBasisRptCompleted -= new EventHandler<ReportDataProxy.getCashSegmentCostBasisRptCompletedEventArgs>(objservice_getCashSegmentCostBasisRptCompleted);
                objservice.getWinActualprofitloss4PreviewCompleted -= new EventHandler<ReportDataProxy.getWinActualprofitloss4PreviewCompletedEventArgs>(objservice_getWinActualprofitloss4PreviewCompleted);
                objservice = null;
            }
            if (objquery != null)
            {
                objquery.Abort();
                objquery.getGlobalNetPostionDosReportCompleted -= new EventHandler<FenraTo.QueryDataProxy.getGlobalNetPostionDosReportCompletedEventArgs>(objservice_getGlobalNetPostionDosReportCompleted);
                objquery.getCashSegmentDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashSegmentDetailsCompletedEventArgs>(objquery_getCashSegmentDetailsCompleted);
                objquery.getCashSegmentDosReportCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashSegmentDosReportCompletedEventArgs>(objquery_getCashSegmentDosReportCompleted);
                objquery.getDosActualprofitlossCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDosActualprofitlossCompletedEventArgs>(objquery_getDosActualprofitlossCompleted);
                objquery.getBillSummaryDosReportCompleted -= new EventHandler<FenraTo.QueryDataProxy.getBillSummaryDosReportCompletedEventArgs>(objquery_getBillSummaryDosReportCompleted);
                objquery.getCashSegClientListCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashSegClientListCompletedEventArgs>(objquery_getCashSegClientListCompleted);
                objquery.getCashSegCostBasisDosReportCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashSegCostBasisDosReportCompletedEventArgs>(objquery_getCashSegCostBasisDosReportCompleted);

                objquery = null;
            }
            // loMain is aborted and unhooked but, unlike objservice and objquery, its field is not
            // set to null.
            if (this.loMain != null)
            {
                this.loMain.Abort();
                this.loMain.InsertPrintingChargesCompleted -= new EventHandler<MainReportProxy.InsertPrintingChargesCompletedEventArgs>(loMain_InsertPrintingChargesCompleted);
            }

            #region Search
            // The search window's columns and ItemsSource are cleared so its grid drops the column
            // definitions and rows before the reference is released.
            if (frmSearch != null)
            {
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.GridControl.Columns.Clear();
                frmSearch.GridControl.ItemsSource = null;
                frmSearch.DataContext = null;
                frmSearch = null;
            }
            #endregion
            this.layoutControl1 = null;
            // The chained assignment sets every listed layout group to null. The next line does
            // the same for the layout items.
            this.layoutGroup1 = this.layoutGroup3 = this.layoutGroup11 = this.layoutGroup12 = this.layGroupRangeUDS = this.layoutGroup6 = null;
            this.layItemFrom = this.layItemTo = this.layoutItem1 = this.layoutItem18 = this.lcSelectedClient = this.lcTransType = this.layoutItem19 = this.layoutItem2 = this.layoutItem22 = this.layoutItem23 = this.layoutItem3 = this.layoutItem4 = this.layoutItem5 = this.lytRprtFormat = this.lytSpecialMsg = null;
            biNotioanlPrint = null;
            spNoOfCopies = null;
            navCrudOK = null;
            // Each combo box has its bindings and item source cleared before its field is nulled.
            if (this.cboOrderData != null)
            {
                this.cboOrderData.DataContext = null;
                this.cboOrderData.ItemsSource = null;
                this.cboOrderData.DisplayMember = null;
                this.cboOrderData.ValueMember = null;
            }
            this.cboOrderData = null;
            if (this.cboReportFormat != null)
            {
                this.cboReportFormat.DataContext = null;
                this.cboReportFormat.ItemsSource = null;
                this.cboReportFormat.DisplayMember = null;
                this.cboReportFormat.ValueMember = null;
            }
            this.cboReportFormat = null;
            if (this.cboSendOutputto != null)
            {
                this.cboSendOutputto.DataContext = null;
                this.cboSendOutputto.ItemsSource = null;
                this.cboSendOutputto.DisplayMember = null;
                this.cboSendOutputto.ValueMember = null;
            }
            this.cboSendOutputto = null;
            if (this.cmbTransactionType != null)
            {
                this.cmbTransactionType.DataContext = null;
                this.cmbTransactionType.ItemsSource = null;
                this.cmbTransactionType.DisplayMember = null;
                this.cmbTransactionType.ValueMember = null;
            }
            this.cmbTransactionType = null;
            this.chkUDS = this.chkSelectedClient = this.chkRange = this.chkPageSkip = this.chkEntireAccounts = this.chkAlphabeticalSelect = null;
            this.butNameFrom = this.butNameFrom2 = null;
            this.txtToClientCode = this.txtFromClientCode = this.txtTo = this.txtSpecialMessage = this.txtFrom = this.txtFileName = null;

            #region List
            _listParam = null;
            _objCashSegmentFilterCriteria = null;
            // The lists are cleared before being nulled, so any other holder of the same list
            // instance also sees it empty.
            if (_listReoprtOutputType != null)
                _listReoprtOutputType.Clear();
            _listReoprtOutputType = null;
            if (_listClientsAdd != null)
                _listClientsAdd.Clear();
            _listClientsAdd = null;
            if (_listClients != null)
                _listClients.Clear();
            _listClients = null;
            this._TransactionsScreen = null;
            #endregion

            // The chained assignment sets all of these report and filter strings to null.
            lcUDShugeStr = tnReportOutput = tcReportcode = OptionType =
            lcPrnProduct = lcPrnFirm = lcPrnExchange = lcPrnBookType =
            lcClientFilter = lcClientcode = lcBookTypeCode =
            lcPrnSettlementFrom = lcPrnSettlementTo = null;

            // The layout style resource is removed and the root's children are cleared, detaching
            // them from the visual tree, before LayoutRoot itself is released.
            this.Resources["DefaultLayoutItemStyle"] = null;
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;

        }

    }
}
#endregion
