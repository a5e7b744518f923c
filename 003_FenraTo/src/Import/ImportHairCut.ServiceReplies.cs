/*
 * Handles the completion events of asynchronous service calls for the import screen. Most handlers
 * clear IsLoading and detach themselves from the proxy event, so the caller has to subscribe again
 * before each request. Each handler then checks the result with DeCompressor.ErrorHandle and
 * unpacks it with DeCompressor.Execute. Master-data replies arrive as a list of containers read by
 * position and are bound to lookup combo boxes. Conversion replies fill grdImportData and then ask
 * whether to save the returned file. Shared fields such as mList, mListContainer, _Narration and
 * _listExchange hold the latest reply for other parts of the class.
 */
namespace FenraTo.Import
{
    using AppControls;
    using FenraTo.Common;
    using FenraTo.ImportProxy;
    using FenraTo.QueryDataProxy;
    using FenraTo.UtilityServiceProxy;
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.ServiceModel;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Interactivity;
    /// <summary>
    /// Interaction logic for ImportHairCut.xaml
    /// </summary>
    public partial class ImportHairCut : BaseControl, IBaseControl
    {
        /// <summary>
        /// Reads two containers by position: index 0 holds the depositories and index 1 holds the
        /// book types, so the service must return them in that order.
        /// </summary>
        void loWebSrv_getRCBCLMasterCompleted(object sender, ImportProxy.getRCBCLMasterCompletedEventArgs e)
        {
            IsLoading = false;
            // Once the handler is detached, a later master request only reaches this method if it
            // subscribes again first.
            loWebSrv.getRCBCLMasterCompleted -= new EventHandler<FenraTo.ImportProxy.getRCBCLMasterCompletedEventArgs>(loWebSrv_getRCBCLMasterCompleted);
            // mList is cleared first so that a failed unpack does not leave containers from an
            // earlier call in the shared field.
            this.mList = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out this.mList))
            {
                this.ccboDepository.ItemsSource = DeCompressor.Execute<List<Model.DpLookup>>(this.mList[0].ListItem);
                _BookType = DeCompressor.Execute<List<Model.Booktype>>(this.mList[1].ListItem);
                // Display and value both use the Depository property, so the selected value is the
                // same text the user sees.
                this.ccboDepository.DisplayMember = "Depository";
                this.ccboDepository.ValueMember = "Depository";
                this.ccboDepository.SelectedIndex = 0;
                // The focus call is queued through the dispatcher, so it runs after this handler
                // has returned.
                this.Dispatcher.BeginInvoke(() => this.dtxtTransactionDate.Focus());
            }
        }

        /// <summary>
        /// Reads five containers by position: 0 series, 1 narrations, 2 client rows for the bank
        /// lookup, 3 exchanges and 4 purpose codes.
        /// </summary>
        void loWebSrv_getSeriesBankDetailsCompleted(object sender, FenraTo.ImportProxy.getSeriesBankDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getSeriesBankDetailsCompleted -= new EventHandler<FenraTo.ImportProxy.getSeriesBankDetailsCompletedEventArgs>(loWebSrv_getSeriesBankDetailsCompleted);
            this.mList = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out this.mList))
            {
                this.leSeries.ItemsSource = DeCompressor.Execute<List<Model.getSeriesmaster>>(mList[0].ListItem);
                _Narration = DeCompressor.Execute<List<Model.getNarrationmaster>>(mList[1].ListItem);
              
                this.mylookupBankCode.ItemsSource = DeCompressor.Execute<List<Model.getClientlisttable>>(mList[2].ListItem);
                _listExchange = DeCompressor.Execute<List<Model.getExchangemaster>>(mList[3].ListItem);
                this.mylookupBankCode.SelectedIndex = 0;
                this.leSeries.SelectedIndex = 0;
                // ccboNarrationcode receives its DisplayMember, ValueMember, items and selection
                // again further down, once _Narration is bound to it.
                this.ccboNarrationcode.SelectedIndex = 0;
                lePurpose.ItemsSource = DeCompressor.Execute<List<Model.Purposecode>>(mList[4].ListItem);
                lePurpose.SelectedIndex = 0;
                // Because the focus call is only queued, it runs after the exchange combo below
                // has its members, items and selection set.
                this.Dispatcher.BeginInvoke(() => this.ccboExchange.Focus());
                ccboNarrationcode.DisplayMember = "CODE";
                ccboNarrationcode.ItemsSource = _Narration;
                ccboNarrationcode.ValueMember = "CODE";
                ccboNarrationcode.SelectedIndex = 0;
                ccboExchange.DisplayMember = "CODE";
                ccboExchange.ValueMember = "CODE";
                ccboExchange.ItemsSource = _listExchange;
                ccboExchange.SelectedIndex = 0;
            }
        }
        /// <summary>
        /// e.UserState tells which request this reply belongs to. A "PopUpClose" request only
        /// updates the download date, while any other request rebinds the exchange/book type combo.
        /// </summary>
        void objQuanevo_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listSettlementEntity))
                {
                    // For a popup-close request, only the first row's OP_DATE is used, and the
                    // method returns before the combo or focus is touched.
                    if (Convert.ToString(e.UserState) == "PopUpClose")
                    {
                        this.dtxtDataDownloadDate.EditValue = _listSettlementEntity[0].OP_DATE;
                        return;
                    }

                    // For any option other than the four listed, only rows whose SEGMENTPERMITTED
                    // equals "D" are offered. The four listed options get every row unfiltered.
                    if (OptionName != "brdemflconv997" && OptionName != "brdemflconv1151" && OptionName != "brdemflconv1960" && OptionName != "brAddonUtili1271")
                    {
                        // With no rows the filter is skipped and _listFiltered is set to an empty
                        // list, which is then bound below.
                        if (_listSettlementEntity.Count > 0)
                            _listFiltered = _listSettlementEntity.Where(p => p.SEGMENTPERMITTED.Equals("D")).ToList();
                        else
                            _listFiltered = _listSettlementEntity.ToList();
                        this.cboExchangeBooktype.ItemsSource = _listFiltered;
                        // The text is built as EXCHCODE;GROUPCODE;VALLAN of the first row, so a
                        // row with "NSE", "G1" and "X" shows as "NSE;G1;X".
                        if (_listFiltered.Count > 0)
                            this.cboExchangeBooktype.Text = _listFiltered[0].EXCHCODE + ";" + _listFiltered[0].GROUPCODE + ";" + _listFiltered[0].VALLAN;
                    }
                    else
                    {
                        // For the four unfiltered options, an empty reply leaves the combo's
                        // previous items and text as they were.
                        if (_listSettlementEntity.Count > 0)
                        {
                            this.cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                            this.cboExchangeBooktype.Text = _listSettlementEntity[0].EXCHCODE + ";" + _listSettlementEntity[0].GROUPCODE + ";" + _listSettlementEntity[0].VALLAN;
                        }
                    }
                    // brdemflconv1151 moves focus to the payout date; every other option moves it
                    // to the exchange/book type combo.
                    if (OptionName == "brdemflconv1151")
                        this.Dispatcher.BeginInvoke(() => this.dtxtPayoutDate.Focus());

                    else
                        this.Dispatcher.BeginInvoke(() => this.cboExchangeBooktype.Focus());
                }
                else if (Convert.ToString(e.UserState) != "PopUpClose")
                {
                    // This runs when the call failed or the result did not unpack, and only for
                    // requests other than PopUpClose. The combo is emptied and the user is sent
                    // back to the transaction date.
                    this.cboExchangeBooktype.ItemsSource = null;
                    this.cboExchangeBooktype.Text = string.Empty;
                    this.Dispatcher.BeginInvoke(() => this.dtxtTransactionDate.Focus());
                }
            }
            catch (Exception ex)
            {
                // Exceptions here are only written to the error log under this method's name. The
                // user gets no message, and IsLoading was already cleared at the top.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region ImportComplete

        void loWebSrv_getNSEPrnFileCompleted(object sender, FenraTo.ImportProxy.getNSEPrnFileCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getNSEPrnFileCompleted -= new EventHandler<FenraTo.ImportProxy.getNSEPrnFileCompletedEventArgs>(loWebSrv_getNSEPrnFileCompleted);
            // The OK button, path button and inputs are re-enabled before the result is checked,
            // so the screen becomes usable again even when the call failed.
            navCrud.EnableButton(ButtonType.OK, true);
            this.btnPath.IsEnabled = true;
            EnableDisable(true);
            _listNSEPrn = new List<Model.ImportNSEPrnDataSC>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listNSEPrn))
            {


                // The grid shows every returned row. Unlike the RCBDL and ARBDL replies, no
                // quantity filter is applied here.
                this.grdImportData.ItemsSource = _listNSEPrn;
                ConfirmationWindow _confirmationWindow = new ConfirmationWindow("Would you Wish To Save the NSE Prn file ?", "Confirmation Window");
                // The grid already shows the data; the file is saved only when the user answers Yes.
                _confirmationWindow.WorkDone += new NsePrnFileSaver { e = e }.Save;
                _confirmationWindow.Show();
            }
        }

        /// <summary>
        /// Only rows with NQUANTITY greater than zero are shown, so quantities 5, 0 and -2 leave
        /// one row. The saver is handed the whole event arguments, not the filtered list.
        /// </summary>
        void loWebSrv_getRCBDLConversionCompleted(object sender, FenraTo.ImportProxy.getRCBDLConversionCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getRCBDLConversionCompleted -= new EventHandler<FenraTo.ImportProxy.getRCBDLConversionCompletedEventArgs>(loWebSrv_getRCBDLConversionCompleted);
            navCrud.EnableButton(ButtonType.OK, true);
            this.btnPath.IsEnabled = true;
            EnableDisable(true);
            _listRCBCL = new List<Model.ImportRCBDLDataSC>();
            _FilteredList = new List<Model.ImportRCBDLDataSC>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listRCBCL))
            {

                _FilteredList = _listRCBCL.Where(p => p.NQUANTITY > 0).ToList();
                this.grdImportData.ItemsSource = _FilteredList;
                ConfirmationWindow _confirmationWindow = new ConfirmationWindow("Would you Wish To Save the RCBDL file ?", "Confirmation Window");
                // The saver object keeps e, so Save still sees this call's result when WorkDone
                // fires later after the user answers.
                _confirmationWindow.WorkDone += new RcbdlConversionFileSaver { e = e }.Save;


                _confirmationWindow.Show();

            }


        }

        /// <summary>
        /// ARBDL conversion works like the RCBDL one.
        /// </summary>
        void loWebSrv_getARBDLConversionCompleted(object sender, FenraTo.ImportProxy.getARBDLConversionCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getARBDLConversionCompleted -= new EventHandler<FenraTo.ImportProxy.getARBDLConversionCompletedEventArgs>(loWebSrv_getARBDLConversionCompleted);
            navCrud.EnableButton(ButtonType.OK, true);
            this.btnPath.IsEnabled = true;
            EnableDisable(true);
            _listRCBCL = new List<Model.ImportRCBDLDataSC>();
            _FilteredList = new List<Model.ImportRCBDLDataSC>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listRCBCL))
            {

                // Uses the same quantity filter as the RCBDL reply, and the results are also kept
                // in _listRCBCL and _FilteredList.
                _FilteredList = _listRCBCL.Where(p => p.NQUANTITY > 0).ToList();
                this.grdImportData.ItemsSource = _FilteredList;
                ConfirmationWindow _confirmationWindow = new ConfirmationWindow("Would you Wish To Save the ARBDL file ?", "Confirmation Window");
                // Holds this call's e until the user answers the confirmation window, as the RCBDL
                // saver does.
                _confirmationWindow.WorkDone += new ArbdlConversionFileSaver { e = e }.Save;


                _confirmationWindow.Show();

            }


        }

        #endregion ImportComplete

        void loUtility_getReversepaymentdetCompleted(object sender, FenraTo.UtilityServiceProxy.getReversepaymentdetCompletedEventArgs e)
        {
            this.IsLoading = false;
            _Reversepay = new List<Model.Reversepayment>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _Reversepay))
                {
                    // After a successful load, OK is turned off and Export turned on, so the next
                    // step is exporting the reversal rows now shown.
                    navCrud.EnableButton(ButtonType.OK, false);
                    navCrud.EnableButton(ButtonType.Export, true);
                    this.btnPath.IsEnabled = true;
                    EnableDisable(true);

                    // An empty reply leaves grdImportData bound to whatever it showed before.
                    if (_Reversepay.Count > 0)
                    {
                        this.grdImportData.ItemsSource = _Reversepay;
                    }
                }
            }
            catch (Exception ex)
            {
                // On an exception, the inputs are enabled again but the OK and Export buttons keep
                // their previous state.
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reads two containers by position: index 0 holds receipts and index 1 holds journal
        /// entries. Each set opens in its own new PaymentImport tab.
        /// </summary>
        void loUtility_ExportReversepaymentCompleted(object sender, FenraTo.UtilityServiceProxy.ExportReversepaymentCompletedEventArgs e)
        {
            this.IsLoading = false;
            EnableDisable(true);
            try
            {
                _receipt = new List<Model.ScReciptImport>();
                _Jvdet = new List<Model.ScJvImport>();
                mListContainer = new List<Model.ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mListContainer))
                {
                    _receipt = DeCompressor.Execute<List<Model.ScReciptImport>>(mListContainer[0].ListItem);
                    _Jvdet = DeCompressor.Execute<List<Model.ScJvImport>>(mListContainer[1].ListItem);

                    // Renames this control's own tab before the two result tabs are added next to
                    // it.
                    base.TabHeader = "Reversal Payment Entry";


                    // The receipt tab gets OptionName unchanged and the JV tab gets OptionName
                    // plus "_JV", so each PaymentImport instance is created with a different
                    // option. Only the receipt tab receives lcxmlReversalPayfile.
                    PaymentImport _epi = new PaymentImport(this.OptionName);
                    this.AddTabItem(_epi, "Receipt Import");
                    _epi.grdPaymentImport.ItemsSource = _receipt;
                    _epi.lcReversalxmlfile = lcxmlReversalPayfile;

                    PaymentImport _JV = new PaymentImport(this.OptionName + "_JV");
                    this.AddTabItem(_JV, "Jv Import");
                    _JV.grdPaymentImport.ItemsSource = _Jvdet;
                   
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reads three containers by position: 0 narrations, 1 JV series and 2 ledger series. The
        /// one narration list backs both the JV and the receipt narration combos.
        /// </summary>
        void loUtility_GetMasterdetCompleted(object sender, FenraTo.UtilityServiceProxy.GetMasterdetCompletedEventArgs e)
        {
            loUtility.GetMasterdetCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.GetMasterdetCompletedEventArgs>(loUtility_GetMasterdetCompleted);
            this.IsLoading = false;
            try
            {
                mListContainer = new List<Model.ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mListContainer))
                {
                    // This overwrites the shared _Narration field, which the series/bank reply
                    // also sets, so whichever reply came last is what that field holds.
                    _Narration = DeCompressor.Execute<List<Model.getNarrationmaster>>(mListContainer[0].ListItem);
                    _listJvSeries = DeCompressor.Execute<List<Model.getSeriesmaster>>(mListContainer[1].ListItem);
                    _listLedgerSeries = DeCompressor.Execute<List<Model.getSeriesmaster>>(mListContainer[2].ListItem);

                    ccboNarrationcodejv.DisplayMember = "CODE";
                    ccboNarrationcodejv.ValueMember = "CODE";
                    ccboNarrationcodejv.ItemsSource = _Narration;
                    ccboNarrationcodejv.SelectedIndex = 0;

                    ccboNarrationcodeRec.DisplayMember = "CODE";
                    ccboNarrationcodeRec.ValueMember = "CODE";
                    ccboNarrationcodeRec.ItemsSource = _Narration;
                    ccboNarrationcodeRec.SelectedIndex = 0;

                    cbJvSeries.ItemsSource = _listJvSeries;
                    cbJvSeries.SelectedIndex = 0;
                    cbRecSeries.ItemsSource = _listLedgerSeries;
                    cbRecSeries.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void loWebSrv_getExchangeMasterCompleted(object sender, FenraTo.ImportProxy.getExchangeMasterCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getExchangeMasterCompleted -= new EventHandler<FenraTo.ImportProxy.getExchangeMasterCompletedEventArgs>(loWebSrv_getExchangeMasterCompleted);
            _listExchange = new List<Model.getExchangemaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listExchange))
            {
                // braddonpart22505 keeps only the BSE and NSE exchanges and focuses ccboExchange.
                // brAsianCERCF1281 puts the full list into ccboExchange2 and focuses it. Every
                // other option fills ccboExchange without moving focus.
                if (OptionName == "braddonpart22505")
                {
                    // string.Equals is an ordinal, case-sensitive comparison, so a code stored as
                    // "nse" would be filtered out.
                    _listExchange = _listExchange.Where(p => p.CODE.Equals("BSE") || p.CODE.Equals("NSE")).ToList();
                    this.ccboExchange.DisplayMember = "CODE";
                    this.ccboExchange.ValueMember = "CODE";
                    this.ccboExchange.ItemsSource = _listExchange;
                    this.ccboExchange.SelectedIndex = 0;

                    this.Dispatcher.BeginInvoke(() => this.ccboExchange.Focus());
                }

                else if (OptionName == "brAsianCERCF1281")
                {
                    this.ccboExchange2.DisplayMember = "CODE";
                    this.ccboExchange2.ValueMember = "CODE";
                    this.ccboExchange2.ItemsSource = _listExchange;
                    this.ccboExchange2.SelectedIndex = 0;

                    this.Dispatcher.BeginInvoke(() => this.ccboExchange2.Focus());
                }
                else
                {
                    this.ccboExchange.DisplayMember = "CODE";
                    this.ccboExchange.ValueMember = "CODE";
                    this.ccboExchange.ItemsSource = _listExchange;
                    this.ccboExchange.SelectedIndex = 0;
                }

            }
        }


        void loWebSrv_getFirmMasterCompleted(object sender, FenraTo.ImportProxy.getFirmMasterCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getFirmMasterCompleted -= new EventHandler<FenraTo.ImportProxy.getFirmMasterCompletedEventArgs>(loWebSrv_getFirmMasterCompleted);
            _listFirms = new List<Model.AllCompanies>();
            // The firm list is only bound when the reply unpacks. Afterwards the current company's
            // firm is preselected.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listFirms, true))
            {
                this.cboFirmSelection.DisplayMember = "Firmnumber";
                this.cboFirmSelection.ValueMember = "Firmnumber";
                this.cboFirmSelection.ItemsSource = _listFirms;
                // Each firm whose Firmnumber text matches CurrentCompany.Firmnumber sets the
                // selection, so if several match the last one wins. If none match, the index keeps
                // its default.
                for (int i = 0; i <= _listFirms.Count-1; i++)
                {
                    if (_listFirms[i].Firmnumber.ToString() == CurrentCompany.Firmnumber)
                    {
                        this.cboFirmSelection.SelectedIndex = i;
                    }
                }

                this.Dispatcher.BeginInvoke(() => this.ccboExchange2.Focus());
            }
        }


        /// <summary>
        /// This reply is only checked for an error and is not unpacked. The file name and bytes are
        /// read straight from e.vFileDetail.
        /// </summary>
        void loWebSrv_getPOARegistrationCompleted(object sender, getPOARegistrationCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getPOARegistrationCompleted -= new EventHandler<FenraTo.ImportProxy.getPOARegistrationCompletedEventArgs>(loWebSrv_getPOARegistrationCompleted);
            navCrud.EnableButton(ButtonType.OK, true);
            this.btnPath.IsEnabled = true;
            EnableDisable(true);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ConfirmationWindow _confirmationWindow = new ConfirmationWindow("Would you Wish To Save the POA Registration File ?", "Confirmation Window");
                // WorkDone delivers the user's answer. The zip is written only when the user
                // answers yes and then also confirms the save dialog; the dialog opens with
                // ZipName as the proposed name.
                _confirmationWindow.WorkDone += res =>
                {
                    if (res)
                    {
                        SaveFileDialog _save = new SaveFileDialog();
                        _save.FileName = e.vFileDetail.ZipName;
                        _save.Filter = "All files (*.Zip)|*.Zip";

                        if (_save.ShowDialog().GetValueOrDefault())
                        {
                            // Closing the BinaryWriter also closes the stream returned by
                            // OpenFile, which finishes writing the zip.
                            BinaryWriter _writer = new BinaryWriter(_save.OpenFile());
                            _writer.Write(e.vFileDetail.ZipStream);
                            _writer.Close();

                            MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
                        }
                    }

                };


                _confirmationWindow.Show();

            }
        }

        /// <summary>
        /// Unlike the other handlers, this one tests e.Error directly, asks through MessageHelper
        /// instead of ConfirmationWindow, and shows exceptions to the user rather than logging
        /// them.
        /// </summary>
        void loWebSrv_getBenInformationCompleted(object sender, FenraTo.ImportProxy.getBenInformationCompletedEventArgs e)
        {
            try
            {
                loWebSrv.getBenInformationCompleted -= new EventHandler<FenraTo.ImportProxy.getBenInformationCompletedEventArgs>(loWebSrv_getBenInformationCompleted);
                IsLoading = false;
                // Re-enables the Process button, not OK, before the user is asked anything.
                navCrud.EnableButton(ButtonType.Process, true);
                EnableDisable(true);
                if (e.Error == null)
                {
                    ErrorWindow.Result res = MessageHelper.Show("Would you Wish To Download Beneficiary files?", "Confirmation", MsgBoxBtnType.YesNo);
                    if (res == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog _save = new SaveFileDialog();
                        _save.DefaultExt = "*.Zip";
                        _save.Filter = "All files (*.Zip)|*.Zip";
                        // The proposed name swaps ".Dat" for ".Zip", so "BEN01.Dat" becomes
                        // "BEN01.Zip". Replace is case-sensitive, so a name ending in ".dat" is
                        // left unchanged.
                        _save.DefaultFileName = e.vFileDetail.ZipName.Replace(".Dat", ".Zip");
                        _save.FilterIndex = 1;

                        if (_save.ShowDialog().GetValueOrDefault())
                        {
                            BinaryWriter _writer = new BinaryWriter(_save.OpenFile());
                            _writer.Write(e.vFileDetail.ZipStream);
                            _writer.Close();

                            ErrorWindow.Result res1 = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);

                            // When the message box returns Open, the saved zip is handed to
                            // DeCompressor.UnZipFileOpen using the path the user chose.
                            if (res1 == ErrorWindow.Result.Open)
                                DeCompressor.UnZipFileOpen(_save.FileName);
                        }
                    }
                }
                else
                {
                    // A service error is shown as a message box with the error text instead of
                    // being passed to DeCompressor.ErrorHandle.
                    MessageHelper.Show(e.Error.Message, "Error");
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message, "Error");
            }
        }
    }
}
