/*
 * Dispose tears the screen down, and the other methods drive its two lookup dialogs and the
 * net-rate upload. Dispose unhooks handlers from the web proxies, the uploader, the search windows
 * and the grid and editor controls, aborts the proxies, then drops the field references. The
 * client lookup opens gcSearch and loads matching clients from the master service on each letter
 * button; a typed code takes the same service call with the "SingleClient" state and fills the new
 * client directly. The scrip lookup builds a SQL filter fragment for the day-to-day service and
 * writes the chosen code, or a comma list of checked codes, into leScrip. getNetRateCalc
 * serializes the rows marked "U", compresses them and uploads them.
 */
using AppControls;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation.Native;


namespace FenraTo.DayToDay
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    public partial class AutoBrTransTransfer : BaseControl, IBaseControl
    {
        #region Dispose
        public void Dispose()
        {

            // De-reference the webServices
            if (_loWebServer != null)
            {
                // A handler built with new EventHandler(...) is equal to the one added earlier
                // when target and method match, so this -= really removes the subscription.
                _loWebServer.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                // Handlers are removed before Abort, so a completion that still arrives finds
                // nothing to call on this torn-down control.
                _loWebServer.Abort();
            }

            if (loWebSrv != null)
            {
                loWebSrv.getBrTrnClientlisttableCompleted -= new EventHandler<DayToDayProxy.getBrTrnClientlisttableCompletedEventArgs>(loWebSrv_getBrTrnClientlisttableCompleted);
                loWebSrv.GetBrTransCompleted -= new EventHandler<DayToDayProxy.GetBrTransCompletedEventArgs>(loWebSrv_GetBrTransCompleted);
                loWebSrv.ClientradesforbrtrfCompleted -= new EventHandler<ClientradesforbrtrfCompletedEventArgs>(loWebSrv_ClientradesforbrtrfCompleted);
                loWebSrv.getclientnetrateCompleted -= new EventHandler<DayToDayProxy.getclientnetrateCompletedEventArgs>(loWebSrv_getclientnetrateCompleted);
                loWebSrv.UpdateOfsTrftranCompleted -= new EventHandler<UpdateOfsTrftranCompletedEventArgs>(loWebSrv_UpdateOfsTrftranCompleted);
                loWebSrv.getOFSTrntrfdetCompleted -= new EventHandler<getOFSTrntrfdetCompletedEventArgs>(loWebSrv_getOFSTrntrfdetCompleted);
                loWebSrv.getcheckedclientCompleted -= new EventHandler<getcheckedclientCompletedEventArgs>(loWebSrv_getcheckedclientCompleted);
                loWebSrv.UpdateClDailytraneditCompleted -= new EventHandler<UpdateClDailytraneditCompletedEventArgs>(loWebSrv_UpdateClDailytraneditCompleted);
                loWebSrv.Abort();
            }

            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            }
            if (frmSearch != null)
            {
                frmSearch.RadioButtonChecked -= new System.EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Closed -= new System.EventHandler(frmSearch_Closed);
                // Of the three search windows, only frmSearch is closed here; gcSearch and
                // mSearchBox are unhooked and their references dropped.
                frmSearch.Close();
            }
            this.dtTransDt.LostFocus -= new RoutedEventHandler(dtTransDt_LostFocus);
            this.ntxtBrokRed.LostFocus -= new RoutedEventHandler(ntxtBrokRed_LostFocus);
            this.dtTransDt.LostKeyboardFocus -= new System.Windows.Input.KeyboardFocusChangedEventHandler(dtTransDt_LostKeyboardFocus);
            this.vwAutoBrTransTrf.KeyDown -= new System.Windows.Input.KeyEventHandler(vwAutoBrTransTrf_KeyDown);
            this.vwAutoBrTransTrf.CellValueChanged -= new CellValueChangedEventHandler(vwAutoBrTransTrf_CellValueChanged);
            this.cboSelStatus.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(cboSelStatus_SelectedIndexChanged);
            this.leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            this.vwCliTrnEdit.CellValueChanged -= new CellValueChangedEventHandler(vwCliTrnEdit_CellvalueChanged);
            this.vwAutoBrTransTrf.RowDoubleClick -= new RowDoubleClickEventHandler(vwAutoBrTransTrf_Doubleclick);
            this.grdCliTrnEdit.CurrentColumnChanged -= new CurrentColumnChangedEventHandler(grdCliTrnEdit_CurrentColumnChanged);
            if (_ClientProxy != null)
            {
                // This proxy is aborted before its handler is removed, and the field is cleared so
                // a later lookup creates a fresh proxy.
                _ClientProxy.Abort();
                _ClientProxy.getSearchClientCompleted -= new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                _ClientProxy = null;
            }
            if (gcSearch != null)
            {
                gcSearch.RadioButtonChecked -= new System.EventHandler(gc_RadioButtonChecked);
                gcSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                gcSearch.Closed -= new System.EventHandler(gcSearch_Closed);
                gcSearch = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.RadioButtonChecked -= new System.EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.Closed -= new System.EventHandler(UdsSearch_Closed);
                mSearchBox = null;
            }
            this.client2.Click -= new RoutedEventHandler(client2_Click);
            this.nchkReCal.Checked -= new RoutedEventHandler(nchkReCal_Checked);
            this.nchkReCal.Unchecked -= new RoutedEventHandler(nchkReCal_Unchecked);
            lcFilter = null; tcTempSettlement = null;
            CashString = null; FoString = null;
            tcExchangecode = null; tcBooktypecode = null;
            lcXmlFileName = null;
            CurrCRUDState = null; cUserState = null;
            objUploader = null; lstStlemntMstr = null; lstClientlist = null; lstTrfClientlist = null; lstTempClientlist = null;
            // Clear empties the list object itself before the reference is dropped, so any other
            // holder of the same list sees it empty.
            ScripDetails = null; listproduct.Clear(); listproduct = null;
            _loWebServer = null; loWebSrv = null; frmSearch = null; loRange = null;
            // Setting the resource entry to null drops the row template from this control's
            // resource dictionary.
            Resources["greenBackgroundTemplateRow"]=null;
            LayoutRoot = null; dtTransDt=null;leExchBookType=null;leClAccount=null;leScrip=null;cboSelStatus=null;cboTransType=null;
            cboOT=null;cTxtTerminalNo=null;cTxtTerminalCode=null;cTxtTerminalOrderNo=null;ctxtPrice=null;crud=null;
            gcDSAUDADATE=null;gcCEXCHCODE = null;gcCBOOKTYPE=null;gcNSETTLEMENT=null;gcCORDERNUMBER=null;gcCTRADENUMBER=null;
            gcCTRADETIME=null;gcCTERMCODE=null;gcCORIGNALTERMINAL=null;gcCCLIENTCODE=null;gcCCLIENTNAME=null;
            gcNSTRIKEPRICE=null;gcCOPTIONTYPE=null;gcCSCRIPCODE=null;gcCSCRIPNAME=null;gcCPRODUCTDESCRIPTION=null;
            gcNQUANTITY=null;gcNMARKETRATE=null;gcNFINAL_RAT1=null;gcNBROKPERCONTRACT=null;gcCREPLACECODE=null;
            gcCREPLACEBRCODE=null;gcNREPLACEPRODCODE=null;gcCOLDCLIENTID=null;gcCORDERTIME=null;gcCOPERATION=null;
            gcCBOOKTYPECODE=null;gcCINSTRUTYP=null;gcNBASEUNIT=null;gcCUNITOFTRADING=null;gcCUNITOFMEASUREMENT=null;
            gcNGENERALNUMERATOR=null;gcNGENERALDENOMINATOR=null;gcNPRICENUMERATOR=null;gcNPRICEDENOMINATOR=null;
            gcNTRADEABLELOT=null;gcNMULTIPLIER=null;gcNTRANSACTION = null;gcNSUBTRANSACTION=null;gcCBUYSELL=null;
            gcCFAMILYCODE=null;gcCBRANCHCODE=null;gcCDEALERCODE=null;gcCTEAMLEADER=null;gcCINTRODUCERCODE=null;
            gcCRELATIONSHIPCODE=null;gcCSUBFAMILY=null;gcNPRODUCTCODE=null;gcclientname=null;gcClientcode=null;
            gcParent=null;gcCBRCODE=null;gcNetrate=null;gcMarketrate=null;gcQuantity=null;gcBuySell=null;
            gcScripname=null;gcScripcode=null;gcDate=null;vwOFSTransTrf = null;grdOFSTransTrf = null;
            vwAutoBrTransTrf = null;grdAutoBrTransTrf = null;vwCliTrnEdit = null;grdCliTrnEdit = null;leTrfClAccount = null;cboProductCat = null; lytNewClientName = null;
            LayoutRoot = null;
            // Clearing DataContext detaches the remaining bindings from their data.
            this.DataContext = null;
        }
        #endregion //End of Dispose

        #region Private functions

        // client search...
        private void clientUDS()
        {
            // Subscriptions are added on every open. gcSearch_Closed removes RadioButtonChecked
            // and Closed again, while SearchDone stays subscribed until Dispose.
            gcSearch.RadioButtonChecked += new System.EventHandler(gc_RadioButtonChecked);
            gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearch.Closed += new System.EventHandler(gcSearch_Closed);
            ClientColumnGenerator();
            // The grid starts empty; rows only appear once a letter button fires
            // gc_RadioButtonChecked.
            gcSearch.ShowDialog();
        }

        /// <summary>
        /// Event Fires when user clicks on the client search
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // The clicked radio button's content is the search key, for example "B", "0-9" or
                // "All".
                string loSearchValue = ((ContentControl)sender).Content.ToString();
                string loFilter = string.Empty;

                gcSearch.RadioButtonChecked += new System.EventHandler(gc_RadioButtonChecked);
                ClientColumnGenerator();

                // Key mapping: "All" becomes "Refresh", "0-9" passes unchanged, and any other key
                // gets a trailing wildcard, so "B" is sent as "B%".
                if (loSearchValue == "All")
                {
                    loSearchValue = "Refresh";
                }
                else if (loSearchValue == "0-9")
                {
                    loSearchValue = "0-9";
                }
                else
                {
                    loSearchValue = loSearchValue + "%";
                }

                // Old rows are cleared so results from an earlier letter are not shown while the
                // new request runs.
                gcSearch.ItemsSource = null;
                _ClientProxy = ServiceFactory.CreateMasterClient(); gcSearch.GridControl.ShowLoadingPanel = true;
                _ClientProxy.getSearchClientCompleted += new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                // A list search passes the key as the first argument, an empty client code and a
                // null user state, which sends the completion into its grid-filling branch.
                _ClientProxy.getSearchClientAsync(loSearchValue, "", null);
                gcSearch.RadioButtonChecked -= new System.EventHandler(gc_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        // Event fires after Service fill Dataset with the Search request

        private void _ClientProxy_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            try
            {
                // Loading flags are reset before the error checks, so every early return leaves
                // the loading panel off.
                IsLoading = false; gcSearch.GridControl.ShowLoadingPanel = false;List<Model.getSearchData> lstSearchData = new List<Model.getSearchData>();
                // ErrorHandle returning false means the call failed; Execute then turns e.Result
                // into the typed list and returns false when that fails.
                if (!DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    return;
                if (!DeCompressor.Execute(e.Result, e.Error, out lstSearchData))
                    return;
                // The user state tells the two callers apart: "SingleClient" comes from
                // leTrfClAccount_Validate, while a null state comes from the letter search.
                if (Convert.ToString(e.UserState) == "SingleClient")
                {
                    if (lstSearchData.Count > 0)
                    {
                        // Only the first match is used, and loRange is shared with
                        // gcSearch_SearchDone, which overwrites it when a row is picked in the
                        // dialog.
                        loRange = lstSearchData[0];
                        leTrfClAccount.Text = loRange.CCLIENTCODE;
                        lytNewClientName.Text = loRange.CCLIENTNAME;
                        // Resolving the client immediately starts the net-rate upload of the
                        // edited rows.
                        getNetRateCalc();
                        // BeginInvoke defers the focus change until the current dispatcher work,
                        // including this callback, has finished.
                        this.Dispatcher.BeginInvoke(() => { lytNewClientName.Focus(); });
                    }
                }
                else
                {
                    // Columns are rebuilt for every result set before the new rows are bound.
                    gcSearch.Columns.Clear();
                    ClientColumnGenerator();
                    // An empty result shows a message and leaves the grid empty; otherwise rows
                    // are bound sorted by client name.
                    if (lstSearchData.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.ItemsSource = null;
                        return;
                    }
                    else
                        gcSearch.ItemsSource = lstSearchData.OrderBy(x => x.CCLIENTNAME);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        private void gcSearch_SearchDone(Boolean completedWork)
        {
            try
            {
                // completedWork is true when the user confirms a row in the dialog.
                if (completedWork)
                {
                    // The selected grid row becomes loRange, and its code and name are copied into
                    // the transfer client editors.
                    loRange = gcSearch.GridControl.SelectedItem as Model.getSearchData;
                    this.leTrfClAccount.Text = loRange.CCLIENTCODE;
                    lytNewClientName.Text = loRange.CCLIENTNAME;
                    // Hide rather than Close keeps the dialog instance usable for the next
                    // clientUDS call.
                    gcSearch.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {

                // The window is hidden, and its letter-button and close handlers are removed so
                // the next clientUDS call can add them again without doubling.
                gcSearch.Hide();
                gcSearch.RadioButtonChecked -= new System.EventHandler(gc_RadioButtonChecked);
                gcSearch.Closed -= new System.EventHandler(gcSearch_Closed);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Builds the eight client columns from parallel pipe-delimited strings: the n-th entry of
        /// every string describes the same column, so adding a column means adding one entry to
        /// each string.
        /// </summary>
        private void ClientColumnGenerator()
        {
            try
            {
                SearchBox LDSearch = new SearchBox();
                string lcColumnHeader = string.Empty;
                string lcColumnwidth = string.Empty;
                string lcColumnAlign = string.Empty;
                string lcVisibility = string.Empty;
                string lcFixedColumns = string.Empty;
                string lcInvisibleCol=string.Empty;
                lcColumnHeader = "Client Code|Client Name|Branch Code|Term Code|A/C Open Date|PAN Number|E-Mail|Mobile No.";
                lcColumnwidth = "80|250|120|120|120|180|180|150";
                lcColumnAlign = "C|C|C|C|C|C|C|C";
                // lcInvisibleCol holds the getSearchData property names in the same order as the
                // headers, for example CCLIENTCODE under "Client Code".
                lcInvisibleCol = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|CTERMINALID|DACCOUNTOPENDON|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                lcVisibility = "Y|Y|Y|Y|Y|Y|Y|Y";
                lcFixedColumns = "N|N|N|N|N|N|N|N";
                
                // A new SearchBox is used per call, and the columns are generated into gcSearch's
                // own grid.
                LDSearch.Generate(lcColumnHeader, lcInvisibleCol, lcVisibility, lcColumnwidth, lcColumnAlign, lcFixedColumns, gcSearch.GridControl, "");




            }

            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        // client UDS click ...
        private void client2_Click(object sender, RoutedEventArgs e)
        {
            clientUDS();
        }

        // scrip UDS click ...
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            ScripUDS();
        }

        public void ScripColumnGenerator()
        {
            try
            {
                // Existing columns are cleared first so repeated calls do not stack duplicate
                // columns.
                mSearchBox.Columns.Clear();

                mSearchBox.Title = "Range Search Window";

                string lcColumnHeader = string.Empty;
                string lcInvisibleFile = string.Empty;
                string lcVisibility = string.Empty;
                string lcColumnWidth = string.Empty;
                string lcColumnAlign = string.Empty;
                string lcFixedColumns = string.Empty;

                // For brDailyPurch87 the grid is single-select with two columns. Other options add
                // a leading NSelect column that mSearchBox_SearchDone reads to collect several
                // checked codes.
                if (OptionName == "brDailyPurch87")
                {
                    lcColumnHeader = "Company Code|Company Name";
                    lcInvisibleFile = "CSCRIPCODE|CSCRIPNAME";
                    lcVisibility = "Y|Y";
                    lcColumnWidth = "110|250";
                    lcColumnAlign = "C|C";
                    lcFixedColumns = "N|N";
                }
                else
                {
                    lcColumnHeader = "Select|Company Code|Company Name";
                    lcInvisibleFile = "NSelect|CSCRIPCODE|CSCRIPNAME";
                    lcVisibility = "Y|Y|Y";
                    lcColumnWidth = "60|110|250";
                    lcColumnAlign = "K|C|C";
                    lcFixedColumns = "N|N|N";
                }
                // Unlike ClientColumnGenerator, this uses the shared mBrowseBox field rather than
                // a new SearchBox.
                mBrowseBox.Generate(lcColumnHeader, lcInvisibleFile, lcVisibility, lcColumnWidth, lcColumnAlign, lcFixedColumns, mSearchBox.GridControl, "");

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ScripUDS()
        {

            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            // This title replaces the "Range Search Window" title that ScripColumnGenerator has
            // just set.
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new System.EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            // A new dictionary discards the checked items from any earlier opening, so each
            // opening starts with nothing selected.
            mSearchBox.molSelectedItems = new Dictionary<string, object>();
            mSearchBox.ShowDialog();
        }

        // Search event fires after search click on Range Search Window...
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            // lbcalledfromsearch is set on every button click, including Refresh and Confirm,
            // which are otherwise ignored below.
            string strWhere = string.Empty;lbcalledfromsearch = true; 
            string loSearchValue = ((ContentControl)sender).Content.ToString();
            // Only the letter, "0-9" and "All" buttons build a filter and query the service.
            if ((loSearchValue != "Refresh") && (loSearchValue != "Confirm"))
            {

                if (loSearchValue == "All")
                {
                    strWhere = string.Empty;
                }
                else if (loSearchValue == "0-9")
                {
                    // Keeps accounts whose first character has an ASCII code below 65 or above 90,
                    // that is, anything other than an uppercase A to Z.
                    strWhere = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                }
                else
                {
                    // Single quotes are doubled to keep the key inside the SQL literal; "D" yields
                    // " and Company.fibsacct like 'D%' ".
                    strWhere = " and Company.fibsacct like '" + loSearchValue.Replace("'", "''") + "%' ";
                }
                // No query is made unless at least one of CashString or FoString is non-empty.
                if ((CashString != string.Empty) || (FoString != string.Empty))
                {
                    mSearchBox.msUniqueColumn = "CSCRIPCODE";
                    // A non-empty dictionary is kept, so codes checked under one letter survive
                    // switching to another letter.
                    if (mSearchBox.molSelectedItems.Count == 0)
                        mSearchBox.molSelectedItems = new Dictionary<string, object>();
                    DateTime dtinsertupddt;
                    // The transaction date editor supplies the date sent with the scrip query.
                    dtinsertupddt = dtTransDt.DateTime;
                    this.IsLoading = true;
                    loWebSrv.getBrTrnClientlisttableCompleted += new EventHandler<DayToDayProxy.getBrTrnClientlisttableCompletedEventArgs>(loWebSrv_getBrTrnClientlisttableCompleted);
                    // "ScripCall" is passed both as a call argument and as the user state, so the
                    // completion handler can tell this request apart from its other uses.
                    loWebSrv.getBrTrnClientlisttableAsync(CashString, FoString, "ScripCall", OptionName, dtinsertupddt, strWhere, 0, null, "ScripCall");
                    this.Dispatcher.BeginInvoke(() => { leScrip.Focus(); });
                }
            }
        }
        // search event fires when user clicks on the search-block
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // Mirrors ScripColumnGenerator: brDailyPurch87 reads the single selected row,
                    // while other options collect the checked rows across every letter page.
                    if (OptionName == "brDailyPurch87")
                    {
                        Model.Scriplistcheck loScripSearch = mSearchBox.GridControl.SelectedItem as Model.Scriplistcheck;
                        if (loScripSearch != null)
                        {
                            leScrip.Text = loScripSearch.CSCRIPCODE;
                        }
                    }
                    else
                    {
                        IList<Model.Scriplistcheck> _loScriplistcheck = new List<Model.Scriplistcheck>();
                        string _lcRange = "";
                        // Each dictionary value holds the rows of one page; they are flattened
                        // into one list before the checked flags are read.
                        for (Int16 i = 0; i < mSearchBox.molSelectedItems.Count; i++)
                        {
                            var loCol = mSearchBox.molSelectedItems.ElementAt(i);
                            foreach (object Items in loCol.Value as IList<object>)
                                _loScriplistcheck.Add(Items as Model.Scriplistcheck);
                        }
                        foreach (Model.Scriplistcheck loScripcheck in _loScriplistcheck)
                        {
                            // Checked codes are appended with a trailing comma. An unchecked row
                            // blanks leScrip, but a non-empty list overwrites that afterwards, so
                            // rows A checked, B unchecked, C checked give "A,C".
                            if (loScripcheck.NSelect)
                                _lcRange = _lcRange + loScripcheck.CSCRIPCODE + ",";
                            else
                                leScrip.Text = "";
                        }
                        // The last character is the trailing comma, so it is cut off.
                        if (_lcRange.Length > 0)
                            leScrip.Text = _lcRange.Substring(0, _lcRange.Length - 1);
                    }

                    mSearchBox.Hide();
                    // The dialog's DataContext is cleared and its letter handler removed;
                    // SearchDone and Closed stay subscribed.
                    completedWork = false; mSearchBox.DataContext = null;
                    mSearchBox.RadioButtonChecked -= new System.EventHandler(mSearchBox_RadioButtonChecked);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            // Closing only hides the shared window and removes its letter and close handlers, then
            // returns focus to the scrip editor.
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= new System.EventHandler(mSearchBox_RadioButtonChecked);
            this.mSearchBox.Closed -= new System.EventHandler(UdsSearch_Closed);
            this.Dispatcher.BeginInvoke(() => { leScrip.Focus(); });
        }
        #endregion


        /// <summary>
        /// Runs only when validation comes from focus leaving the editor; a non-blank code starts
        /// the "SingleClient" lookup, whose completion fills the name and calls getNetRateCalc.
        /// </summary>
        private void leTrfClAccount_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                if (!string.IsNullOrWhiteSpace(leTrfClAccount.Text))
                {
                    _ClientProxy = ServiceFactory.CreateMasterClient(); this.IsLoading = true;
                    _ClientProxy.getSearchClientCompleted += new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                    // The search-value argument is empty and the typed code goes in the second
                    // argument, the reverse of the letter search.
                    _ClientProxy.getSearchClientAsync("", leTrfClAccount.Text, "SingleClient");
                    gcSearch.RadioButtonChecked -= new System.EventHandler(gc_RadioButtonChecked);
                }
            }
        }

        /// <summary>
        /// Despite its name, this handler has a validation signature and acts only when validation
        /// comes from focus leaving the editor.
        /// </summary>
        private void cboProductCat_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                if (!string.IsNullOrWhiteSpace(leTrfClAccount.Text))
                {
                    this.IsLoading = true;
                    // A new proxy replaces the shared loWebSrv, so Dispose later unhooks and
                    // aborts this instance.
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.CheckActiveInactiveClientsCompleted += (src, eE) =>
                    {
                        // isClosing stops the callback from touching controls once the screen is
                        // closing.
                        if (isClosing) return;
                        this.IsLoading = false;
                        // On a service error the callback returns with both editors still enabled,
                        // so the user can try again.
                        if (!DeCompressor.ErrorHandle(eE.Error, "", null, ""))
                            return;
                        if (cboProductCat.SelectedItem != null)
                        {
                            string loClCode;
                            loClCode = leTrfClAccount.Text;
                            if (!(loClCode.Equals(string.Empty)))
                            {
                                // After a client and category are accepted, both editors are
                                // locked before the net-rate upload starts.
                                leTrfClAccount.IsEnabled = false;
                                cboProductCat.IsEnabled = false;
                                getNetRateCalc();
                            }
                            else
                                MessageHelper.Show("Please select New Client Code to Transfer Transaction", "",leTrfClAccount);
                        }
                        else
                            MessageHelper.Show("Product Category cannot be left Blank.", "", cboProductCat);
                    };
                    loWebSrv.CheckActiveInactiveClientsAsync(leTrfClAccount.Text, "Savecall", null);
                }
                else
                {
                    // A blank client code clears the shown name and reports the client as missing.
                    lytNewClientName.Text = string.Empty;
                    MessageHelper.Show("Client Code does not Exist in Client Master", "", leTrfClAccount);
                }
            }
        }

        private void getNetRateCalc()
        {
            List<Model.ModAutoBrTransTransfer> lstViewClientlist = new List<Model.ModAutoBrTransTransfer>();
            // The source grid depends on the option; any other option leaves the list empty, which
            // leads to the message below.
            if (OptionName == "brDailyPurch87")
                lstViewClientlist = grdCliTrnEdit.ItemsSource as List<Model.ModAutoBrTransTransfer>;
            else if (OptionName == "brDailyPurch830")
                lstViewClientlist = grdAutoBrTransTrf.ItemsSource as List<Model.ModAutoBrTransTransfer>;
            // Only rows with RowState "U" are sent; from five rows with two marked "U", two are
            // uploaded.
            if (lstViewClientlist != null)
                if (lstViewClientlist.Count > 0)
                    lstViewClientlist = lstViewClientlist.Where(x => x.RowState.Equals("U")).ToList();
            if (lstViewClientlist != null && lstViewClientlist.Count > 0)
            {
                lcXmlFileName = "NetRateUpdate.zip";
                // The rows are serialized, compressed and handed to Uploader under the file name
                // "NetRateUpdate.zip".
                Byte[] Lstdata = ServerSerialization.Client.Serialize(lstViewClientlist);
                Byte[] CompressData = DeCompressor.GetCompressedByteArray(Lstdata);
                // The "NetRateUpadte" marker is kept in the shared cUserState field while the
                // upload runs.
                cUserState = "NetRateUpadte";
                objUploader = new Uploader(lcXmlFileName, CompressData);
                // The local byte arrays are released once the Uploader has been given the
                // compressed data.
                CompressData = null; Lstdata = null;
                this.IsLoading = true;
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                // Handlers are attached before StartUpload so no error or completion event is
                // missed; Dispose removes them.
                objUploader.StartUpload();
            }
            else
            {
                MessageHelper.Show("Please Select atleast One Record for Updating Transaction Transfer", "Transfer Transaction", grdAutoBrTransTrf);
            }
        }

        public string GetTitle()
        {
            // Any option not listed here, brDailyPurch830 among them, gets the branch-transfer
            // title.
            if (OptionName == "brDailyPurch2714")
                return "OFS Transaction Transfer";
            else if (OptionName == "brDailyPurch87")
                return "Client Wise Transaction Edit";
            else if (OptionName == "brInstutionZoom")
                return "Brokerage Round Off";
            else
                return "Automatic Transaction Transfer from One Branch to Another";
        }

        /// <summary>
        /// The date editor is the control given default focus.
        /// </summary>
        public Control DefaultFocusableControl { get { return dtTransDt; } }
    }
}
