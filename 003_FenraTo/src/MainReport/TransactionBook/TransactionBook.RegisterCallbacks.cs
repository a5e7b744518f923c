/*
 * Completion handlers for asynchronous report requests on the shared `mClient` proxy. Each handler
 * first detaches itself from its event, clears `IsLoading`, and unpacks the reply into the shared
 * `mContainer`. It then turns the first container entry into a typed list, binds that list to
 * `grdTrnBook` (or `grdSebiBrok`), and enables toolbar buttons. The two handlers for the same
 * refresh event branch on `OptionType` to choose the row type and any extra work. One branch
 * replaces `mClient` and sends four brokerage requests whose results go to
 * `mClient_getBrokerageCompleted`. Exceptions are logged with the handler's name and are not shown
 * to the user.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using System.ServiceModel;
using System.Reflection;
using Microsoft.Win32;
using Model;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using System.Transactions;


namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : AppControls.BaseControl
    {
        /// <summary>
        /// Handles the demat register reply and shows its rows in `grdTrnBook`, optionally filtered
        /// to incomplete rows.
        /// </summary>
        private void mClient_getDematregisterCompleted(object sender, getDematregisterCompletedEventArgs e)
        {
            try
            {
                // Removing the delegate means this handler runs once per subscription, so each new
                // request has to attach it again before calling the service.
                mClient.getDematregisterCompleted -= new EventHandler<getDematregisterCompletedEventArgs>(mClient_getDematregisterCompleted);
                IsLoading = false;
                // `mContainer` is shared by every handler in this class, so it is cleared before
                // this reply is unpacked into it.
                mContainer = null;
                // The `&&` short-circuits: the reply is only unpacked when `ErrorHandle` accepts
                // `e.Error`. When either call returns false, nothing is bound and no "No Data"
                // message appears.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {

                    _DematRe = DeCompressor.Execute<List<DematSharesSC>>(mContainer[0].ListItem);
                    if (_DematRe != null && _DematRe.Count > 0)
                    {
                        BtnBasic.EnableButton(AppControls.ButtonType.Save, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Delete, true);
                        // With `incomplitechk` equal to 1, only rows whose `TotalFlag` is "N" are
                        // shown; any other value shows every row. For example, rows flagged Y, N,
                        // N give two visible rows.
                        if (incomplitechk==1)
                        {
                            grdTrnBook.ItemsSource = _DematRe.Where(x => x.TotalFlag == "N").ToList();
                        }
                        else
                        {
                            grdTrnBook.ItemsSource = _DematRe;
                        }


                        grdTrnBook.Focus();
                        // Selecting the first column relies on the grid having at least one column
                        // defined.
                        grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                    }
                    else
                    {
                        // Reached when the list is null or empty; the Save and Delete buttons keep
                        // whatever state they already had.
                        AppControls.MessageHelper.Show("No data exist for the settlement selected by you", "No Data", dtTransaction);
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the NBFC register reply, binding its rows sorted by scrip name.
        /// </summary>
        private void mClient_getNBFCRegisterCompleted(object sender, getNBFCRegisterCompletedEventArgs e)
        {
            try
            {
                mClient.getNBFCRegisterCompleted -= new EventHandler<getNBFCRegisterCompletedEventArgs>(mClient_getNBFCRegisterCompleted);
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {

                    _POA2NBFC = DeCompressor.Execute<List<POAToNBFCSC>>(mContainer[0].ListItem);
                    if (_POA2NBFC != null && _POA2NBFC.Count > 0)
                    {
                        BtnBasic.EnableButton(AppControls.ButtonType.Save, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Delete, true);
                        // `OrderBy` is a stable ascending sort, so rows with the same `CSCRIPNAME`
                        // keep the order the service returned them in.
                        List<POAToNBFCSC> lstSortPOA2NBFC = _POA2NBFC.OrderBy(j => j.CSCRIPNAME).ToList();
                        grdTrnBook.ItemsSource = lstSortPOA2NBFC.ToList();

                        grdTrnBook.Focus();
                        grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("No data exist for the settlement selected by you", "No Data", dtTransaction);
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Second handler on the `getSaudaregisterRefreshCompleted` event, covering the
        /// `OptionType` values 2895, 2894, 2888 and 2892. It detaches only its own delegate, so the
        /// other handler on the same event stays attached.
        /// </summary>
        private void mClient_getSaudaregisterRefresh2888Completed(object sender, getSaudaregisterRefreshCompletedEventArgs e)
        {
            try
            {
                mClient.getSaudaregisterRefreshCompleted -= new EventHandler<getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefresh2888Completed);

                IsLoading = false;
                // The grid's loading panel is hidden before unpacking, so it does not stay visible
                // when the reply carries an error.
                grdTrnBook.ShowLoadingPanel = false;
                mContainer = null;
                // The flipper's timer is stopped as soon as any reply arrives, whether or not it
                // holds data.
                myFlipper.StopTimer();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {

                    // Only the four listed `OptionType` values do anything here; any other value
                    // leaves the grid as it was.
                    if (OptionType == "brGeneralDed2895")
                    {
                        _LstSebiMTFOtp = new List<getSebiMTFOtp>();
                        _LstSebiMTFOtp = DeCompressor.Execute<List<Model.getSebiMTFOtp>>(mContainer[0].ListItem);
                        // This is the only branch in this handler that reports an empty result;
                        // the other branches bind whatever list came back.
                        if (_LstSebiMTFOtp.Count > 0)
                        {
                            BtnBasic.EnableButton(AppControls.ButtonType.AddTwo, true);
                            grdTrnBook.ItemsSource = _LstSebiMTFOtp;
                            grdTrnBook.Focus();
                        }
                        else AppControls.MessageHelper.Show("No Details Exist for the Criteria Selected", "Message Box");
                    }
                    else if (OptionType == "brclistats2894")
                    {
                        _LstPeakMargin = new List<ModPeakMarginSC>();
                        _LstPeakMargin = DeCompressor.Execute<List<ModPeakMarginSC>>(mContainer[0].ListItem);
                        BtnBasic.EnableButton(AppControls.ButtonType.Save, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Delete, true);
                        grdTrnBook.ItemsSource = _LstPeakMargin;
                        grdTrnBook.Focus();
                    }
                    else if (OptionType == "brMarginPled2888")
                    {
                        // The pledge register rows are bound as returned, without sorting, unlike
                        // `mClient_getPledgeRegisterCompleted` below.
                        _lstPledgeReg = new List<getPledgeRegisterSC>();
                        _lstPledgeReg = DeCompressor.Execute<List<getPledgeRegisterSC>>(mContainer[0].ListItem);

                        BtnBasic.EnableButton(AppControls.ButtonType.Save, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Delete, true);

                        grdTrnBook.ItemsSource = _lstPledgeReg;
                        grdTrnBook.Focus();
                    }
                    else if (OptionType == "brAddonUtili2892")
                    {
                        _PledgeBalance = new List<ModPledgeReplLdgebalanceSC>();
                        _PledgeBalance = DeCompressor.Execute<List<ModPledgeReplLdgebalanceSC>>(mContainer[0].ListItem);

                        BtnBasic.EnableButton(AppControls.ButtonType.Save, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Delete, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.NSEScripMaster, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Refresh, true);

                        grdTrnBook.ItemsSource = _PledgeBalance;
                        grdTrnBook.Focus();
                        // A second container entry, when present, is kept in `loExportFile`; with
                        // a single entry, the previous `loExportFile` value is left unchanged.
                        if (mContainer.Count > 1)
                            loExportFile = mContainer[1].ListItem;
                    }                     
                }
            }
            catch (Exception ex)
            {
                grdTrnBook.ShowLoadingPanel = false;
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Main handler for the `getSaudaregisterRefreshCompleted` event. It picks the row type by
        /// `OptionType`, and for brokerage option 344 starts four more brokerage queries.
        /// </summary>
        private void mClient_getSaudaregisterRefreshCompleted(object sender, getSaudaregisterRefreshCompletedEventArgs e)
        {
            try
            {
                mClient.getSaudaregisterRefreshCompleted -= new EventHandler<getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefreshCompleted);

                IsLoading = false;
                // `SettingNo` is only used by the brokerage option 344 branch, where it selects
                // the breakdown for each follow-up request.
                int SettingNo = 0;
                grdTrnBook.ShowLoadingPanel = false;
                mContainer = null;
                myFlipper.StopTimer();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    // Both MIS options bind transaction summaries and turn on grouping and the
                    // filter editor on `tblTrnBook`.
                    if (OptionType == "brMISReports583" || OptionType == "brMISReports2648")
                    {
                        _lstTransactionSummary = new List<modTransactionSummary>();
                        _lstTransactionSummary = DeCompressor.Execute<List<modTransactionSummary>>(mContainer[0].ListItem);
                        grdTrnBook.ItemsSource = _lstTransactionSummary;
                        tblTrnBook.AllowGrouping = true;
                        tblTrnBook.AllowFilterEditor = true;

                        grdTrnBook.Focus();
                        grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];

                        BtnBasic.EnableButton(AppControls.ButtonType.Save, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Delete, true);

                    }
                    else if (OptionType == "brMarginPled2937")
                    {
                        _listotpnonconfirmationsqoff = new List<getotpnonconfirmationsqoff>();
                        _listotpnonconfirmationsqoff = DeCompressor.Execute<List<getotpnonconfirmationsqoff>>(mContainer[0].ListItem);

                        grdTrnBook.ItemsSource = _listotpnonconfirmationsqoff;
                        grdTrnBook.Focus();
                        BtnBasic.EnableButton(AppControls.ButtonType.Refresh, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.AddTwo, true);

                        // The second container entry holds journal voucher import rows. When any
                        // exist, a new "Jv Import" tab is opened and those rows are loaded into
                        // its payment grid.
                        List<ScJvImport> lstJvImport = new List<ScJvImport>();
                        lstJvImport = DeCompressor.Execute<List<ScJvImport>>(mContainer[1].ListItem);

                        if (lstJvImport != null && lstJvImport.Count > 0)
                        {
                            // The import control is created with the key "ImportUtil742", and the
                            // rows are assigned after `AddTabItem` adds it as a tab.
                            Import.PaymentImport PaymentImport = new Import.PaymentImport(null, "ImportUtil742", "", null, false);
                            AddTabItem(PaymentImport, "Jv Import");
                            PaymentImport.grdPaymentImport.ItemsSource = lstJvImport;
                        }

                    }
                    else if (OptionType == "brclistats2952")
                    {
                        _listgetpledgepickupvalue = new List<getpledgepickupvalue>();
                        _listgetpledgepickupvalue = DeCompressor.Execute<List<getpledgepickupvalue>>(mContainer[0].ListItem);
                        if (_listgetpledgepickupvalue != null && _listgetpledgepickupvalue.Count > 0)
                        {
                            grdTrnBook.ItemsSource = _listgetpledgepickupvalue;
                            grdTrnBook.Focus();

                        }
                        else
                        {
                            IsLoading = false;
                            AppControls.MessageHelper.Show("No data exist for the criteria selected by you", "No Data", dtTransaction);
                        }
                    }


                    else
                    {
                        // Every other `OptionType` is handled as a plain transaction book, except
                        // that option 2788 binds to `grdSebiBrok` and option 344 triggers the
                        // brokerage breakdowns.
                        _TransactionBook = DeCompressor.Execute<List<Model.getTransactionBookSC>>(mContainer[0].ListItem);
                        if (_TransactionBook != null && _TransactionBook.Count > 0)
                        {
                            BtnBasic.EnableButton(AppControls.ButtonType.Save, true);
                            BtnBasic.EnableButton(AppControls.ButtonType.Delete, true);
                            if (OptionType == "brBrokerageD2788")
                            {
                                grdSebiBrok.ItemsSource = _TransactionBook;
                                IsLoading = false;
                                grdSebiBrok.Focus();
                                grdSebiBrok.CurrentColumn = grdSebiBrok.Columns[0];
                            }
                            else
                                grdTrnBook.ItemsSource = _TransactionBook;
                            if (OptionType == "brBrokerageD344")
                            {

                                // Only settlements the user ticked (`NSelect` true) are sent with
                                // each brokerage request.
                                List<Model.getSettlementMaster> _SettingSelected = _listSettlementEntity.Where(row => row.NSelect == true).ToList<getSettlementMaster>();
                                // All four breakdown grids show their loading panel until their
                                // own replies arrive through `mClient_getBrokerageCompleted`.
                                MultiGridBrokForm.grdTrnBokerage.ShowLoadingPanel = true;
                                MultiGridBrokForm.grdTrnBokMultiTerminal.ShowLoadingPanel = true;
                                MultiGridBrokForm.grdTrnBokMultiClient.ShowLoadingPanel = true;
                                MultiGridBrokForm.grdTrnBokMultiSecurity.ShowLoadingPanel = true;
                                // `mClient` now points to a fresh client. From here on, any
                                // handler that detaches from `mClient` acts on this new instance.
                                mClient = ServiceFactory.CreateMainReportsClient();
                                // Detaching before attaching keeps a single copy of the brokerage
                                // handler on the client.
                                mClient.getBrokerageCompleted -= new EventHandler<FenraTo.MainReportProxy.getBrokerageCompletedEventArgs>(mClient_getBrokerageCompleted);
                                mClient.getBrokerageCompleted += new EventHandler<FenraTo.MainReportProxy.getBrokerageCompletedEventArgs>(mClient_getBrokerageCompleted);
                                // The four requests share one handler and differ only in
                                // `SettingNo` and label: 1 for Settlement, 3 for Terminal, 5 for
                                // Scrip, 4 for Client. They are sent in that order without waiting
                                // for each other.
                                SettingNo = 1;
                                mClient.getBrokerageAsync(_SettingSelected, dtTransaction.DateTime, SettingNo, cboTransType.Text, "Settlement");
                                SettingNo = 3;
                                mClient.getBrokerageAsync(_SettingSelected, dtTransaction.DateTime, SettingNo, cboTransType.Text, "Terminal");
                                SettingNo = 5;
                                mClient.getBrokerageAsync(_SettingSelected, dtTransaction.DateTime, SettingNo, cboTransType.Text, "Scrip");
                                SettingNo = 4;
                                mClient.getBrokerageAsync(_SettingSelected, dtTransaction.DateTime, SettingNo, cboTransType.Text, "Client");



                            }
                            else if (OptionType != "brBrokerageD2788")
                            {
                                IsLoading = false;
                                grdTrnBook.Focus();
                                grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                            }


                        }
                        else
                        {
                            IsLoading = false;
                            AppControls.MessageHelper.Show("No data exist for the settlement selected by you", "No Data", dtTransaction);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                grdTrnBook.ShowLoadingPanel = false;
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles the notional register reply. It disables the AddTwo button and binds a copy of
        /// the rows in the order returned.
        /// </summary>
        private void mClient_getNotionalRegisterCompleted(object sender, getNotionalRegisterCompletedEventArgs e)
        {
            try
            {
                mClient.getNotionalRegisterCompleted -= new EventHandler<getNotionalRegisterCompletedEventArgs>(mClient_getNotionalRegisterCompleted);
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {

                    _Notional = DeCompressor.Execute<List<POAToNBFCSC>>(mContainer[0].ListItem);
                    if (_Notional != null && _Notional.Count > 0)
                    {
                        BtnBasic.EnableButton(AppControls.ButtonType.AddTwo, false);
                        BtnBasic.EnableButton(AppControls.ButtonType.Save, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Delete, true);



                        grdTrnBook.ItemsSource = _Notional.ToList();

                        grdTrnBook.Focus();
                        grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("No data exist for the settlement selected by you", "No Data", dtTransaction);
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the pledge register reply. It stores the rows in `_Notional` (shared with the
        /// notional handler) and sorts them according to `ccboOrderDataBy`.
        /// </summary>
        private void mClient_getPledgeRegisterCompleted(object sender, getPledgeRegisterCompletedEventArgs e)
        {
            try
            {
                mClient.getPledgeRegisterCompleted -= new EventHandler<getPledgeRegisterCompletedEventArgs>(mClient_getPledgeRegisterCompleted);
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {

                    _Notional = DeCompressor.Execute<List<POAToNBFCSC>>(mContainer[0].ListItem);
                    if (_Notional != null && _Notional.Count > 0)
                    {
                        BtnBasic.EnableButton(AppControls.ButtonType.Save, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Delete, true);
                        // Index 0 in `ccboOrderDataBy` orders rows by transfer date; any other
                        // index re-sorts them by scrip name. For example, index 1 puts rows with
                        // scrip names "B", "A" as "A", "B".
                        List<POAToNBFCSC> lstSortPOA2NBFC = _Notional.OrderBy(j => j.DTRANSFERDATE).ToList();
                        if (ccboOrderDataBy.SelectedIndex != 0)
                        {
                            lstSortPOA2NBFC = _Notional.OrderBy(j => j.CSCRIPNAME).ToList();
                        }
                        grdTrnBook.ItemsSource = lstSortPOA2NBFC.ToList();

                        grdTrnBook.Focus();
                        grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("No data exist for the criteria selected by you", "No Data", dtTransaction);
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the imported POA stock reply, binding rows held only in a local list. No toolbar
        /// buttons are changed here.
        /// </summary>
        private void mClient_getImportedPOAStkCompleted(object sender, getImportedPOAStkCompletedEventArgs e)
        {
            try
            {
                mClient.getImportedPOAStkCompleted -= new EventHandler<getImportedPOAStkCompletedEventArgs>(mClient_getImportedPOAStkCompleted);
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    List<ImportedPOAStk> lstPOAStk = DeCompressor.Execute<List<ImportedPOAStk>>(mContainer[0].ListItem);
                    if (lstPOAStk != null && lstPOAStk.Count > 0)
                    {
                        grdTrnBook.ItemsSource = lstPOAStk;
                        grdTrnBook.Focus();
                        grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("No data exist for the criteria selected by you", "No Data", dtTransaction);
                    }

                }
            }
            catch (Exception ex)
            {
                // As in every handler here, a failure only resets `IsLoading` and writes the
                // message, stack trace and handler name to the error log.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

    }
}
