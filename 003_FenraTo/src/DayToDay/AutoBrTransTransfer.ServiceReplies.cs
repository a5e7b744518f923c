/*
 * Handles the replies to the asynchronous web service calls and uploader events for the
 * AutoBrTransTransfer control. Each handler first detaches itself from its proxy or uploader
 * event. It then checks the reply through DeCompressor.ErrorHandle, unpacks the payload with
 * DeCompressor.Execute, and fills grids, lookups or combos and sets which buttons and controls are
 * enabled. The upload-completed handler chooses the next service call from OptionName and
 * cUserState, and it attaches the matching completion handler before firing the async call.
 * Several fields are shared across these handlers: lstStlemntMstr, listproduct, lstClientlist,
 * bPageLoad, lbcalledfromsearch, grideditingsatus and lcXmlFileName.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.DayToDayProxy;
using FenraTo.MainReportProxy;
using FenraTo.MasterProxy;
using Microsoft.VisualBasic;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Linq.Expressions;

namespace FenraTo.DayToDay
{
    public partial class AutoBrTransTransfer : BaseControl, IBaseControl
    {
        #region Events... getcheckedclientCompleted service call back function started

        /// <summary>
        /// Reply to the checked-client lookup. When lbcalledfromsearch is set, the returned list
        /// fills the search form. Otherwise the first entry's FIBSACCT is written into the
        /// cClientname cell of the focused edit row. On an error or a failed unpack, the edit
        /// grid's current column moves back to cClientcode.
        /// </summary>
        private void loWebSrv_getcheckedclientCompleted(object sender, getcheckedclientCompletedEventArgs e)
        {
            try
            {
                // The handler detaches before anything else, so the next request has to attach it
                // again. Without this, handlers would pile up and each reply would run this body
                // several times.
                loWebSrv.getcheckedclientCompleted -= new EventHandler<getcheckedclientCompletedEventArgs>(loWebSrv_getcheckedclientCompleted);
                List<getClientlisttable> lstcheckedclientlist = null;

                if (DeCompressor.ErrorHandle(e.Error)
                    && DeCompressor.Execute(e.Result, out lstcheckedclientlist))
                {
                    if (lbcalledfromsearch)
                    {
                        frmSearch.GridControl.ShowLoadingPanel = false;
                        // Setting ItemsSource to a different value before the list makes the
                        // property change, so the search grid rebinds even when it is given the
                        // same list instance.
                        frmSearch.ItemsSource = "";
                        frmSearch.ItemsSource = lstcheckedclientlist;
                    }
                    else
                        grdCliTrnEdit.SetCellValue(vwCliTrnEdit.FocusedRowHandle, grdCliTrnEdit.Columns["cClientname"], lstcheckedclientlist[0].FIBSACCT);
                }
                else
                {
                    // Sending the user back to the client code column lets them enter another code
                    // after a failed lookup.
                    grdCliTrnEdit.CurrentColumn = grdCliTrnEdit.Columns["cClientcode"];
                }
            }
            catch (Exception ex)
            {
                // Exceptions are written to the error log under the current method name; the user
                // is not shown them.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Events... getOFSTrntrfdetCompleted service call back function started

        /// <summary>
        /// Reply to the OFS transfer detail query. A non-null list locks the criteria controls,
        /// leaves only the status selector enabled, and binds the rows to grdOFSTransTrf. A null
        /// list shows a message that returns focus to the transaction date.
        /// </summary>
        private void loWebSrv_getOFSTrntrfdetCompleted(object sender, getOFSTrntrfdetCompletedEventArgs e)
        {
            loWebSrv.getOFSTrntrfdetCompleted -= new EventHandler<getOFSTrntrfdetCompletedEventArgs>(loWebSrv_getOFSTrntrfdetCompleted);
            // IsLoading is cleared outside the try, so the loading state ends even when the later
            // processing throws.
            IsLoading = false;
            try
            {
                List<ModOFSTransTransfer> lstGetdetails = new List<ModOFSTransTransfer>();

                if (DeCompressor.ErrorHandle(e.Error)
                    && DeCompressor.Execute(e.Result, out lstGetdetails))
                {
                    if (lstGetdetails != null)
                    {
                        fnEnable(false);
                        cboSelStatus.IsEnabled = true;

                        // Nulling ItemsSource first makes the grid drop its old rows and rebind to
                        // the new list.
                        grdOFSTransTrf.ItemsSource = null;
                        grdOFSTransTrf.ItemsSource = lstGetdetails;
                        // This uses the same button state that GetBrTrans applies for
                        // brDailyPurch87 once results are shown.
                        BtnEnableDissable(false, true);
                    }
                    else MessageHelper.Show("No details exists for selected criteria", "", dtTransDt);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Events... _proxymaster_getpoductCodeCompleted service call back function started

        /// <summary>
        /// Reply to the product category query. The result is stored in the shared listproduct
        /// field, which GetBrTrans later reads to reset the product combo. CrudCall runs only when
        /// at least one product came back.
        /// </summary>
        void _proxymaster_getpoductCodeCompleted(object sender, getpoductCodeCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymaster.getpoductCodeCompleted -= new EventHandler<getpoductCodeCompletedEventArgs>(_proxymaster_getpoductCodeCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) &&
                  DeCompressor.Execute(e.Result, out listproduct))
                {
                    if (listproduct.Count > 0)
                    {
                        cboProductCat.DisplayMember = "CPRODUCTDESCRIPTION";
                        cboProductCat.ValueMember = "NPRODUCTCODE";
                        cboProductCat.ItemsSource = listproduct;
                        // The product with code 0 is selected. If no entry has code 0,
                        // FirstOrDefault gives null, IndexOf returns -1, and the combo is left
                        // with no selection.
                        cboProductCat.SelectedIndex = listproduct.IndexOf(listproduct.FirstOrDefault(x => x.NPRODUCTCODE == 0));
                        CrudCall();
                    }
                }
            }
            catch (Exception ee)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ee.Message, ee.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Events... _loWebServer_getSettlementmasterCompleted service call back function started

        /// <summary>
        /// Reply to the settlement master query, which also serves the page-load request marked by
        /// bPageLoad. For brDailyPurch2714 only the OU, TE and DL groups are kept, and all of them
        /// are pre-checked. For every other option the full list is kept and only the listed group
        /// codes start checked through NSelect.
        /// </summary>
        void _loWebServer_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs Se)
        {
            IsLoading = false;
            _loWebServer.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
            try
            {
                // This runs whenever bPageLoad is false, but during page load only when there is
                // no error. A page-load error therefore shows no message, while a later error is
                // shown through MessageHelper.
                if (bPageLoad == false || (bPageLoad && Se.Error == null))
                {
                    if (Se.Error == null)
                    {
                        if (DeCompressor.Execute(Se.Result, out lstStlemntMstr))
                        {
                            if (lstStlemntMstr.Count > 0)
                            {
                                if (OptionName == "brDailyPurch2714")
                                {
                                    List<getSettlementMaster> lsttemp = lstStlemntMstr.Where(p => p.GROUPCODE == "OU" || p.GROUPCODE == "TE" || p.GROUPCODE == "DL").ToList();
                                    if (lsttemp.Count > 0)
                                    {
                                        lsttemp.ForEach(x => { x.NSelect = true; });
                                        leExchBookType.ItemsSource = lsttemp;
                                        // lstStlemntMstr is narrowed to the checked rows of the
                                        // filtered list. After this the shared field holds only
                                        // OU, TE and DL entries, and the upload handler later
                                        // sends its NSelect rows.
                                        tcTempSettlement = string.Empty; lstStlemntMstr = ((List<getSettlementMaster>)leExchBookType.ItemsSource).Where(x => x.NSelect == true).ToList();
                                    }
                                }
                                else
                                {
                                    // All rows stay in the list here; only these group codes start
                                    // checked.
                                    lstStlemntMstr.ForEach(x => { if (x.GROUPCODE == "FU" || x.GROUPCODE == "NM" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "RN" || x.GROUPCODE == "NN" || x.GROUPCODE == "TM" || x.GROUPCODE == "O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TN") x.NSelect = true; });
                                    leExchBookType.ItemsSource = lstStlemntMstr;
                                    tcTempSettlement = string.Empty;
                                }
                            }

                            // This rebinding runs after both branches, so leExchBookType always
                            // ends up showing lstStlemntMstr. For brDailyPurch2714 with no OU, TE
                            // or DL rows, that is the full list with no rows checked by this
                            // method.
                            leExchBookType.ItemsSource = lstStlemntMstr; tcTempSettlement = string.Empty;
                            // ExchDetail runs only when at least one settlement exists.
                            if (lstStlemntMstr != null && lstStlemntMstr.Count > 0)
                                ExchDetail();
                            BtnEnableDissable(true, false);
                            leExchBookType.IsReadOnly = false;

                            // Focus is queued on the dispatcher so it takes effect after the
                            // current binding work. The first reply focuses the date picker and
                            // later replies focus the settlement lookup.
                            if (bPageLoad) { Dispatcher.BeginInvoke(new Action(() => { dtTransDt.Focus(); })); } else { Dispatcher.BeginInvoke(new Action(() => { leExchBookType.Focus(); })); }
                        }
                    }
                    else MessageHelper.Show(Se.Error.Message, "Error", dtTransDt);
                }
                // Clearing bPageLoad here means only the first settlement reply is treated as the
                // page-load one.
                if (bPageLoad) dtTransDt.Focus();
                bPageLoad = false;
            }
            catch (Exception ee)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ee.Message, ee.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Events... loWebSrv_getBrTrnClientlisttableCompleted service call back function started...

        /// <summary>
        /// Reply to the client or scrip list query. A UserState of "ClientCall" takes the client
        /// path; any other value takes the scrip path. The loading panel of the matching search
        /// control is hidden before the reply is read, so it clears even when the reply carries an
        /// error.
        /// </summary>
        private void loWebSrv_getBrTrnClientlisttableCompleted(object sender, getBrTrnClientlisttableCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getBrTrnClientlisttableCompleted -= new EventHandler<getBrTrnClientlisttableCompletedEventArgs>(loWebSrv_getBrTrnClientlisttableCompleted);
            // This line sits outside the try, so it runs before any of the error handling below.
            if (Convert.ToString(e.UserState) == "ClientCall") frmSearch.GridControl.ShowLoadingPanel = false; else mSearchBox.GridControl.ShowLoadingPanel = false;

            List<ListContainer> lstListContainer;
            try
            {
                lstListContainer = new List<ListContainer>();

                if (DeCompressor.ErrorHandle(e.Error)
                    && DeCompressor.Execute(e.Result, out lstListContainer))
                {
                    if (lstListContainer != null)
                    {
                        if (Convert.ToString(e.UserState) == "ClientCall")
                        {
                            // The payload arrives as a list of ListContainer objects, and only the
                            // first container's ListItem is unpacked into the client list.
                            lstClientlist = DeCompressor.Execute<List<Clientlist>>(lstListContainer[0].ListItem, "");
                            if (lstClientlist != null && lstClientlist.Count > 0)
                            {
                                frmSearch.ItemsSource = lstClientlist;
                                if (lbcalledfromsearch == false)
                                {

                                    grdCliTrnEdit.Columns["CCLIENTNAME"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    // The first client returned fills the name, branch code and
                                    // parent of the focused edit row. Any further clients are
                                    // visible only in the search form.
                                    grdCliTrnEdit.SetCellValue(vwCliTrnEdit.FocusedRowHandle, "CCLIENTNAME", lstClientlist[0].CLIENTNAME);
                                    grdCliTrnEdit.SetCellValue(vwCliTrnEdit.FocusedRowHandle, "CBRANCHCODE", lstClientlist[0].BRCODE);
                                    grdCliTrnEdit.SetCellValue(vwCliTrnEdit.FocusedRowHandle, "cParent", lstClientlist[0].cParent);
                                    grdCliTrnEdit.Columns["CCLIENTNAME"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                    // The net rate is recalculated only after the row holds the
                                    // client, branch and parent values it depends on.
                                    getNetRateCalc();
                                }
                            }
                            else
                                MessageHelper.Show("No data found for selection");
                        }
                        else
                        {
                            // As on the client path, the scrip list is unpacked from the first
                            // container only.
                            ScripDetails = DeCompressor.Execute<List<Scriplistcheck>>(lstListContainer[0].ListItem, "");
                            if (ScripDetails.Count == 0)
                            {
                                MessageHelper.Show("No data found for selection");
                                mSearchBox.ItemsSource = null;
                                return;
                            }
                            // OrderBy yields a lazy sequence, so the search box receives the
                            // scrips sorted by CSCRIPNAME rather than a List.
                            mSearchBox.ItemsSource = ScripDetails.OrderBy(x => x.CSCRIPNAME);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Events... loWebSrv_GetBrTransCompleted service call back function started...

        /// <summary>
        /// Reply to the broker transfer query. A non-null list locks the criteria but leaves the
        /// transfer account, product and status controls enabled, and binds the rows to
        /// grdAutoBrTransTrf. brDailyPurch830 makes NFINAL_RAT1 read-only. brDailyPurch87 uses
        /// BtnEnableDissable(false, true), and every other option uses (false, false).
        /// </summary>
        void loWebSrv_GetBrTransCompleted(object sender, GetBrTransCompletedEventArgs e)
        {
            loWebSrv.GetBrTransCompleted -= new EventHandler<GetBrTransCompletedEventArgs>(loWebSrv_GetBrTransCompleted);
            IsLoading = false;
            try
            {
                List<ModAutoBrTransTransfer> lst = new List<ModAutoBrTransTransfer>();

                if (DeCompressor.ErrorHandle(e.Error)
                    && DeCompressor.Execute(e.Result, out lst))
                {
                    if (lst != null)
                    {
                        fnEnable(false);
                        leTrfClAccount.IsEnabled = true;
                        cboProductCat.IsEnabled = true;
                        cboSelStatus.IsEnabled = true;

                        grdAutoBrTransTrf.ItemsSource = null;
                        grdAutoBrTransTrf.ItemsSource = lst;
                        if (OptionName == "brDailyPurch830")
                        {
                            gcNFINAL_RAT1.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                        if (OptionName == "brDailyPurch87")
                            BtnEnableDissable(false, true);
                        else
                            BtnEnableDissable(false, false);

                        // Grid focus is queued on the dispatcher so the current row is focused
                        // after the rebinding.
                        Dispatcher.BeginInvoke(new Action(() => { grdAutoBrTransTrf.Focus(); })); //-To focus currentrow se this...!!
                        // The product combo is reset to the code-0 entry taken from listproduct,
                        // the field filled by the product category reply.
                        cboProductCat.SelectedIndex = listproduct.IndexOf(listproduct.FirstOrDefault(x => x.NPRODUCTCODE == 0));
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Functions...    fnEnable..to make contols enable or disable

        /// <summary>
        /// Enables or disables the criteria controls together. Callers that disable them turn
        /// selected ones back on afterwards, such as the status selector, transfer account and
        /// product combo.
        /// </summary>
        private void fnEnable(bool Enable)
        {
            dtTransDt.IsEnabled = Enable;
            leClAccount.IsEnabled = Enable;
            leExchBookType.IsEnabled = Enable;
            leScrip.IsEnabled = Enable;
            cboTransType.IsEnabled = Enable;
            cTxtTerminalNo.IsEnabled = Enable;
            cTxtTerminalCode.IsEnabled = Enable;
            cTxtTerminalOrderNo.IsEnabled = Enable;
        }

        #endregion

        #region Functions...... objUploader_FileUploadCompleted.. to Uplaod for save

        /// <summary>
        /// Runs when the upload of lcXmlFileName finishes and starts the follow-up call. Only the
        /// state "Uploaded" goes on; any other state starts nothing. The branches are checked in
        /// this order: OptionName brInstutionZoom, then brDailyPurch2714, then cUserState
        /// NetRateUpadte or BrTranSave, and last OptionName brDailyPurch87.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            // A new DayToDay client replaces loWebSrv here. The handlers attached below go onto
            // this instance, and the completion handlers detach themselves from it.
            loWebSrv = ServiceFactory.CreateDayToDayClient();

            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                if (OptionName == "brInstutionZoom")
                {
                    // The cash-segment flag is sent as the text "true" or "false", not as a bool.
                    string allcashsegment = llCashSegmt == true ? "true" : "false";
                    loWebSrv.UpdateClDailytraneditCompleted += new EventHandler<UpdateClDailytraneditCompletedEventArgs>(loWebSrv_UpdateClDailytraneditCompleted);
                    loWebSrv.UpdateClDailytraneditAsync(OptionName, allcashsegment, 0, lcXmlFileName, "", "", "", 0);
                }

                else if (OptionName == "brDailyPurch2714")
                {
                    // Only the settlements still checked in lstStlemntMstr are sent with the OFS
                    // transfer. Client, scrip and date are taken from the displayed values of the
                    // criteria controls.
                    List<getSettlementMaster> lstcheckedSement = lstStlemntMstr.Where(p => p.NSelect).ToList();
                    {
                        loWebSrv.UpdateOfsTrftranCompleted += new EventHandler<UpdateOfsTrftranCompletedEventArgs>(loWebSrv_UpdateOfsTrftranCompleted);
                        loWebSrv.UpdateOfsTrftranAsync(lstcheckedSement, lcXmlFileName,
                                                leClAccount.DisplayText, leScrip.DisplayText, dtTransDt.DateTime, null);
                    }
                }
                else
                {
                    // This branch requests net rates for the uploaded rows. brDailyPurch830 with
                    // recalculation checked sends the transfer account text. brDailyPurch87 sends
                    // a code only with recalculation checked, and otherwise an empty string. Every
                    // other case, including brDailyPurch830 without recalculation, sends the
                    // client account text.
                    if (cUserState.Equals("NetRateUpadte"))
                    {
                        BtnEnableDissable(false, true);
                        string lcTradeCode = string.Empty;
                        if (OptionName == "brDailyPurch830" && nchkReCal.IsChecked == true)
                            lcTradeCode = leTrfClAccount.Text;
                        else if (OptionName == "brDailyPurch87")
                        {
                            List<ModAutoBrTransTransfer> lsDatasource = grdAutoBrTransTrf.ItemsSource as List<ModAutoBrTransTransfer>;
                            // The first row marked "U" supplies the fallback client code; with no
                            // edited row there is no fallback, and with several only the first is
                            // used.
                            ModAutoBrTransTransfer lFinal = lsDatasource.Where(p => p.RowState.Equals("U")).FirstOrDefault();

                            if (nchkReCal.IsChecked == true)
                            {
                                // Suppose the client account text is empty and the first "U" row
                                // has CCLIENTCODE "A1": the code sent is "A1". If the text is
                                // "B2", then "B2" is sent. An empty text with no edited row sends
                                // the empty text.
                                lcTradeCode = String.IsNullOrEmpty(leClAccount.Text) && lFinal != null ? lFinal.CCLIENTCODE : leClAccount.Text;
                            }
                        }
                        else
                            lcTradeCode = leClAccount.Text;
                        // With no product selected, product code 0 is sent.
                        int lcProduct = (cboProductCat.SelectedItem == null) ? 0 : ((Productdesc)cboProductCat.SelectedItem).NPRODUCTCODE;
                        // With recalculation checked the flag is "ReCalBrok~" followed by the
                        // option, for example "ReCalBrok~brDailyPurch87". With it unchecked the
                        // flag is an empty string.
                        string llReCal = nchkReCal.IsChecked == true ? "ReCalBrok~" + OptionName : "";
                        loWebSrv.getclientnetrateCompleted += new EventHandler<getclientnetrateCompletedEventArgs>(loWebSrv_getclientnetrateCompleted);
                        // The service is given the uploaded name with ".txt" replaced by ".xml".
                        // For example, "rows.txt" becomes "rows.xml".
                        loWebSrv.getclientnetrateAsync(lcXmlFileName.Replace(".txt", ".xml"), lcTradeCode, lcProduct, llReCal);

                    }
                    else if (cUserState.Equals("BrTranSave"))
                    {
                        // The BrTranSave state sends only the converted file name, and the
                        // transfer result arrives in ClientradesforbrtrfCompleted.
                        loWebSrv.ClientradesforbrtrfCompleted += new EventHandler<ClientradesforbrtrfCompletedEventArgs>(loWebSrv_ClientradesforbrtrfCompleted);
                        loWebSrv.ClientradesforbrtrfAsync(lcXmlFileName.Replace(".txt", ".xml"));
                    }
                    else if (OptionName == "brDailyPurch87")
                    {
                        // For brDailyPurch87 without either user state, the edit is saved with the
                        // exchange, book type, settlement and clearing fields of the focused row.
                        // The transaction type is the first character of the type combo's display
                        // text.
                        ModAutoBrTransTransfer totalFooter = vwAutoBrTransTrf.FocusedRowData.Row as ModAutoBrTransTransfer;
                        loWebSrv.UpdateClDailytraneditCompleted += new EventHandler<UpdateClDailytraneditCompletedEventArgs>(loWebSrv_UpdateClDailytraneditCompleted);
                        loWebSrv.UpdateClDailytraneditAsync(totalFooter.CEXCHCODE, totalFooter.CBOOKTYPECODE,
                                                            Convert.ToInt32(totalFooter.NSETTLEMENT), lcXmlFileName, cboTransType.DisplayText.Substring(0, 1),
                                                            Convert.ToString(totalFooter.cClearexchcode), Convert.ToString(totalFooter.cClearbooktypecode), Convert.ToInt32(totalFooter.nClearvallan));
                    }
                }
            }
        }
        #endregion

        #region Events for clDailytranEdit Services completed...

        /// <summary>
        /// Reply to the transaction edit save, used by both the brInstutionZoom and brDailyPurch87
        /// paths. On success it sets grideditingsatus and, for brInstutionZoom, disables the Add
        /// and Save buttons; other options reset the buttons instead. It then clears both grids and
        /// the client and scrip texts and refocuses the date picker.
        /// </summary>
        void loWebSrv_UpdateClDailytraneditCompleted(object sender, UpdateClDailytraneditCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.UpdateClDailytraneditCompleted -= new EventHandler<UpdateClDailytraneditCompletedEventArgs>(loWebSrv_UpdateClDailytraneditCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                // The failure message shows only when ErrorHandle returns true while e.Error is
                // still set.
                if (e.Error == null)
                {
                    grideditingsatus = true;
                    MessageHelper.Show("Selected Transaction is Modified Successfully");
                    if (OptionName == "brInstutionZoom")
                    {
                        crud.EnableButton(ButtonType.Add, false);
                        crud.EnableButton(ButtonType.Save, false);
                    }
                    else
                        BtnEnableDissable(true, false);
                    grdAutoBrTransTrf.ItemsSource = null;
                    grdCliTrnEdit.ItemsSource = null;
                    leClAccount.Text = leScrip.Text = string.Empty;
                    Dispatcher.BeginInvoke(new Action(() => { dtTransDt.Focus(); })); //Enable False and make it focus..
                }
                else
                {
                    MessageHelper.Show("Selected Transaction has not been Transfered");
                }
            }
        }
        #endregion

        #region Events for OFSTransTransfer Services completed...

        /// <summary>
        /// Reply to the OFS transfer save. The criteria controls are re-enabled first, whatever the
        /// outcome. Success is signalled only by the exact result "99~", and any other text shows
        /// the not-transferred message. On success the client fields are cleared, the status
        /// selector moves to index 1, and the transfer grid is emptied.
        /// </summary>
        void loWebSrv_UpdateOfsTrftranCompleted(object sender, UpdateOfsTrftranCompletedEventArgs e)
        {
            IsLoading = false;
            fnEnable(true);
            loWebSrv.UpdateOfsTrftranCompleted -= new EventHandler<UpdateOfsTrftranCompletedEventArgs>(loWebSrv_UpdateOfsTrftranCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == "99~")
                {
                    grideditingsatus = true;
                    MessageHelper.Show("Selected Transaction is Transfered Successfully");
                    BtnEnableDissable(true, false);
                    lytNewClientName.Text = string.Empty; leClAccount.Text = string.Empty;
                    cboSelStatus.SelectedIndex = 1;
                    grdAutoBrTransTrf.ItemsSource = null;

                    Dispatcher.BeginInvoke(new Action(() => { leExchBookType.Focus(); })); //Enable False and make it focus..
                }
                else
                {
                    MessageHelper.Show("Selected Transaction has not been Transfered");
                }
            }
        }
        #endregion

        #region Events for clientradesforbrtrf Services completed...

        /// <summary>
        /// Reply to the broker transfer save. Only the exact, case-sensitive result "True" counts
        /// as success. On success the brokerage reduction resets to "0.00" and recalculation is
        /// unchecked, both becoming editable again. The client, counterparty and transfer account
        /// fields are cleared and the status selector moves to index 1.
        /// </summary>
        void loWebSrv_ClientradesforbrtrfCompleted(object sender, ClientradesforbrtrfCompletedEventArgs e)
        {
            IsLoading = false;
            fnEnable(true);
            loWebSrv.ClientradesforbrtrfCompleted -= new EventHandler<ClientradesforbrtrfCompletedEventArgs>(loWebSrv_ClientradesforbrtrfCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == "True")
                {
                    grideditingsatus = true;
                    ntxtBrokRed.IsEnabled = true;
                    nchkReCal.IsEnabled = true;
                    ntxtBrokRed.Text = "0.00";
                    nchkReCal.IsChecked = false;
                    MessageHelper.Show("Selected Transaction Transfered Successfully");
                    BtnEnableDissable(true, false);
                    lytNewClientName.Text = string.Empty; leClAccount.Text = string.Empty;
                    cTxtCPCode2.Text = string.Empty; cTxtCPCode.Text = string.Empty;
                    leTrfClAccount.Text = string.Empty; cboSelStatus.SelectedIndex = 1;
                    grdAutoBrTransTrf.ItemsSource = null;
                    Dispatcher.BeginInvoke(new Action(() => { leExchBookType.Focus(); })); //Enable False and make it focus..
                }
                else
                {
                    MessageHelper.Show("Selected Transaction has not been Transfered");
                }
            }
        }
        #endregion

        #region Events for updation of NetRate... to call after fetching NRetrate from client master

        /// <summary>
        /// Reply to the net-rate lookup. The returned rows are merged into the list behind the
        /// option's grid: grdCliTrnEdit for brDailyPurch87 and grdAutoBrTransTrf for
        /// brDailyPurch830. For any other option the target list stays empty and no grid is
        /// rebound.
        /// </summary>
        void loWebSrv_getclientnetrateCompleted(object sender, getclientnetrateCompletedEventArgs e)
        {
            loWebSrv.getclientnetrateCompleted -= new EventHandler<getclientnetrateCompletedEventArgs>(loWebSrv_getclientnetrateCompleted);
            IsLoading = false;
            List<ModAutoBrTransTransfer> lst = null;
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute(e.Result, out lst))
            {
                // Unlike the save replies, which set grideditingsatus to true, this merge leaves
                // it false.
                grideditingsatus = false;
                List<ModAutoBrTransTransfer> lsDatasource = new List<ModAutoBrTransTransfer>();
                if (OptionName == "brDailyPurch87")
                    lsDatasource = grdCliTrnEdit.ItemsSource as List<ModAutoBrTransTransfer>;
                else if (OptionName == "brDailyPurch830")
                    lsDatasource = grdAutoBrTransTrf.ItemsSource as List<ModAutoBrTransTransfer>;

                // These replacement values are read once and applied to every matched row: the
                // product, the transfer account text, and the common branch code from loRange.
                int lcProduct = cboProductCat.SelectedItem != null ? ((Productdesc)cboProductCat.SelectedItem).NPRODUCTCODE : 0;
                string lcReplaceCode = leTrfClAccount.Text;
                string lcReplaceBrCode = loRange.CCOMMONBRANCHCODE;
                if (lst != null)
                {
                    foreach (ModAutoBrTransTransfer ls in lst)
                    {
                        foreach (ModAutoBrTransTransfer lsDs in lsDatasource)
                        {
                            // A grid row matches a returned row when the client code and nRowNo
                            // are equal and the grid row is marked "U". For example, a returned
                            // row for client "C1" with row number 3 updates only the edited "C1"
                            // row number 3. Every returned row scans the whole grid list.
                            if (lsDs.CCLIENTCODE.Equals(ls.CCLIENTCODE) & lsDs.RowState.Equals("U") & lsDs.nRowNo.Equals(ls.nRowNo))
                            {
                                lsDs.RowState = "U";
                                lsDs.CREPLACECODE = lcReplaceCode;
                                lsDs.CREPLACEBRCODE = lcReplaceBrCode;
                                lsDs.NREPLACEPRODCODE = lcProduct;
                                // The final rate is copied only with recalculation checked.
                                // Brokerage per contract is always copied.
                                if (nchkReCal.IsChecked == true) lsDs.NFINAL_RAT1 = ls.NFINAL_RAT1;
                                lsDs.NBROKPERCONTRACT = ls.NBROKPERCONTRACT;
                            }
                        }
                    }
                }

                if (OptionName == "brDailyPurch87")
                {
                    // The grid is rebound after the merge so it shows the changed row objects.
                    grdCliTrnEdit.ItemsSource = null;
                    grdCliTrnEdit.ItemsSource = lsDatasource;
                }
                else if (OptionName == "brDailyPurch830")
                {
                    grdAutoBrTransTrf.ItemsSource = null;
                    grdAutoBrTransTrf.ItemsSource = lsDatasource;
                }
                // The product combo is cleared after the merge, so the next lookup sends product 0
                // unless a product is selected again.
                cboProductCat.SelectedIndex = -1;
            }
        }
        #endregion

        #region Events for uploder  Error..

        /// <summary>
        /// Upload failure shows the uploader's message and ends the loading state; no service call
        /// follows.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }

        #endregion
    }
}
