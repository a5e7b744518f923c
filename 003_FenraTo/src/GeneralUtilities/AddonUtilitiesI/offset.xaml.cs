/*
 * Drives an offsetting screen that runs in one of four modes, chosen by the option string given to
 * the constructor; the mode changes the layout, the checks and the service call the screen makes.
 * On creation it asks the add-on service for series, exchanges, products and narrations, plus a
 * grid of preset offset rows in one mode, and binds them to the combos. Pressing OK validates
 * dates, series and account, then looks up the offset account with a ClientDatatable call. That
 * call's completion builds an OffDeCrExeParm from the form and sends it to Offsetdrcrexepr,
 * ExecYearSpanreverse or SebiMtfOffsetdrcr, depending on the mode. In the brAddonUtili1239 mode,
 * the selected grid rows are also each turned into a request and sent together as a "Bulk" batch,
 * and the per-row statuses that come back are written into the grid. mClient is replaced before
 * each call, so each completion handler is attached to the client that made the request, and
 * Dispose reaches only the latest one.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using AppControls;
using Serialization;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using Model;
using System.IO;
using System.Windows;
using FenraTo.MainReportProxy;

namespace FenraTo.GeneralUtilities.AddonUtilitiesI
{
    /// <summary>
    /// Interaction logic for offset.xaml
    /// </summary>
    public partial class offset : BaseControl, IBaseControl
    {
        #region Constructors
        /// <summary>
        /// OptionTyp must be set before ButtonNavigation and ShortCutBind, because both branch on
        /// it. FillViewData starts the asynchronous load of the combo data, so the screen shows as
        /// loading until mClient_GetOffSetDetailsCompleted runs. The search window's Closed and
        /// SearchDone handlers stay attached for the life of the control.
        /// </summary>
        public offset(string OpTyp)
        {
            InitializeComponent();
            OptionTyp = OpTyp;
            _CurrActionControl = btnBasic;
            ButtonNavigation();
            ShortCutBind();
            FillViewData();
            Offsetsearch.Closed += new EventHandler(Offsetsearch_Closed);
            Offsetsearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(Offsetsearch_SearchDone);
            // The account search starts with no RadioButtonChecked handler.
            // ctxtOffsetac_DefaultButtonClick attaches one when the offset-account button opens
            // the search.
            Offsetsearch.RadioButtonChecked -= new EventHandler(Offsetsearch_RadioButtonChecked);
        }
        #endregion

        #region Members
       
        /// <summary>
        /// Narration rows from slot 3 of the GetOffSetDetails result.
        /// ccboNarrationcode_SelectedIndexChanged looks up the chosen code in this list.
        /// </summary>
        private System.Collections.Generic.List<Model.getNarrationmaster> _Narration = new List<getNarrationmaster>();
        /// <summary>
        /// Field initializers run before the constructor body. If CurrentCompany.FinStartdate is
        /// not in dd/MM/yyyy form, constructing the control throws a FormatException. These two
        /// bounds limit the dates checked in OkButton_Click.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        /// <summary>
        /// Each of these four flags is 0 or 1. The Checked and Unchecked handlers of the matching
        /// check box keep it in step, and the single-request path copies it into OffDeCrExeParm.
        /// </summary>
        int chkonesidecr = 0;
        int chkIncMar = 0;
        int chkBill = 0;
        int chkProd = 0;
        /// <summary>
        /// One search window is created per control and reused each time the offset-account button
        /// is pressed. Closing it clears its items but keeps the instance.
        /// </summary>
        LDSearchWindow Offsetsearch = new LDSearchWindow();
        System.Collections.Generic.List<Model.getSeriesmaster> Series = new List<getSeriesmaster>();
        /// <summary>
        /// A new client is assigned before every add-on call. Handlers attached to an earlier
        /// client stay on that client, and Dispose aborts only the one held here.
        /// </summary>
        AddonServiceClient mClient = null;
        /// <summary>
        /// Created only by dtxtSecupto_LostFocus, which is attached only in the brAddonUtili2429
        /// mode, so it stays null in the other modes.
        /// </summary>
        MainReportsServiceClient mMainRep = null;
        /// <summary>
        /// The mode string. Every branch in this class compares it with one of brAddonUtili1239,
        /// brAddonUtili2429, braddonpart21935 or brAddonUtili1486.
        /// </summary>
        string OptionTyp = string.Empty;
        /// <summary>
        /// The last Transaction Date for which settlement details were requested. It starts at
        /// midnight today, while dtxtSecupto starts at DateTime.Now, so the first lost focus
        /// triggers a fetch even when the date was not edited.
        /// </summary>
        DateTime dttrstor = DateTime.Today;
        /// <summary>
        /// Exchange/book/settlement rows for the year-end span reverse mode. Their NSelect flags
        /// drive the combo text and the list is sent to ExecYearSpanreverse.
        /// </summary>
        System.Collections.Generic.List<getSettlementMaster> _listSettlementEntity = new System.Collections.Generic.List<getSettlementMaster>();
        SearchBox offgenerateCol = new SearchBox();
        List<Model.ModSebiMtfOffsetdrcrSC> _SebiMTF = null;
        #endregion

        #region Methods
        #region Events

        /// <summary>
        /// Completion of the SEBI-MTF offset. The handler detaches itself so a later request on a
        /// new client does not fire it twice. Rows are bound to grdSebi only when the decompressed
        /// list is non-empty. If the service also returned an output zip, the user is offered a
        /// save, and after saving the file is opened.
        /// </summary>
        void mClient_SebiMtfOffsetdrcrCompleted(object sender, SebiMtfOffsetdrcrCompletedEventArgs e)
        {
            base.IsLoading = false;
            btnBasic.IsEnabled = true;
            mClient.SebiMtfOffsetdrcrCompleted  -= new EventHandler<SebiMtfOffsetdrcrCompletedEventArgs>(mClient_SebiMtfOffsetdrcrCompleted);
            _SebiMTF = null;

            // ErrorHandle returns false when the call failed, in which case nothing is bound and
            // the grid stays cleared by the sender.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<System.Collections.Generic.List<Model.ModSebiMtfOffsetdrcrSC>>(e.Result, out _SebiMTF, true, "", ""))
                {
                    if (_SebiMTF != null && _SebiMTF.Count > 0)
                    {                       
                        grdSebi.ItemsSource = _SebiMTF;
                        if (e.tcOutputfile != null)
                        {                                                        
                            ErrorWindow.Result ButtonResult = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                            if (ButtonResult == ErrorWindow.Result.Yes)
                            {
                                SaveFileDialog dlg = new SaveFileDialog();
                                dlg.DefaultExt = "*.zip";
                                dlg.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                                dlg.DefaultFileName = e.tcOutputfile.ZipName;
                                dlg.FilterIndex = 1;
                                if (dlg.ShowDialog() == true)
                                {
                                    // Writes the whole zip byte array through the stream from the
                                    // dialog. The stream is closed before the saved file is
                                    // opened.
                                    BinaryWriter strmWriter = new BinaryWriter(dlg.OpenFile());
                                    strmWriter.Write(e.tcOutputfile.ZipStream);
                                    strmWriter.Close();
                                    ErrorWindow.Result result = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                                    if (result == ErrorWindow.Result.Ok)
                                        DeCompressor.UnZipFileOpen(dlg.FileName);
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Fills the Exchange/Book Type combo from slot 0 of the getTransactionDetails result.
        /// Every returned entry starts out selected, so FormatComboString then shows all of them in
        /// the combo text. On an empty list, a failed decompress or a service error, the combo is
        /// cleared. Any exception is written to the error log with this method's name and the
        /// loading state is reset.
        /// </summary>
        void mMainRep_getTransactionDetailsCompleted(object sender, getTransactionDetailsCompletedEventArgs e)
        {
            try
            {
                mMainRep.getTransactionDetailsCompleted -= new EventHandler<getTransactionDetailsCompletedEventArgs>(mMainRep_getTransactionDetailsCompleted);
                base.IsLoading = false;
                System.Collections.Generic.List<Model.ListContainer> Result = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (DeCompressor.Execute<System.Collections.Generic.List<Model.ListContainer>>(e.Result, out Result, true, "", ""))
                    {
                        _listSettlementEntity = DeCompressor.Execute<System.Collections.Generic.List<getSettlementMaster>>(Result[0].ListItem, "");
                        if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
                        {
                            cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                            foreach (getSettlementMaster items in _listSettlementEntity)
                                items.NSelect = true;
                
                            cboExchangeBooktype.Focus();
                            FormatComboString();
                        }
                        else
                        {
                            cboExchangeBooktype.ItemsSource = null;
                            cboExchangeBooktype.Text = string.Empty;
                        }
                    }
                    else
                    {
                        cboExchangeBooktype.ItemsSource = null;
                        cboExchangeBooktype.Text = string.Empty;
                        // Focus is moved through the dispatcher, so it happens after the current
                        // completion callback finishes.
                        dtxtSecupto.Dispatcher.BeginInvoke(() =>
                        {
                            dtxtSecupto.Focus();
                        });
                    }
                }
                else
                {
                    cboExchangeBooktype.ItemsSource = null;
                    cboExchangeBooktype.Text = string.Empty;
                    dtxtSecupto.Dispatcher.BeginInvoke(() =>
                    {
                        dtxtSecupto.Focus();
                    });
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,System.Reflection.MethodBase.GetCurrentMethod().Name);
            }                    
        }

        /// <summary>
        /// Completion of the year-end span reverse. Error lines from the service are joined with no
        /// separator into one message. A zip whose name contains "No Data Found" is treated as
        /// empty and no save is offered. This handler does not detach itself, so it stays on the
        /// client that made the call.
        /// </summary>
        void mClient_ExecYearSpanreverseCompleted(object sender, ExecYearSpanreverseCompletedEventArgs e)
        {                
            btnBasic.IsEnabled = true;
            base.IsLoading = false;
            System.Collections.Generic.List<Model.clsZipFile>  values = e.Error == null ? e.Result : null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.lstError != null && e.lstError.Count > 0)
                {
                    string message = string.Empty;
                    foreach (string item in e.lstError)
                    {
                        message += item;
                    }
                    MessageHelper.Show(message, "Message", ccboSeries);
                }

                // Reads e.Result[0], so the result must hold at least one entry whenever
                // ErrorHandle reports success.
                if (!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                {
                    ErrorWindow.Result ButtonResult = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                    if (ButtonResult == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog dlg = new SaveFileDialog();
                        dlg.DefaultExt = "*.zip";
                        dlg.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        dlg.DefaultFileName = e.Result[0].ZipName;
                        dlg.FilterIndex = 1;
                        if (dlg.ShowDialog() == true)
                        {

                            BinaryWriter strmWriter = new BinaryWriter(dlg.OpenFile());
                            strmWriter.Write(e.Result[0].ZipStream);
                            strmWriter.Close();
                            ErrorWindow.Result result = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                            if (result == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(dlg.FileName);
                        }
                    }
                }
            }
        }    

        /// <summary>
        /// Binds the startup data. Result slots are positional: 0 series, 1 exchanges, 2 products,
        /// 3 narrations, and, for brAddonUtili1239, 4 the preset offset rows for grdSebi. Each
        /// combo is set to its first item, so the casts of SelectedItem in the OK path find an
        /// entry when the lists are non-empty.
        /// </summary>
        void mClient_GetOffSetDetailsCompleted(object sender, GetOffSetDetailsCompletedEventArgs e)
        {
            mClient.GetOffSetDetailsCompleted -= new EventHandler<GetOffSetDetailsCompletedEventArgs>(mClient_GetOffSetDetailsCompleted);
            base.IsLoading = false;
            System.Collections.Generic.List<Model.ListContainer>  Result = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<System.Collections.Generic.List<Model.ListContainer>>(e.Result, out Result, true, "", ""))
                {
                    ccboSeries.Focus();

                    Series = DeCompressor.Execute<System.Collections.Generic.List<Model.getSeriesmaster>>(Result[0].ListItem, "");
                    _Narration = DeCompressor.Execute<System.Collections.Generic.List<Model.getNarrationmaster>>(Result[3].ListItem, "");

                    ccboSeries.ItemsSource = Series;
                    ccboSeries.ValueMember = "SERIESCODE";
                    ccboSeries.DisplayMember = "SERIESCODE";
                    ccboSeries.SelectedIndex = 0;

                    // Exchanges are decompressed separately for each exchange combo, so the two
                    // combos hold the same rows in the same order. OkButton_Click relies on this
                    // when it compares their SelectedIndex values.
                    ccboExchange.ItemsSource = DeCompressor.Execute<System.Collections.Generic.List<Model.getExchangemaster>>(Result[1].ListItem, "");
                    ccboExchange.SelectedIndex = 0;

                    ccboSecondexchange.ItemsSource = DeCompressor.Execute<System.Collections.Generic.List<Model.getExchangemaster>>(Result[1].ListItem, "");
                    ccboSecondexchange.SelectedIndex = 0;

                    // As with the exchanges, each product combo gets its own decompressed copy of
                    // slot 2.
                    ccboProductcategory.ItemsSource = DeCompressor.Execute<System.Collections.Generic.List<Model.GetProductMaster>>(Result[2].ListItem, "");
                    ccboProductcategory.SelectedIndex = 0;

                    ccboProductcategory2.ItemsSource = DeCompressor.Execute<System.Collections.Generic.List<Model.GetProductMaster>>(Result[2].ListItem, "");
                    ccboProductcategory2.SelectedIndex = 0;

                    ccboNarrationcode.ItemsSource = _Narration;
                    ccboNarrationcode.ValueMember = "CODE";
                    ccboNarrationcode.DisplayMember = "CODE";
                    ccboNarrationcode.SelectedIndex = 0;

                    if (OptionTyp.Equals("brAddonUtili1239"))
                    {
                        grdSebi.ItemsSource = DeCompressor.Execute<List<Model.GlobaloffsetMaster>>(Result[4].ListItem, "");
                    }                   
                }
            }
        }

        /// <summary>
        /// Completion of Offsetdrcrexepr for both the single request and the "Bulk" batch. For a
        /// batch, each selected grid row takes the Status of the result whose RowId equals its
        /// NROWNUMBER, so every selected row needs a matching result entry. The same confirmation
        /// message is shown for both kinds of request.
        /// </summary>
        void mClient_OffsetdrcrexeprCompleted(object sender, OffsetdrcrexeprCompletedEventArgs e)
        {
            base.IsLoading = false;
            btnBasic.IsEnabled = true;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.UserState != null && Convert.ToString(e.UserState) == "Bulk")
                {
                    System.Collections.Generic.List<Model.OffDeCrExeParm>  _bulkresult = e.Result;
                    // Re-reads the selection from the grid when the reply arrives, so this assumes
                    // the rows ticked when the batch was sent are still the ticked ones.
                    System.Collections.Generic.List<Model.GlobaloffsetMaster> ObjListData = (grdSebi.ItemsSource as System.Collections.Generic.List<Model.GlobaloffsetMaster>).Where( x => x.nSelect == true).ToList();
                    foreach (GlobaloffsetMaster item in ObjListData)
                    {
                        item.Status = _bulkresult.Where( x => x.RowId == item.NROWNUMBER).FirstOrDefault().Status;
                    }                   
                }

                MessageHelper.Show("OffSetting Debit Credit Entries Passed ", "Offset Balance", ccboSeries);
            }
            else
            {
                ccboSeries.Focus();  
            
            }
            
        }
       
        /// <summary>
        /// Shared completion for two ClientDatatable lookups, told apart by the user state.
        /// "Button" fills the account search grid for the letter filter that was picked. "offsetAc"
        /// confirms that the typed offset account exists: an empty result stops with a message, and
        /// otherwise builds the request from the form and sends it to the service for the current
        /// mode. Slot 0 of the result holds the GetOffsetAc rows.
        /// </summary>
        void mClient_ClientDatatableCompleted(object sender, ClientDatatableCompletedEventArgs e)
        {
            base.IsLoading = false;
            System.Collections.Generic.List<Model.ListContainer>  Result = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<System.Collections.Generic.List<Model.ListContainer>>(e.Result, out Result, true, "", ""))
                {
                    System.Collections.Generic.List<Model.GetOffsetAc>  data = DeCompressor.Execute<System.Collections.Generic.List<Model.GetOffsetAc>>(Result[0].ListItem, "");
                    if (Convert.ToString(e.UserState) == "Button")
                    {
                        Offsetsearch.Columns.Clear();
                        OffsetAcGridColumnGenerator();
                        if (data.Count > 0)
                        {
                            // Rows are de-duplicated with Distinct and ordered by account name
                            // (FIBSACCT). The empty case binds the same empty list and also tells
                            // the user nothing matched.
                            Offsetsearch.ItemsSource = data.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                        }
                        else
                        {
                            Offsetsearch.ItemsSource = data.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            MessageHelper.Show("No data found", "Data", ctxtOffsetac);
                        }
                        Offsetsearch.RadioButtonChecked -= new EventHandler(Offsetsearch_RadioButtonChecked);
                        Offsetsearch.GridControl.ShowLoadingPanel = false;
                    }
                    if (Convert.ToString(e.UserState) == "offsetAc")
                    {
                        // The offset account lookup found nothing, so the OK button, which was
                        // disabled while the lookup ran, is re-enabled before returning.
                        if (data.Count == 0)
                        {
                            btnBasic.IsEnabled = true;
                            MessageHelper.Show("Offset Account does not belong to Current liability", "Account code Problem", ctxtOffsetac);
                            return;
                        }
                        Model.OffDeCrExeParm objoffset = new Model.OffDeCrExeParm();
                        objoffset.icfirmnumber = CurrentCompany.Firmnumber;
                        objoffset.ICFINANCIALYEAR = CurrentCompany.FinancialYear;                       
                        // Dates are sent as dd-MMM-yyyy text formatted with the current culture,
                        // alongside the raw DateTime values in tdTransactiondate and tdEnddate.
                        objoffset.IDOFFSETDATE = dtxtBalanceuptodate.DateTime.ToString("dd-MMM-yyyy");
                        objoffset.IDSECOFFSETDATE = dtxtSecupto.DateTime.ToString("dd-MMM-yyyy");
                        objoffset.IDTRANSACTIONDATE = dtxtTransactiondate.DateTime.ToString("dd-MMM-yyyy");
                        // The casts require each combo to have a selected item. An unselected
                        // combo gives a null SelectedItem and the field read throws.
                        objoffset.ICFIRSTEXCHANGE = ((Model.getExchangemaster)this.ccboExchange.SelectedItem).CODE;
                        objoffset.ICSECONDEXCHANGE = ((Model.getExchangemaster)this.ccboSecondexchange.SelectedItem).CODE;
                        objoffset.ICSERIES = ccboSeries.Text;
                        objoffset.INONESIDECREDIT = chkonesidecr;
                        objoffset.INIGNOREBILLTOBILL = chkBill;
                        objoffset.ININCLUDEMARGIN = chkIncMar;
                        objoffset.ICOFFSETACCOUNT = ctxtOffsetac.Text;
                        objoffset.ICNARRATIONLINE1 = ctxtNarration1.Text;
                        objoffset.ICNARRATIONLINE2 = ctxtNarration2.Text;
                        objoffset.ICNARRATIONLINE3 = ctxtNarration3.Text;
                        objoffset.ICNARRATIONLINE4 = ctxtNarration4.Text;
                        objoffset.INPRODUCTSELECTION = chkProd;
                        objoffset.INPRODUCTCODE = ((Model.GetProductMaster)this.ccboProductcategory.SelectedItem).NPRODUCTCODE;
                        objoffset.INPRODUCTCODE2=((Model.GetProductMaster)this.ccboProductcategory2.SelectedItem).NPRODUCTCODE;
                        objoffset.OPTIONTYP = OptionTyp;
                        objoffset.tdTransactiondate = dtxtTransactiondate.DateTime;
                        objoffset.tdEnddate = dtxtBalanceuptodate.DateTime;
                        objoffset.TCPRODUCTTYPE = ((Model.GetProductMaster)this.ccboProductcategory.SelectedItem).CPRODTYPE;
                        objoffset.ICSERIESTAG = ((getSeriesmaster)ccboSeries.SelectedItem).SERIESTAG;
                        objoffset.inignoreinactiveclient = (nchkIgActCl.IsChecked.Value == true) ? 1 : 0;
                        objoffset.inignoreexchange =(nchkIncludeExch.IsChecked.Value == true) ? 1 : 0;
                        System.Collections.Generic.List<Model.OffDeCrExeParm>  objlistoffset = new List<Model.OffDeCrExeParm>();
                        objlistoffset.Add(objoffset);
                        mClient = ServiceFactory.CreateAddonServiceClient();
                        // Only one branch runs. brAddonUtili1239 and braddonpart21935 send the
                        // single request as a one-item list. brAddonUtili2429 sends the request
                        // together with the settlement list. brAddonUtili1486 sends the request
                        // and clears the grid until its rows arrive.
                        if (OptionTyp.Equals("brAddonUtili1239") || OptionTyp.Equals("braddonpart21935"))
                        {
                            mClient.OffsetdrcrexeprCompleted += new EventHandler<OffsetdrcrexeprCompletedEventArgs>(mClient_OffsetdrcrexeprCompleted);
                            mClient.OffsetdrcrexeprAsync(objlistoffset, null);
                        }
                        else if (OptionTyp.Equals("brAddonUtili2429"))
                        {
                            mClient.ExecYearSpanreverseCompleted += new EventHandler<ExecYearSpanreverseCompletedEventArgs>(mClient_ExecYearSpanreverseCompleted);
                            mClient.ExecYearSpanreverseAsync(objoffset, _listSettlementEntity, null);
                        }
                        else if (OptionTyp.Equals("brAddonUtili1486"))
                        {
                            mClient.SebiMtfOffsetdrcrCompleted += new EventHandler<SebiMtfOffsetdrcrCompletedEventArgs>(mClient_SebiMtfOffsetdrcrCompleted);                        
                            mClient.SebiMtfOffsetdrcrAsync(objoffset, null);
                            grdSebi.ItemsSource = null;
                        }
                        base.IsLoading = true;
                    }
                }
            }
        }
        #endregion

        #region UI CodeGeneration
        /// <summary>
        /// Sets every date box to now, then reshapes the layout for the mode: it hides or shows
        /// groups, relabels fields and builds grid columns. brAddonUtili2429 also attaches the
        /// LostFocus handler that loads settlement data. Both grid modes build grdSebi columns.
        /// OkButton_Click and InfoClick are wired to the shared button bar for every mode.
        /// </summary>
        private void ButtonNavigation()
        {
            dtxtTransactiondate.DateTime = System.DateTime.Now;
            dtxtBalanceuptodate.DateTime = System.DateTime.Now;
            dtxtSecupto.DateTime = System.DateTime.Now;
            if (OptionTyp == "brAddonUtili2429")
            {
                lytGrpChk.Visibility = System.Windows.Visibility.Collapsed;
                lytGrpChkprd.Visibility = System.Windows.Visibility.Collapsed;
                lytGrpOffset.Header = "Year end Span Reverse";
                lytTrnDt.Visibility = System.Windows.Visibility.Collapsed;
                lytExchF.Visibility = System.Windows.Visibility.Collapsed;
                lytExchS.Visibility = System.Windows.Visibility.Collapsed;
                lytBalUpto1.Label = "Voucher Date";
                dtxtBalanceuptodate.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                dtxtBalanceuptodate.Width = 132;
                lytBalUpto2.Label = "Transaction Date";
                dtxtSecupto.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                dtxtSecupto.Width = 132;
                // The two date boxes are narrowed to 132 and left-aligned, and the containing item
                // is set to 250 wide.
                layoutItem7.Width = 250;
                dtxtSecupto.LostFocus += new System.Windows.RoutedEventHandler(dtxtSecupto_LostFocus);
                lblExchangeBooktype.Visibility = System.Windows.Visibility.Visible;
            }
            else if (OptionTyp == "braddonpart21935")
            {
                lytExchF.Label = "Exchange Code";
                lytItmProdChk.Visibility = lytGrpSecondExch.Visibility = System.Windows.Visibility.Collapsed;
                ccboProductcategory.LabelComboProduct = "Product Category(1)";
                ccboProductcategory.IsEnabled = true;
                ccboProductcategory.WidthComboProduct = "132";
                lytIncldExch.Visibility = lytitmProd2.Visibility = System.Windows.Visibility.Visible;
                lytGrpOffset.Header = "Normal Product Offset Dr-Cr";
                // NaN widths let these layout items size to their content.
                lytOneSide.Width =lytBill.Width = lytMargAcc.Width=double.NaN;
            }
            else if (OptionTyp.Equals("brAddonUtili1486"))
            {
                lytExchF.Label = "Exchange Code";
                lytItmProdChk.Visibility = lytGrpSecondExch.Visibility = System.Windows.Visibility.Collapsed;
                ccboProductcategory.LabelComboProduct = "Product Category";
                ccboProductcategory.IsEnabled = true;
                ccboProductcategory.WidthComboProduct = "132";
                lytGrpOffset.Header = "Sebi-MTF Product Wise Offsetting Dr-Cr";
                lytGroupGrid.Visibility = System.Windows.Visibility.Visible;
                GridColumnGenerator();
            }
            else if (OptionTyp.Equals("brAddonUtili1239"))
            {
                lytItmActiveChk.Visibility = System.Windows.Visibility.Visible;
                lytGroupGrid.Visibility = System.Windows.Visibility.Visible;
                GridColumnGenerator();
            }
            btnBasic.OkFunc = new System.Func<bool>(OkButton_Click);
            btnBasic.InfoFunc = new System.Func<bool>(InfoClick);
        }

        /// <summary>
        /// Builds grdSebi columns from parallel pipe-separated strings. Position n in each string
        /// describes column n, so all six strings must have the same number of parts: 14 by default
        /// and 18 for brAddonUtili1239. The type and band codes are passed to SearchBox.Generate as
        /// they stand.
        /// </summary>
        private void GridColumnGenerator()
        {
            string columns = "Client Code|Client Name|Br. Code|Family Code|Del. Code|T.L. Code|Intro. Code|Relat. Code|Sub Family|Terminal Code|Final Total|Cr. Total|Bill Total|Refund Amt.";
            string columnname = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMINALCODE|NFINTOTAL|NCREDITTOTAL|NBILLTOTAL|NREFUNDAMOUNT";
            string collock = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
            string colwidth = "100|200|90|90|90|90|90|90|90|90|90|90|90|90";
            string coltype = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
            string colband = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
            if (OptionTyp.Equals("brAddonUtili1239"))
            {
              // NROWNUMBER is the last column, with width 0. It is kept in the row so bulk results
              // can be matched back through RowId.
              columns = "Select|First Exchange|Second Exchange|Status|Order Preference|Voucher Series|One Sided Credit|Ignore Bill to Bill|Include Margin|Offset Account|Narration 1|Narration 2|Narration 3|Narration 4|Product Selection|Product Code|Product Description|NROWNUMBER";
              columnname = "nSelect|CFIRSTEXCHANGE|CSECONDEXCHANGE|Status|NORDERPREFERENCE|CSERIES|NONESIDECREDIT|NIGNOREBILLTOBILL|NINCLUDEMARGIN|COFFSETACCOUNT|CNARRATIONLINE1|CNARRATIONLINE2|CNARRATIONLINE3|CNARRATIONLINE4|NPRODUCTSELECTION|NPRODUCTCODE|CPRODUCTDESCRIPTION|NROWNUMBER";
              collock = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
              colwidth = "50|75|75|120|75|80|80|80|80|80|80|80|80|80|80|80|80|0";
              coltype = "K|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|N|C";
              colband = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            offgenerateCol.Generate(columns, columnname, collock, colwidth, coltype, colband, grdSebi, "", false, "", "");
        }

        /// <summary>
        /// Rebuilds the search window's four account columns, which match the GetOffsetAc fields.
        /// Columns and any filter string are cleared first, so repeated calls do not stack columns
        /// or keep an old filter.
        /// </summary>
        private void OffsetAcGridColumnGenerator()
        {
            offgenerateCol = new SearchBox();
            Offsetsearch.Columns.Clear();
            Offsetsearch.GridControl.FilterString = string.Empty;
            string columns = "Account Code|Account Name|Account Type|Branch Code";
            string columnsname = "OOWNCODE|FIBSACCT|FIBSTYPE|BRCODE";
            string collock = "Y|Y|Y|Y";
            string colwidth = "100|250|120|100";
            string coltype = "C|C|C|C";
            string colband = "N|N|N|N";
            offgenerateCol.Generate(columns, columnsname, collock, colwidth, coltype, colband, Offsetsearch.GridControl, "", false, "", "");
        }

        /// <summary>
        /// Starts the startup data request for the current mode. Loading stays on until
        /// mClient_GetOffSetDetailsCompleted clears it.
        /// </summary>
        private void FillViewData()
        {
            mClient = ServiceFactory.CreateAddonServiceClient();
            mClient.GetOffSetDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetOffSetDetailsCompletedEventArgs>(mClient_GetOffSetDetailsCompleted);
            mClient.GetOffSetDetailsAsync(OptionTyp, null);
            base.IsLoading = true;
        }

        /// <summary>
        /// Registers the single Alt + O entry shown in the shortcut info panel. Its fourth field is
        /// empty in the brAddonUtili2429 mode and OFFSETDEBITCREDIT otherwise.
        /// </summary>
        private void ShortCutBind()
        {
            System.Collections.Generic.List<AppControls.tbllds> lstTb = new List<tbllds>();    
            lstTb.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok Click", STr4 = OptionTyp.Equals("brAddonUtili2429") ? string.Empty : "OFFSETDEBITCREDIT" });
            ShortcutKeyInfo.FillGrid(lstTb, false);
        }

        /// <summary>
        /// Shows the shortcut panel. It returns true, like OkButton_Click, as the button bar's
        /// Func&lt;bool&gt; contract requires.
        /// </summary>
        private bool InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// When at least one settlement entry is selected, Helper.ExchBookSettle sets the combo
        /// text; the exchange, book and position outputs are not used here. With no selection the
        /// combo is emptied.
        /// </summary>
        private void FormatComboString()
        {
            System.Collections.Generic.List<getSettlementMaster>  lstTemp = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (lstTemp.Count > 0)
            {
                string cExch = string.Empty;
                string cBook = string.Empty;
                int nPos = 0;
                Helper.ExchBookSettle(cboExchangeBooktype, out cExch, out cBook, out nPos, "");
            }
            else
            {
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.Text = string.Empty;
            }
        }
        #endregion

        #region OkButton_Click
        /// <summary>
        /// Validates the form for the current mode and starts the request chain. Every path returns
        /// true, so problems are reported only through message boxes that move focus to the field
        /// at fault. In brAddonUtili1239 with ticked grid rows, the bulk batch is sent first and
        /// the method does not return, so the checks below still run for the same click and may
        /// also start the single-request lookup.
        /// </summary>
        private bool OkButton_Click()
        {
            if (OptionTyp.Equals("brAddonUtili1239") && grdSebi.ItemsSource != null && (grdSebi.ItemsSource as System.Collections.Generic.List<GlobaloffsetMaster>).Where(x => x.nSelect).Count() > 0)
            {
                System.Collections.Generic.List<Model.GlobaloffsetMaster>  ObjListData = (grdSebi.ItemsSource as System.Collections.Generic.List<GlobaloffsetMaster>).Where(x => x.nSelect == true).ToList();              
                System.Collections.Generic.List<Model.OffDeCrExeParm>  objlistoffset = new List<Model.OffDeCrExeParm>();
                foreach (GlobaloffsetMaster item in ObjListData)
                {                    
                    Model.OffDeCrExeParm objoffset = new Model.OffDeCrExeParm();
                    objoffset.icfirmnumber = CurrentCompany.Firmnumber;
                    objoffset.ICFINANCIALYEAR = CurrentCompany.FinancialYear;                    
                    objoffset.IDOFFSETDATE = dtxtBalanceuptodate.DateTime.ToString("dd-MMM-yyyy");
                    objoffset.IDSECOFFSETDATE = dtxtSecupto.DateTime.ToString("dd-MMM-yyyy");
                    objoffset.IDTRANSACTIONDATE = dtxtTransactiondate.DateTime.ToString("dd-MMM-yyyy");
                    objoffset.ICFIRSTEXCHANGE = item.CFIRSTEXCHANGE;
                    objoffset.ICSECONDEXCHANGE = item.CSECONDEXCHANGE;
                    objoffset.ICSERIES = item.CSERIES;
                    // Row flags stored as "Y" become 1; any other value becomes 0.
                    objoffset.INONESIDECREDIT = item.NONESIDECREDIT ==  "Y" ? 1 : 0;
                    objoffset.INIGNOREBILLTOBILL = item.NIGNOREBILLTOBILL == "Y" ? 1 : 0;
                    objoffset.ININCLUDEMARGIN = item.NINCLUDEMARGIN == "Y" ? 1 : 0;
                    objoffset.ICOFFSETACCOUNT = item.COFFSETACCOUNT;
                    objoffset.ICNARRATIONLINE1 = item.CNARRATIONLINE1;
                    objoffset.ICNARRATIONLINE2 = item.CNARRATIONLINE2;
                    objoffset.ICNARRATIONLINE3 = item.CNARRATIONLINE3;
                    objoffset.ICNARRATIONLINE4 = item.CNARRATIONLINE4;
                    objoffset.INPRODUCTSELECTION = item.NPRODUCTSELECTION == "Y" ? 1 : 0;
                    objoffset.INPRODUCTCODE = item.NPRODUCTCODE;
                    // In the bulk path both product codes are the row's one product code. The
                    // product type is empty and the series tag is fixed at "JV".
                    objoffset.INPRODUCTCODE2 = item.NPRODUCTCODE;
                    objoffset.OPTIONTYP = OptionTyp;
                    objoffset.tdTransactiondate = dtxtTransactiondate.DateTime;
                    objoffset.tdEnddate = dtxtBalanceuptodate.DateTime;
                    objoffset.TCPRODUCTTYPE = "";
                    objoffset.ICSERIESTAG = "JV";
                    objoffset.inignoreinactiveclient = (nchkIgActCl.IsChecked.Value == true) ? 1 : 0;
                    objoffset.inignoreexchange = (nchkIncludeExch.IsChecked.Value == true) ? 1 : 0;
                    // RowId carries NROWNUMBER so the reply can be mapped back to its grid row.
                    objoffset.RowId = item.NROWNUMBER;
                    objlistoffset.Add(objoffset);
                }
                mClient = ServiceFactory.CreateAddonServiceClient();
                mClient.OffsetdrcrexeprCompleted += new EventHandler<FenraTo.AddonProxy.OffsetdrcrexeprCompletedEventArgs>(mClient_OffsetdrcrexeprCompleted);
                // The "Bulk" user state is what makes mClient_OffsetdrcrexeprCompleted write
                // per-row statuses.
                mClient.OffsetdrcrexeprAsync(objlistoffset, "Bulk");
            }
            if (OptionTyp.Equals("brAddonUtili1486"))
            {
                // Takes the first ten characters of the date's default string form and parses them
                // as dd/MM/yyyy. This works only when the current culture writes the date part in
                // that shape.
                DateTime tdTransactiondate = DateTime.ParseExact(Convert.ToString(dtxtTransactiondate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // The transaction date is checked against the company's setup start and end dates.
                // The balance date below is checked against the financial year bounds parsed in
                // the fields.
                if (tdTransactiondate < Convert.ToDateTime(CurrentCompany.Startdate) || tdTransactiondate > Convert.ToDateTime(CurrentCompany.Enddate))
                {
                    MessageHelper.Show("Transaction Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtxtTransactiondate);
                    return true;
                }
                if (dtxtBalanceuptodate.DateTime.Date < ldStartsysdate.Date || dtxtBalanceuptodate.DateTime.Date > ldEndsysdate.Date)
                {
                   MessageHelper.Show("Balance Upto Date has to fall between dates Specified in Setup Parameters", "Balance Date Problem", dtxtBalanceuptodate);
                    return true;
                }
            }
            if (OptionTyp.Equals("brAddonUtili2429") && string.IsNullOrEmpty(cboExchangeBooktype.Text))
            {
                MessageHelper.Show("Exchange/ Book Type cannot be left Empty", "Exchange/ Book Type Problem", cboExchangeBooktype);
                return true;
            }
            else if (OptionTyp.Equals("brAddonUtili1239") && ccboExchange.SelectedIndex == ccboSecondexchange.SelectedIndex)
            {
                MessageHelper.Show("First and Second Exchange cannot be same", "Exchange Problem", ccboExchange);
                return true;
            }

            if (OptionTyp.Equals("brAddonUtili1239") && (dtxtTransactiondate.DateTime.Date < ldStartsysdate.Date || dtxtTransactiondate.DateTime.Date > ldEndsysdate.Date))            
            {               
                MessageHelper.Show("Transaction Date has to fall between dates Specified in Setup Parameters", "Transaction Date Problem", dtxtTransactiondate);
                return true;
            }
            if (OptionTyp.Equals("brAddonUtili1239") && (dtxtBalanceuptodate.DateTime.Date < ldStartsysdate.Date || dtxtBalanceuptodate.DateTime.Date > ldEndsysdate.Date))            
            {
                MessageHelper.Show("Balance Upto Date has to fall between dates Specified in Setup Parameters", "Balance Date Problem", dtxtBalanceuptodate);
                return true;
            }
            if (OptionTyp.Equals("brAddonUtili1239") && (dtxtSecupto.DateTime.Date < ldStartsysdate.Date || dtxtSecupto.DateTime.Date > ldEndsysdate.Date))            
            {
                MessageHelper.Show("Second Offset Balance Upto Date has to fall between dates Specified in Setup Parameters", "Balance Date Problem", dtxtSecupto);
                return true;
            }            
            // Every mode needs an offset account. Because this returns on empty text, the later
            // !IsNullOrEmpty branch is reached whenever the product check passes.
            if (string.IsNullOrEmpty(ctxtOffsetac.Text))
            {
                MessageHelper.Show("Offsetting A/c cannot be Left Empty", "Offsetting Dr-Cr", ctxtOffsetac);
                return true;
            }

            // Assumes a series is selected; the startup handler selects index 0.
            Model.getSeriesmaster seriesobj = (Model.getSeriesmaster)ccboSeries.SelectedItem;

            // A Monthly series must match the transaction month as two digits. SERIESMONTH " 03"
            // trims to "03" and matches a March transaction date formatted with "MM".
            if (seriesobj.SERIESTYPE == "Monthly")
            {
                if (seriesobj.SERIESMONTH.Trim() != dtxtTransactiondate.DateTime.ToString("MM"))
                {
                    MessageHelper.Show("Series not available for the month selected", "Series Selection Problem", ccboSeries);
                    return true;
                }
            }

            if (seriesobj.SERIESTYPE == "Daily")
            {
                // A Daily series needs a SERIESDATE on the same calendar day as the transaction
                // date. A null date fails the check.
                if (seriesobj.SERIESDATE == null || seriesobj.SERIESDATE.Value.Date != dtxtTransactiondate.DateTime.Date)
                {
                    MessageHelper.Show("Series not available for the Series date selected", "Series Selection Problem", ccboSeries);
                    return true;
                }
            }

            // braddonpart21935 offsets between two products, so equal product codes stop here with
            // a message and nothing is sent.
            if (OptionTyp.Equals("braddonpart21935") && ((Model.GetProductMaster)this.ccboProductcategory.SelectedItem).NPRODUCTCODE == ((Model.GetProductMaster)this.ccboProductcategory2.SelectedItem).NPRODUCTCODE)
            {
                MessageHelper.Show("First and Second Product cannot be same", "Product Problem", ccboProductcategory);
            }
            else if (!string.IsNullOrEmpty(ctxtOffsetac.Text))
            {
                mClient = ServiceFactory.CreateAddonServiceClient();
                string Condition = string.Empty;
                mClient.ClientDatatableCompleted += new EventHandler<FenraTo.AddonProxy.ClientDatatableCompletedEventArgs>(mClient_ClientDatatableCompleted);
                // The "offsetAc" user state makes the completion build and send the actual offset
                // request once the account is found. The OK button stays disabled until a
                // completion handler re-enables it.
                mClient.ClientDatatableAsync(ctxtOffsetac.Text, Condition, "offsetAc");
                btnBasic.IsEnabled = false;
                base.IsLoading = true;
            }
            return true;
        }
        #endregion
        #region IUI Implementations

        /// <summary>
        /// Maps each of the four mode strings to its window title. Any other mode gives an empty
        /// title.
        /// </summary>
        public string GetTitle()
        {
            string Title = string.Empty;
            if (OptionTyp.Equals("brAddonUtili1239"))
                Title = "Financial Offsetting Dr-Cr";
            else if (OptionTyp.Equals("brAddonUtili2429"))
                Title = "Year end Span Reverse";
            else if (OptionTyp.Equals("braddonpart21935"))
                Title = "Normal Product Offset Dr-Cr";
            else if (OptionTyp.Equals("brAddonUtili1486"))
                Title = "Offsetting Product Dr/Cr";
            return Title;
        }

        public Control DefaultFocusableControl
        {
            get { return ccboSeries; }
        }

        /// <summary>
        /// Aborts whichever service clients are still held and detaches the handlers of this class
        /// from them and from the child controls. It then drops references to data lists, the
        /// search window and named controls. ItemsSource is cleared on each combo before the combo
        /// reference is dropped. The check-box handlers are removed only when the box still exists,
        /// so a second call does not fail on those.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.ClientDatatableCompleted -= new EventHandler<ClientDatatableCompletedEventArgs>(mClient_ClientDatatableCompleted);
                mClient.ExecYearSpanreverseCompleted -= new EventHandler<ExecYearSpanreverseCompletedEventArgs>(mClient_ExecYearSpanreverseCompleted);
                mClient.GetOffSetDetailsCompleted -= new EventHandler<GetOffSetDetailsCompletedEventArgs>(mClient_GetOffSetDetailsCompleted);
                mClient.OffsetdrcrexeprCompleted -= new EventHandler<OffsetdrcrexeprCompletedEventArgs>(mClient_OffsetdrcrexeprCompleted);
                mClient.SebiMtfOffsetdrcrCompleted -= new EventHandler<SebiMtfOffsetdrcrCompletedEventArgs>(mClient_SebiMtfOffsetdrcrCompleted);
                mClient = null;
            }
            if (mMainRep != null)
            {
                mMainRep.Abort();
                mMainRep.getTransactionDetailsCompleted -= new EventHandler<getTransactionDetailsCompletedEventArgs>(mMainRep_getTransactionDetailsCompleted);
                mMainRep = null;
            }
            dtxtSecupto.LostFocus -= new System.Windows.RoutedEventHandler(dtxtSecupto_LostFocus);
            ccboNarrationcode.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(ccboNarrationcode_SelectedIndexChanged);
            ctxtOffsetac.DefaultButtonClick -= new System.Windows.RoutedEventHandler(ctxtOffsetac_DefaultButtonClick);
            Offsetsearch.Closed -= new EventHandler(Offsetsearch_Closed);
            Offsetsearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(Offsetsearch_SearchDone);
            Offsetsearch.RadioButtonChecked -= new EventHandler(Offsetsearch_RadioButtonChecked);
            cboExchangeBooktype.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
            ccboNarrationcode.KeyDown -= new KeyEventHandler(ccboNarrationcode_KeyDown);
            ccboSeries.KeyDown -= new KeyEventHandler(ccboSeries_KeyDown);
            if(nchkOnesidedcr != null)
            {
                nchkOnesidedcr.Checked -= new System.Windows.RoutedEventHandler(nchkOnesidedcr_Checked);
                nchkOnesidedcr.Unchecked -= new System.Windows.RoutedEventHandler(nchkOnesidedcr_Unchecked);
            }
            if(nchkProductselection != null)
            {
                nchkProductselection.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(nchkProductselection_EditValueChanged);
                nchkProductselection.Checked -= new System.Windows.RoutedEventHandler(nchkProductselection_Checked);
                nchkProductselection.Unchecked -= new System.Windows.RoutedEventHandler(nchkProductselection_Unchecked);
            }
            if(nchkIncludemargineac != null)
            {
                nchkIncludemargineac.Checked -= new System.Windows.RoutedEventHandler(nchkIncludemargineac_Checked);
                nchkIncludemargineac.Unchecked -= new System.Windows.RoutedEventHandler(nchkIncludemargineac_Unchecked);
            }
            if(nchkBilltobillclient != null)
            {
                nchkBilltobillclient.Checked -= new System.Windows.RoutedEventHandler(nchkBilltobillclient_Checked);
                nchkBilltobillclient.Unchecked -= new System.Windows.RoutedEventHandler(nchkBilltobillclient_Unchecked);
            }
            offgenerateCol = null;
            nchkProductselection = null;
            _Narration = null;
            Series = null;
            _SebiMTF = null;
            Offsetsearch = null;
            OptionTyp = string.Empty;
            _listSettlementEntity = null;
            ccboSeries.ItemsSource = null;
            ccboSeries = null;
            nchkIncludemargineac = null;
            nchkBilltobillclient = null;
            nchkOnesidedcr = null;
            ccboExchange.ItemsSource = null;
            ccboExchange = null;
            ccboNarrationcode.ItemsSource = null;
            ccboNarrationcode = null;
            ccboProductcategory.ItemsSource = null;
            ccboProductcategory = null;
            ccboSecondexchange.ItemsSource = null;
            ccboSecondexchange = null;
            cboExchangeBooktype.ItemsSource = null;
            cboExchangeBooktype = null;
            layoutControl1 = null;
            ctxtNarration1 = null;
            ctxtNarration2 = null;
            ctxtNarration3 = null;
            ctxtNarration4 = null;
            ctxtOffsetac = null;
            btnBasic = null;
            ccboProductcategory2.ItemsSource = null;
            ccboProductcategory2 = null;
            chkBill = 0;
            chkIncMar = 0;
            chkonesidecr = 0;
            chkProd = 0;
            ctxtNarration1 = null;
            ctxtNarration2 = null;
            ctxtNarration3 = null;
            ctxtNarration4 = null;
            ctxtOffsetac = null;
            dtxtBalanceuptodate = null;
            dtxtSecupto = null;
            dtxtTransactiondate = null;
            grdSebi = null;
            layoutGroup2 = null;
            layoutItem1 = null;
            layoutItem10 = null;
            layoutItem11 = null;
            layoutItem12 = null;
            layoutItem13 = null;
            layoutItem14 = null;
            layoutItem19 = null;
            layoutItem7 = null;
            lblExchangeBooktype = null;
            lytBalUpto1 = null;
            lytBalUpto2 = null;
            lytBill = null;
            lytExchF = null;
            lytExchS = null;
            lytGroupGrid = null;
            lytGrpChk = null;
            lytGrpChkprd = null;
            lytGrpOffset = null;
            lytGrpSecondExch = null;
            lytIncldExch = null;
            lytItmActiveChk = null;
            lytitmProd2 = null;
            lytItmProdChk = null;
            lytMargAcc = null;
            lytOneSide = null;
            lytTrnDt = null;
            nchkIgActCl = null;
            nchkIncludeExch = null;
            OffsetBE = null;
            OptionTyp = null;
            Series = null;
            tblSebi = null;
            DataContext = null;
        }
        #endregion
        #region events

        /// <summary>
        /// Fetches settlement details only when the Transaction Date differs from the last one
        /// requested. Tabbing through the box without a change sends nothing. A new reports client
        /// is created for each fetch and the handler detaches itself on completion.
        /// </summary>
        void dtxtSecupto_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            if (dttrstor != dtxtSecupto.DateTime)
            {
                dttrstor = dtxtSecupto.DateTime;
                mMainRep = ServiceFactory.CreateMainReportsClient(); 
                base.IsLoading = true;
                mMainRep.getTransactionDetailsCompleted += new EventHandler<getTransactionDetailsCompletedEventArgs>(mMainRep_getTransactionDetailsCompleted);
                mMainRep.getTransactionDetailsAsync(dtxtSecupto.DateTime, OptionTyp, null);
                base.IsLoading = true;

            }
        }

       

        /// <summary>
        /// The first product combo is enabled only while the product-selection box is checked. An
        /// unchecked or null state disables it.
        /// </summary>
        private void nchkProductselection_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (nchkProductselection.IsChecked == true)
            {
                ccboProductcategory.IsEnabled = true;
            }
            else
            {
                ccboProductcategory.IsEnabled = false;
            }
        }

        /// <summary>
        /// These handler pairs keep the 0/1 flags in step with their check boxes. The flags are
        /// read only when the single request is built in mClient_ClientDatatableCompleted.
        /// </summary>
        private void nchkOnesidedcr_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkonesidecr = 1;
        }

        private void nchkOnesidedcr_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkonesidecr = 0;
        }

        private void nchkIncludemargineac_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkIncMar = 1;
        }

        private void nchkIncludemargineac_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkIncMar = 0;
        }

        private void nchkBilltobillclient_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkBill = 1;
        }

        private void nchkBilltobillclient_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkBill = 0;
        }

        private void nchkProductselection_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkProd = 1;
        }

        private void nchkProductselection_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkProd = 0;
        }



        /// <summary>
        /// Pressing either Ctrl key closes the series lookup popup. The sender must be a MyLookUp.
        /// </summary>
        void ccboSeries_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.LeftCtrl || e.Key == Key.RightCtrl)
            {
                ((MyLookUp)sender).ClosePopup();
            }
        }
        /// <summary>
        /// Same Ctrl handling for the narration lookup.
        /// </summary>
        void ccboNarrationcode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.LeftCtrl || e.Key == Key.RightCtrl)
            {
                ((MyLookUp)sender).ClosePopup();
            }
        }

        /// <summary>
        /// After the multi-select popup closes, the combo text is rebuilt from the entries still
        /// marked NSelect through Helper.ExchBookSettle. If none are marked, the text is cleared,
        /// and OkButton_Click then rejects the empty field in the brAddonUtili2429 mode.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            System.Collections.Generic.List<getSettlementMaster>  lstSelectedItem = new List<Model.getSettlementMaster>();
            lstSelectedItem = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (null != lstSelectedItem && lstSelectedItem.Count > 0)
            {
                int count = lstSelectedItem.Where(p => p.GROUPCODE.Equals("FU") == true || p.GROUPCODE.Equals("YF") == true || p.GROUPCODE.Equals("YE") == true || p.GROUPCODE.Equals("FB") == true).Count();
                string strValue = string.Empty;
                for (int i = 0; i < lstSelectedItem.Count; i++)
                {
                    strValue += string.Format("{0},{1},{2}; ", lstSelectedItem[i].EXCHCODE, lstSelectedItem[i].GROUPNAME, lstSelectedItem[i].VALLAN);
                }
                if (strValue.Length > 0)
                    strValue = strValue.Substring(0, strValue.Length - 2);
                string cExch = string.Empty;
                string cBook = string.Empty;
                int nPos = 0;
                Helper.ExchBookSettle(cboExchangeBooktype, out cExch, out cBook, out nPos, "");
            }
            else
            {
                cboExchangeBooktype.Text = string.Empty;
            }
        }

        /// <summary>
        /// Finds the narration row with the chosen code in _Narration and sets it as this control's
        /// DataContext, so bindings on the view read that row. A SelectedIndex of -1, meaning no
        /// selection, leaves the DataContext unchanged.
        /// </summary>
        private void ccboNarrationcode_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            if (ccboNarrationcode.SelectedIndex != -1)
            {
                Model.getNarrationmaster ccboNarratonSelectedItem = (Model.getNarrationmaster)ccboNarrationcode.SelectedItem;
                Model.getNarrationmaster objnarration = new Model.getNarrationmaster();
                objnarration = _Narration.Where(x => x.CODE == ccboNarratonSelectedItem.CODE).FirstOrDefault();
                this.DataContext = objnarration;
            }
        }


        /// <summary>
        /// Clears the offset account, titles the search window and attaches the filter-button
        /// handler before opening the search. The grid stays empty until a filter button is
        /// pressed.
        /// </summary>
        private void ctxtOffsetac_DefaultButtonClick(object sender, System.Windows.RoutedEventArgs e)
        {
            ctxtOffsetac.Text = string.Empty;
            Offsetsearch.Title = "Account Search";
            Offsetsearch.RadioButtonChecked += new EventHandler(Offsetsearch_RadioButtonChecked);
            Offsetsearch.ShowDialog();
        }

        /// <summary>
        /// Loads accounts for the search window according to the filter button pressed, read from
        /// the button's Content. Null content counts as "All". "0-9" keeps accounts whose first
        /// character lies outside ASCII codes 65 to 90 (A to Z). Any other letter becomes a prefix
        /// in a LIKE clause on fibsacct, with each single quote doubled. "Confirm" loads nothing,
        /// and "Refresh" reloads with no condition. Results arrive in
        /// mClient_ClientDatatableCompleted under the "Button" user state.
        /// </summary>
        private void Offsetsearch_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateAddonServiceClient();
            string Condition = string.Empty;
            Offsetsearch.RadioButtonChecked += new EventHandler(Offsetsearch_RadioButtonChecked);
            OffsetAcGridColumnGenerator();
            string ButtonText = string.Empty;
            if (((System.Windows.Controls.ContentControl)(sender)).Content != null)
            {
                ButtonText = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();                
            }
            else
            {
                ButtonText = "All";
            }

            if (ButtonText != "Refresh" && ButtonText != "Confirm")
            {
                if (ButtonText == "All")
                    Condition = string.Empty;
                else if (ButtonText == "0-9")
                    Condition = "And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)";
                else
                    Condition = "And Ldfibs.fibsacct like '" + ButtonText.Replace("'", "''") + "%' ";
                mClient.ClientDatatableCompleted += new EventHandler<FenraTo.AddonProxy.ClientDatatableCompletedEventArgs>(mClient_ClientDatatableCompleted);
                mClient.ClientDatatableAsync(string.Empty, Condition, "Button");
                Offsetsearch.GridControl.ShowLoadingPanel = true;
            }
            if (ButtonText == "Refresh")
            {
                if (ButtonText == "All")
                    Condition = string.Empty;
                mClient.ClientDatatableCompleted += new EventHandler<FenraTo.AddonProxy.ClientDatatableCompletedEventArgs>(mClient_ClientDatatableCompleted);
                mClient.ClientDatatableAsync(string.Empty, Condition,"Button");
                Offsetsearch.GridControl.ShowLoadingPanel = true;
            }
        }

        /// <summary>
        /// When the user confirms a row, its OOWNCODE is copied into the offset account box. A
        /// non-GetOffsetAc or null selection leaves the box empty. The filter handler is detached
        /// and the window hidden, not closed, so the same instance can be shown again.
        /// </summary>
        private void Offsetsearch_SearchDone(bool completedWork)
        {
            if (completedWork == true)
            {
                Model.GetOffsetAc obj = ((GridViewBase)Offsetsearch.TableView).DataControl.SelectedItem as Model.GetOffsetAc;
                if (obj != null)
                {
                    ctxtOffsetac.Text = obj.OOWNCODE;
                }
                Offsetsearch.RadioButtonChecked -= new EventHandler(Offsetsearch_RadioButtonChecked);
                Offsetsearch.Hide();
            }
        }

        /// <summary>
        /// Removing then adding SearchDone leaves the single subscription made in the constructor.
        /// The filter handler is dropped until the next opening, and the items are reset before the
        /// next search.
        /// </summary>
        private void Offsetsearch_Closed(object sender, EventArgs e)
        {
            Offsetsearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(Offsetsearch_SearchDone);
            Offsetsearch.RadioButtonChecked -= new EventHandler(Offsetsearch_RadioButtonChecked);
            Offsetsearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(Offsetsearch_SearchDone);
            Offsetsearch.ItemsSource = string.Empty;
        }
        #endregion
        #endregion
    }
}
