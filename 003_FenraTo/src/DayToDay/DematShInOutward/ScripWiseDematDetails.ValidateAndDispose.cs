/*
 * Holds the demat details screen's field validation, a client filter for the DP code lookup popup,
 * and its IBaseControl members, including a long Dispose. The four Validate handlers act only when
 * the form is not closing and the editor value itself changed. They read the shared param object
 * and the cmbaccntselctn combo, whose index decides whether Code or SecondCode is checked as a
 * client or as a scrip. The lookup filter needs _DpCode_DefaultButtonClick to store mLookUpEdit
 * before the popup opens. Dispose detaches event handlers, aborts service proxies, clears grids,
 * combos and collections, and then nulls the fields.
 */
using AppControls;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using TalteTra;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Controls;

namespace FenraTo.DayToDay.DematShInOutward
{
    public partial class ScripWiseDematDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Checks the share I/O date against the selected exchange settlement's opening date and
        /// securities payout date, comparing only the date part of param.Sharedt. For example, with
        /// OP_DATE on the 10th and PAYOUT_DATE_S on the 15th, the 9th gets the "less than Opening
        /// date" message, the 16th gets the "greater than Payout date" message, and the 12th passes
        /// silently. Each failure shows a message box tied to dtShareio and returns, so only the
        /// first failed rule is reported.
        /// </summary>
        private void dtShareio_Validate(object sender, ValidationEventArgs e)
        {
            // The isClosing flag stops validation messages from appearing while the form shuts
            // down. The ValueChanged test limits the checks to a real value change rather than
            // other update sources.
            if (!isClosing && e.UpdateSource == UpdateEditorSource.ValueChanged)
            {
                // The null test must come first, because reading .Value on an empty nullable date
                // in the later branches would throw InvalidOperationException.
                if (param.Sharedt == null)
                {
                    MessageHelper.Show("Share Date can not be left Empty", "Share I/O Date problem", dtShareio);
                    return;
                }
                else if (param.Sharedt.Value.Date < param.SelectedBseEXchItem.OP_DATE)
                {
                    MessageHelper.Show("Share I/O date cannot be less than Opening date for the Settlement", "Share I/O Date problem", dtShareio);
                    return;
                }
                else if (param.Sharedt.Value.Date > param.SelectedBseEXchItem.PAYOUT_DATE_S)
                {
                    MessageHelper.Show("Share I/O date cannot be greater than Payout date for Securities", "Share I/O Date problem", dtShareio);
                    return;
                }
            }
        }
        /// <summary>
        /// With index 0 in cmbaccntselctn, the "Received from" field (param.SecondCode) holds a
        /// client code and goes to ClientvalidFun. With any other index it holds a scrip code and
        /// goes to scripvalidcd. txtScripCd_Validate below does the mirror image for param.Code.
        /// </summary>
        private void txtReceivedfrm_Validate(object sender, ValidationEventArgs e)
        {
            if (!isClosing && e.UpdateSource == UpdateEditorSource.ValueChanged)
            {
                if (cmbaccntselctn.SelectedIndex == 0)
                    ClientvalidFun("Client", param.SecondCode);
                else
                    scripvalidcd("Scrip", param.SecondCode);
            }
        }
        /// <summary>
        /// This mirrors txtReceivedfrm_Validate. At index 0, param.Code is checked as a scrip. At
        /// any other index it is checked as a client under the "ClientSelection" tag, so the two
        /// text boxes swap roles when the account selection changes.
        /// </summary>
        private void txtScripCd_Validate(object sender, ValidationEventArgs e)
        {
            if (!isClosing && e.UpdateSource == UpdateEditorSource.ValueChanged)
            {
                if (cmbaccntselctn.SelectedIndex == 0)
                    scripvalidcd("Scrip", param.Code);
                else
                    ClientvalidFun("ClientSelection", param.Code);
            }
        }
        /// <summary>
        /// Validates the direct client against whichever field currently holds the client code:
        /// SecondCode at index 0 and Code at index 1. Any other index, including -1 when nothing is
        /// selected, skips validation.
        /// </summary>
        private void txtDirectCl_Validate(object sender, ValidationEventArgs e)
        {
            if (!isClosing && e.UpdateSource == UpdateEditorSource.ValueChanged)
            {
                if (cmbaccntselctn.SelectedIndex == 0)
                    directClValid("txtdirect", param.SecondCode, param.DirectCl);
                else if (cmbaccntselctn.SelectedIndex == 1)
                    directClValid("txtdirect", param.Code, param.DirectCl);
            }
        }

        /*
        Auto Populate Client From Scrip grid selected ClCode.
        */
        private void _DpCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {

            // The clicked LookUpEdit is kept in the mLookUpEdit field because
            // mLookUpEdit_PopupOpened reads it from there rather than from its own sender.
            if (sender != null)
            {
                mLookUpEdit = sender as LookUpEdit;
                mLookUpEdit.PopupOpened += new RoutedEventHandler(mLookUpEdit_PopupOpened);
            }
        }

        /// <summary>
        /// Filters the lookup popup so it shows only rows whose Clientcode matches the client of
        /// the row focused in the allocation grid. For example, a focused CCLIENTCODE of " C001 "
        /// becomes the filter value "C001". The focused row must have a non-null CCLIENTCODE cell,
        /// since ToString is called on it directly.
        /// </summary>
        private void mLookUpEdit_PopupOpened(object sender, RoutedEventArgs e)
        {
            GridControl gc = mLookUpEdit.GetGridControl();
            gc.Columns["Clientcode"].AutoFilterValue = gridAllocateDetails.GetCellValue(viewAllocateDetails.FocusedRowHandle, "CCLIENTCODE").ToString().Trim();
        }

        #region IBaseControl Members
        /// <summary>
        /// Returns the fixed caption text for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Scrip/Client Wise Demat Details";
        }

        /// <summary>
        /// Names dttrasdate, the transaction date editor, as the control to receive focus by
        /// default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dttrasdate; }
        }

        /// <summary>
        /// Releases the screen in stages. For each service proxy it removes the completion handlers
        /// and then calls Abort. Each grid, combo and editor has its handlers detached and its
        /// DataContext, ItemsSource and columns cleared before the field is set to null. Lists are
        /// emptied and then nulled. Last, the root layout and the control's own DataContext and
        /// Content are released.
        /// </summary>
        public void Dispose()
        {
            txtReceivedfrm.Validate -= new ValidateEventHandler(txtReceivedfrm_Validate);
            // The null guards on the proxies let Dispose run even if a proxy was never created or
            // was already released.
            if (_Addonproxy != null)
            {
                _Addonproxy.getstockexhcangecodeCompleted -= (src, eE) => { };
                _Addonproxy.Abort();
            }
            _Addonproxy = null;
            if (loMainWebSrv != null)
            {
                // The settlement-master completion handler is removed before Abort, so the handler
                // is no longer attached when the call is cancelled.
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                loMainWebSrv.Abort();
            }
            loMainWebSrv = null;
            if (_ClientProxy != null)
            {
                _ClientProxy.getSearchClientCompleted -= new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                _ClientProxy.getClientSearchbyClientCodeCompleted -= (src, eE) => { };
                _ClientProxy.Abort();
            }
            txtDirectCl.GotFocus -= new RoutedEventHandler(txtDirectCl_GotFocus);
            txtDirectCl.KeyDown -= new KeyEventHandler(txtDirectCl_KeyDown);
            txtDirectCl.Validate -= new ValidateEventHandler(txtDirectCl_Validate);
            cmbDepo.KeyDown -= new KeyEventHandler(cmbDepo_KeyDown);
            viewAllocateDetails.KeyDown -= new KeyEventHandler(viewAllocateDetails_KeyDown);
            // Clearing lytsettle's DataContext before nulling the field detaches the layout's
            // bindings from the data it was showing.
            lytsettle.DataContext = null;
            lytsettle = null;
            _ClientProxy = null;
            // InitializeComponent checks _contentLoaded before loading the XAML, so resetting it
            // to false lets a later InitializeComponent call load the markup again.
            _contentLoaded = false;
            // A chained assignment sets all three share-detail lists to null in one statement.
            clcomplistDelSharesDtls = _listDelSharesDtls = _hiddenlistDelSharesDtls = null;
            if (_proxynotshow != null)
            {
                _proxynotshow.getSharesDematDetailsCompleted -= new EventHandler<getSharesDematDetailsCompletedEventArgs>(_proxynotshow_getSharesDematDetailsCompleted);
                _proxynotshow.Abort();
            }
            _proxynotshow = null;
            if (_proxy != null)
            {
                _proxy.CheckSettlementCompleted -= (src, eEE) => { };
                _proxy.getSharesDematDetailsCompleted -= new EventHandler<getSharesDematDetailsCompletedEventArgs>(_proxy_getSharesDematDetailsCompleted);
                _proxy.InsertScripDataCompleted -= new EventHandler<InsertScripDataCompletedEventArgs>(_proxy_InsertScripDataCompleted);
                _proxy.Abort();
            }
            _proxy = null;
            btnbasic = null;
            checkingdirectcl = CheckingScripCd = CheckingClCd = null;
            if (cmbDepo != null)
            {
                cmbDepo.DataContext = null;
                cmbDepo.ItemsSource = null;
                cmbDepo.DisplayMember = null;
                cmbDepo.ValueMember = null;
            }
            cmbDepo = null;
            if (cmbprfrnce != null)
            {
                cmbprfrnce.DataContext = null;
                cmbprfrnce.ItemsSource = null;
                cmbprfrnce.DisplayMember = null;
                cmbprfrnce.ValueMember = null;
            }
            cmbprfrnce = null;
            dttrasdate = null;
            gcflag = null;
            // The grid columns' EditSettings are set to null before the column fields themselves,
            // so each column drops its editor settings object.
            gClCode.EditSettings = gclname.EditSettings = gDCCode.EditSettings = gDCname.EditSettings = gDpCode.EditSettings = gDPID.EditSettings = gQty.EditSettings = gflag.EditSettings = gExdate.EditSettings = gDesc.EditSettings = null;
            gClCode = gclname = gDCCode = gDCname = gDpCode = gDPID = gQty = gflag = gExdate = gDesc = null;
            // The allocation grid is unhooked from its CurrentItemChanged handler and then emptied
            // in order: data context, total summaries, item source and columns.
            if (gridAllocateDetails != null)
            {
                gridAllocateDetails.CurrentItemChanged -= new CurrentItemChangedEventHandler(gridAllocateDetails_CurrentItemChanged);
                gridAllocateDetails.DataContext = null;
                gridAllocateDetails.TotalSummary.Clear();
                gridAllocateDetails.ItemsSource = null;
                gridAllocateDetails.Columns.Clear();
                viewAllocateDetails = null;
            }
            gridAllocateDetails = null;
            // The scrip grid gets the same clearing sequence as the allocation grid, without an
            // event handler to remove.
            if (gridScripDetails != null)
            {
                gridScripDetails.DataContext = null;
                gridScripDetails.TotalSummary.Clear();
                gridScripDetails.ItemsSource = null;
                gridScripDetails.Columns.Clear();
                gridScripDetails = null;
            }
            lblreceivedfrm = lblname = lblIsincd = lbldpcod = lblcode = lblaccntname = null;
            lcFieldHeader = lnColumnWidth = lcDataType = lcFieldName = lcColumnVisible = lcColumnSummary = CheckingClCd = CheckingScripCd = null;
            // These Clear calls have no null guard. Dispose therefore expects the lists to still
            // exist, and a second Dispose call would throw NullReferenceException here.
            listallocategrid.Clear();
            listallocategrid = null;
            _AutoAlloccl.Clear();
            _AutoAlloccl = null;
            listclients.Clear();
            listclients = null;
            listgridclients.Clear();
            listgridclients = null;
            listisin.Clear();
            listisin = null;
            ListSearchComp.Clear();
            ListSearchComp = null;
            // Detaches the company search, ISIN lookup and direct-client detail completion
            // handlers before aborting mClient.
            if (mClient != null)
            {
                mClient.SearchCashCompanyMasterCompleted -= (src, eE) => { };
                mClient.SearchCashCompanyMasterCompleted -= (src, eE) => { };
                mClient.getISINCodebyScripCodeCompleted -= (srce, e) => { };
                mClient.getDirectClCodedetCompleted -= (src, eE) => { };
                mClient.Abort();
            }
            mClient = null;
            changecombo = null;
            gDpCode = null; gesclient = null;
            // grdColumnGenerate wraps its own GridControl, so that inner grid's columns and item
            // source are cleared along with the wrapper's data context.
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.DataContext = null;
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
            }
            grdColumnGenerate = null;
            gridcomplistDelSharesDtls.Clear();
            gridcomplistDelSharesDtls = null;
            lnColumnWidth = lcFieldName = lcFieldHeader = lcDataType = lcColumnVisible = lcColumnSummary = null;
            mContainer.Clear();
            mContainer = null;
            mListContainer.Clear();
            mListContainer = null;
            // The uploader has no Abort step here. Only its completion and error handlers are
            // detached before the reference is dropped.
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            }
            objUploader = null;
            txtDpCd = null;
            txtqty = txtReceivedfrm = null;
            if (viewAllocateDetails != null)
            {
                viewAllocateDetails.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
                viewAllocateDetails.DataContext = null;
            }
            viewAllocateDetails = null;
            // The exchange book-type lookup holds an inner grid of its own. That grid's columns
            // and items are cleared when GetGridControl returns one, and then the lookup's own
            // source and value are cleared.
            if (leExchBookType != null)
            {
                leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
                leExchBookType.SelectedIndexChanged -= new RoutedEventHandler(leExchBookType_SelectedIndexChanged);
                GridControl gc = leExchBookType.GetGridControl();
                if (gc != null)
                {
                    gc.Columns.Clear();
                    gc.ItemsSource = null;
                }
                gc = null;
                leExchBookType.ItemsSource = null;
                leExchBookType.Clear();
            }
            leExchBookType = null;
            lstStlemntMstr.Clear();
            lstStlemntMstr = null;
            // cmbaccntselctn drives the validation handlers above, so its selection-change and
            // focus handlers are removed along with its bindings and items.
            if (cmbaccntselctn != null)
            {
                cmbaccntselctn.SelectedIndexChanged -= new RoutedEventHandler(cmbaccntselctn_SelectedIndexChanged);
                cmbaccntselctn.GotFocus -= new RoutedEventHandler(cmbaccntselctn_GotFocus);
                cmbaccntselctn.DataContext = null;
                cmbaccntselctn.ItemsSource = null;
                cmbaccntselctn.DisplayMember = null;
                cmbaccntselctn.ValueMember = null;
                cmbaccntselctn.Clear();
            }
            cmbaccntselctn = null;
            // Removing dtShareio_Validate here means the share date rules can no longer run
            // against param once param is set to null further down.
            if (dtShareio != null)
            {
                dtShareio.Validate -= new ValidateEventHandler(dtShareio_Validate);
                dtShareio.GotFocus -= new RoutedEventHandler(dtShareio_GotFocus);
                dtShareio.KeyDown -= new KeyEventHandler(dtShareio_KeyDown);
                dtShareio.Clear();
            }
            dtShareio = null;
            mLookUpEdit = null;
            if (cmbaccntselctn != null)
            {
                cmbaccntselctn.SelectedIndexChanged -= new RoutedEventHandler(cmbaccntselctn_SelectedIndexChanged);
                cmbaccntselctn.Clear();
            }
            cmbaccntselctn = null;
            // The search window is unhooked from its radio-button, search-done and closed events.
            // Both its own column list and its inner grid's columns are cleared.
            if (mSearchBox != null)
            {
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
                mSearchBox.Columns.Clear();
                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.DataContext = null;
            }
            mSearchBox = null;
            mBrowseBox = null;
            mSearchBox = null;
            if (btnUDS != null)
            {
                btnUDS.Click -= new RoutedEventHandler(btnUDS_Click);
                btnUDS.DataContext = null;
            }
            btnUDS = null;
            if (btnUDS2 != null)
            {
                btnUDS2.Click -= new RoutedEventHandler(btnUDS2_Click);
                btnUDS2.DataContext = null;
            }
            btnUDS2 = null;
            // The second search window, gcSearch, is detached from its radio-button, search-done
            // and closed events and its inner grid is emptied, the same way as mSearchBox.
            if (gcSearch != null)
            {
                gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
                gcSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                gcSearch.Closed -= new EventHandler(gcSearch_Closed);
                gcSearch.GridControl.Columns.Clear();
                gcSearch.GridControl.ItemsSource = null;
                gcSearch.DataContext = null;
            }
            gcSearch = null;
            // btntransdt raises Click with a MouseButtonEventHandler, so the removal uses that
            // delegate type.
            if (btntransdt != null)
            {
                btntransdt.Click -= new System.Windows.Input.MouseButtonEventHandler(DateSearchClick_Click);
                btntransdt.Clear();
            }
            btntransdt = null;
            if (txtDpCd != null)
            {
                txtDpCd.Validate -= new ValidateEventHandler(txtDpCd_Validate);
                txtDpCd.KeyDown -= new System.Windows.Input.KeyEventHandler(txtDpCd_KeyDown);
                txtDpCd.Clear();
            }
            txtDpCd = null;
            // Detaches txtScripCd_Validate, which reads param.Code, before the editor and param
            // are released.
            if (txtScripCd != null)
            {
                txtScripCd.Validate -= new ValidateEventHandler(txtScripCd_Validate);
                txtScripCd.DataContext = null;
                txtScripCd.Clear();
            }
            txtScripCd = null;
            if (txtDirectCl != null)
            {
                txtDirectCl.Validate -= new ValidateEventHandler(txtDirectCl_Validate);
                txtDirectCl.Clear();
            }
            txtDirectCl = null;
            if (txtISINCd != null)
            {
                txtISINCd.KeyDown -= new KeyEventHandler(txtISINCd_KeyDown);
                txtISINCd.Validate -= new ValidateEventHandler(txtISINCd_Validate);
                txtISINCd.DataContext = null;
                txtISINCd.Clear();
            }
            txtISINCd = null;
            if (txtqty != null)
            {
                txtqty.KeyDown -= new KeyEventHandler(txtqty_KeyDown);
                txtqty.Validate -= new ValidateEventHandler(txtqty_Validate);
                txtqty.DataContext = null;
                txtqty.Clear();
            }
            txtqty = null;
            // Detaches the allocated-quantity checkbox's value-changed and key handlers and its
            // binding.
            if (chkaloctqty != null)
            {
                chkaloctqty.EditValueChanged -= new EditValueChangedEventHandler(chkaloctqty_EditValueChanged);
                chkaloctqty.KeyDown -= new KeyEventHandler(chkaloctqty_KeyDown);
                chkaloctqty.DataContext = null;
            }
            chkaloctqty = null;
            if (cmbSelctn != null)
            {
                cmbSelctn.SelectedIndexChanged -= new RoutedEventHandler(cmbSelctn_SelectedIndexChanged);
                cmbSelctn.DataContext = null;
                cmbSelctn.ItemsSource = null;
                cmbSelctn.DisplayMember = null;
                cmbSelctn.ValueMember = null;
                cmbSelctn.Clear();
            }
            cmbSelctn = null;
            if (chkautoalctn != null)
            {
                chkautoalctn.EditValueChanged -= new EditValueChangedEventHandler(chkautoalctn_EditValueChanged);
                chkautoalctn.DataContext = null;
            }
            chkautoalctn = null;
            if (txtDPID != null)
            {
                txtDPID.EditValueChanged -= new EditValueChangedEventHandler(txtDPID_EditValueChanged);
                txtDPID.DataContext = null;
                txtDPID.Clear();
            }
            txtDPID = null;
            if (txtDesc != null)
            {
                txtDesc.KeyDown -= new KeyEventHandler(txtDesc_KeyDown);
                txtDesc.DataContext = null;
                txtDesc.Clear();
            }
            // txtisincd2 is set to null inside its own guard, while txtDesc is nulled after this
            // block.
            if (txtisincd2 != null)
            {
                txtisincd2.DataContext = null;
                txtisincd2.ItemsSource = null;
                txtisincd2.DisplayMember = null;
                txtisincd2.ValueMember = null;
                txtisincd2 = null;
            }
            txtDesc = null;
            // param is released only after the Validate handlers in this file that read it have
            // been removed above, on each control that was still present.
            param = null;
            // Clearing the layout root's and the control's DataContext and Content last detaches
            // whatever visual tree and bound data were still attached.
            LayoutRoot.DataContext = null;
            this.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
        }
        #endregion
    }
}
