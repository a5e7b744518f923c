/*
 * Holds the title and focus choice, UI handlers, teardown and service-completion callbacks of one
 * master-data form whose fields and behaviour depend on tcOptionname. Most service callbacks
 * detach themselves on entry, clear IsLoading, pass e.Error to DeCompressor.ErrorHandle and unpack
 * e.Result with DeCompressor.Execute. The record callbacks then branch on lcCallingfrom: "Normal"
 * and "Fetching" fill the form from the first record, "Browse" shows the list in a grid tab, and
 * "Excel" exports it. The lookup callbacks fill combo boxes. Dispose detaches handlers, aborts the
 * proxies and nulls controls and fields that the callbacks read.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using System.Windows.Interactivity;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Core;
using System.Security.Principal;
using System.IO;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Printing;
using DevExpress.Printing.Core;
using System.Windows.Forms;
using DevExpress.Xpf.Grid;


using DevExpress.Xpf.RichEdit;
using FenraTo.MasterProxy;
using Model;
using TalteTra;
using FenraTo.SystemSupportProxy;
using System.ComponentModel;
using System.Windows.Threading;
using DevExpress.Pdf;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Printing.RibbonFactoryForActions;
using System.Reflection;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Charts.Native;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Mvvm.Native;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.Accordion;
using DevExpress.Office.Import.OpenXml;

using DevExpress.Xpf.Grid.HierarchyPresenter;
using DevExpress.Xpf.DataPager;
using DevExpress.Xpf.Grid.ConditionalAppearance;
using System.Data;
using FenraTo.AddonProxy;
using System.Windows.Markup;

using System.Windows.Media.Effects;
using System.ServiceModel.Security.Tokens;
using System.Security.Claims;
using System.Runtime.Remoting.Messaging;
using System.Windows.Media.TextFormatting;

namespace FenraTo.Master
{
    public partial class TradeExceptionalClients : BaseControl, IBaseControl, IComponentConnector
    {
        #region Methods
        /// <summary>
        /// Maps tcOptionname to the window caption. Any value not listed, null included, falls
        /// through to "Trade Exceptional Clients"; for example "brGeneralMas2872" gives "Option
        /// Exceptional".
        /// </summary>
        public string GetTitle()
        {
            if (tcOptionname == "brGeneralMas2702")
            { return "File Directories"; }
            else if (tcOptionname == "brPersonalAd2754")
            {
                return "RMS Category Lookup";
            }
            else if (tcOptionname == "brPersonalAd2755")
            { return "RMS Child Category"; }
            else if (tcOptionname == "brGeneralMas2841")
            { return "Risks Exceptional Clients"; }
            else if (tcOptionname == "brGeneralMas2913")
            { return "Login Message"; }
            else if (tcOptionname == "brGeneralMas2872")
                return "Option Exceptional";
            else if (tcOptionname == "brGeneralMas2881")
                return "Digio Details";
            else
            { return "Trade Exceptional Clients"; }
        }



        /// <summary>
        /// Picks the control that gets initial focus for the current option. "brGeneralMas2702"
        /// gets cbFileType, both "brPersonalAd" options get ctxtalllevelcat, and every other value,
        /// including the ones GetTitle names separately, gets txtTerminalCode.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {

                if (tcOptionname == "brGeneralMas2702")
                {
                    return cbFileType;
                }
                else if (tcOptionname == "brPersonalAd2754" || tcOptionname == "brPersonalAd2755")
                {
                    return ctxtalllevelcat;
                }
                else
                {
                    return txtTerminalCode;
                }
            }
        }
        #endregion
        #region Button Click for File directory
        /// <summary>
        /// Opens the modal search window for the file-directory screen. It clears the terminal
        /// code, builds the window and wires its radio-button event before showing it.
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            // Set before GenerateBrowseWindow1 and the dialog run, so Flagserach already holds 2
            // while they execute.
            Flagserach = 2;
            txtTerminalCode.Text = string.Empty;

            GenerateBrowseWindow1();
            // The handler must be attached before ShowDialog, because ShowDialog blocks until the
            // window closes and any radio-button change happens during that call.
            mSearchBox.RadioButtonChecked += new System.EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();

        }
        #endregion
        #region Handler
        /// <summary>
        /// It gets executed when the page index is changed
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">DataPagerPageIndexChangedEventArgs instance containing the event data</param>
        void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // e.NewValue is nullable, so ln_RecNo.Value is used for the pager's current record.
            // The pager text box and _CurrRec are updated first so the display matches the
            // request. FillData then passes "Fetching", which makes the completion handlers fill
            // the form without re-initialising the pager. Example: moving to record 5 shows "5"
            // and calls FillData("Fetching", 5.0).
            ln_RecNo = e.NewValue;
            myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
            myPager._CurrRec = ln_RecNo.Value;
            FillData("Fetching", Convert.ToDouble(ln_RecNo));
        }


        /// <summary>
        /// Runs on an exchange change, but it reads cboBookType.Text and looks it up against EXCDES
        /// in lstExchange. The first match's CODE becomes lcBooktypecode. If nothing matches, the
        /// previous lcBooktypecode stays, and nothing happens until cboExchange has an ItemsSource.
        /// </summary>
        private void cboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {

                if (cboExchange.ItemsSource != null)
                {
                    string lcStr = cboBookType.Text;

                    var lstbook = lstExchange.Where(i => i.EXCDES == lcStr).ToList();

                    if (lstbook.Count > 0)
                    {
                        // Only the first match is used if several entries share the same
                        // description.
                        lcBooktypecode = lstbook[0].CODE;
                    }

                }
            }
            catch (Exception ex)
            {
                // Failures reset the busy indicator and are only logged, so the selection change
                // itself is never undone.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            // Forwards the popup event only when _static is set, which Dispose clears to null.
            if (_static != null)
                _static.PopupOpened(sender, e);
        }

        #endregion

        #region Dispose
        /// <summary>
        /// Tears the form down. The service proxies come first, then the search window, then
        /// controls, and LayoutRoot last. exchange, lblSegment, lyalllevelcat and LayoutRoot are
        /// dereferenced without a null check, so they must still be set when this runs.
        /// </summary>
        public void Dispose()
        {



            // Each Completed handler is removed before Abort, so a reply to a pending call no
            // longer reaches this instance.
            if (mClient != null)
            {
                mClient.getTermCompleted -= new EventHandler<getTermCompletedEventArgs>(mClient_getTermCompleted);
                mClient.setTermCompleted -= new EventHandler<setTermCompletedEventArgs>(mClient_setTermCompleted);
                mClient.insertfiledirectCompleted -= new EventHandler<insertfiledirectCompletedEventArgs>(mClient_insertfiledirectCompleted);
                mClient.insertfilefetchCompleted -= new EventHandler<insertfilefetchCompletedEventArgs>(mClient_insertfilefetchCompleted);
                mClient.setrmschildcatCompleted -= new EventHandler<setrmschildcatCompletedEventArgs>(mClient_setrmschildcatCompleted);
                mClient.getExchBookTypeComboCompleted -= new EventHandler<getExchBookTypeComboCompletedEventArgs>(mClient_getExchBookTypeComboCompleted);
                mClient.getMasterDetailsCompleted -= new EventHandler<MasterProxy.getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
                mClient.getProductMasterCompleted -= new EventHandler<MasterProxy.getProductMasterCompletedEventArgs>(mClient_getProductMasterCompleted);
                mClient.getrmscatlookupCompleted -= new EventHandler<getrmscatlookupCompletedEventArgs>(mClient_getrmscatlookupCompleted);
                mClient.Abort();
            }
            // Cleared outside the null check, so mClient is null after Dispose either way.
            mClient = null;
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                // Here the proxy is aborted first and the handler is removed afterwards.
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            if (mOptionHistory != null)
            {
                // No handlers are detached from mOptionHistory here; it is only aborted and
                // released.
                mOptionHistory.Abort();

                mOptionHistory = null;
            }
            if (_sysclient != null)
            {
                // Only the bank-reco handler is detached here; the DPID callback removes its own
                // subscription when it runs.
                _sysclient.getBankrecoimportDetailCompleted -= new EventHandler<getBankrecoimportDetailCompletedEventArgs>(_sysclient_getBankrecoimportDetailCompleted);
                _sysclient.Abort();
            }
            _sysclient = null;
            _List = null;
            filedirec = null;

            if (mSearchBox != null)
            {
                mSearchBox.Closed -= new System.EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.RadioButtonChecked -= new System.EventHandler(mSearchBox_RadioButtonChecked);
                // Clearing ItemsSource drops the search window's reference to the list it was
                // showing.
                mSearchBox.ItemsSource = null;

            }
            mSearchBox = null;

            booktype = null;
            cbFileType = null; cbcUccCategory = null;
            cboExchange = null; cboBookType = null; cboSegment = null; cbproductcode = null; ctxtfileformat = null; ctxtbankcode = null;
            ctxtalllevelcat = null; ctxtchildlevelcat = null; ctxtClientCode = null; ctxtClientName = null; ctxtClientSecret = null; ctxtcombinedlimit = null; ctxtexposurelimit = null; ctxtfiledirectory = null;
            ctxtfilename = null; ctxtgrossexlimit = null; ctxtturnoverlimit = null; ctxtuserlevelcat = null; txtURL = null;
            // Label and Content are cleared before the field is nulled, so the layout item stops
            // pointing at its caption and child control.
            exchange.Label = null; exchange.Content = null; exchange = null;
            lblSegment.Label = null; lblSegment.Content = null; lblSegment = null;
            lyalllevelcat.Label = null; lyalllevelcat.Content = null; lyalllevelcat = null;
            lybankcode = null; lychildlevelcat = null; lyclientcode = null; lyclientname = null; lyclientSecret = null; lytcombinedlimit = null; lyexposurelimit = null; lyfiledirectory = null;
            lyfileformat = null; lyfilename = null; lyfiletype = null; lyproductcode = null; lyterminalcode = null; lytgrossexlimit = null; lyturnoverlimit = null; lyucccat = null; lyuserlevelcat = null;
            lyurl = null;
            if (lo_BrwsGrid != null)
            {
                // The browse grid is disposed before its reference is dropped, which releases
                // whatever that grid owns.
                lo_BrwsGrid.Dispose();

                lo_BrwsGrid = null;
            }
            tcOptionname = null; lcCallingfrom = null; xcelhead = null;

            if (mSearchBox != null)
            {
                mSearchBox.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.Closed -= new System.EventHandler(mSearchBox_Closed);
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.ItemsSource = null;
            }
            mSearchBox = null;
            if (lytBtns != null)
            {
                lytBtns.Header = null;
                lytBtns = null;
            }
            _static = null;
            filedirec = null;
            app = null;
            myPager = null;
            TEC = null;
            txtTerminalCode = null;
            crud = null;
            LayoutGroup = null;

            // DataContext is cleared before the children are removed, so bindings detach from the
            // record object first.
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }
        #endregion

        #region Events
        #region Error and warning handling from server
        /// <summary>
        /// Handles the RMS category lookup reply and removes itself first, so each request needs a
        /// new subscription. mList is expected to hold the rmscatlookup list at index 0. An empty
        /// list changes nothing on screen.
        /// </summary>
        void mClient_getrmscatlookupCompleted(object sender, getrmscatlookupCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getrmscatlookupCompleted -= new EventHandler<getrmscatlookupCompletedEventArgs>(mClient_getrmscatlookupCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) == true)
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mList, true, string.Empty))
                    {
                        List<rmscatlookup> lstData = DeCompressor.Execute<List<rmscatlookup>>(mList[0].ListItem);

                        if (lstData.Count > 0)
                        {
                            // Example: a "Normal" reply with 12 rows initialises the pager with 12
                            // and shows row 0. A "Fetching" reply shows row 0 of the returned page
                            // and keeps the existing pager count.
                            if (lcCallingfrom == "Normal" || lcCallingfrom == "Fetching")
                            {
                                if (lcCallingfrom != "Fetching")
                                    myPager.InitializePager(lstData.Count);
                                objrmslookup = lstData[0];
                                // Nulling DataContext first makes every binding re-read, even if
                                // the new record is equal to the old one.
                                LayoutRoot.DataContext = null;
                                LayoutRoot.DataContext = objrmslookup;
                                // Besides binding, the first record's fields are copied into the
                                // editors as text, with the numeric limits converted by ToString.
                                ctxtalllevelcat.Text = lstData[0].CALLLEVELCATEGORY;
                                // cbproductcode shows CPRODUCTDESCRIPTION as its display member,
                                // so setting Text to the description selects the matching product.
                                cbproductcode.Text = lstData[0].CPRODUCTDESCRIPTION;
                                ctxtuserlevelcat.Text = lstData[0].CUSERLEVELCATEGORY;
                                cbcUccCategory.Text = lstData[0].CUCCCATEGORY.ToString();
                                ctxtexposurelimit.Text = lstData[0].NEXPOSURELIMIT.ToString();
                                ctxtturnoverlimit.Text = lstData[0].NTURNOVERLIMIT.ToString();
                                ctxtgrossexlimit.Text = lstData[0].NGROSSEXPOSUREDERLIMIT.ToString();
                                ctxtcombinedlimit.Text = lstData[0].NCOMBINEDLIMIT.ToString();
                            }


                            if (lcCallingfrom == "Browse")
                            {
                                // Distinct drops duplicates by rmscatlookup's own equality before
                                // the rows go into the browse tab. The loading panel is switched
                                // off once the data is in.
                                lo_BrwsGrid.GridControl.ItemsSource = lstData.Distinct().ToList();
                                lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                                AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0} - Browse Window", this.TitleHint));
                            }
                            // The trailing else pairs only with this Excel check, so
                            // CancelTransaction runs for every lcCallingfrom other than "Excel",
                            // including "Normal", "Fetching" and "Browse".
                            if (lcCallingfrom == "Excel")
                            {
                                // For export, the search window is hidden and the grid filter is
                                // cleared so that every returned row reaches ExportDataGrid.
                                mSearchBox.Hide();
                                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                                lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
                                lo_BrwsGrid.GridControl.ItemsSource = lstData;
                                xcelhead = "RMS Category Lookup " + CurrentCompany.FinancialYear;
                                lcstr = ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "RMSCatrgoryLookup", "RMSCatrgoryLookup", xcelhead,
                                                                         CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                                // ExportDataGrid returns a message string, and only a non-blank
                                // one is shown.
                                if (!string.IsNullOrWhiteSpace(lcstr))
                                    MessageHelper.Show(lcstr, "Export Done");
                            }

                            else { crud.CancelTransaction(); }

                        }
                    }



                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Handles the save reply for the file-directory screen. Success is exactly "99~"; any
        /// other result is shown without its first two characters. The pager is re-enabled before
        /// anything else, so it comes back whether the save worked or failed.
        /// </summary>
        void mClient_insertfiledirectCompleted(object sender, insertfiledirectCompletedEventArgs e)
        {
            ErrorWindow.Result result;
            IsLoading = false;
            mClient.insertfiledirectCompleted -= new EventHandler<insertfiledirectCompletedEventArgs>(mClient_insertfiledirectCompleted);
            myPager.IsEnabled = true;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) == true)
                {

                    if (e.Result == "99~")
                    {
                        // The message includes CurrCRUDState, giving for example "Record Inserted
                        // Successfully". The follow-up steps run only if the user answers Ok.
                        result = MessageHelper.Show("Record " + this.CurrCRUDState + " Successfully");
                        crud.SetEnable(ButtonType.Browse, true);
                        if (result == ErrorWindow.Result.Ok)
                        {
                            // Focus is queued through the dispatcher so it runs after the message
                            // box has closed and the current event finishes.
                            this.Dispatcher.BeginInvoke(new Action(() =>
                            {
                                cbFileType.Focus();
                            }));

                            // After an insert the form is cleared, the transaction is committed
                            // and CancelFunc returns the toolbar to its idle state.
                            if (CurrCRUDState.ToString() == "Inserted")
                            {
                                ClearControls();
                                this.Dispatcher.BeginInvoke(new Action(() =>
                                {
                                    cbFileType.Focus();
                                }));
                                crud.CommitTransaction();
                                crud.CancelFunc();
                            }

                            else if (CurrCRUDState.ToString() == "Updated")
                            {
                                this.Dispatcher.BeginInvoke(new Action(() =>
                                {
                                    cbFileType.Focus();
                                }));
                                // After an update the record is reloaded with "Normal", the fields
                                // go back to read-only, and only then are the commit and
                                // CancelFunc done.
                                FillData("Normal", 0);
                                IsReadOnlyControls(true);
                                crud.CommitTransaction();
                                crud.CancelFunc();
                            }
                            else if (CurrCRUDState.ToString() == "Deleted")
                            {

                                // After a delete the commit comes first, then the form is reloaded
                                // and made read-only; CancelFunc is not called here.
                                crud.CommitTransaction();
                                FillData("Normal", 0);
                                IsReadOnlyControls(true);
                            }
                        }
                    }
                    else
                        AppControls.MessageHelper.Show(e.Result.Substring(2));
                }
                else
                {
                    // ErrorHandle returned false, so the service error is shown and the pending
                    // transaction is rolled back.
                    AppControls.MessageHelper.Show(e.Error);
                    crud.CancelTransaction();
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Handles the file-directory fetch reply. It applies the role buttons from e.RoleButton,
        /// stores the list in filedirec, and then fills the form, the browse grid or the export.
        /// The local _List hides the field of the same name, so the field is left untouched.
        /// </summary>
        void mClient_insertfilefetchCompleted(object sender, insertfilefetchCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.insertfilefetchCompleted -= new EventHandler<insertfilefetchCompletedEventArgs>(mClient_insertfilefetchCompleted);

            try
            {
                List<ListContainer> _List = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) == true)
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _List, true, string.Empty))
                    {

                        this.RolesDet = e.RoleButton;
                        // Role buttons are applied before any data is shown, so the toolbar
                        // reflects the user's rights even when the list is empty.
                        Helper.RoleButton(crud, RolesDet);

                        filedirec = DeCompressor.Execute<List<filedirectory>>(_List[0].ListItem);

                        if (filedirec.Count > 0)
                        {
                            if (lcCallingfrom == "Normal" || lcCallingfrom == "Fetching")
                            {
                                if (lcCallingfrom != "Fetching")
                                    myPager.InitializePager(filedirec.Count);
                                _filedirect = filedirec[0];
                                LayoutRoot.DataContext = null;
                                // Unlike the RMS handler, DataContext receives the whole list,
                                // while the editors are filled from element 0.
                                LayoutRoot.DataContext = filedirec;
                                cbFileType.Text = filedirec[0].cFiletype;
                                cboExchange.Text = filedirec[0].cExchcode;
                                // cBooktypecode goes through ToString because EditValue is matched
                                // against the book-type combo's value member as text.
                                cboBookType.EditValue = filedirec[0].cBooktypecode.ToString();
                                ctxtfiledirectory.Text = filedirec[0].cfiledirectory;
                                ctxtfilename.Text = filedirec[0].cfileName;
                                ctxtbankcode.Text = filedirec[0].cbankcode;
                                ctxtfileformat.Text = filedirec[0].cfileformat;
                            }
                        }
                        else
                        {
                            // An empty list cancels the transaction. The Browse and Excel checks
                            // below still run, so an empty browse opens an empty grid tab.
                            crud.CancelTransaction();
                        }
                        if (lcCallingfrom == "Browse")
                        {
                            lo_BrwsGrid.GridControl.ItemsSource = filedirec;
                            lo_BrwsGrid.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                            AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0}-Browse Window", TitleHint));
                            lo_BrwsGrid.GridControl.Focus();
                        }
                        // If the export returns no message, the transaction is cancelled and the
                        // handler returns.
                        if (lcCallingfrom == "Excel")
                        {
                            mSearchBox.Hide();
                            lo_BrwsGrid.GridControl.FilterString = string.Empty;
                            lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
                            lo_BrwsGrid.GridControl.ItemsSource = filedirec;
                            xcelhead = "File Directory Record " + CurrentCompany.FinancialYear;
                            lcstr = ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "FileDirectory", "Filedirectory", xcelhead,
                                                                        CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                            if (!string.IsNullOrWhiteSpace(lcstr))
                                MessageHelper.Show(lcstr, "Export Done");
                            else { crud.CancelTransaction(); return; }
                        }

                    }

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion

        #region Getting from server
        /// <summary>
        /// Fills the bank code combo from bank-reco import details. It runs only when the reply
        /// holds at least one row; otherwise the combo keeps its previous source.
        /// </summary>
        private void _sysclient_getBankrecoimportDetailCompleted(object sender, getBankrecoimportDetailCompletedEventArgs e)
        {
            try
            {

                _sysclient.getBankrecoimportDetailCompleted -= new EventHandler<getBankrecoimportDetailCompletedEventArgs>(_sysclient_getBankrecoimportDetailCompleted);
                this.IsLoading = false;

                List<BankRecoImportSC> lstBankRecoImportSCinfo = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) == true)
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mList, true, string.Empty))
                    {

                        lstBankRecoImportSCinfo = DeCompressor.Execute<List<BankRecoImportSC>>(mList[0].ListItem);
                        if (lstBankRecoImportSCinfo != null && lstBankRecoImportSCinfo.Count > 0)
                        {
                            try
                            {
                                // A row with empty strings and the current date is appended,
                                // giving the combo a blank OOWNCODE entry after the real ones.
                                lstBankRecoImportSCinfo.Add(new BankRecoImportSC
                                {
                                    OOWNCODE = "",
                                    FIBSACCT = "",
                                    FileType = "",
                                    CCOUNTRY = "",
                                    CBANKNAME = "",
                                    DBANKRECOIMPORTDATE = DateTime.Now,
                                    CACCOUNTNO = "",
                                    NEWFILENAME = "",
                                    CERROR = "",
                                    CMSFlag = false,
                                    CSOURCEBANK = "",
                                    tcOrignalfilename = ""
                                });

                                // OOWNCODE is both the display and the value member, so Text and
                                // EditValue carry the same code.
                                ctxtbankcode.ItemsSource = lstBankRecoImportSCinfo.ToList();
                                ctxtbankcode.DisplayMember = "OOWNCODE";
                                ctxtbankcode.ValueMember = "OOWNCODE";
                            }
                            catch (Exception ext)
                            {
                                // The inner catch passes the exception on to the outer catch,
                                // which resets IsLoading and logs it.
                                throw ext;
                            }

                        }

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
        /// Also fills ctxtbankcode, but from depository data keyed by DpCode. The same combo can
        /// therefore hold bank codes or DP codes, depending on which reply arrived last.
        /// </summary>
        private void _sysclient_getDPIDdetailsCompleted(object sender, getDPIDdetailsCompletedEventArgs e)
        {
            try
            {
                _sysclient.getDPIDdetailsCompleted -= new EventHandler<getDPIDdetailsCompletedEventArgs>(_sysclient_getDPIDdetailsCompleted);

                List<ListContainer> _List = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) == true)
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _List, true, string.Empty))
                    {
                        _DPID = DeCompressor.Execute<List<DpMasterSC>>(_List[0].ListItem);
                        if (_DPID != null && _DPID.Count > 0)
                        {
                            ctxtbankcode.ItemsSource = _DPID.ToList();
                            ctxtbankcode.DisplayMember = "DpCode";
                            ctxtbankcode.ValueMember = "DpCode";
                        }
                        else
                        {
                            // An empty or null DPID list blanks the text but keeps the previous
                            // ItemsSource.
                            ctxtbankcode.Text = string.Empty;
                        }
                    }
                }
                // IsLoading is cleared only after the reply is processed; the catch clears it on
                // failure.
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the product combo. The reply is decoded straight into a List&lt;ProductMaster&gt;,
        /// not through a ListContainer wrapper.
        /// </summary>
        void mClient_getProductMasterCompleted(object sender, MasterProxy.getProductMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getProductMasterCompleted -= new EventHandler<MasterProxy.getProductMasterCompletedEventArgs>(mClient_getProductMasterCompleted);
            try
            {
                _listProduct = new List<ProductMaster>();
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) == true)
                {
                    if (DeCompressor.Execute<List<ProductMaster>>(e.Result, out _listProduct, false, string.Empty))
                    {
                        cbproductcode.ItemsSource = _listProduct;

                        // SelectedItem is given the first product's description string, while the
                        // display and value members are set on the next lines. Text therefore
                        // shows CPRODUCTDESCRIPTION, and EditValue carries NPRODUCTCODE.
                        cbproductcode.SelectedItem = _listProduct.FirstOrDefault().CPRODUCTDESCRIPTION;
                        cbproductcode.DisplayMember = "CPRODUCTDESCRIPTION";
                        cbproductcode.ValueMember = "NPRODUCTCODE";

                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the UCC category combo from the master-details reply, which is a list of
        /// containers where index 30 holds the client UCC categories.
        /// </summary>
        void mClient_getMasterDetailsCompleted(object sender, MasterProxy.getMasterDetailsCompletedEventArgs e)
        {

            IsLoading = false;
            mClient.getMasterDetailsCompleted -= new EventHandler<MasterProxy.getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) == true)
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mList, false, string.Empty))
                    {
                        List<ClientUccCategoryMasterSC> lstUccCategory = DeCompressor.Execute<List<ClientUccCategoryMasterSC>>(mList[30].ListItem);

                        // Keeps the first entry for each description and sorts by description.
                        // Example: descriptions B, A, B give two items, A then B.
                        var DistinctlstUccCategory = lstUccCategory
                    .GroupBy(p => p.CUccCategoryDesc).Select(g => g.First()).OrderBy(s => s.CUccCategoryDesc).ToList();

                        cbcUccCategory.ItemsSource = DistinctlstUccCategory;
                        cbcUccCategory.DisplayMember = "CUccCategoryDesc";
                        // The description is both the display and the value member, so the RMS
                        // handler can select a category by setting Text to CUCCCATEGORY.
                        cbcUccCategory.ValueMember = "CUccCategoryDesc";
                    }

                    // mList is released only on the success path; on an error it keeps whatever it
                    // held before.
                    mList = null;

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        private void cboExchange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // The space key opens the exchange drop-down, so it can be used without the mouse.
            if (e.Key == System.Windows.Input.Key.Space )
            {
                cboExchange.ShowPopup();
            }
        }

        private void cboBookType_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // The space key opens the book-type drop-down in the same way.
            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboBookType.ShowPopup();
            }
        }

        #endregion

        private void cboBookType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // GetBooktype is called only after the book-type combo has been given its items, so
            // changes while it is empty are ignored.
            if (cboBookType.ItemsSource != null)
            {
                GetBooktype();
            }
        }
    }
}
