/*
 * Builds and sends the report request for whichever parent screen opened this dialog, then handles
 * the zipped file that comes back. FormName picks the parent screen and which criteria object is
 * used. AddDefaultEntry fills the output list and binds the layout to that criteria object.
 * OkClick validates the input and fills the account range, page skip and entire-accounts flags
 * into the criteria. It then either previews the report or calls CallFile with the range.
 * CallNotionalForDOS starts one async service call per form, and CreateFile saves, prints or
 * previews the returned bytes based on the output combo text.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Collections.Generic;
using AppControls;

namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss 
{ 
    public partial class NotionalProfitLossClientFile : BaseControl,IBaseControl 
    { 
         /// <summary>
         /// Sets the dialog up for the current FormName by binding LayoutRoot to that form's
         /// criteria object. The "selected client" box starts checked, but when the criteria
         /// carries no OOWNCODE it is unchecked and disabled, because there is no client to select.
         /// Collateral always disables it and gets a new criteria object with its own file name.
         /// </summary>
         private void AddDefaultEntry()
            {
                    // A new output list is built on every call, so the PDF entry added below
                    // appears at most once per call.
                    cboSendOutputto.ItemsSource = new Model.ReportOutputTypeList();
                    chkSelectedClient.IsChecked = true;

                    if (FormName == FormNameDefined.SpanMargin)
                    {
                        LayoutRoot.DataContext = _objClientSpanMarginCriteria;
                        if (string.IsNullOrEmpty(_objClientSpanMarginCriteria.OOWNCODE) == true)
                        {
                            chkSelectedClient.IsEnabled = false;
                            chkSelectedClient.IsChecked = false;
                        }
                    }

                    if (FormName == FormNameDefined.UltimateStatus)
                    {
                        LayoutRoot.DataContext = _objUltimateStatusDeliveryCriteria;
                        if (string.IsNullOrEmpty(_objUltimateStatusDeliveryCriteria.OOWNCODE) == true)
                        {
                            chkSelectedClient.IsEnabled = false;
                            chkSelectedClient.IsChecked = false;
                        }
                    }

                    if (FormName == FormNameDefined.Transaction || FormName == FormNameDefined.Notional)
                    {
                        if (FormName == FormNameDefined.Transaction || FormName == FormNameDefined.Notional)
                        {
                            // The cast requires ReportOutputTypeList to be a
                            // List<ReoprtOutputType>. A List does not raise change notifications,
                            // so ItemsSource is set to null and back so the combo shows the added
                            // PDF entry.
                            List<Model.ReoprtOutputType> lst = (List<Model.ReoprtOutputType>)cboSendOutputto.ItemsSource;
                            lst.Add(new Model.ReoprtOutputType() { OutputTypeName = "PDF" });
                            cboSendOutputto.ItemsSource = null;
                            cboSendOutputto.ItemsSource = lst;
                        }

                        LayoutRoot.DataContext = _objNotionalPrfLossFilterCriteria;
                        if (string.IsNullOrEmpty(_objNotionalPrfLossFilterCriteria.OOWNCODE) == true)
                        {
                            chkSelectedClient.IsEnabled = false;
                            chkSelectedClient.IsChecked = false;
                        }
                    }
                    if (FormName == FormNameDefined.DelSharesDemat)
                    {
                        LayoutRoot.DataContext = _objDelSharesDematCriteria;
                        if (string.IsNullOrEmpty(_objDelSharesDematCriteria.OOWNCODE) == true)
                        {
                            chkSelectedClient.IsEnabled = false;
                            chkSelectedClient.IsChecked = false;
                        }
                    }

                    if (FormName == FormNameDefined.RunningBalance)
                    {
                        LayoutRoot.DataContext = _objRunningBalanceCriteria;

                        if (string.IsNullOrEmpty(_objRunningBalanceCriteria.OOWNCODE) == true)
                        {
                            chkSelectedClient.IsEnabled = false;
                            chkSelectedClient.IsChecked = false;
                        }
                    }

                    if (FormName == FormNameDefined.Collateral)
                    {
                        // Collateral reuses the notional criteria type, but with a new object. Any
                        // criteria left from an earlier call is discarded.
                        _objNotionalPrfLossFilterCriteria = new Model.NotionalPrfLossFilterCriteria();
                        _objNotionalPrfLossFilterCriteria.FileName = "CLCOLL";

                        LayoutRoot.DataContext = _objNotionalPrfLossFilterCriteria;
                        chkSelectedClient.IsEnabled = false;
                        chkSelectedClient.IsChecked = false;
                    }
            }

            /// <summary>
            /// Starts the async service request that produces the output file for the current form,
            /// passing the client code from the caller. Each form has its own service method and
            /// completed handler. A new client is created on every call, so handlers from an
            /// earlier call stay on the old client and are not registered twice.
            /// </summary>
            private void CallNotionalForDOS(string _Clientcode)
            {
                // Print stays disabled while the request runs; CreateFile turns it back on when a
                // result is handled.
                navCrud.EnableButton(ButtonType.Print, false);

                objQuanevo = ServiceFactory.CreateQuanevoDataClient();

                string tcClientFilter, tcStartClientName, tcEndClientName, tcBrnFilter, tcStartBrnCode, tcEndBrnCode, tcScripFilter, tcStartScripCode,
                       tcEndScripCode, tcScripName, tcExchange, tcFileName;

                int tnNoOfCopies;
                DateTime tdFromDate, tdToDate;
                string tcProductType, tcOutputTo, tcDestination;
                int tnPageSkip;
                string tcSettlementType;
                int tnEntireAccounts;

                    if (FormName == FormNameDefined.Notional)
                    {
                        _objNotionalPrfLossFilterCriteria.NoOfCopies = Convert.ToInt32(spNoOfCopies.Value);
                        // The parent's title decides between the two notional requests. When its
                        // first 17 characters read "Shares IO (Demat)", the share IO request is
                        // sent instead of the notional one.
                        if (_NotionalProfitLossDerScreen.Title.Substring(0, 17) == "Shares IO (Demat)")
                        {
                            objQuanevo.getShareIODematDosFileCompleted += new EventHandler<QueryDataProxy.getShareIODematDosFileCompletedEventArgs>(objQuanevo_getShareIODematDosFileCompleted);
                            objQuanevo.getShareIODematDosFileAsync(_Clientcode, _objNotionalPrfLossFilterCriteria, true);
                        }
                        else
                        {
                            // A null (indeterminate) check state counts as false.
                            _objNotionalPrfLossFilterCriteria.tlIncludebf = (chkIncludebf.IsChecked.GetValueOrDefault() == true) ? true : false;
                            objQuanevo.getNotionalProfitLossDosFileCompleted += new EventHandler<QueryDataProxy.getNotionalProfitLossDosFileCompletedEventArgs>(objQuanevo_getNotionalProfitLossDosFileCompleted);
                            objQuanevo.getNotionalProfitLossDosFileAsync(_Clientcode, _objNotionalPrfLossFilterCriteria, true);
                        }
                    }
                    else if (FormName == FormNameDefined.Transaction)
                    {
                        _objNotionalPrfLossFilterCriteria.NoOfCopies = Convert.ToInt32(spNoOfCopies.Value);
                        objQuanevo.getTransactionDosFileCompleted += new EventHandler<QueryDataProxy.getTransactionDosFileCompletedEventArgs>(objQuanevo_getTransactionDosFileCompleted);
                        objQuanevo.getTransactionDosFileAsync(_Clientcode, _objNotionalPrfLossFilterCriteria, null);
                    }

                    else if (FormName == FormNameDefined.UltimateStatus)
                    {
                        // AngleSelection is derived from the filters and the form type. With both
                        // filters non-empty, a settlement-wise form gets 1 and any other form gets
                        // 3. If either filter is empty, the value is 2.
                        if (_objUltimateStatusDeliveryCriteria.ClientFilter != string.Empty && _objUltimateStatusDeliveryCriteria.ScripFilter != string.Empty)
                        {
                            if (_objUltimateStatusDeliveryCriteria.FormType == Model.FormTypeName.UltimateStatus_Settlementwise) //settlement wise..
                            {
                                _objUltimateStatusDeliveryCriteria.AngleSelection = 1;
                            }
                            else
                                _objUltimateStatusDeliveryCriteria.AngleSelection = 3;
                        }
                        else
                        {
                            _objUltimateStatusDeliveryCriteria.AngleSelection = 2;
                        }

                        _objUltimateStatusDeliveryCriteria.NoOfCopies = Convert.ToInt32(spNoOfCopies.Value);
                        objQuanevo.getUltimateDosFileCompleted += new EventHandler<QueryDataProxy.getUltimateDosFileCompletedEventArgs>(objQuanevo_getUltimateDosFileCompleted);
                        objQuanevo.getUltimateDosFileAsync(_Clientcode, _objUltimateStatusDeliveryCriteria, null);
                    }
                    else if (FormName == FormNameDefined.SpanMargin)
                    {
                        _objClientSpanMarginCriteria.NoOfCopies = Convert.ToInt32(spNoOfCopies.Value);
                        objQuanevo.getSpanMarginDosFileCompleted += new EventHandler<QueryDataProxy.getSpanMarginDosFileCompletedEventArgs>(objQuanevo_getSpanMarginDosFileCompleted);
                        objQuanevo.getSpanMarginDosFileAsync(_Clientcode, _objClientSpanMarginCriteria, false, null);
                    }
                    else if (FormName == FormNameDefined.DelSharesDemat)
                    {
                        // These three option types go to the reports service with flat parameters,
                        // not the criteria object. Every other option uses the criteria-based
                        // request further down.
                        if (_DelSharesDemat.OptionType.Equals("brClientWise210") || _DelSharesDemat.OptionType.Equals("brStockExcha176") || _DelSharesDemat.OptionType.Equals("brScripWiseD262"))
                        {
                            tcClientFilter = string.Empty;
                            tcStartClientName = string.Empty;
                            tcEndClientName = string.Empty;
                            tcBrnFilter = string.Empty;
                            tcStartBrnCode = string.Empty;
                            tcEndBrnCode = string.Empty;
                            tcScripFilter = string.Empty;
                            tcScripName = string.Empty;
                            tcStartScripCode = string.Empty;
                            tcEndScripCode = string.Empty;

                            tcClientFilter = _DelSharesDemat.OptionType == "brScripWiseD262" ? string.Empty : _objDelSharesDematCriteria.ClientFilter;
                            tcScripFilter = _DelSharesDemat.OptionType == "brScripWiseD262" ? _objDelSharesDematCriteria.ScripFilter : string.Empty;


                            // The out parameters receive every client, scrip and branch range
                            // value sent in the request below.
                            ValidateDeliveryPosition(_DelSharesDemat.OptionType, out tcClientFilter, out tcScripFilter, out tcScripName, out tcStartScripCode, out tcStartClientName, out tcEndClientName, out tcEndScripCode, out tcBrnFilter, out tcStartBrnCode, out tcEndBrnCode);


                            // The nullable check state is joined to the combo text. Checked with
                            // text "X" gives "TrueX", unchecked gives "FalseX", and an
                            // indeterminate state adds nothing, giving just "X".
                            string DeliveryStatus = chkDelivery.IsChecked + cmbDeliveryType.Text;


                            objReport = ServiceFactory.CreateMyReportsClient();

                            objReport.getDeliveryPositionDosFileCompleted += new EventHandler<ReportDataProxy.getDeliveryPositionDosFileCompletedEventArgs>(objReport_getDeliveryPositionDosFileCompleted);

                            // The copy count and output target are sent as the controls' raw text,
                            // not converted to numbers.
                            objReport.getDeliveryPositionDosFileAsync(_DelSharesDemat.objDelSharesDematCriteria.DematFilter, spNoOfCopies.Text, cboSendOutputto.Text
                                , tcClientFilter, tcScripFilter
                                                                     , _DelSharesDemat.objDelSharesDematCriteria.NodelivFilter, _DelSharesDemat.objDelSharesDematCriteria.ShrinoutFilter, _DelSharesDemat.objDelSharesDematCriteria.DematFilter
                                                                     , _DelSharesDemat.objDelSharesDematCriteria.SaudaFilter
                                                                     , _DelSharesDemat.OptionType.ToString()
                                                                     , tcStartClientName, tcEndClientName
                                                                     , tcScripName, tcStartScripCode, tcEndScripCode
                                                                     , tcBrnFilter, tcStartBrnCode, tcEndBrnCode
                                                                     , _DelSharesDemat.objDelSharesDematCriteria.TransactionDate
                                                                     , chkPageSkip.IsChecked.Value, DeliveryStatus, null);
                        }
                        else
                        {
                            _objDelSharesDematCriteria.NoOfCopies = Convert.ToInt32(spNoOfCopies.Value);
                            _objDelSharesDematCriteria.cDeliveryStatus = cmbDeliveryType.Text;
                            _objDelSharesDematCriteria.tcReporttype = cboRptTyp.Text;
                            objQuanevo.getDelSharesDematDosFileCompleted += new EventHandler<QueryDataProxy.getDelSharesDematDosFileCompletedEventArgs>(objQuanevo_getDelSharesDematDosFileCompleted);
                            objQuanevo.getDelSharesDematDosFileAsync(_Clientcode, _objDelSharesDematCriteria, null);
                        }
                    }
                    else if (_FormTypeName == Model.FormTypeName.RunningBalance || _FormTypeName == Model.FormTypeName.RunningBalance_Settlement || _FormTypeName == Model.FormTypeName.RunningBalance_SBL)
                    {
                        // AngleSelection starts at 2 for plain running balance, becomes 3 for
                        // settlement-wise and 4 for SBL. Each form type matches at most one of the
                        // two checks.
                        _objRunningBalanceCriteria.AngleSelection = 2;
                        if (_FormTypeName == Model.FormTypeName.RunningBalance_Settlement) //settlement wise
                            _objRunningBalanceCriteria.AngleSelection = 3;
                        if (_FormTypeName == Model.FormTypeName.RunningBalance_SBL) //running balance sbl
                            _objRunningBalanceCriteria.AngleSelection = 4;
                        objQuanevo.getRunningBalanceDosFileCompleted += new EventHandler<QueryDataProxy.getRunningBalanceDosFileCompletedEventArgs>(objQuanevo_getRunningBalanceDosFileCompleted);
                        objQuanevo.getRunningBalanceDosFileAsync(_objRunningBalanceCriteria, _Clientcode, null);
                    }
                    else if (FormName == FormNameDefined.Collateral)
                    {
                        // Collateral sets the loading flag here because loadingdxform has no
                        // collateral branch.
                        IsLoading = true;

                        tnEntireAccounts = 1;

                        tcStartClientName = string.Empty;
                        tcEndClientName = string.Empty;
                        // The date text is passed through Helper.year4Dig and then parsed
                        // day-first as dd/MM/yyyy. A text that does not match that format throws a
                        // FormatException.
                        tdFromDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateFrom.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        tdToDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateTo.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        tcProductType = ccboStatus.Text;
                        tcExchange = string.Empty;
                        tcFileName = txtFileName.Text;
                        // Unlike the other forms, the copy count is read from the spinner's text.
                        tnNoOfCopies = Convert.ToInt32(spNoOfCopies.Text);
                        tcOutputTo = cboSendOutputto.Text;
                        // The exchange is sent only when "entire exchange" is unchecked; otherwise
                        // it stays empty.
                        if (nchkEntireExchange.IsChecked == false)
                        {
                            tcExchange = ccboExchange.Text;
                        }

                        tcSettlementType = string.Empty;
                        tcDestination = string.Empty;
                        tnPageSkip = 0;
                        // The page-skip flag is sent as an integer: 1 when checked, 0 otherwise.
                        if (chkPageSkip.IsChecked == true)
                        {
                            tnPageSkip = 1;
                        }
                        objQuanevo.getCollateralStatementCompleted += new EventHandler<QueryDataProxy.getCollateralStatementCompletedEventArgs>(objQuanevo_getCollateralStatementCompleted);
                        // The client filter and client range come from the collateral fields that
                        // OkClick clears and then sets. tcCollClientFilter is the string returned
                        // by ListForCollateralPrinting.
                        objQuanevo.getCollateralStatementAsync(tnEntireAccounts, tcCollClientFilter, CollStartClientName, CollEndClientName,
                                                             tdFromDate, tdToDate, tcProductType, tcExchange, CollStartClientCode
                                                             , CollEndClientCode, tcFileName, tnNoOfCopies, tnPageSkip, tcOutputTo, null);

                    }
            }

            /// <summary>
            /// Handles the reports-service result for the delivery-position request. It clears
            /// loading and removes itself from the client. A file is created only when
            /// DeCompressor.ErrorHandle returns true and a result came back.
            /// </summary>
            void objReport_getDeliveryPositionDosFileCompleted(object sender, ReportDataProxy.getDeliveryPositionDosFileCompletedEventArgs e)
            {
                ShowLoading(false);

                objReport.getDeliveryPositionDosFileCompleted -= new EventHandler<ReportDataProxy.getDeliveryPositionDosFileCompletedEventArgs>(objReport_getDeliveryPositionDosFileCompleted);

                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && e.Result != null)
                    CreateFile(e.Result.ZipName, e.Result.ZipStream,"Delivery Information");
            }

            /// <summary>
            /// Same pattern for the DeliveryPositionCompleted event: clear loading, unsubscribe,
            /// and hand a valid result to CreateFile under the "Delivery Shares + Demat" title.
            /// </summary>
            void objReport_DeliveryPositionDosCompleted(object sender, ReportDataProxy.DeliveryPositionCompletedEventArgs e)
            {
                ShowLoading(false);

                objReport.DeliveryPositionCompleted -= new EventHandler<ReportDataProxy.DeliveryPositionCompletedEventArgs>(objReport_DeliveryPositionDosCompleted);

                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && e.Result != null)
                    CreateFile(e.Result.ZipName, e.Result.ZipStream,"Delivery Shares + Demat" );
            }

            /// <summary>
            /// Delivers the returned bytes according to the output combo text, compared
            /// case-insensitively. FILE offers a save dialog, PRINTER prints directly, and DOS
            /// PREVIEW asks before opening a preview. Any other text does nothing here. _FormName
            /// is used only as the title of the prompts.
            /// </summary>
            private void CreateFile(string gcFileName, byte[] gcFileStream, string _FormName)
            {
                ShowLoading(false);
                // This re-enables the Print button that CallNotionalForDOS disabled when the
                // request started.
                navCrud.EnableButton(ButtonType.Print, true);

                // A returned name of just ".XML", after trimming and ignoring case, is treated as
                // an empty result, and nothing is written.
                if (gcFileName.Trim().ToUpperInvariant() == ".XML")
                    MessageHelper.Show("No Details Found", "No Records");
                else
                {
                    if (cboSendOutputto.Text.ToUpperInvariant() == "FILE")
                    {
                        var result = MessageHelper.Show("Do you want to save File?", _FormName, AppControls.MsgBoxBtnType.OKCancel);
                        if (result == ErrorWindow.Result.Ok)
                        {
                            SaveFileDialog sd = new SaveFileDialog();
                            sd.DefaultExt = "*.zip";
                            sd.Filter = "All files (*.Zip)|*.Zip";
                            // The suggested name is the file-name box plus ".zip", so "CLCOLL"
                            // becomes "CLCOLL.zip".
                            sd.DefaultFileName = txtFileName.Text + ".zip";
                            sd.FilterIndex = 1;

                            bool tbRetValue = sd.ShowDialog() == true;
                            if (tbRetValue == true)
                            {
                                // The returned bytes are written unchanged to the stream of the
                                // file the user chose.
                                System.IO.BinaryWriter writer = new System.IO.BinaryWriter(sd.OpenFile());
                                writer.Write(gcFileStream);
                                writer.Close();
                                var result1 = MessageHelper.Show("File Saved Successfully", "File Saved", AppControls.MsgBoxBtnType.YesNo);
                                
                                // Answering Yes hands the saved file's path to
                                // DeCompressor.UnZipFileOpen.
                                if (result1 == ErrorWindow.Result.Yes)
                                    DeCompressor.UnZipFileOpen(sd.FileName);

                                // The focus change is queued on the dispatcher, so it runs after
                                // the current handler returns rather than while the dialogs are
                                // still closing.
                                this.Dispatcher.BeginInvoke(() =>
                                  {
                                      cboSendOutputto.Focus();
                                  });
                            }
                        }
                    }

                    else if (cboSendOutputto.Text.ToUpperInvariant() == "PRINTER")
                        PrintFactory.PrintData(gcFileName, gcFileStream, 1, cboSendOutputto,true);

                    else if (cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW")
                    {
                        // Both print paths use PrintFactory.PrintData with the combo passed along;
                        // only the mode argument differs (1 for printer, 4 for this preview).
                        var result = MessageHelper.Show("Do you want to open DOS Preview?",_FormName, AppControls.MsgBoxBtnType.OKCancel);
                        if (result == ErrorWindow.Result.Ok)
                            PrintFactory.PrintData(gcFileName, gcFileStream, 4, cboSendOutputto,true);
                    }


                }



            }

            /// <summary>
            /// Sends the loading flag to the parent screen that matches FormName. Transaction and
            /// RunningBalance share _TransactionsScreen, and Collateral uses this control's own
            /// IsLoading. Any other FormName changes nothing.
            /// </summary>
            private void ShowLoading(bool IsTrueorFalse)
            {
                if (FormName == FormNameDefined.UltimateStatus)
                    _UltimateDeliveryStatus.IsLoading = IsTrueorFalse;
                else if (FormName == FormNameDefined.SpanMargin)
                    _SpanMargin.IsLoading = IsTrueorFalse;
                else if (FormName == FormNameDefined.Transaction || FormName == FormNameDefined.RunningBalance)
                    _TransactionsScreen.IsLoading = IsTrueorFalse;
                else if (FormName == FormNameDefined.Notional)
                    _NotionalProfitLossDerScreen.IsLoading = IsTrueorFalse;
                else if (FormName == FormNameDefined.DelSharesDemat)
                    _DelSharesDemat.IsLoading = IsTrueorFalse;
                else if (FormName == FormNameDefined.Collateral)
                {
                    base.IsLoading = IsTrueorFalse;
                }
            }

            private static void Test()
            {
            }

            /// <summary>
            /// For Transaction and Notional with a single client, copies the client code from the
            /// parent's account combo into the criteria. This happens only when "selected client"
            /// is checked and "entire accounts" is not. A missing parent screen or an empty
            /// selection leaves OOWNCODE as it was.
            /// </summary>
            private void SetDefaultSettingsNotional()
            {
                if (chkSelectedClient.IsChecked == true && chkEntireAccounts.IsChecked != true)
                {
                    if (_NotionalProfitLossDerScreen != null)
                    {
                        // The cast assumes the combo holds Model.getClientlisttable items; any
                        // other item type throws.
                        Model.getClientlisttable item = (Model.getClientlisttable)_NotionalProfitLossDerScreen.txtAccCode.SelectedItem;

                        if (item != null)
                        {
                            _objNotionalPrfLossFilterCriteria.OOWNCODE = Convert.ToString(item.OOWNCODE);
                        }
                    }
                }
            }

            /// <summary>
            /// Handles OK: syncs the selected client, validates, fills the criteria with the
            /// account range and flags, and then picks preview or file output. The range comes from
            /// one of three cases. With "selected client" unchecked and "entire accounts"
            /// unchecked, the range is built by the list helpers. With "entire accounts" checked,
            /// EntireAccounts is set to 1. With "selected client" checked, the client's OOWNCODE is
            /// used.
            /// </summary>
            private void OkClick()
            {
                if (FormName == FormNameDefined.Transaction || FormName == FormNameDefined.Notional)
                    SetDefaultSettingsNotional();

                string lcAccRange = string.Empty;

                // The collateral range fields are cleared before each run. If the range branch
                // below is not taken, they go out empty rather than holding a previous click's
                // values.
                if (FormName == FormNameDefined.Collateral)
                {
                    tcCollClientFilter = string.Empty;
                    CollStartClientName = string.Empty;
                    CollEndClientName = string.Empty;
                    CollStartClientCode = string.Empty;
                    CollEndClientCode = string.Empty;
                }

                ValidateData();

                // The report is requested only when lErrors is false after ValidateData.
                if (!lErrors)
                {
                    if (chkSelectedClient.IsChecked == false)
                    {
                        if (chkEntireAccounts.IsChecked == false)
                        {
                            if (FormName == FormNameDefined.Notional || FormName == FormNameDefined.Transaction)
                            {
                                _objNotionalPrfLossFilterCriteria.EntireAccounts = 0;

                                if (chkPageSkip.IsChecked == true)
                                    _objNotionalPrfLossFilterCriteria.PageSkipPerClient = 1;

                                // For Notional sent to PDF, OOWNCODE is not replaced by a prepared
                                // list, and lcAccRange stays empty.
                                if (FormName == FormNameDefined.Notional && cboSendOutputto.Text == "PDF")
                                    _objNotionalPrfLossFilterCriteria.EntireAccounts = 0;

                                else _objNotionalPrfLossFilterCriteria.OOWNCODE = lcAccRange = PrepareListForPrinting();
                            }
                            else if (FormName == FormNameDefined.UltimateStatus || FormName == FormNameDefined.ControlStatement)
                            {
                                _objUltimateStatusDeliveryCriteria.EntireAccounts = 0;

                                if (chkPageSkip.IsChecked == true)
                                    _objUltimateStatusDeliveryCriteria.PageSkipPerClient = 1;

                                // The same prepared range string is stored in OOWNCODE,
                                // ClientFilter and ScripFilter.
                                _objUltimateStatusDeliveryCriteria.OOWNCODE = _objUltimateStatusDeliveryCriteria.ClientFilter = _objUltimateStatusDeliveryCriteria.ScripFilter = lcAccRange = PrepareListForPrinting();
                            }
                            else if (FormName == FormNameDefined.SpanMargin)
                            {
                                _objClientSpanMarginCriteria.EntireAccounts = 0;

                                if (chkPageSkip.IsChecked == true)
                                    _objClientSpanMarginCriteria.PageSkipPerClient = 1;

                                _objClientSpanMarginCriteria.OOWNCODE = lcAccRange = PrepareListForPrinting();
                            }

                            else if ((FormName == FormNameDefined.DelSharesDemat || FormName == FormNameDefined.DeliveryPosition))
                            {
                                _objDelSharesDematCriteria.EntireAccounts = 0;

                                if (chkPageSkip.IsChecked == true)
                                    _objDelSharesDematCriteria.PageSkipPerClient = 1;

                                // For the share-demat delivery position form, the prepared range
                                // goes into ScripFilter; for every other type it goes into
                                // ClientFilter.
                                if (_objDelSharesDematCriteria.FormType == Model.FormTypeName.DeliveryPositionShareDemat)
                                    _objDelSharesDematCriteria.OOWNCODE = _objDelSharesDematCriteria.ScripFilter = lcAccRange = PrepareListForPrinting();
                                else
                                    _objDelSharesDematCriteria.OOWNCODE = _objDelSharesDematCriteria.ClientFilter = lcAccRange = PrepareListForPrinting();
                            }
                            else if (FormName == FormNameDefined.RunningBalance)
                            {
                                _objRunningBalanceCriteria.EntireAccounts = 0;

                                if (chkPageSkip.IsChecked == true)
                                    _objRunningBalanceCriteria.PageSkipPerClient = 1;

                                _objRunningBalanceCriteria.OOWNCODE = lcAccRange = PrepareListForPrinting();
                            }

                            if (FormName == FormNameDefined.Collateral)
                            {
                                tcCollClientFilter = lcAccRange = ListForCollateralPrinting();
                            }

                            // A range starting with "01~" means nothing matched the criteria. OK
                            // then stops with a message, and no request is sent. An empty range
                            // skips this check.
                            if (lcAccRange != "")
                            {
                                if (lcAccRange.Substring(0, 3) == "01~")
                                {
                                    MessageHelper.Show("Data does not exist for criteria specified", "No Data");
                                    return;
                                }
                            }
                        }
                        else
                        {
                            if (FormName == FormNameDefined.Notional)
                            {
                                _objNotionalPrfLossFilterCriteria.EntireAccounts = 1;
                            }
                            else if (FormName == FormNameDefined.Transaction)
                            {
                                _objNotionalPrfLossFilterCriteria.EntireAccounts = 1;
                            }
                            else if (FormName == FormNameDefined.UltimateStatus || FormName == FormNameDefined.ControlStatement)
                            {
                                _objUltimateStatusDeliveryCriteria.EntireAccounts = 1;
                            }
                            else if (FormName == FormNameDefined.SpanMargin)
                            {
                                _objClientSpanMarginCriteria.EntireAccounts = 1;
                            }
                            else if (FormName == FormNameDefined.DelSharesDemat)
                            {
                                _objDelSharesDematCriteria.EntireAccounts = 1;
                            }
                            else if (FormName == FormNameDefined.RunningBalance)
                            {
                                _objRunningBalanceCriteria.EntireAccounts = 1;
                            }
                        }
                    }


                    if (chkSelectedClient.IsChecked == true)
                    {
                        if (FormName == FormNameDefined.UltimateStatus)
                        {
                            _objUltimateStatusDeliveryCriteria.EntireAccounts = 0;

                            if (_objUltimateStatusDeliveryCriteria.FormType == Model.FormTypeName.UltimateStatus_Clientwise || _objUltimateStatusDeliveryCriteria.FormType == Model.FormTypeName.DeliveryStatus)
                            {
                                // The client filter and OOWNCODE are sent as "code,branch",
                                // built from the parent's plain code, so repeated OK clicks
                                // build the same value.
                                _objUltimateStatusDeliveryCriteria.ClientFilter = _objUltimateStatusDeliveryCriteria.OOWNCODE = _UltimateDeliveryStatus.objUltimateStatusDeliveryCriteria.OOWNCODE + "," + _objUltimateStatusDeliveryCriteria.BrCode;
                            }

                            else if (_objUltimateStatusDeliveryCriteria.FormType == Model.FormTypeName.UltimateStatus_Scripwise)
                                _objUltimateStatusDeliveryCriteria.ScripFilter = _objUltimateStatusDeliveryCriteria.OOWNCODE;
                        }

                        else if (FormName == FormNameDefined.Notional || FormName == FormNameDefined.Transaction)
                        {
                            if (FormName == FormNameDefined.Transaction)
                            {
                                // Start and end codes are set to the same client, so the range
                                // covers that one client.
                                _objNotionalPrfLossFilterCriteria.StartCode = _objNotionalPrfLossFilterCriteria.OOWNCODE;
                                _objNotionalPrfLossFilterCriteria.EndCode = _objNotionalPrfLossFilterCriteria.OOWNCODE;
                                lcAccRange = _objNotionalPrfLossFilterCriteria.OOWNCODE;
                            }
                            else lcAccRange = _objNotionalPrfLossFilterCriteria.OOWNCODE;
                        }
                        else if (FormName == FormNameDefined.SpanMargin)
                        {
                            lcAccRange = _objClientSpanMarginCriteria.OOWNCODE;
                        }

                        else if (FormName == FormNameDefined.DelSharesDemat)
                        {
                            _objDelSharesDematCriteria.ClientFilter = lcAccRange = _objDelSharesDematCriteria.OOWNCODE;
                        }
                        else if (FormName == FormNameDefined.RunningBalance)
                            lcAccRange = _objRunningBalanceCriteria.OOWNCODE;
                    }

                    // The null check lets this step be skipped when the notional criteria object
                    // was never assigned.
                    if (_objNotionalPrfLossFilterCriteria != null)
                        _objNotionalPrfLossFilterCriteria.tlIncludebf = (chkIncludebf.IsChecked.GetValueOrDefault() == true) ? true : false;

                    // Earlier branches only ever set page skip to 1. This final assignment also
                    // writes 0 when the box is unchecked, so an earlier 1 does not carry over.
                    int lnPageSkip = (chkPageSkip.IsChecked.GetValueOrDefault() == true) ? 1 : 0;
                    if (FormName == FormNameDefined.UltimateStatus)
                        _objUltimateStatusDeliveryCriteria.PageSkipPerClient = lnPageSkip;
                    else if (FormName == FormNameDefined.Notional || FormName == FormNameDefined.Transaction)
                        _objNotionalPrfLossFilterCriteria.PageSkipPerClient = lnPageSkip;
                    else if (FormName == FormNameDefined.SpanMargin)
                        _objClientSpanMarginCriteria.PageSkipPerClient = lnPageSkip;
                    else if (FormName == FormNameDefined.DelSharesDemat)
                        _objDelSharesDematCriteria.PageSkipPerClient = lnPageSkip;
                    else if (FormName == FormNameDefined.RunningBalance)
                        _objRunningBalanceCriteria.PageSkipPerClient = lnPageSkip;
                    // Closes the parent's print view and shows loading before any output path
                    // starts.
                    loadingdxform();

                    // PDF and "WINDOW PREVIEW" both go to CallWindowPreview. Every other output
                    // text goes to CallFile with the range worked out above; for example, "FILE"
                    // calls CallFile(lcAccRange).
                    if (cboSendOutputto.Text.ToUpperInvariant() == "PDF")
                        CallWindowPreview();
                    else if (cboSendOutputto.Text.ToUpperInvariant() != "WINDOW PREVIEW")
                        CallFile(lcAccRange);
                    else
                        CallWindowPreview();
                }
            }

            /// <summary>
            /// Closes the print control of the parent screen that matches FormName, then turns
            /// loading on. Collateral has no branch here; its loading is set in CallNotionalForDOS
            /// instead.
            /// </summary>
            private void loadingdxform()
            {
                if (FormName == FormNameDefined.UltimateStatus)
                {
                    _UltimateDeliveryStatus.dxBillPrint.Close();
                    ShowLoading(true);
                }
                else if (FormName == FormNameDefined.SpanMargin)
                {
                    _SpanMargin.dxClientSpanPrint.Close();
                    ShowLoading(true);
                }
                else if (FormName == FormNameDefined.Transaction || FormName == FormNameDefined.RunningBalance)
                {
                    _TransactionsScreen.dxTransPrint.Close();
                    ShowLoading(true);
                }

                else if (FormName == FormNameDefined.Notional)
                {
                    _NotionalProfitLossDerScreen.dxNetPrint.Close();
                    ShowLoading(true);
                }
                else if (FormName == FormNameDefined.DelSharesDemat)
                {
                    _DelSharesDemat.dxDelSharePrint.Close();
                    ShowLoading(true);
                }
            }


      }
}
