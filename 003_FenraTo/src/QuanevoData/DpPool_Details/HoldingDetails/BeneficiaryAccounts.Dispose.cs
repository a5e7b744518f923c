/*
 * Releases a beneficiary-holdings screen control in a single Dispose pass. It first aborts each
 * service proxy and detaches the completion handlers the control attached. It then detaches UI
 * handlers from the lookup, check and date editors and from the zoom, print-option, upload and
 * search helpers. Finally it empties the lists, grids, tabs and templates and sets the field
 * references to null, clearing the root layout last. Handlers are detached from controls that are
 * only nulled further down, so every UI field must still be assigned when the method starts.
 */
#region NameSpaces used
using System;
using System.Windows;
using System.Windows.Controls;
using System.Data.SqlClient;
using System.ComponentModel;
using FenraTo.QueryDataProxy;
using System.Management;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Popups;
using DevExpress.Xpf.Core;
using System.Windows.Input;
using FenraTo.ReportDataProxy;
using System.Security.Cryptography;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Controls;
using TalteTra;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Editors.Filtering;
using System.Windows.Markup;

#endregion NameSpaces used


namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails
{
    /// <summary>
    /// Interaction logic for BeneficiaryAccounts.xaml
    /// </summary>
    public partial class BeneficiaryAccounts: AppControls.BaseControl
    {
        #region Dispose Method
        /// <summary>
        /// This Dispose() Method for Dispose all the event registred Functions and also handles the 
        /// methods.
        /// </summary>
        public void Dispose()
        {
            #region DisposeEvents

            // Each proxy block follows the same sequence: Abort the proxy, remove the handlers
            // this control added, then drop the field. This leaves the proxy with no delegate
            // whose target is this control. The null check skips a proxy that was never created.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                // Removing a freshly built EventHandler works because delegate equality compares
                // the target instance and the method. The new delegate therefore matches the one
                // added at subscription and removes it.
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            // loData carries the most completion events. Each typed handler is removed one by one,
            // because removing one subscription has no effect on the others.
            if (loData != null)
            {
                loData.Abort();
                loData.getBenholdingdosfileCompleted -= new EventHandler<getBenholdingdosfileCompletedEventArgs>(loData_getBenholdingdosfileCompleted);
                loData.getBenholdingsumCompleted -= new EventHandler<getBenholdingsumCompletedEventArgs>(loData_getBenholdingsumCompleted);
                loData.GetBenidCompleted -= new EventHandler<GetBenidCompletedEventArgs>(loData_GetBenidCompleted);
                loData.getExchCompleted -= new EventHandler<getExchCompletedEventArgs>(loData_getExchCompleted);
                loData.getMasterDetCompleted -= new EventHandler<getMasterDetCompletedEventArgs>(loData_getMasterDetCompleted);
                loData.getStockAgeingDosfileCompleted -= new EventHandler<getStockAgeingDosfileCompletedEventArgs>(loData_getStockAgeingDosfileCompleted);
                loData.getPledgeDetailsDosFileCompleted -= new EventHandler<getPledgeDetailsDosFileCompletedEventArgs>(loData_getPledgeDetailsDosFileCompleted);
                loData.getCommonMasterDetailsCompleted -= new EventHandler<getCommonMasterDetailsCompletedEventArgs>(loData_getCommonMasterDetailsCompleted);
                // Two proxy namespaces define completion-args types with the same name. The fully
                // qualified type picks the one this event uses, and the next line does the same.
                loData.GetPledgeDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetPledgeDetailsCompletedEventArgs>(loData_GetPledgeDetailsCompleted);
                loData.getStockAgeingCompleted -= new EventHandler<FenraTo.QueryDataProxy.getStockAgeingCompletedEventArgs>(loData_getStockAgeingCompleted);
                loData.getbenaccountCompleted -= new EventHandler<getbenaccountCompletedEventArgs>(loData_getbenaccountCompleted);
                loData.getbenfilexportCompleted -= new EventHandler<getbenfilexportCompletedEventArgs>(loData_getbenfilexportCompleted);
                loData.GetStockAgeingRangeUDSCompleted -= (src, ea) =>
                {
                };
                loData = null;
            }
            // loWebSrv uses the same abort, detach and null sequence. Its getStockAgeingCompleted
            // args come from the ReportDataProxy namespace, not the QueryDataProxy one used above.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getBeneficiaryholdingCompleted -= new EventHandler<getBeneficiaryholdingCompletedEventArgs>(loWebSrv_getBeneficiaryholdingCompleted);
                loWebSrv.getStockAgeingCompleted -= new EventHandler<FenraTo.ReportDataProxy.getStockAgeingCompletedEventArgs>(loWebSrv_getStockAgeingCompleted);
                loWebSrv.getPledgeHoldingCompleted -= new EventHandler<getPledgeHoldingCompletedEventArgs>(loWebSrv_getPledgeHoldingCompleted);
                loWebSrv = null;
            }
            // proxyday has one handler. Its GetPledgeDetailsCompleted args are the DayToDayProxy
            // type, so they are qualified here as well.
            if (proxyday != null)
            {
                proxyday.Abort();
                proxyday.GetPledgeDetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetPledgeDetailsCompletedEventArgs>(proxyday_GetPledgeDetailsCompleted);
                proxyday = null;
            }
            // mClient is aborted before its handlers are removed and the field is cleared, the
            // same order as the other proxies.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetcompanylisttblCompleted -= (src, eE) => { };
                mClient.getExchBookTypeComboCompleted -= new EventHandler<getExchBookTypeComboCompletedEventArgs>(mClient_getExchBookTypeComboCompleted);
                mClient = null;
            }

            // These key handlers are removed while leBranch and leExch are still assigned. Both
            // fields are set to null further down, and running that first would make these lines
            // throw NullReferenceException. The method therefore expects to run once per instance
            // with its controls in place.
            leBranch.KeyDown -= new KeyEventHandler(leBranch_Keydown);
            leExch.KeyDown -= new KeyEventHandler(leExch_Keydown);

            // All four check editors share chkEdit_EditValueChanged, so the handler has to be
            // removed from each editor separately. Removing it from one leaves the other three
            // subscribed.
            chkBranchSelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireRegion.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireZone.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkExch.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);

            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            leRegion.PopupClosed -= new ClosePopupEventHandler(leRegion_PopupClosed);

            // The start date reacts on LostFocus while the end date reacts on Validate, so each is
            // unhooked from its own event. tdEnddate is nulled just below the string fields, which
            // is why this line must come first.
            tdStartdate.LostFocus -= new RoutedEventHandler(tdStartdate_lostfocus);
            tdEnddate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(tdEnddate_lostfocus);

            // PopupClosed handlers are removed here, while the lookup fields still exist. The
            // lookup regions below null these same fields.
            leZone.PopupClosed -= new ClosePopupEventHandler(leZone_popupclosed);
            leDpdetails.PopupClosed -= new ClosePopupEventHandler(leDpdetails_popupclosed);
            lePledDpdetails.PopupClosed -= new ClosePopupEventHandler(lePledDpdetails_PopupClosed);

            // dxZoom may never have been created, so its Closed handler is removed only when the
            // field is set.
            if (dxZoom != null)
                dxZoom.Closed -= new EventHandler(dxZoom_Closed);

            // Both print-option click events are detached before usrBillPrintOption is set to null
            // in the field-clearing block further down.
            if (usrBillPrintOption != null)
            {
                usrBillPrintOption.OkClickEvent -= new EventHandler(usrBillPrintOption_OkClickEvent);
                usrBillPrintOption.UDSClickEvent -= new EventHandler(usrBillPrintOption_UDSClickEvent);
            }

            // The upload helper's handlers are removed before its own Dispose runs, so nothing
            // raised during disposal reaches this control. The field is cleared afterwards.
            if (oUpload != null)
            {
                oUpload.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUpload_FileUploadCompleted);
                oUpload.UploadError -= new EventHandler<UploadErrorEventArgs>(oUpload_UploadError);
                oUpload.Dispose();
                oUpload = null;
            }

            //To avoid Memory Link issue
            if (mSearchBox != null)
            {
                // The search window's three events are detached. Its grid columns, items and
                // DataContext are then cleared, so the window no longer holds the rows or bindings
                // it was last given.
                mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                mSearchBox.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
                mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.DataContext = null;
            }
            // cboExchange loses its key handler and its data binding setup: the items source plus
            // the display and value member names. The field is then set to null.
            if (cboExchange != null)
            {
                cboExchange.KeyDown -= new KeyEventHandler(cboExchange_KeyDown);
                cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;
                cboExchange = null;
            }
            // Bindings are cleared before columns, so the grid drops its data and summaries first.
            // The view field grVwIDDetails goes with the grid.
            if (grConIDDetails != null)
            {
                grConIDDetails.DataContext = null;
                grConIDDetails.TotalSummary.Clear();
                grConIDDetails.GroupSummary.Clear();
                grConIDDetails.ItemsSource = null;
                grConIDDetails.Columns.Clear();
                grVwIDDetails = null;
                grConIDDetails = null;
            }
            // Each collection is emptied before its field is nulled. Clear empties the shared
            // instance, so any other reference to the same list, such as a bound items source,
            // also sees zero items. Setting the field to null runs even when the list was already
            // null.
            if(benlist != null)
             benlist.Clear();
            benlist = null;

            if (benlist2 != null)
             benlist2.Clear();
            benlist2 = null;

            if (benlist3 != null)
             benlist3.Clear();
            benlist3 = null;

            if (benlist4 != null)
             benlist4.Clear();
            benlist4 = null;

            if (benlist5 != null)
             benlist5.Clear();
            benlist5 = null;

            if (benlist6 != null)
             benlist6.Clear();
            benlist6 = null;

            if (benlist7 != null)
             benlist7.Clear();
            benlist7 = null;

            if (_Mainlist != null)
             _Mainlist.Clear();
            _Mainlist = null;

            // The same clear-then-null rule applies to the remaining lists. The single-line form
            // here behaves exactly like the two-line form above.
            if (_MainCllist != null) _MainCllist.Clear();
            _MainCllist = null;

            if (_Benid != null)
             _Benid.Clear();
            _Benid = null;

            if (_Region != null)
             _Region.Clear();
            _Region = null;

            if (_Branch != null)
             _Branch.Clear();
            _Branch = null;

            if (_Zone != null)
             _Zone.Clear();
            _Zone = null;

            if (_Exchange != null)
             _Exchange.Clear();
            _Exchange = null;

            if (listPledgeDetails != null)
                listPledgeDetails.Clear();
            listPledgeDetails = null;

            if (_GetBranchMaster != null)
             _GetBranchMaster.Clear();
            _GetBranchMaster = null;

            if (_ZoneSelected != null)
             _ZoneSelected.Clear();
            _ZoneSelected = null;

            if (_RegionSelected != null) _RegionSelected.Clear();
            _RegionSelected = null;

            if (_BranchSelected != null) _BranchSelected.Clear();
            _BranchSelected = null;

            if (mList != null)
             mList.Clear();
            mList = null;

            if (mContainer != null)
             mContainer.Clear();
            mContainer = null;

            if (mListContainer != null)
             mListContainer.Clear();
            mListContainer = null;

            if (lstExchange != null)
             lstExchange.Clear();
            lstExchange = null;

            if (lstShortcutInfo != null)
             lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            if (mPledgeList != null) mPledgeList.Clear();
            mPledgeList = null;

            // A chained assignment evaluates right to left, so every field named in the chain ends
            // up null in one statement.
            lcColumnSummary = lcColumnVisible = lcDataType = lcColumnWidth = lcFieldName = lcFieldHeader = tcBeneficiaryfilter = OptionCalledFor = lcBendpdet = null;

            // The date range, account range and market-date fields are reset so no earlier
            // selection stays referenced.
            strFrom = null;
            dtDateMarket = null;
            dtDateMarketDt = null;
            strTo = null;
            strAccountFrom = null;
            strAccountTo = null;

            // The sorting flag returns to false, its unset state, alongside the cleared
            // references.
            SortingFlag = false;

            // More chained assignments null the report header, colour, menu, selection, filter,
            // ordering and file-path fields together.
            sRepHdr = lcColorField = lcColor = lcStr = lcMainMenu = lcMenuName = null;
            selectionCriteria = selectedRegion = SelectedZone = selectedBranch = SelectedBen = OrCond = tcMainstring = mOrderBy = lcFilter = tcFilepath = null;
            // tdEnddate is cleared only now, after its Validate handler was removed above.
            tdEnddate = null;
            lcScrip = lcClcode = null;

            _PrintOptionsSC = null;

            dxZoom = null;
            myFlipper = null;
            usrBillPrintOption = null;
            _PrintOptionsSC = null;
            mSearchBox = null;
            oUpload = null;
            objSFD = null;
            layoutFlip = null;
            // Clearing DataContext and Content detaches this control's visual tree and the
            // bindings that resolve against it.
            this.DataContext = null;
            this.Content = null;


            #endregion DisposeEvents

            #region CRUDControl Dispose
            _CurrCRUDControl = null;
            #endregion CRUDControl Dispose

            #region BranchLookupEdit Event UnHandling

            // These single assignments only drop references. Their handlers were detached earlier
            // or never attached in this method.
            brMgr = null;

            #endregion

            #region Menu Events UnHandling

            btnBasic = null;

            #endregion

            #region GroupBox Events UnHandling

            grpEntireClient = null;

            #endregion

            #region DpSelect LookupEdit Events UnHandling
            // For each lookup editor, the items source and popup template are cleared before the
            // field is nulled. Their PopupClosed and KeyDown handlers were removed earlier, while
            // the fields were still set.
            if (leDpdetails != null)
            {
                leDpdetails.ItemsSource = null;
                leDpdetails.PopupContentTemplate = null;
                leDpdetails = null;
            }
            #endregion

            #region PledgeDpselect LookupEdit Events UnHandling
            if (lePledDpdetails != null)
            {
                lePledDpdetails.ItemsSource = null;
                lePledDpdetails.PopupContentTemplate = null;
                lePledDpdetails = null;
            }
            #endregion

            #region Zone LookupEdit Events UnHandling
            if (leZone != null)
            {
                leZone.ItemsSource = null;
                leZone.PopupContentTemplate = null;
                
                leZone = null;
            }
            #endregion

            #region Region LookupEdit Events UnHandling
            if (leRegion != null)
            {
                leRegion.ItemsSource = null;
                leRegion.PopupContentTemplate = null;
                
                leRegion = null;
            }
            #endregion

            #region Branch LookupEdit Events UnHandling
            if (leBranch != null)
            {
                leBranch.ItemsSource = null;
                leBranch.PopupContentTemplate = null;
                
                leBranch = null;
            }
            #endregion

            #region Tab Control Handling
            // The tab items are removed from the tab control before the tab fields and the control
            // field are nulled.
            if (myTabControl != null)
            {
                myTabControl.Items.Clear();
                tabDefault = tabDefault2 = tabDefault3 = tabDefault4 = tabDefault5 = tabDefault6 = tabDefault7 = null;
                myTabControl = null;
            }
            #endregion

            #region XML Creation


            // The exchange label, check editor, lookup and related fields are dropped. Their
            // handlers were removed earlier in the method.
            dtDateUpto = null; chkExch = null;
            OptionName = tcxmlfilename = null;
            lblExch = null;
            leExch = null;
            exchange = null;

            #endregion

            #region StartDate Textbox Control UnHandling
            tdStartdate = null;
            #endregion

           
            #region Entire Zone Handle
            chkEntireZone = null;
            #endregion

            chkPledgehold = null;

            #region LayoutgridControl UnHandling
            //grid Control
            if (logridbenacc != null)
            {
                logridbenacc.DataContext = null;
                logridbenacc.TotalSummary.Clear();
                logridbenacc.GroupSummary.Clear();
                logridbenacc.ItemsSource = null;
                logridbenacc.Columns.Clear();
                logridbenacc = null;
                dglogridbenacc = null;
            }

            if (logridbenacc1 != null)
            {
                logridbenacc1.DataContext = null;
                logridbenacc1.TotalSummary.Clear();
                logridbenacc1.GroupSummary.Clear();
                logridbenacc1.ItemsSource = null;
                logridbenacc1.Columns.Clear();
                logridbenacc1 = null;
                dglogridbenacc1 = null;
            }

            if (logridbenacc2 != null)
            {
                logridbenacc2.DataContext = null;
                logridbenacc2.TotalSummary.Clear();
                logridbenacc2.GroupSummary.Clear();
                logridbenacc2.ItemsSource = null;
                logridbenacc2.Columns.Clear();
                logridbenacc2 = null;
                dglogridbenacc2 = null;
            }

            if (logridbenacc3 != null)
            {
                logridbenacc3.DataContext = null;
                logridbenacc3.TotalSummary.Clear();
                logridbenacc3.GroupSummary.Clear();
                logridbenacc3.ItemsSource = null;
                logridbenacc3.Columns.Clear();
                logridbenacc3 = null;
                dglogridbenacc3 = null;
            }

            if (logridbenacc4 != null)
            {
                logridbenacc4.DataContext = null;
                logridbenacc4.TotalSummary.Clear();
                logridbenacc4.GroupSummary.Clear();
                logridbenacc4.ItemsSource = null;
                logridbenacc4.Columns.Clear();
                logridbenacc4 = null;
                dglogridbenacc4 = null;
            }

            if (logridbenacc5 != null)
            {
                logridbenacc5.DataContext = null;
                logridbenacc5.TotalSummary.Clear();
                logridbenacc5.GroupSummary.Clear();
                logridbenacc5.ItemsSource = null;
                logridbenacc5.Columns.Clear();
                logridbenacc5 = null;
                dglogridbenacc5 = null;
            }

            if (logridbenacc6 != null)
            {
                logridbenacc6.DataContext = null;
                logridbenacc6.TotalSummary.Clear();
                logridbenacc6.GroupSummary.Clear();
                logridbenacc6.ItemsSource = null;
                logridbenacc6.Columns.Clear();
                logridbenacc6 = null;
                dglogridbenacc6 = null;
            }

            #endregion

            #region ZoneControl Events Handling

            lblZone = null;
            leZone = null;
            // A chained assignment nulls the four layout groups in one statement.
            lgzone = lgregion = lgdpselect = lgbranch = null;

            #endregion

            #region RegionControl Events Handling

            // The region and branch controls are only dropped here. Their handlers were detached
            // near the top, before these fields became null.
            chkEntireRegion = null; leRegion = null;
            chkBranchSelection = null;
            leBranch = null;

            #endregion

            #region layoutControl Unhandling

            layoutFlip = null;

            // The layout items for the date, exchange, client-bank and grid areas are released.
            // The chained line at the end covers four items at once.
            lyDpDt = null;
            lyenddt = null;
            lyExchange = null;
            lyExchange1 = null;
            lygclientbnk = null;
            lygrid1 = null;
            lygrpbenaccname = null;
            lystartdt = lyPledgehold = lyPledgeDp = lyMarketdt = null;
           

            /***********  GridControl Handling Un Handling ********************/
            grConIDDetails = null;
            // The column fields can be nulled safely here because each grid already cleared its
            // Columns collection above. These assignments only remove this control's own
            // references.
            grClBendpcode = null; grClBendpid = null; grClISINcode = null; grClScripcofe = null;
            grClscripname = null;
            grClClcode = null;
            grClClname = null;
            grClVallan = null;
            grClBranch = null;
            grClQty = null; grClScripqty = null; grClClientqty = null; grClFreeqty = null;
            grClPledgeqty = null; grClmrkrate = null; grClclvalue = null; grClScripvalue = null;
            grClFamily = null; grClSubFamily = null; grClDealer = null; grClTeamleader = null;
            grClIntroducer = null; grClRelationship = null;

            grVwIDDetails = null;

            generateCol = null;
            grdColumnGenerate = null;
            // More column and summary-item fields are released through chained assignments, each
            // ending null.
            grClBenQty = grClcompname = grClIllVal = grClivalvalue = grClmarketRt = grClmarketValue = null;

            grClpldpid = grClpldpcode = grClNoOfDays = grClnNetQty = grClUnPledgeQty = grClTransactionDate = null;

            grScBenValFac = grScIllVal = grScValFac = grScValValue = null;
            laygridbenacc = LayGridInfo = null;

            // Unlike the earlier blocks, lytApiStatus and the three status controls are used
            // without a null check, so they must still be assigned at this point.
            lytApiStatus.Children.Clear();
            lytApiStatus = null;
            controlSuccessContext = null;
            controlPendingContext = null;
            controlFailedContext = null;
            controlPendingContext = null;
            // Templates are cleared before the status control fields are nulled, so each control
            // drops its template instance.
            controlFailed.Template = null;
            controlPending.Template = null;
            controlSuccess.Template = null;
            controlFailed = null;
            controlPending = null;
            controlSuccess = null;


            #endregion

             mSearchBox = null;
             grVwIDDetails = null;

            // In a WPF code-behind partial class, InitializeComponent returns early while
            // _contentLoaded is true. Resetting it lets a later InitializeComponent call load the
            // markup again.
            _contentLoaded = false;

           
            _CurrActionControl = null;

            // The root layout is handled last. Its bindings and child elements are removed, then
            // the field is cleared, completing the teardown.
            mainlayout.DataContext = null;
           
            mainlayout.Children.Clear();
            mainlayout = null;
        }
        #endregion Dispose Method
    }
}
