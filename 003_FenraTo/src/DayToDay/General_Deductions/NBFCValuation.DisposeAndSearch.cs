/*
 * Tears down the NBFCValuation screen and runs its popup search for scrip and account. Dispose
 * aborts each service proxy and unhooks its completion handlers before dropping it. It then clears
 * the screen's data fields, control event hooks, grid columns and data contexts. For the search,
 * btnUDS_Click checks the exchange/booktype combo, and ScripUDS builds a fresh LDSearchWindow
 * whose columns come from ScripColumnGenerator. Radio clicks in that window request a client list
 * whose callback fills the popup grid; the callback can instead fill the scrip and account fields
 * directly and load strike prices when the request's user state is "LostFocus".
 */
using AppControls;
using DevExpress.Xpf.Editors;
using TalteTra;
using Model;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.QueryDataProxy;
using FenraTo.SystemSupportProxy;
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for NBFCValuation.xaml
    /// </summary>
    public partial class NBFCValuation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Releases in a fixed order: service proxies first, so their completions stop reaching
        /// this control, then the uploader, then plain fields and UI controls. Each control's event
        /// handler is removed before its field is nulled, because once the field is null the
        /// control can no longer be reached.
        /// </summary>
        public void Dispose()
        {
            // The null check lets Dispose run when this proxy was never created.
            if (DaytoDaySrv != null)
            {
                // Abort comes before unhooking. Each handler is removed with a new delegate
                // instance, which works because delegate equality compares target and method
                // rather than instance.
                DaytoDaySrv.Abort();
                DaytoDaySrv.RefreshNBFCValScCompleted -= new EventHandler<RefreshNBFCValScCompletedEventArgs>(DaytoDaySrv_RefreshNBFCValScCompleted);
                DaytoDaySrv.NBFCDataSaveCompleted -= new EventHandler<NBFCDataSaveCompletedEventArgs>(DaytoDaySrv_NBFCDataSaveCompleted);
                DaytoDaySrv.getStrikePriceDtlsCompleted -= new EventHandler<getStrikePriceDtlsCompletedEventArgs>(DaytoDaySrv_getStrikePriceDtlsCompleted);
                DaytoDaySrv.RefreshStrikePriceCompleted -= new EventHandler<RefreshStrikePriceCompletedEventArgs>(DaytoDaySrv_RefreshStrikePriceCompleted);
                DaytoDaySrv.SaveStrikePriceCompleted -= new EventHandler<SaveStrikePriceCompletedEventArgs>(DaytoDaySrv_SaveStrikePriceCompleted);
                DaytoDaySrv.getSEBQtrlySummaryCompleted -= new EventHandler<getSEBQtrlySummaryCompletedEventArgs>(DaytoDaySrv_getSEBQtrlySummaryCompleted);
                DaytoDaySrv.NonEligibleScripsCompleted -= new EventHandler<NonEligibleScripsCompletedEventArgs>(DaytoDaySrv_NonEligibleScripsCompleted);
                DaytoDaySrv.getSebiMtfSqrOffCompleted -= new EventHandler<getSebiMtfSqrOffCompletedEventArgs>(DaytoDaySrv_getSebiMtfSqrOffCompleted);
                DaytoDaySrv.setSebiMtfSqrOffCompleted -= new EventHandler<setSebiMtfSqrOffCompletedEventArgs>(DaytoDaySrv_setSebiMtfSqrOffCompleted);
                DaytoDaySrv = null;
            }

            if (AddonSrv != null)
            {
                AddonSrv.Abort();
                AddonSrv.SaveMarketRateCompleted -= new EventHandler<SaveMarketRateCompletedEventArgs>(AddonSrv_SaveMarketRateCompleted);
                AddonSrv.RefreshMisMarketRateScCompleted -= new EventHandler<RefreshMisMarketRateScCompletedEventArgs>(AddonSrv_RefreshMisMarketRateScCompleted);
                AddonSrv.CommonRolesDetailsCompleted -= new EventHandler<CommonRolesDetailsCompletedEventArgs>(AddonSrv_CommonRolesDetailsCompleted);
                // This completion uses the plain AsyncCompletedEventArgs type, so its removal has
                // to name that same handler type.
                AddonSrv.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(AddonSrv_OptionHistoryCompleted);
                AddonSrv = null;
            }

            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                // objQuanevo is replaced with a new client on every radio click, so these removals
                // reach only the handlers on the latest instance.
                objQuanevo.getCompanyListCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCompanyListCompletedEventArgs>(objQuanevo_getCompanyListCompleted);
                objQuanevo.getSettlementDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo.getClientListCompleted -= new EventHandler<FenraTo.QueryDataProxy.getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);
                objQuanevo = null;
            }

            if (SysSupportSrv != null)
            {
                SysSupportSrv.Abort();
                SysSupportSrv.getSebiMTFDetailsCompleted -= new EventHandler<getSebiMTFDetailsCompletedEventArgs>(SysSupportSrv_getSebiMTFDetailsCompleted);
                SysSupportSrv.getProductMasterCompleted -= new EventHandler<getProductMasterCompletedEventArgs>(SysSupportSrv_getProductMasterCompleted);
                SysSupportSrv.ExportSebiMTFDetailsCompleted -= new EventHandler<ExportSebiMTFDetailsCompletedEventArgs>(SysSupportSrv_ExportSebiMTFDetailsCompleted);
                SysSupportSrv = null;
            }

            // The uploader is not aborted; only its completion handler is detached.
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader = null;
            }

            #region " ---------- Nulliya ----------"

            // Drops references to lists, file names, filter strings and cached exchange/settlement
            // values so they can be collected; the numeric settlement fields are reset to 0.
            ListGrid = null;
            lstNBFCVal = null;
            _NBFCData = null;
            lcmaxPosTranferfile = null;
            strDPCode = null;
            lstMisMarketRate = null;
            OptionName = null;
            oUpload = null;
            lcXmlFileName = null;
            RolesList = null;
            _listSettlementEntity = null;
            _listStrikePrice = null;
            _listStrikeData = null;
            _listSebiMTF = null;
            _listLenderDtls = null;
            Lender = null;
            loMTFData = null;
            listClients = null;
            _ProdMast = null;
            btnSaveEnabled = false;
            tcExchange = null;
            tcBookType = null;
            tnSettlement = 0;
            tcFirstExchange = null;
            tcFirstBookType = null;
            tnFirstSettlement = 0;
            tcOperation = null;
            lcCashString = null;
            lcFoString = null;
            tcPositionXmlFilename = null;
            tcStrikexmlfile = null;
            _listselected = null;
            _Exch = null;
            _Settlement = 0;
            tcSecExchangecode = null;
            tcSecBooktypecode = null;
            tcBuyExchangecode = null;
            tcBuyBooktypecode = null;
            tcSecOperation = null;
            tcBuySecExchangecode = null;
            tcBuySecBooktypecode = null;
            _RefSebiMtfSOP = null;
            mList = null;
            mSearchBox = null;
            mBrowseBox = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lcDataType = null;
            lcColumnWidth = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            btnbasic = null;

            // The popup handler is removed first, then Template and ItemsSource are cleared, and
            // only then is the field nulled; the same pattern repeats for the next two combos.
            cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
            cboExchangeBooktype.Template = null;
            cboExchangeBooktype.ItemsSource = null;
            cboExchangeBooktype = null;

            cboExchangeBooktype2.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype2_PopupClosed);
            cboExchangeBooktype2.Template = null;
            cboExchangeBooktype2.ItemsSource = null;
            cboExchangeBooktype2 = null;

            cboExchBkSebimtf.PopupClosed -= new ClosePopupEventHandler(cboExchBkSebimtf_PopupClosed);
            cboExchBkSebimtf.Template = null;
            cboExchBkSebimtf.ItemsSource = null;
            cboExchBkSebimtf = null;
            cboProduct = null;

            cboSelectionCriteria.DisplayMember = null;
            cboSelectionCriteria.ValueMember = null;
            // In this chained assignment the target object is evaluated before the right side
            // runs. The field is set to null, and ItemsSource is still cleared on the original
            // combo.
            cboSelectionCriteria.ItemsSource = cboSelectionCriteria = null;

            ccboCriteria.ItemsSource = null;
            ccboCriteria = null;

            btnUDS.Click -= new RoutedEventHandler(btnUDS_Click);
            btnUDS = null;
            chkOdinfile = null;
            chkOnlyProdCr = null;
            ColClientCode = null;
            ColClientName = null;
            // One chained assignment sets all six pipe-delimited column-definition strings to
            // null.
            ColumnSummary = ColumnVisible = ColumnWidth = DataType = FieldHeader = FieldName = null;
            dateBtn1.Click -= new MouseButtonEventHandler(DateSearchClick_Click);
            dateBtn1 = null;

            // Each grid's columns are cleared before its ItemsSource is detached. The null checks
            // let this run if a grid was never created.
            if (dGrid != null)
            {
                dGrid.Columns.Clear();
                dGrid.ItemsSource = null;
                dGrid = null;
            }

            if (grdSebiMTF != null)
            {
                grdSebiMTF.Columns.Clear();
                grdSebiMTF.ItemsSource = null;
                grdSebiMTF = null;
            }

            if (grdStrikePrice != null)
            {
                grdStrikePrice.Columns.Clear();
                grdStrikePrice.ItemsSource = null;
                grdStrikePrice = null;
            }

            if (grFDRCollateral != null)
            {
                grFDRCollateral.Columns.Clear();
                grFDRCollateral.ItemsSource = null;
                grFDRCollateral = null;
            }

            if (grNBFCVal != null)
            {
                grNBFCVal.Columns.Clear();
                grNBFCVal.ItemsSource = null;
                grNBFCVal = null;
            }

            if (grSebiCollateral != null)
            {
                grSebiCollateral.Columns.Clear();
                grSebiCollateral.ItemsSource = null;
                grSebiCollateral = null;
            }

            if (grSebiLedger != null)
            {
                grSebiLedger.Columns.Clear();
                grSebiLedger.ItemsSource = null;
                grSebiLedger = null;
            }

            // The views only have their DataContext cleared before the reference is dropped.
            if (grVwSebiMTF != null)
            {
                grVwSebiMTF.DataContext = null;
                grVwSebiMTF = null;
            }

            if (grVwStrikePrice != null)
            {
                grVwStrikePrice.DataContext = null;
                grVwStrikePrice = null;
            }

            if (VwgrCollateral != null)
            {
                VwgrCollateral.DataContext = null;
                VwgrCollateral = null;
            }

            if (VwgrFDRCollateral != null)
            {
                VwgrFDRCollateral.DataContext = null;
                VwgrFDRCollateral = null;
            }

            if (VwgrLedger != null)
            {
                VwgrLedger.DataContext = null;
                VwgrLedger = null;
            }

            if (VwgrNBFCVal != null)
            {
                VwgrNBFCVal.DataContext = null;
                VwgrNBFCVal = null;
            }

            dateBtn2.Click -= new MouseButtonEventHandler(DateSearchClick_Click2);
            dateBtn2 = null;
            laySelec = layGrdLedger = layGrdFDRCollateral = layGrdCollateral = layGrd = null;
            // One chained assignment nulls all of these layout items and labels.
            lblTransactionDt = lblTotalinRs = lblSelectionCriteria = lblProductCr = lblProduct = lblOdinfile = lblMarketDt = lblFutHawalaRt = lblExcBktSebimtf = lblExchBooktype = lblBonusMulti = layoutItem2 = layoutItem1 = layLedgerDt = null;
            layMain = null;
            dtTransaction.DataContext = null;
            // dtTransaction's DataContext is cleared above before it and the four other date
            // editors are nulled together here.
            dtTransaction = dtPreviousDt = dtMktDt = dtLedger = dtFinanceDt = null;
            leLenderCode.DisplayMember = null;
            leLenderCode.ValueMember = null;
            leLenderCode.PopupContentTemplate = null;
            leLenderCode = null;
            // The handler named leScrip_LostFocus is attached to the Validate event, so it must be
            // removed from Validate.
            leScrip.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(leScrip_LostFocus);
            leScrip = null;
            lygMarket = lytgAccDetails = lytgConsideras = lytgDividentAdj = lytgExchBookType = lytgOtherDtls = lytgProduct = lytgQuantity = lytgSebiMTFDtls = lytgSelectionCriteria = lytgSqOffSettlement = lytgStrikePriceDtls = null;
            Menu = null;
            MainMenu = null;
            dtxtTransactionDate.DataContext = null;
            dtxtTransactionDate = null;
            gcFundedAmount = gcLenderCode = gcLenderName = gcNewStrikePrice = gcOldStrikePrice = null;
            ntxtBonusMulti.LostFocus -= new RoutedEventHandler(ntxtBonusMulti_LostFocus);
            ntxtBonusMulti = null;
            ntxtFutHawalaRt = ntxtReduction = null;
            prgrBar = null;
            tbCollateral = tbFDRCollateral = tbLedger = tbNBFCVal = null;
            // Tab items are removed first. The next line then clears DataContext on the original
            // tab control, for the same evaluation-order reason as the combo above.
            tbControl.Items.Clear();
            tbControl.DataContext = tbControl = null;
            txtAccName = txtTotalFunds = null;
            (this as UserControl).DataContext = null;
            app = null;
            (this as ContentControl).Content = null;
            chkFullCr = chkIgPrvTrd = null;
            // Both Label and Content are cleared on the two layout labels before they are nulled.
            lblFullCr.Label = null;
            lblFullCr.Content = null;
            lblFullCr = null;
            lblIgPreTrd.Label = null;
            lblIgPreTrd.Content = null;
            lblIgPreTrd = null;

            #endregion
        }

        /// <summary>
        /// function to generate scrip search window
        /// </summary>
        public void ScripColumnGenerator()
        {
            // Each of the six pipe-separated strings holds one entry per column, so their counts
            // must match (three here). For example, column 1 has header "Company Code", binds
            // OOWNCODE, is visible, is 100 wide, has type C and no summary. Any exception is
            // logged and not rethrown, including a null mSearchBox or mBrowseBox.
            try
            {
                mSearchBox.Columns.Clear();
                // This title replaces the "Account Search" title that ScripUDS sets just before
                // calling this method, so the window shows "Range Search Window".
                mSearchBox.Title = "Range Search Window";
                FieldHeader = "Company Code|Company Name|Expiry Date";
                FieldName = "OOWNCODE|FIBSACCT|DEALERCODE";
                ColumnVisible = "Y|Y|Y";
                ColumnWidth = "100|250|100";
                DataType = "C|C|C";
                ColumnSummary = "N|N|N";
                mBrowseBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message , ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region ---------- for scrip Search window ----------

        /// <summary>
        /// This sub function is call ScripColumnGenerator and shows pop up window
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            // IsNullOrWhiteSpace means a combo holding only spaces counts as empty. In that case
            // the search window is not opened, and the message is tied to the combo.
            if (!string.IsNullOrWhiteSpace(cboExchangeBooktype.Text))
            {
                ScripUDS();
            }
            else
            {
                MessageHelper.Show("Exchange / Booktype cannot be Left Empty", "Exchange / Booktype Problem", cboExchangeBooktype);
            }
        }

        /// <summary>
        /// Builds a new search window on every call with an empty grid; rows appear only after a
        /// radio click triggers a client-list request. All three handlers are attached before the
        /// window is shown.
        /// </summary>
        private void ScripUDS() {

            mSearchBox = new LDSearchWindow();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            ScripColumnGenerator();
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// Unhooks every handler ScripUDS attached, so a later new window does not share them, then
        /// hides the window.
        /// </summary>
        void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
            mSearchBox.Hide();
        }

        /// <summary>
        /// SearchDone removes itself first so this window does not handle a repeated completion.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);

            try
            {
                if (completedWork)
                {
                    // A row is copied only if the focused handle is a valid data row. SelectedItem
                    // must be a Model.getClientlisttable; any other type gives null, and the
                    // resulting exception is logged.
                    if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.TableView.FocusedRowHandle))
                    {
                        // FIBSACCT goes to the account name box and OOWNCODE to the scrip field,
                        // matching the first two columns set in ScripColumnGenerator.
                        var objX = mSearchBox.GridControl.SelectedItem as Model.getClientlisttable;

                        txtAccName.Text = objX.FIBSACCT;
                        leScrip.Text = objX.OOWNCODE;
                    }
                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.DataContext = null;
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Function to handle Click Event of Radio Buttons
        /// </summary>
        /// <param name="sender">
        /// </param>
        /// <param name="e">
        /// </param>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            // The radio button's caption picks the filter, and the "Refresh" and "Confirm"
            // captions start no request. "All" adds no filter. "0-9" keeps accounts whose first
            // character code is outside 65–90: for "1ABC" the code 49 is below 65, so it matches.
            // Any other caption becomes a LIKE prefix; for "B" that is fibsacct like 'B%'.
            string tcAlphabetFilter = string.Empty;
            string tcAlphabet = ((System.Windows.Controls.RadioButton)sender).Content.ToString();
            if (tcAlphabet != "Refresh" && tcAlphabet != "Confirm")
            {
                if (tcAlphabet == "All")
                    tcAlphabetFilter = string.Empty;
                else if (tcAlphabet == "0-9")
                    tcAlphabetFilter = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                else
                    tcAlphabetFilter = " and Company.fibsacct like '" + tcAlphabet.Replace("'", "''") + "%' ";

                // The loading panel stays visible until the completion handler's popup path turns
                // it off.
                mSearchBox.GridControl.ShowLoadingPanel = true;

                string tcExchangeSqlOption = PrepareExchangeOption("Sauda");
                string tcFOExchangeSqlOption = PrepareExchangeOption("fosauda");
                int nAccountType = 3;

                // The letter filter is added only to exchange options that are non-blank, so a
                // blank option stays blank and carries no stray " and ..." clause.
                if (!string.IsNullOrWhiteSpace(tcExchangeSqlOption)) tcExchangeSqlOption += tcAlphabetFilter;
                if (!string.IsNullOrWhiteSpace(tcFOExchangeSqlOption)) tcFOExchangeSqlOption += tcAlphabetFilter;

                // A new query client is created for each click, and the handler is attached before
                // the async call starts. The final argument, the user state, is null, so the
                // completion takes the popup branch.
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getClientListCompleted += new EventHandler<FenraTo.QueryDataProxy.getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);
                objQuanevo.getClientListAsync(nAccountType, "FIBSACCT", tcExchangeSqlOption, tcFOExchangeSqlOption, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, 0, 0, 0, default(DateTime), null);
            }
        }

        /// <summary>
        /// Call Back Event of getClientList function
        /// </summary>
        /// <param name="sender">
        /// </param>
        /// <param name="e">
        /// </param>
        void objQuanevo_getClientListCompleted(object sender, FenraTo.QueryDataProxy.getClientListCompletedEventArgs e)
        {
            // The handler unhooks itself first, so each subscription serves exactly one response.
            objQuanevo.getClientListCompleted -= new EventHandler<FenraTo.QueryDataProxy.getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);
            try
            {
                // A user state of "LostFocus" selects the inline path. It sets IsLoading to false,
                // fills the scrip and account from the first returned client, then calls
                // getStrikePriceData. If ErrorHandle or Execute fails, the fields and the popup
                // source are cleared instead.
                if (e.UserState as string == "LostFocus")
                {
                    IsLoading = false;
                    if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(e.Result, out listClients, true, string.Empty, string.Empty))
                    {
                        if (listClients.Count > 0)
                        {
                            leScrip.Text = listClients[0].OOWNCODE;
                            txtAccName.Text = listClients[0].FIBSACCT;
                            getStrikePriceData();
                        }
                        else
                        {
                            MessageHelper.Show("No record found for selected settlement.", "No Record", cboExchangeBooktype);
                        }
                    }
                    else
                    {
                        leScrip.Text = string.Empty;
                        txtAccName.Text = string.Empty;
                        mSearchBox.ItemsSource = null;
                    }
                }
                else
                {
                    // Popup path: the loading panel is turned off, and the grid shows the list
                    // only when it has rows. An empty list or a failed error check or decode shows
                    // a message and leaves the grid empty.
                    IsLoading = false;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(e.Result, out listClients, false, string.Empty, string.Empty))
                    {
                        if (listClients.Count > 0)
                        {
                            mSearchBox.ItemsSource = listClients;
                        }
                        else
                        {
                            MessageHelper.Show("No record found for selected settlement.", "No Record", cboExchangeBooktype);
                            mSearchBox.ItemsSource = null;
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No record found for selected settlement.", "No Record", cboExchangeBooktype);
                        mSearchBox.ItemsSource = null;
                    }
                }
            }
            catch (Exception ex)
            {
                // IsLoading is also reset here so a thrown exception does not leave the screen
                // marked as loading.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion ---------- for scrip Search window ----------
    }
}
