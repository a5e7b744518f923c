/*
 * Releases and wires up a stock movement report control. Dispose tears the control down in one
 * fixed order: it aborts each service proxy and unhooks its completion handlers, then detaches
 * editor and button handlers, then clears and nulls the cached lists, search window, uploader,
 * layout groups, grids and editors, and clears LayoutRoot last. The remaining methods are UI
 * handlers. A validation handler sends a lookup through a freshly created master client. A
 * checkbox turns three tax editors on or off. A search click starts an asynchronous client list
 * fetch while opening the search dialog, whose grid is filled when the fetch completes. A combo
 * popup close writes a composed code into the combo text.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Controls.Native;
using DevExpress.Xpf.Editors.Settings;
using AppControls;
using Model;
using FenraTo.MasterProxy;
using Model;
using FenraTo.SystemSupportProxy;
using Model;
using DevExpress.XtraReports.UI;
using Model;

namespace FenraTo.MainReport
{
    public partial class MTFStockMovement : BaseControl, IBaseControl
    {
        #region Object Declarations
        /// <summary>
        /// Has no initializer, so it stays null until some other code assigns a list.
        /// </summary>
        List<getactivedpcode> lstdpcodelst;        
        /// <summary>
        /// Starts as an empty list rather than null, so code that reads it before any dealer load
        /// sees zero items instead of failing.
        /// </summary>
        IList<ServiceIpoDealerdef> oDealerlist = new List<ServiceIpoDealerdef>();
        DevExpress.Xpf.Printing.PrintableControlLink link;
        DevExpress.XtraPrinting.CompositeLink compositeLink;
        byte[] lczipfile;
        #endregion

        #region IDisposible Member
        /// <summary>
        /// Each proxy is aborted before its handlers are removed and its field is nulled. A
        /// delegate subscription from a proxy back to this control keeps the control reachable for
        /// as long as the proxy lives, so unsubscribing lets both be collected. Every block is
        /// guarded by a null check, so a proxy that was never created is skipped.
        /// </summary>
        public void Dispose()
        {
            #region service disposal
            if (mClient != null)
            {
                mClient.Abort();
                // The handler removed here must be the same method that was added, because
                // delegate removal matches on target and method; a different method would leave
                // the original subscription in place.
                mClient.mtfstockmovementCompleted -= new EventHandler<FenraTo.DayToDayProxy.mtfstockmovementCompletedEventArgs>(mClient_mtfstockmovementCompleted);
                mClient = null;
            }
            if (lodata != null)
            {
                lodata.Abort();
                lodata.dealer2fapswCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.dealer2fapswCompletedEventArgs>(lodata_dealer2fapswCompleted);
                lodata.ipofileexpCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.ipofileexpCompletedEventArgs>(lodata_ipofileexpCompleted);
                lodata = null;
            }
            
            // _master is also reassigned by txtpayno1_Validate, so this aborts only whichever
            // master client was created most recently.
            if (_master != null)
            {
                _master.Abort();
                _master.GetMainClientCompleted -= new EventHandler<FenraTo.MasterProxy.GetMainClientCompletedEventArgs>(_master_GetMainClientCompleted);
                _master.getExchangeMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getExchangeMasterCompletedEventArgs>(_master_getExchangeMasterCompleted);
                _master = null;
            }
            if (loaddonpro != null)
            {
                loaddonpro.Abort();
                loaddonpro.getCanclibankCompleted -= new EventHandler<FenraTo.AddonProxy.getCanclibankCompletedEventArgs>(loaddonpro_getCanclibankCompleted);
                loaddonpro.getcanaraexportCompleted -= new EventHandler<FenraTo.AddonProxy.getcanaraexportCompletedEventArgs>(loaddonpro_getcanaraexportCompleted);
                loaddonpro.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(loaddonpro_GetRolesDetailsCompleted);
                loaddonpro = null;
            }
            if (loqwry != null)
            {
                loqwry.Abort();
                loqwry.getregofsecCompleted -= new EventHandler<FenraTo.QueryDataProxy.getregofsecCompletedEventArgs>(loqwry_getregofsecCompleted);
                loqwry = null;
            }
            #endregion
            // UI handlers are detached here, before the same fields are set to null further down.
            // Once a field is null, its control can no longer be reached to remove them.
            btnSearch.Click -= new System.Windows.Input.MouseButtonEventHandler(btnSearch_Click);
            // chkEntireClients is the only editor in this group tested for null before its
            // handlers are removed.
            if (chkEntireClients != null) 
            {
                chkEntireClients.Loaded -= new RoutedEventHandler(chkEntrClints_Loaded);
                chkEntireClients.Unchecked -= new RoutedEventHandler(chkEntrClints_Unchecked);
                chkEntireClients.Checked -= new RoutedEventHandler(chkEntrClints_Checked);
                chkEntireClients.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEntireClients_EditValueChanged);
            }
            chkUDS.Checked -= new RoutedEventHandler(chkUDS_Checked);
            btnInfSearch1.Click -= new RoutedEventHandler(ButtonInfo_Click_1);
            btnInfSearch.Click -= new RoutedEventHandler(ButtonInfo_Click);
            chkRange.Unchecked -= new RoutedEventHandler(chkRange_Unchecked);
            chkRange.Checked -= new RoutedEventHandler(chkRange_Checked);
            chkUDS.LostFocus -= new RoutedEventHandler(chkUDS_LostFocus);
            chkUDS.GotFocus -= new RoutedEventHandler(chkUDS_GotFocus);
            spintimer.LostFocus -=new RoutedEventHandler(spintimer_LostFocus);
            #region List Disposal
            // On each of these lines only Clear depends on the null check. The following
            // assignment is a separate statement and always runs, so the field ends up null
            // whether or not it held a list.
            if (_mtfList != null) _mtfList.Clear(); _mtfList = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (listcandp != null) listcandp.Clear(); listcandp = null;
            if (listProductDet != null) listProductDet.Clear(); listProductDet = null;
            if (listcanclient != null) listcanclient.Clear(); listcanclient = null;
            if (listcanclibank != null) listcanclibank.Clear(); listcanclibank = null;
            if (mlist != null) mlist.Clear(); mlist = null;
            if (_listClient != null) _listClient.Clear(); _listClient = null;
            if (lstdealer != null) lstdealer.Clear(); lstdealer = null;
            if (_listclient != null) _listclient.Clear(); _listclient = null;
            mtfstock = null;
            #endregion
            chkEntireClients = null;
            vmodSMSDetailReportparam = null;
            lczipfilename = null;
            ctrl = null; ctrl1 = null;
            // Chained assignment: every named field on this line is set to null in one statement,
            // evaluated right to left.
            tcClientfilter = tcoptionname = FileExt = tcCanDpFile = tcCanBnkFile = tcCanClientFile = tcfilename = lcfilter = tcEndclientcode = tcStartclientcode = _Title = tcOpt = CurrCRUDState = null;            
            #region ControlsDisposal
            if (tabDict != null) tabDict.Clear(); tabDict = null;
            // msearchBox and DownloadEngine are disposed when present and then nulled
            // unconditionally, so a second call to Dispose finds null and skips the Dispose call.
            if (msearchBox != null) msearchBox.Dispose(); msearchBox = null;
            // The search window's three handlers are unhooked and its grid columns, items and data
            // context are cleared before the reference is dropped. This releases the result list
            // and the grid column objects held by the window.
            if (search != null) { search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone); search.Closed -= new EventHandler(search_Closed); search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked); search.GridControl.Columns.Clear(); search.GridControl.ItemsSource = null; search.DataContext = null; } search = null;
            if (this.DownloadEngine != null) this.DownloadEngine.Dispose(); this.DownloadEngine = null;
            // The upload handlers are removed before oUpload.Dispose runs, so a completion or
            // error raised during disposal no longer reaches this control.
            if (oUpload != null) { oUpload.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUpload_FileUploadCompleted); oUpload.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUpload_UploadError); oUpload.Dispose(); } oUpload = null;
            #region LayoutControlDisposal
            // Layout groups have their children cleared and their header removed. Layout items
            // have their label and content set to null, which detaches the hosted editor from the
            // item before the field is dropped.
            lytGrpMain.Children.Clear(); lytGrpMain.Header = null; lytGrpMain = null;
            grpSelection.Children.Clear(); grpSelection.Header = null; grpSelection = null;
            lyversion.Label = null; lyversion.Content = null; lyversion = null;
            LayActiveClientsOnly.Label = null; LayActiveClientsOnly.Content = null; LayActiveClientsOnly = null;
            lytClientName.Label = null; lytClientName.Content = null; lytClientName = null;
            liccodebtn.Label = null; liccodebtn.Content = null; liccodebtn = null;
            liccode.Label = null; liccode.Content = null; liccode = null;
            lbldtEnd.Label = null; lbldtEnd.Content = null; lbldtEnd = null;
            lbldtStart.Label = null; lbldtStart.Content = null; lbldtStart = null;
            lblExchangeBooktype = null;
            lblFirm = null;
            // Text is set to null, then the EditValue binding is cleared, then EditValue is set to
            // null. Because the binding is gone by the time EditValue is set, that last null
            // resets only the editor and is not written back to the bound source.
            txtClName.Text = null; System.Windows.Data.BindingOperations.ClearBinding(txtClName, BaseEdit.EditValueProperty); txtClName.EditValue = null; txtClName = null;
            ctxtClientCode.Text = null; System.Windows.Data.BindingOperations.ClearBinding(ctxtClientCode, BaseEdit.EditValueProperty); ctxtClientCode.EditValue = null; ctxtClientCode = null;
            cboExchangeBooktype = null;
            cbopledge = null;
            _listDPCOde = null;
            _listPledgeeDetails = null;
            _listSettlementEntity = null;
            dtAPEnd = null; dtAPStart = null;
            lblSelectionCriteria = null; lblapstartdt = lblApdtEnd = null;
            cboExchange = ccboVersionControl = null;
            chkActiveClientParticipant = null;
            btnSearch = null;
            dtStart = null;
            dtEnd = null;
            CboSegment = null;
            ccboCriteria = null;
            ccboFirm = null;
            dtStartCreationDate = dtEndCreationDate = null;
            if (ccboVersionControl != null)
            {
                ccboVersionControl.DataContext = null;
                ccboVersionControl.ItemsSource = null;
                ccboVersionControl.DisplayMember = null;
                ccboVersionControl.ValueMember = null;
            }
            ccboVersionControl = null;
            layUnderlyingSelection.Children.Clear();
            layUnderlyingSelection.Header = null;
            layUnderlyingSelection = null;
            layoutItem16.Label = null;
            layoutItem16.Content = null;
            layoutItem16 = null;
            layoutItem15.Label = null;
            layoutItem15.Content = null;
            layoutItem15 = null;
            layoutItem18.Label = null;
            layoutItem18.Content = null;
            layoutItem18 = null;
            layoutItem14.Label = null;
            layoutItem14.Content = null;
            layoutItem14 = null;
            layoutItem13.Label = null;
            layoutItem13.Content = null;
            layoutItem13 = null;
            layoutItem12.Label = null;
            layoutItem12.Content = null;
            layoutItem12 = null;
            chkUDS = null;
            chkRange = null;
            lePledgeedpid = null;
            lgchequeno = null;
            lyPoatoNonPoa = null;
            // The button editors are handled the same way: their buttons are removed, the Text
            // binding is cleared, and the field for the embedded search button is nulled along
            // with the editor.
            if (ctxtUdsSel != null)
            {
                ctxtUdsSel.Buttons.Clear();
                System.Windows.Data.BindingOperations.ClearBinding(ctxtUdsSel, TextEditBase.TextProperty);
                if (UdsSearchBtn != null) UdsSearchBtn = null;
                ctxtUdsSel = null;
            }
            if (butNameFrom != null)
            {
                butNameFrom.Buttons.Clear();
                System.Windows.Data.BindingOperations.ClearBinding(butNameFrom, TextEditBase.TextProperty);
                if (btnInfSearch != null) btnInfSearch = null;
                butNameFrom = null;
            }
            if (butNameTo != null)
            {
                butNameTo.Buttons.Clear();
                System.Windows.Data.BindingOperations.ClearBinding(butNameTo, TextEditBase.TextProperty);
                if (btnInfSearch1 != null) btnInfSearch1 = null;
                butNameTo = null;
            }
            // The timer is stopped before its reference is dropped, so no further ticks reach this
            // control.
            if (_Timer != null) { _Timer.Stop(); _Timer = null; }
            lyentireclients.Children.Clear();
            lyentireclients.Header = null; lyentireclients.HeaderTemplate = null; lyentireclients = null;
            laypay2 = laypay1 = laypay = null;
            btnBasic = null; btnBasic1 = null;
            _PrintOptionsSC = null;
            DuplexExpStatus = null;
            dxZoom = null;
            lytGrpOption.Children.Clear();
            lytGrpOption.Header = null;
            lytGrpOption = null;
            lygclientbnk.Children.Clear(); lygclientbnk.Header = null; lygclientbnk = null;
            // Clearing the tab control's Items removes the tab pages from it. Each page's Content
            // is then set to null separately to release the controls it hosted.
            if (myTabControl != null) myTabControl.Items.Clear(); myTabControl = null;
            if (tabDefault != null) tabDefault.Content = null; tabDefault = null;
            if (tabDefault2 != null) tabDefault2.Content = null; tabDefault2 = null;
            if (tabDefault3 != null) tabDefault3.Content = null; tabDefault3 = null;
            if (tabDefault4 != null) tabDefault4.Content = null; tabDefault4 = null;
            tabDefault5.Content = null; tabDefault5 = null; 
            // Every grid below is torn down in the same order: data context, total and group
            // summaries, ItemsSource and columns are cleared, and then both the grid's view field
            // and the grid field are nulled.
            if (gridCanaraclient != null)
            {
                gridCanaraclient.DataContext = null;
                gridCanaraclient.TotalSummary.Clear();
                gridCanaraclient.GroupSummary.Clear();
                gridCanaraclient.ItemsSource = null;
                gridCanaraclient.Columns.Clear();
            }
            dgvcaneraclient = null;
            gridCanaraclient = null;
            if (gridCanaraclientbnk != null)
            {
                gridCanaraclientbnk.DataContext = null;
                gridCanaraclientbnk.TotalSummary.Clear();
                gridCanaraclientbnk.GroupSummary.Clear();
                gridCanaraclientbnk.ItemsSource = null;
                gridCanaraclientbnk.Columns.Clear();
            }
            dgvcaneraclientbnk = null;
            gridCanaraclientbnk = null;
            if (gridCanaradp != null)
            {
                gridCanaradp.DataContext = null;
                gridCanaradp.TotalSummary.Clear();
                gridCanaradp.GroupSummary.Clear();
                gridCanaradp.ItemsSource = null;
                gridCanaradp.Columns.Clear();
            }
            dgvCaneradp = null;
            gridCanaradp = null;
            if (gridProductDet != null)
            {
                gridProductDet.DataContext = null;
                gridProductDet.TotalSummary.Clear();
                gridProductDet.GroupSummary.Clear();
                gridProductDet.ItemsSource = null;
                gridProductDet.Columns.Clear();
            }
            dgvProdctDet = null;
            gridProductDet = null;
            lygridmtf.Children.Clear();
            lygridmtf.Header = null;
            lygridmtf = null;
            if (gridIntro != null)
            {
                gridIntro.DataContext = null;
                gridIntro.TotalSummary.Clear();
                gridIntro.GroupSummary.Clear();
                gridIntro.ItemsSource = null;
                gridIntro.Columns.Clear();
            }
            dgvIntro = null;
            gridIntro = null;
            if (grdmtfstock != null)
            {
                grdmtfstock.DataContext = null;
                grdmtfstock.TotalSummary.Clear();
                grdmtfstock.GroupSummary.Clear();
                grdmtfstock.ItemsSource = null;
                grdmtfstock.Columns.Clear();
            }
            viewmtfstockmovre = null;
            grdmtfstock = null;
            if (gridScanDocumentDetail != null)
            {
                gridScanDocumentDetail.DataContext = null;
                gridScanDocumentDetail.TotalSummary.Clear();
                gridScanDocumentDetail.GroupSummary.Clear();
                gridScanDocumentDetail.ItemsSource = null;
                gridScanDocumentDetail.Columns.Clear();
            }
            grVWScanDocumentDetail = null;
            gridScanDocumentDetail = null;
            ClientName = null;
            cPAN = null;
            ClientCode = null;
            fielddescription = null;
            lguccmod.Children.Clear();
            lguccmod.Header = null;
            lguccmod = null;
            lgcrud = null;
            lgflipper = null;
            ctxtSGST = ctxtIGST = ctxtGCST = null;
            ctxtUdsSel = null;
            list = null;
            listpoa = null;

            lyapdates = null;
            lyttimer = null;
            lytDpCode = lysegment = lypledgeeid = lypledgecontrol = lyaccopeninstdt = lyExch = lycrocine2 = lycrocine1 =lyaccopenedt= null;
            #endregion
            #endregion
            // LayoutRoot is cleared last, after every named child has been detached above, so that
            // removing the root's children is the final step of the teardown.
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }
        #endregion

        /// <summary>
        /// Runs the lookup only when the validation comes from an immediate user action. Values set
        /// from code therefore do not start a service call.
        /// </summary>
        private void txtpayno1_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ImmediateUserAction)
            {
                // The lookup request is built from the old cheque number box, the receipt number
                // box and the current option name.
                objrmslookup.tcoldchequeno = txtoldchqno.Text;
                objrmslookup.tcreceiptno = txtrecno.Text;
                objrmslookup.tcoptname = tcoptionname;
                // A new master client replaces whatever _master held. Its completion handler is
                // attached before the async call is made.
                _master = ServiceFactory.CreateMasterClient();
                _master.getrmscatlookupCompleted += new EventHandler<FenraTo.MasterProxy.getrmscatlookupCompletedEventArgs>(_master_getrmscatlookupCompleted);
                _master.getrmscatlookupAsync(objrmslookup);
            }
        }

        /// <summary>
        /// Convert.ToBoolean returns false for a null NewValue, so a cleared checkbox is treated
        /// the same as unchecked.
        /// </summary>
        private void chkGCST_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (!Convert.ToBoolean(e.NewValue))
            {
                // Unchecking disables all three tax editors and empties them. Checking only
                // re-enables them, so they come back blank until the user types new values.
                ctxtSGST.IsEnabled = ctxtIGST.IsEnabled  = ctxtGCST.IsEnabled = false;
                ctxtSGST.Text = ctxtIGST.Text = ctxtGCST.Text = string.Empty;
            }
            else
            {
                ctxtSGST.IsEnabled = ctxtIGST.IsEnabled = ctxtGCST.IsEnabled = true;
            }
        }

        /// <summary>
        /// Starts the asynchronous client list fetch and then opens the search dialog through
        /// Searchrecord. The dialog grid shows a loading panel until
        /// _mClient_getClientListCompleted hides it and supplies the rows.
        /// </summary>
        private void ctxtFromClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            searchclick = true;
            tcClientCode = string.Empty;
            search.GridControl.ShowLoadingPanel = true;
            _mClient = ServiceFactory.CreateSystemSupportClient();
            // The name of the search editor that raised the click is passed as the request
            // argument.
            _mClient.getClientListAsync(((MySearchEdit)sender).Name);
            _mClient.getClientListCompleted += new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(_mClient_getClientListCompleted);
            Searchrecord();
        }

        /// <summary>
        /// Hides the loading panel whatever the outcome, then unsubscribes from _mClient. Each
        /// click attaches this handler to a newly created client, and removing it here keeps any
        /// single client from calling it again.
        /// </summary>
        private void _mClient_getClientListCompleted(object sender, FenraTo.SystemSupportProxy.getClientListCompletedEventArgs e)
        {
            search.GridControl.ShowLoadingPanel = false;
            _mClient.getClientListCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(_mClient_getClientListCompleted);
            mlistClient = new List<getClientlisttable>();
            // The && short-circuits, so Execute runs only when ErrorHandle accepts e.Error. If
            // either check fails, the search grid keeps the null ItemsSource that Searchrecord
            // set.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out mlistClient))
            {
                // tcClientCode, emptied when the search was clicked, is filled from the call's
                // user state only after a successful result.
                tcClientCode = Convert.ToString(e.UserState);
                search.ItemsSource = mlistClient;
                search.GridControl.ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// ItemsSource is cleared first so rows from an earlier search are not shown while the new
        /// fetch is running. SearchGridColumnGenerator is then called to rebuild the columns before
        /// the window is shown.
        /// </summary>
        private void Searchrecord()
        {
            searchclick = true;
            search.ItemsSource = null;
            SearchGridColumnGenerator();
            search.Title = "Account Search";
            // Adds another RadioButtonChecked subscription on each call, and Dispose removes one.
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            search.ShowDialog();
        }

        /// <summary>
        /// The combo text is composed from three codes of the selected settlement record, joined by
        /// hyphens. For example, codes A, B and C give "A-B-C".
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (cboExchangeBooktype.SelectedItem != null)
                {
                    // The as cast gives null if the selected item is not a getSettlementMaster.
                    // The next line then throws a NullReferenceException, which the catch below
                    // logs.
                    selectstring = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                    cboExchangeBooktype.Text = selectstring.EXCHCODE + "-" + selectstring.GROUPCODE + "-" + selectstring.VALLAN;
                }
            }
            catch (Exception ex)
            {
                // The exception is logged with its message, its stack trace and the current
                // method's name, and is not rethrown, so the popup closes normally.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
