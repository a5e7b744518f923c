/*
 * Collects the account selection and output target for a global delivery shares report, then asks
 * remote services for either a zipped DOS-style file or a window-preview report. The constructor
 * fills a private UltimateStatusDeliveryCriteria from the parent screen's criteria, binds the
 * layout to it, and OkClick rewrites its ClientFilter, ScripFilter and OOWNCODE strings, mostly in
 * "code,branch;" form. Accounts come from the selection check boxes plus an LDSearchWindow that
 * supplies range endpoints or a UDS pick list, refilled either in memory or by an asynchronous
 * service call. The completion handlers save, print or preview the returned zip stream, or build a
 * GlobalDeliverySharesRpt from company and criteria values. Dispose aborts the service clients and
 * detaches the event handlers.
 */
using AppControls;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.ReportDataProxy;
using FenraTo.QueryDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using System.Linq;
using System.Reflection;

using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;
using Serialization;
using Xceed.Wpf.Toolkit;

using FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss;
using FenraTo.QuanevoData.ClientwiseDetails.Transactions;
using FenraTo.QuanevoData.ClientwiseDetails;
using FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports
{
    /// <summary>
    /// To generate Global Delivery Shares file.
    /// </summary>
    public partial class GlobalDeliverySharesFile : BaseDXWindow, IDisposable
    {

        #region Variables

        /// <summary>
        /// Enum for define weather the form is opened from 
        /// Useful later for Creating file names.
        /// </summary>
        enum FormNameDefined { GlobalShares };

        /// <summary>
        /// Passed as its own argument to the DOS file request and copied into the criteria's
        /// Onlymismatch for window preview; the report shows "Y" when it is 1 and "N" for any other
        /// value.
        /// </summary>
        public int tnOnlymismatch;

        /// <summary>
        /// Comma-separated NPRODUCTCODE values rebuilt by CallNotionalForDOS on each request; it is
        /// empty when the parent's product combo is disabled or has nothing selected.
        /// </summary>
        string lcProductFilter = string.Empty;

        /// <summary>
        /// The four check boxes are captured from the sender in their Loaded handlers and stay null
        /// until then, so DisabledAllControls and EnabledControls check for null before touching
        /// them.
        /// </summary>
        CheckEdit chkAlphabeticalSelect = null;
        CheckEdit chkRange = null;
        CheckEdit chkUDS = null;
        CheckEdit chkEntireAccounts = null;

        /// <summary>
        /// To Hold the Client List
        /// </summary>
        List<getClientlisttable> _listClients = null;

        ///<summary>
        /// To Hold The Notional Profit Loss Filter.
        /// </summary>
        NotionalPrfLossFilterCriteria _objNotionalPrfLossFilterCriteria = null;

        /// <summary>
        /// To Hold UltimateStatus Delivery Filter.
        /// </summary>
        UltimateStatusDeliveryCriteria _objUltimateStatusDeliveryCriteria = null;

        /// <summary>
        /// To Hold ClientSpanMargin Filter
        /// </summary>
        ClientSpanMarginCriteria _objClientSpanMarginCriteria = null;

        /// <summary>
        /// Set by ShowSearch: true when the search was opened for the start of a range, so
        /// frmSearch_SearchDone writes the picked row into the From fields; false sends it to the
        /// To fields.
        /// </summary>
        bool IsRangeFromSelected = false;

        /// <summary>
        /// Of these screen references, the constructor assigns only _UltimateDeliveryStatus, the
        /// parent screen; the others are checked for null before use or cleared in Dispose.
        /// </summary>
        NotionalProfitLossDerScreen _NotionalProfitLossDerScreen = null;
        TransactionsScreen _TransactionsScreen = null;
        /// <summary>
        /// The parent screen, read for its firm, product and output combos, its grid's focused row
        /// in zoom mode, its _ZoomFlag and its own criteria's OOWNCODE.
        /// </summary>
        GlobalDeliveryShares _UltimateDeliveryStatus = null;
        ClientSpanMargin _SpanMargin = null;

        /// <summary>
        /// One search window is created in DefaultSettings and reused for every range or UDS
        /// search; its handlers are detached in Dispose.
        /// </summary>
        LDSearchWindow frmSearch = null;
        /// <summary>
        /// objReport is created for each window-preview request. objQuanevo is replaced by every
        /// service call, so Dispose only aborts and detaches the most recent instance.
        /// </summary>
        MyServiceClient objReport = null;
        QuanevoDataServiceClient objQuanevo = null;

        /// <summary>
        /// True when the client list was null or empty at construction. It decides whether the
        /// search window's letter buttons filter _listClients in memory or ask the service, and
        /// whether the grid generators bind the list.
        /// </summary>
        bool IsClientListEmpty = false;
        /// <summary>
        /// Taken from the criteria's FormType. It picks the search labels, the column layout, the
        /// client-list angle selection and the validation wording.
        /// </summary>
        FormTypeName _FormTypeName;
        /// <summary>
        /// GlobalShares is the enum's only member, so this field holds that value by default and
        /// every FormName check passes.
        /// </summary>
        FormNameDefined FormName;

        #endregion

        #region Constructor

        /// <summary>
        /// Needs a non-null parent screen with its criteria set. It fills a fresh criteria object
        /// from the parent's, reads the form type and client list, and then sets the defaults and
        /// the zoom state.
        /// </summary>
        public GlobalDeliverySharesFile(GlobalDeliveryShares objGlobalDeliveryShares)
        {
            InitializeComponent();
            this._CurrActionControl = navCrud;
            _UltimateDeliveryStatus = objGlobalDeliveryShares;
            _objUltimateStatusDeliveryCriteria = new UltimateStatusDeliveryCriteria();

            // Fills the new criteria object from the parent's criteria through
            // ListHelper.copyObject. The dialog then binds to and edits its own object, although
            // OkClick still reads OOWNCODE from the parent's criteria.
            ListHelper.copyObject(_objUltimateStatusDeliveryCriteria, _UltimateDeliveryStatus.objUltimateStatusDeliveryCriteria);
            _FormTypeName = _objUltimateStatusDeliveryCriteria.FormType;
            // Takes whatever the parent's listClients returns; a null value is handled by
            // DefaultSettings as an empty list.
            _listClients = _UltimateDeliveryStatus.listClients;

            // Must run after _FormTypeName and _listClients are set, because DefaultSettings reads
            // both to set labels and the Selected Client state.
            DefaultSettings();

            // In zoom mode the Selected Client box is locked. Otherwise it is enabled here, after
            // DefaultSettings may have disabled it for an empty list.
            if (objGlobalDeliveryShares._ZoomFlag)
            {
                this._UltimateDeliveryStatus._ZoomFlag = objGlobalDeliveryShares._ZoomFlag;
                chkSelectedClient.IsEnabled = false;
            }
            else
                chkSelectedClient.IsEnabled = true;
        }

        #endregion Constructor

        #region DefaultSettings

        /// <summary>
        /// Wires the OK button, loads the output list, sets Selected Client from the client list,
        /// relabels for dealer or group forms, creates the search window, and applies the initial
        /// enable state.
        /// </summary>
        private void DefaultSettings()
        {
            // The OK function returns true whatever OkClick does; validation failures and empty
            // selections are reported by message boxes inside OkClick and CallFile.
            navCrud.OkFunc = new Func<bool>(() =>
            {
                this.OkClick();
                return true;
            });

            // AddDefaultEntry checks Selected Client; the block below unchecks and disables it
            // again when there are no clients to select.
            AddDefaultEntry();

            if (_listClients != null)
            {
                //Check if there are no records in the client list.
                if (_listClients.Count == 0)
                {
                    chkSelectedClient.IsEnabled = false;
                    chkSelectedClient.IsChecked = false;
                    IsClientListEmpty = true;
                }
                else
                    IsClientListEmpty = false;
            }
            else
            {
                chkSelectedClient.IsEnabled = false;
                chkSelectedClient.IsChecked = false;
                IsClientListEmpty = true;
            }

            // The same Selected Client row is relabelled for the dealer and group client forms;
            // other form types keep the label from the layout.
            if (_FormTypeName == FormTypeName.Dealer)
                lcSelectedClient.Label = "Selected Scrip";

            if (_FormTypeName == FormTypeName.GroupClient)
                lcSelectedClient.Label = "Selected Exchange";

            // The handlers are attached once here: the letter and range filters refresh the list,
            // and SearchDone copies the choice back into this dialog.
            frmSearch = new LDSearchWindow();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);

            // Called while the check boxes are still null during construction, so it does nothing
            // until chkAlphabeticalSelect has loaded.
            EnabledControls(false);  
        }

        #endregion DefaultSettings

        #region frmSearch_SearchDone
  
        /// <summary>
        /// Fill the Search Details in the Controls.
        /// </summary>
        /// <param name="completedWork"></param>
        void frmSearch_SearchDone(bool completedWork)
        {
            // Range mode copies one focused row into the From or To endpoint; UDS mode merges
            // every ticked row into the selection text. Errors are logged and not shown to the
            // user.
            try
            {
                if (completedWork == true)
                {
                    // Range mode needs a valid focused row; without one the pick is ignored, but
                    // the window is still hidden below.
                    if (chkRange.IsChecked == true)
                    {
                        if (frmSearch.GridControl.IsValidRowHandle(frmSearch.TableView.FocusedRowHandle))
                        {
                            // FIBSACCT is the account name shown in the name buttons; OOWNCODE is
                            // the code shown beside it.
                            var SelectedRow = (frmSearch.GridControl.SelectedItem as getClientlisttable);

                            // A start name must not sort after an existing end name. For example,
                            // with To "MEHTA" and a pick of "PATEL",
                            // string.Compare("MEHTA","PATEL") is below 0, so the pick is refused
                            // and From is cleared.
                            if (IsRangeFromSelected)
                            {
                                if (butNameTo.Text.Trim() != string.Empty)
                                {
                                    if (string.Compare(butNameTo.Text, SelectedRow.FIBSACCT) < 0)
                                    {
                                        MessageHelper.Show("Start Account Name Should be small than End Account Name");
                                        butNameFrom.Text = string.Empty;
                                    }
                                    else
                                    {
                                        butNameFrom.Text = SelectedRow.FIBSACCT;
                                        txtFromClientCode.Text = SelectedRow.OOWNCODE;
                                    }
                                }
                                else
                                {
                                    butNameFrom.Text = SelectedRow.FIBSACCT;
                                    txtFromClientCode.Text = SelectedRow.OOWNCODE;
                                }
                            }
                            else
                            {
                                // An end name must not sort before an existing start name. For
                                // example, with From "PATEL" and a pick of "MEHTA", the comparison
                                // is above 0, so To is cleared instead of set.
                                if (butNameFrom.Text.Trim() != string.Empty)
                                {
                                    if (string.Compare(butNameFrom.Text, SelectedRow.FIBSACCT) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        butNameTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        butNameTo.Text = SelectedRow.FIBSACCT;
                                        txtToClientCode.Text = SelectedRow.OOWNCODE;
                                    }
                                }
                                else
                                {
                                    butNameTo.Text = SelectedRow.FIBSACCT;
                                    txtToClientCode.Text = SelectedRow.OOWNCODE;
                                }
                            }
                        }
                    }
                    else if (chkUDS.IsChecked == true)
                    {
                        // molSelectedItems holds one list of rows per key; they are flattened so
                        // the NSelect tick can be read from every page or group.
                        List<getClientlisttable> listSelectedRows = new List<getClientlisttable>();
                        string lcClientName = string.Empty;

                        //To get the SelectedCutomers
                        for (short RowCount = 0; RowCount < frmSearch.molSelectedItems.Count; RowCount++)
                        {
                            KeyValuePair<string, object> kvp = frmSearch.molSelectedItems.ElementAt(RowCount);

                            foreach (object item in kvp.Value as IList<object>)
                                listSelectedRows.Add(item as getClientlisttable);
                        }

                        // Only ticked rows contribute, each followed by a comma; for example A01
                        // and B02 give "A01,B02,".
                        foreach (var item in listSelectedRows)
                            if (item.NSelect)
                                lcClientName = lcClientName + item.OOWNCODE + ",";

                        // Spaces are stripped and the new codes are merged into what the box
                        // already holds, so repeated searches add to the selection without
                        // repeating existing codes.
                        butNameFrom.Text = FormatUDSFiled(butNameFrom.Text.Replace(" ", ""), lcClientName.Replace(" ", ""));

                        // For a normal client form, OOWNCODE gets "code,branch;" pairs, and each
                        // branch is looked up among the rows just flattened.
                        if (FormName == FormNameDefined.GlobalShares && _FormTypeName == FormTypeName.NorimalClient)
                            _objUltimateStatusDeliveryCriteria.OOWNCODE = FormatUDSUltimate(butNameFrom.Text.Replace(" ", ""), lcClientName.Replace(" ", ""), listSelectedRows);
                    }
                    // The window is hidden rather than closed because the same instance is shown
                    // again by later searches.
                    frmSearch.Hide();
                    completedWork = false;
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Merges the codes as FormatUDSFiled does, then pairs each code with its BRCODE from
        /// listClient. For example, old "A01" and new "A01,B02," give "A01,B02" and then
        /// "A01,BR1;B02,BR2;", keeping a trailing semicolon. Every merged code must appear in
        /// listClient; otherwise First throws and the caller's catch logs it.
        /// </summary>
        private string FormatUDSUltimate(string _OldString, string _NewString, List<getClientlisttable> listClient)
        {
            string lcOldString = _OldString;
            
            foreach (string lcNewClientCode in _NewString.Split(','))
            {
                if (lcNewClientCode.Trim() != string.Empty)
                {
                    // New codes are checked only against the original string, so a code already
                    // present is skipped.
                    if (!_OldString.Split(',').Contains(lcNewClientCode))
                        lcOldString += string.Format(",{0}", lcNewClientCode);
                }
            }

            // When the old string was empty the merge starts with a comma, e.g. ",B02", which is
            // removed here.
            if (lcOldString.Length > 0)
                if (lcOldString.Substring(0, 1).Contains(","))
                    lcOldString = lcOldString.Substring(1, lcOldString.Length - 1);

            string lcNewReturn = string.Empty;
            // Codes in listClient are trimmed before comparison, but the merged codes are matched
            // exactly as they stand.
            foreach (string lcNewClient in lcOldString.Split(','))
            {
                getClientlisttable _NewClient = listClient.Where(p => p.OOWNCODE.Trim().Equals(lcNewClient)).First();
                lcNewReturn += string.Format("{0},{1};", lcNewClient, _NewClient.BRCODE);
            }
            
            return lcNewReturn;
        }

        /// <summary>
        /// Merges comma-separated new codes into the old list, skipping blanks and codes already
        /// present. For example, old "A01,C03" and new "B02,A01," give "A01,C03,B02"; an empty old
        /// list with new "B02," gives "B02".
        /// </summary>
        private string FormatUDSFiled(string _OldString, string _NewString)
        {
            string lcOldString = _OldString;
            
            foreach (string lcNewClient in _NewString.Split(','))
            {
                if (lcNewClient.Trim() != string.Empty)
                {
                    if (!_OldString.Split(',').Contains(lcNewClient))
                        lcOldString += string.Format(",{0}", lcNewClient);
                }
            }

            if (lcOldString.Length > 0)
                if (lcOldString.Substring(0, 1).Contains(","))
                    lcOldString = lcOldString.Substring(1, lcOldString.Length - 1);

            return lcOldString;
        }

        #endregion frmSearch_SearchDone

        #region Events - TMP TO SET THE FILTERS

        /// <summary>
        /// To Select alphabetically or 0-9 selction.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            // The sender's content is the button caption: "Confirm", "All", "0-9" or a starting
            // letter. With a loaded list the filtering happens in memory; otherwise a SQL fragment
            // is built and the list is requested from the service.
            try
            {
                string lcFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();

                // Confirm does not refilter; it does nothing here.
                if (lcFilter != "Confirm")
                {
                    if (!IsClientListEmpty)
                    {
                        if (lcFilter == "All")
                        {
                            IOrderedEnumerable<getClientlisttable> lResult = _listClients.OrderBy(p => p.FIBSACCT);
                            frmSearch.ItemsSource = lResult.ToList();
                        }
                        else if (lcFilter == "0-9")
                        {
                            // "0-9" keeps names whose first character code is outside 65 to 90,
                            // the ASCII capitals A to Z, so digits, lower-case letters and symbols
                            // all match.
                            IEnumerable<getClientlisttable> lResult = _listClients.Select(p => new { p, i = p.FIBSACCT.Substring(0, 1).ToCharArray().First() })
                                                                                  .Where(a => a.i < 65 || a.i > 90)
                                                                                  .OrderBy(a => a.p.FIBSACCT).Select(a => a.p);
                            frmSearch.ItemsSource = lResult.ToList();
                        }
                        else
                        {
                            // A letter keeps names starting with it, sorted by name; StartsWith
                            // here uses the current culture and is case-sensitive.
                            IOrderedEnumerable<getClientlisttable> lResult = _listClients.Where(p => p.FIBSACCT.StartsWith(lcFilter)).OrderBy(p => p.FIBSACCT);
                            frmSearch.ItemsSource = lResult.ToList();
                        }
                    }
                    else
                    {
                        // With no local list the caption becomes a clause appended to the service
                        // query: "All" becomes a single space, "0-9" becomes an ASCII range test,
                        // and a letter becomes a LIKE prefix on Ldfibs.Fibsacct.
                        if (lcFilter == "All")
                            lcFilter = " ";
                        else if (lcFilter.Trim() != string.Empty)
                        {
                            if (lcFilter == "0-9")
                                lcFilter = " And ASCII(Ldfibs.Fibsacct) NOT BETWEEN 65 and 90  ";
                            else
                                lcFilter = " And Ldfibs.Fibsacct like '" + lcFilter + "%' ";
                        }

                        if (FormName == FormNameDefined.GlobalShares)
                            LoadUltimateClientList(lcFilter);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
          }

        /// <summary>
        /// load Client List
        /// </summary>
        /// <param name="_ClientFilter"></param>
        private void LoadUltimateClientList(string _ClientFilter)
        {
            try
            {
                frmSearch.GridControl.ShowLoadingPanel = true;

                /////////// Defines the client filter changes.
                string lcClientFilter = string.Empty;
                string lcScripFilter = string.Empty;
 
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();

                // ClientAngleSelection is set to 17 for normal clients and 20 for dealers, and
                // other form types keep their current value. Only the normal client form sends the
                // letter filter; dealers send both filters empty.
                if (_FormTypeName == FormTypeName.NorimalClient)
                {
                    _objUltimateStatusDeliveryCriteria.ClientAngleSelection = 17;
                    lcClientFilter = _ClientFilter;
                    lcScripFilter = string.Empty;
                }
                else if (_FormTypeName == FormTypeName.Dealer)
                    _objUltimateStatusDeliveryCriteria.ClientAngleSelection = 20;

                // Each call creates a new client and attaches the handler; the handler detaches
                // itself when the request completes.
                objQuanevo.getGlobalDelSharesClListCompleted += new EventHandler<FenraTo.QueryDataProxy.getGlobalDelSharesClListCompletedEventArgs>(objQuanevo_getGlobalDelSharesClListCompleted);

                objQuanevo.getGlobalDelSharesClListAsync(
                                _objUltimateStatusDeliveryCriteria.ClientAngleSelection, "FIBSACCT"
                              , lcClientFilter
                              , lcScripFilter
                              , _objUltimateStatusDeliveryCriteria.POADate
                              , null);
            }
            catch (Exception ex)
            {
                // Only a synchronous failure reaches this catch, so the panel is hidden here;
                // asynchronous errors reach the completion handler.
                frmSearch.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds whatever the service returned, even null, after showing a message for the null
        /// case, and always hides the loading panel.
        /// </summary>
        private void GetClientList()
        {
            if (_listClients == null)
            {
                 MessageHelper.Show("No Data Found.");
            }

            frmSearch.ItemsSource = _listClients;
            frmSearch.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Add Default Entry
        /// </summary>
        private void AddDefaultEntry()
        {
            cboSendOutputto.ItemsSource = new ReportOutputTypeList();
            chkSelectedClient.IsChecked = true;

            if (FormName == FormNameDefined.GlobalShares)
                this.LayoutRoot.DataContext = _objUltimateStatusDeliveryCriteria;
        }

        /// <summary>
        /// Call Report
        /// </summary>
        private void CallNotionalForDOS(string _Clientcode)
        {
            biNotioanlPrint.IsBusy = true;
            navCrud.EnableButton(ButtonType.OK, false);

            objQuanevo = ServiceFactory.CreateQuanevoDataClient();

            if (FormName == FormNameDefined.GlobalShares)
            {
                ///////////////////////////For Global Delivery Shares//////////////////////////////////////
                string strClientCodes = string.Empty;
                // These locals are sent with the fixed values set here: angle 0, "Oracle", "BOTH",
                // empty dates, mismatch 0 and single-space condition strings.
                string OZoomClientCode = string.Empty;
                int pcAngleSelection = 0;
                string lcDatabaseType = "Oracle";
                string lcUltimateCollat = "BOTH";
                string jcDateFrom = string.Empty;
                string jcDateTo = string.Empty;
                int inMisMatch = 0;
                string OownCode = string.Empty;
                string Brcode = string.Empty;
                int infirmnumber = 0;
                string YJoincondition = " ", YClientcondition = " ", YScripcondition = " ";
                string YGroupfooterfields = " ";//Group

                //////////////////////////Firm Selection/////////////////////////////////////////////////////
                string jcfirmnumber = string.Empty;
                // The current company's own firm is sent as an empty firm number; any other firm
                // chosen on the parent is sent as its text.
                if (_UltimateDeliveryStatus.cboFirmCriteria.Text == CurrentCompany.Firmnumber)
                {
                    jcfirmnumber = string.Empty;
                }
                else
                {
                    jcfirmnumber = _UltimateDeliveryStatus.cboFirmCriteria.Text;
                }
                //////////////////////End of Firm Selection//////////////////////////////////////////////

                ///////////////////////////Product Selection/////////////////////////////////////////////////
                if (!_UltimateDeliveryStatus.cboProduct.IsEnabled)
                {
                    lcProductFilter = string.Empty;
                }
                else if (_UltimateDeliveryStatus.cboProduct.IsEnabled)
                {
                    string vmConString = string.Empty;
                    string vgConnString = string.Empty;

                    for (int i = 0; i <= _UltimateDeliveryStatus.cboProduct.SelectedItems.Count - 1; i++)
                    {
                        int Selpc = ((GetProductMaster)_UltimateDeliveryStatus.cboProduct.SelectedItems[i]).NPRODUCTCODE;
                        vmConString = vmConString + Selpc + ",";
                    }

                    if (vmConString.Length > 0)
                    {
                        vgConnString = vmConString.Substring(0, vmConString.Length - 1);
                    }
                    lcProductFilter = vgConnString;
                }
                ////////////////////////End Of Product Selection/////////////////////////////////////////////

                if (_objUltimateStatusDeliveryCriteria.FormType == FormTypeName.NorimalClient)
                {
                    // EntireAccounts 1 sends no client codes. With 0, the codes come from
                    // OOWNCODE, and in zoom mode the focused row's ScripCode also goes out as the
                    // zoom code.
                    if (_objUltimateStatusDeliveryCriteria.EntireAccounts == 1)
                        strClientCodes = string.Empty;
                    else if (_objUltimateStatusDeliveryCriteria.EntireAccounts == 0)
                    {
                        //OZoom.......
                        if (_objUltimateStatusDeliveryCriteria.FormType == FormTypeName.NorimalClient && _UltimateDeliveryStatus._ZoomFlag == true)
                        {
                            string SetZoomClientCode = string.Empty;
                            if (_UltimateDeliveryStatus.gridUltimateStatusDel != null)
                            {
                                SetZoomClientCode = _UltimateDeliveryStatus.gridUltimateStatusDel.GetCellValue(_UltimateDeliveryStatus.dgvUltimateStatusDel.FocusedRowHandle, "ScripCode").ToString();
                                OZoomClientCode = SetZoomClientCode;
                            }
                        }

                        // OkClick has already put OOWNCODE in the "code,branch;" form that the
                        // service expects.
                        strClientCodes = _objUltimateStatusDeliveryCriteria.OOWNCODE;
                    }

                    // The parent's output combo sets AngleSelection: 32 for "Product Level" and 31
                    // for anything else.
                    if (_UltimateDeliveryStatus.cboOutputCriteria.Text == "Product Level")
                        _objUltimateStatusDeliveryCriteria.AngleSelection = 32;
                    else
                        _objUltimateStatusDeliveryCriteria.AngleSelection = 31;
                }
                else if (_objUltimateStatusDeliveryCriteria.FormType == FormTypeName.Dealer)
                {

                    // For dealers the roles swap: the client code argument gets the focused row's
                    // "ClientCode,BrCode;" pair in zoom mode, and the zoom code argument gets
                    // OOWNCODE.
                    if (_objUltimateStatusDeliveryCriteria.EntireAccounts == 1)
                        OZoomClientCode = string.Empty;
                    else if (_objUltimateStatusDeliveryCriteria.EntireAccounts == 0)
                    {

                        //OZoom.......
                        if (_UltimateDeliveryStatus._ZoomFlag == true)
                        {
                            string SetZoomClientCode = string.Empty;
                            string SetZoomBrCode = string.Empty;
                            if (_UltimateDeliveryStatus.gridUltimateStatusDel != null)
                            {
                                SetZoomClientCode = _UltimateDeliveryStatus.gridUltimateStatusDel.GetCellValue(_UltimateDeliveryStatus.dgvUltimateStatusDel.FocusedRowHandle, "ClientCode").ToString();
                                SetZoomBrCode = _UltimateDeliveryStatus.gridUltimateStatusDel.GetCellValue(_UltimateDeliveryStatus.dgvUltimateStatusDel.FocusedRowHandle, "BrCode").ToString();
                                strClientCodes = SetZoomClientCode + "," + SetZoomBrCode + ";";
                            }
                        }

                        OZoomClientCode = _objUltimateStatusDeliveryCriteria.OOWNCODE;
                    }
                    if (_UltimateDeliveryStatus.cboOutputCriteria.Text == "Product Level")
                        _objUltimateStatusDeliveryCriteria.AngleSelection = 32;
                    else
                        _objUltimateStatusDeliveryCriteria.AngleSelection = 31;
                }




                objQuanevo = ServiceFactory.CreateQuanevoDataClient();

                // The handler is attached to the client created just above; the completion handler
                // removes it again.
                objQuanevo.getGlobalDelSharesDosFileCompleted += new EventHandler<getGlobalDelSharesDosFileCompletedEventArgs>(objQuanevo_getGlobalDelSharesDosFileCompleted);

                // _Clientcode goes first, while the client filter travels separately as
                // strClientCodes; tnOnlymismatch and the local inMisMatch are separate arguments.
                objQuanevo.getGlobalDelSharesDosFileAsync(_Clientcode
                     , _objUltimateStatusDeliveryCriteria.AngleSelection
                  ,pcAngleSelection , lcDatabaseType
                ,jcDateFrom,jcDateTo , tnOnlymismatch
                  ,lcUltimateCollat , OownCode,Brcode
                  ,infirmnumber
                  ,YJoincondition
                  ,YClientcondition
                  ,YScripcondition
                  ,YGroupfooterfields
                  ,strClientCodes
                  ,OZoomClientCode
                  ,inMisMatch
                  ,jcfirmnumber
                  ,_objUltimateStatusDeliveryCriteria
                  ,lcProductFilter
          );
            }
        }


        /// <summary>
        /// Restores the busy state and OK button, treats a bare ".xml" name as an empty result, and
        /// otherwise hides the dialog and acts on the output combo text.
        /// </summary>
        private void CreateFile(string gcFileName, byte[] gcFileStream, string _FormName)
        {
            biNotioanlPrint.IsBusy = false;
            navCrud.EnableButton(ButtonType.OK, true);

            if (gcFileName.Trim().ToUpperInvariant() == ".XML")
                MessageHelper.Show("No Details Found", "No Records", MsgBoxBtnType.ButtonOk);
            else
            {
                this.Hide();
                // FILE asks before saving. The returned stream is written to a chosen .zip path
                // named after the file name box, and the user can then open the folder.
                if (cboSendOutputto.Text.ToUpperInvariant() == "FILE")
                {
                    ErrorWindow.Result mslResult = MessageHelper.Show("Do you want to save File?", _FormName, MsgBoxBtnType.ButtonYesNo);

                    if (mslResult == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog saveFilDiag = new SaveFileDialog();
                        saveFilDiag.DefaultExt = "*.zip";
                        saveFilDiag.Filter = "All files (*.Zip)|*.Zip";
                        saveFilDiag.DefaultFileName = txtFileName.Text + ".zip";
                        saveFilDiag.FilterIndex = 1;

                        if (saveFilDiag.ShowDialog() == true)
                        {
                            // The service's byte array is written unchanged to the chosen path, so
                            // the .zip extension only names it.
                            BinaryWriter writer = new BinaryWriter(saveFilDiag.OpenFile());
                            writer.Write(gcFileStream);
                            writer.Close();
                            ErrorWindow.Result ResultMsg = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.ButtonOkOpenFolder);

                            if (ResultMsg == ErrorWindow.Result.OpenFolder)
                                DeCompressor.UnZipFileOpen(saveFilDiag.FileName);

                            // Refocusing is queued on the dispatcher so it runs after the save
                            // dialogs have closed.
                            base.Dispatcher.BeginInvoke(() =>
                            {
                                cboSendOutputto.Focus();
                            });
                        }
                    }
                }
                else if (cboSendOutputto.Text.ToUpperInvariant() == "PRINTER")
                    PrintFactory.PrintData(gcFileName, gcFileStream, 1, this.cboSendOutputto, true);
                else if (cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW")
                {
                    ErrorWindow.Result mslResult = MessageHelper.Show("Do you want to open DOS Preview?", _FormName, MsgBoxBtnType.ButtonYesNo);

                    if (mslResult == ErrorWindow.Result.Yes)
                        PrintFactory.PrintData(gcFileName, gcFileStream, 4, this.cboSendOutputto, true);
                }
            }
        }

        /// <summary>
        /// Runs before validation. With Entire Accounts checked and Selected Client unchecked it
        /// sets EntireAccounts to 1, and OkClick sets it again later.
        /// </summary>
        private void SetDefaultSettingsNotional()
        {
            if (chkSelectedClient.IsChecked == true && chkEntireAccounts.IsChecked == true)
            {
                if (_NotionalProfitLossDerScreen != null)
                {
                    var SelectedValues = (getClientlisttable)_NotionalProfitLossDerScreen.txtAccCode.SelectedItem;
                    _objNotionalPrfLossFilterCriteria.OOWNCODE = Convert.ToString(SelectedValues.OOWNCODE);
                }
            }
            if (chkSelectedClient.IsChecked == false && chkEntireAccounts.IsChecked == true)
            {
                _objUltimateStatusDeliveryCriteria.EntireAccounts = 1;
            }
        }

        /// <summary>
        /// Applies preset flags, validates, rewrites the criteria filters for the chosen selection
        /// mode, copies the number of copies, and then sends the request either to a file or to a
        /// window preview.
        /// </summary>
        private void OkClick()
        {
            if (FormName == FormNameDefined.GlobalShares)
                SetDefaultSettingsNotional();

            string _objClientFilter = string.Empty;

            // An empty string means valid. On failure the message is built again for display and
            // nothing is sent.
            if (ValidateData() == string.Empty)
            {
                // With neither box checked, the range, UDS or code fields decide.
                // PrepareListForPrinting returns a "code,branch" list, written to ScripFilter,
                // ClientFilter and OOWNCODE, and also passed on to CallFile.
                if ((chkSelectedClient.IsChecked == false) && (chkEntireAccounts.IsChecked == false))
                {
                    if (FormName == FormNameDefined.GlobalShares)
                    {
                        _objUltimateStatusDeliveryCriteria.EntireAccounts = 0;

                        _objClientFilter = PrepareListForPrinting();

                        _objUltimateStatusDeliveryCriteria.ScripFilter = _objClientFilter;
                        _objUltimateStatusDeliveryCriteria.ClientFilter = _objUltimateStatusDeliveryCriteria.OOWNCODE = _objClientFilter;
                    }
                }

                // With Selected Client checked the parent's current client is used. The
                // branch-checked blocks below run only when Selected Client is unchecked, so this
                // path wins whenever both boxes are ticked.
                if (chkSelectedClient.IsChecked == true)
                {
                    if (FormName == FormNameDefined.GlobalShares)
                    {
                        _objUltimateStatusDeliveryCriteria.EntireAccounts = 0;

                        if (_objUltimateStatusDeliveryCriteria.FormType == FormTypeName.NorimalClient || _objUltimateStatusDeliveryCriteria.FormType == FormTypeName.DetailedClient)
	                    {
		                    // In normal client zoom mode the focused parent row's ScripCode
		                    // narrows the scrip filter.
		                    if (_objUltimateStatusDeliveryCriteria.FormType == FormTypeName.NorimalClient && _UltimateDeliveryStatus._ZoomFlag == true)
	                        {
                                string SetZoomClientCode = string.Empty;
                                if (_UltimateDeliveryStatus.gridUltimateStatusDel != null)
                                {
                                    SetZoomClientCode = _UltimateDeliveryStatus.gridUltimateStatusDel.GetCellValue(_UltimateDeliveryStatus.dgvUltimateStatusDel.FocusedRowHandle, "ScripCode").ToString();
                                    _objUltimateStatusDeliveryCriteria.ScripFilter = SetZoomClientCode;
                                }
		                    }
                            // Appends ",BrCode;" to the parent's plain code so the service receives the
                            // same code,branch; form as a prepared list, on every OK click.
                            _objUltimateStatusDeliveryCriteria.ClientFilter = _objUltimateStatusDeliveryCriteria.OOWNCODE = _UltimateDeliveryStatus.objUltimateStatusDeliveryCriteria.OOWNCODE + "," + _objUltimateStatusDeliveryCriteria.BrCode + ";";
	                    }
	                    else if (_objUltimateStatusDeliveryCriteria.FormType == FormTypeName.Dealer)
	                    {
		                    // In dealer zoom mode the focused row's ClientCode and BrCode become
		                    // the client filter, and OOWNCODE serves as the scrip filter.
		                    if (_UltimateDeliveryStatus._ZoomFlag == true)
	                        {
                                string SetZoomClientCode = string.Empty;
                                string SetZoomBrCode = string.Empty;
                                if (_UltimateDeliveryStatus.gridUltimateStatusDel != null)
                                {
                                    SetZoomClientCode = _UltimateDeliveryStatus.gridUltimateStatusDel.GetCellValue(_UltimateDeliveryStatus.dgvUltimateStatusDel.FocusedRowHandle, "ClientCode").ToString();
                                    SetZoomBrCode = _UltimateDeliveryStatus.gridUltimateStatusDel.GetCellValue(_UltimateDeliveryStatus.dgvUltimateStatusDel.FocusedRowHandle, "BrCode").ToString();
                                    _objUltimateStatusDeliveryCriteria.ClientFilter = SetZoomClientCode + "," + SetZoomBrCode + ";";
                                }
		                    }
		                    _objUltimateStatusDeliveryCriteria.ScripFilter = _objUltimateStatusDeliveryCriteria.OOWNCODE;
	                    }
                    }
                }

                // Entire Accounts alone clears the filter that matters for the form type: client
                // codes for normal clients and the scrip filter for dealers.
                if ((chkEntireAccounts.IsChecked == true)&&(chkSelectedClient.IsChecked==false))
                {
                    if (FormName == FormNameDefined.GlobalShares)
                    {
                        _objUltimateStatusDeliveryCriteria.EntireAccounts = 1;

                        if (_objUltimateStatusDeliveryCriteria.FormType == FormTypeName.NorimalClient)
	                    {
		                    _objUltimateStatusDeliveryCriteria.ClientFilter = 
                            _objUltimateStatusDeliveryCriteria.OOWNCODE = 
                            string.Empty;
	                    }
                        else if (_objUltimateStatusDeliveryCriteria.FormType == FormTypeName.Dealer)
	                    {
		                    _objUltimateStatusDeliveryCriteria.ScripFilter = string.Empty;
	                    }
                    }
                }
            }
            else
            {
                ErrorWindow.Result mslResult = MessageHelper.Show(ValidateData(), "Invalid Data", MsgBoxBtnType.ButtonOk);
                if (mslResult == ErrorWindow.Result.Yes)
                    chkEntireAccounts.Focus();

                return;
            }

            // spNoOfCopies is read whatever the output; it is only enabled for outputs other than
            // the previews.
            if (FormName == FormNameDefined.GlobalShares)
                _objUltimateStatusDeliveryCriteria.NoOfCopies = Convert.ToInt32(spNoOfCopies.Value);

            // Every output except WINDOW PREVIEW goes through CallFile and the DOS file service,
            // which is why CreateFile never sees the window preview case.
            if (cboSendOutputto.Text.ToUpperInvariant() != "WINDOW PREVIEW")
                CallFile(_objClientFilter);
            else
                CallWindowPreview();
        }
        /// <summary>
        /// Picks the client-code argument for the DOS request. Selected Client uses the criteria's
        /// OOWNCODE, the prepared list needs at least one match, and Entire Accounts sends an empty
        /// string.
        /// </summary>
        void CallFile(string strClientCodes)
        {
            if (chkSelectedClient.IsChecked == true)
            {
                if (FormName == FormNameDefined.GlobalShares)
                    CallNotionalForDOS(_objUltimateStatusDeliveryCriteria.OOWNCODE);
            }
            else if (chkEntireAccounts.IsChecked == false)
            {
                // An empty prepared list means no account matched the range, UDS or code entry, so
                // the user is told and nothing is requested.
                if (strClientCodes != string.Empty)
                {
                    if (FormName == FormNameDefined.GlobalShares)
                    {
                        CallNotionalForDOS(strClientCodes);
                    }
                }
                else
                {
                    ErrorWindow.Result mslResult = MessageHelper.Show("No Details found.", "Invalid Data", MsgBoxBtnType.ButtonOk);
                    if (mslResult == ErrorWindow.Result.Yes)
                        chkEntireAccounts.Focus();
                }
            }
            else
            {
                CallNotionalForDOS(string.Empty);
            }
        }

        /// <summary>
        /// After a Yes it starts the report-name request; the completion handler closes the window
        /// and builds the report. The OK button is re-enabled as soon as this method returns, even
        /// while the request is still running.
        /// </summary>
        void CallWindowPreview()
        {
            ErrorWindow.Result mslResult = MessageHelper.Show("Do you want to open Window Preview?", "Confirmation", MsgBoxBtnType.ButtonYesNo);
            if (mslResult == ErrorWindow.Result.Yes)
            {
                biNotioanlPrint.IsBusy = true;
                objReport = ServiceFactory.CreateMyReportsClient();

                if (FormName == FormNameDefined.GlobalShares)
                {
                    // The window-preview service gets the mismatch flag inside the criteria,
                    // because only the criteria object is passed.
                    _objUltimateStatusDeliveryCriteria.Onlymismatch = tnOnlymismatch;
                    objReport.GetGlobalDelSharesReportNameCompleted += new EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs>(objReport_GetGlobalDelSharesReportNameCompleted);
                    objReport.GetGlobalDelSharesReportNameAsync(_objUltimateStatusDeliveryCriteria, null);
                }
            }

            navCrud.EnableButton(ButtonType.OK, true);
        }
        #endregion

        /// <summary>
        /// Runs from each check box's Loaded handler but acts only once alphabetical, range and UDS
        /// are all loaded, so the last of them to load disables the selection controls.
        /// </summary>
        private void DisabledAllControls()
        {
            if (chkAlphabeticalSelect != null && chkRange != null && chkUDS != null)
            {
                chkAlphabeticalSelect.IsEnabled = chkRange.IsEnabled = chkUDS.IsEnabled = butNameFrom.IsEnabled = butNameTo.IsEnabled = txtFrom.IsEnabled = txtTo.IsEnabled = false;
            }
        }

        /// <summary>
        /// IsTrue true means Entire Accounts is on. With Selected Client unchecked the selection
        /// controls take the opposite value, and with IsTrue false the code boxes follow the
        /// alphabetical box: unchecked enables them, checked disables them. With Selected Client
        /// checked every selection control simply takes IsTrue.
        /// </summary>
        private void EnabledControls(bool IsTrue)
        {
            if (chkAlphabeticalSelect != null)
            {
                if (chkSelectedClient.IsChecked == false)
                {
                    if (IsTrue == false)
                    {
                        if (chkAlphabeticalSelect.IsChecked == false)
                        {
                            txtTo.IsEnabled = txtFrom.IsEnabled = !IsTrue;
                        }
                        else
                        {
                            txtTo.IsEnabled = txtFrom.IsEnabled = IsTrue;
                        }
                    }
                    chkAlphabeticalSelect.IsEnabled = chkRange.IsEnabled = chkUDS.IsEnabled = butNameFrom.IsEnabled = butNameTo.IsEnabled = !IsTrue;
                }
                else
                {
                    chkAlphabeticalSelect.IsEnabled = chkRange.IsEnabled = chkUDS.IsEnabled = butNameFrom.IsEnabled = butNameTo.IsEnabled = txtFrom.IsEnabled = txtTo.IsEnabled = IsTrue;
                }
            }
        }

        /// <summary>
        /// Builds the search grid columns from parallel pipe-separated strings, one entry per
        /// column, and binds the client list sorted by name when one was loaded.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                frmSearch.Columns.Clear();
                SearchBox generator = new SearchBox();
                string columHeader = string.Empty;
                string lscolWidth = string.Empty;
                string lcColName = string.Empty;
                string lcAlignment = string.Empty;
                string lcAllowedUDS = string.Empty;
                string lcUDSEditable = string.Empty;

                // Range mode shows client or exchange columns. UDS mode adds a leading NSelect
                // column, the tick read by frmSearch_SearchDone. Form types other than normal and
                // group client get no headers.
                if (chkRange.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "Range Window";
                    if (_FormTypeName == FormTypeName.NorimalClient)
                        columHeader = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    if (_FormTypeName == FormTypeName.GroupClient)
                        columHeader = "Stock Exch Code|Stock Exchange Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";

                    lcColName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                    lscolWidth = "100|250|100|120|100|100|100|100";
                    lcAlignment = "C|C|C|C|C|C|C|C";
                }
                else if (chkUDS.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "UDS Window";

                    if (_FormTypeName == FormTypeName.NorimalClient)
                        columHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    if (_FormTypeName == FormTypeName.GroupClient)
                        columHeader = "Select|Stock Exch Code|Stock Exch Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";

                    lcColName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                    lscolWidth = "70|100|250|100|120|100|100|100|100";
                    lcAlignment = "K|C|C|C|C|C|C|C|C";
                }



                // Only the first flag is "Y" in the editable list; the same nine-entry allowed and
                // editable lists serve both layouts.
                lcAllowedUDS = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcUDSEditable = "Y|N|N|N|N|N|N|N|N";

                generator.Generate(columHeader, lcColName, lcAllowedUDS, lscolWidth, lcAlignment, lcUDSEditable, frmSearch.GridControl, "", false, "", "");
                // When the list was empty at construction the grid stays unbound here, and the
                // letter buttons fill it from the service instead.
                if (!IsClientListEmpty)
                    frmSearch.GridControl.ItemsSource = _listClients.OrderBy(p => p.FIBSACCT).ToList();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Dealer version of the grid: the rows are still getClientlisttable, with OOWNCODE shown
        /// as the scrip code and FIBSACCT as the scrip name.
        /// </summary>
        public void GridColumnGeneratorForScrip()
        {
            try
            {
                frmSearch.Columns.Clear();
                SearchBox generator = new SearchBox();
                string columHeader = string.Empty;
                string lscolWidth = string.Empty;
                string lcColName = string.Empty;
                string lcAlignment = string.Empty;
                string lcAllowedUDS = string.Empty;
                string lcUDSEditable = string.Empty;

                if (chkRange.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "Range Window";
                    columHeader = "Scrip Code|Scrip Name";

                    lcColName = "OOWNCODE|FIBSACCT";
                    lscolWidth = "100|250";
                    lcAlignment = "C|C";
                }
                else if (chkUDS.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "UDS Window";

                    columHeader = "Select|Scrip Code|Scrip Name";

                    lcColName = "NSelect|OOWNCODE|FIBSACCT";
                    lscolWidth = "70|100|250";
                    lcAlignment = "K|C|C";
                }
                lcAllowedUDS = "Y|Y|Y";
                lcUDSEditable = "Y|N|N";

                generator.Generate(columHeader, lcColName, lcAllowedUDS, lscolWidth, lcAlignment, lcUDSEditable, frmSearch.GridControl, "", false, "", "");
                if (!IsClientListEmpty)
                    frmSearch.GridControl.ItemsSource = _listClients.OrderBy(p => p.FIBSACCT).ToList();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Filters _listClients by the active selection mode and returns the matches as
        /// "code,branch" pairs. It returns an empty string for Entire Accounts, when nothing
        /// matches, or after a logged exception.
        /// </summary>
        string PrepareListForPrinting()
        {
            List<getClientlisttable> ListToPrint = new List<getClientlisttable>();
            string accName = string.Empty;
            string strStartClientName = string.Empty;
            string strEndClientName = string.Empty;

            try
            {
                if (chkEntireAccounts.IsChecked == false)
                {
                    if (chkAlphabeticalSelect.IsChecked == true)
                    {
                        // Inclusive name range compared with CompareTo. For From "B" and To "D",
                        // "BHATT" and "CHAN" match, but "DAVE" does not, because it sorts after
                        // "D".
                        if (chkRange.IsChecked == true)
                        {
                            strStartClientName = butNameFrom.Text;
                            strEndClientName = butNameTo.Text;
                            
                            ListToPrint = _listClients.Where(x => x.FIBSACCT.CompareTo(strStartClientName) >= 0 && x.FIBSACCT.CompareTo(strEndClientName) <= 0).ToList();
                        }
                        // In UDS mode this keeps clients whose trimmed code starts with any of the
                        // comma-separated entries in the typed text.
                        if (chkUDS.IsChecked == true)
                            ListToPrint = _listClients.Where(x => butNameFrom.Text.Split(',').Any(c => c.Trim() != string.Empty && x.OOWNCODE.Trim().StartsWith(c.Trim()))).ToList();
                    }
                    else
                    {
                        // Code mode: a "%" in From switches to a prefix match on trimmed codes,
                        // e.g. "A1%" keeps codes starting "A1" and ignores To. Otherwise it is an
                        // inclusive code range.
                        strStartClientName = txtFrom.Text;
                        strEndClientName = txtTo.Text;

                        if (strStartClientName.Contains("%"))
                        {
                            strStartClientName = strStartClientName.Replace("%", "");
                            ListToPrint = _listClients.Where(x => x.OOWNCODE.Trim().StartsWith(strStartClientName)).ToList();
                        }
                        else
                            ListToPrint = _listClients.Where(x => x.OOWNCODE.Trim().CompareTo(strStartClientName) >= 0 && x.OOWNCODE.Trim().CompareTo(strEndClientName) <= 0).ToList();
                    }

                    // Only a non-empty match list is converted, so the caller's empty-string test
                    // catches "no match".
                    if (ListToPrint.Count > 0)
                        if (FormName == FormNameDefined.GlobalShares)
                            accName = PrepareClinetBrCodeString(ListToPrint);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

            return accName;
        }

        /// <summary>
        /// Joins the codes with commas and drops the last comma; for example A01 and B02 give
        /// "A01,B02", and an empty list gives "".
        /// </summary>
        string PrepareClinetCodeString(List<getClientlisttable> _listSelectedClients)
        {
            string strClients = string.Empty;

            if (_listSelectedClients.Count > 0)
            {
                foreach (getClientlisttable item in _listSelectedClients)
                    strClients = strClients + string.Format("{0},", item.OOWNCODE);

                if (strClients.Length > 0)
                    strClients = strClients.Substring(0, strClients.Length - 1);
            }

            return strClients;
        }

        /// <summary>
        /// Writes "code,branch;" per client and removes the final semicolon. For example, A01/BR1
        /// and B02/BR2 give "A01,BR1;B02,BR2", unlike FormatUDSUltimate, which keeps the trailing
        /// semicolon.
        /// </summary>
        string PrepareClinetBrCodeString(List<getClientlisttable> _listSelectedClients)
        {
            string strClients = string.Empty;

            if (_listSelectedClients.Count > 0)
            {
                foreach (getClientlisttable item in _listSelectedClients)
                    strClients = strClients + string.Format("{0},{1};", item.OOWNCODE, item.BRCODE);

                if (strClients.Length > 0)
                    strClients = strClients.Substring(0, strClients.Length - 1);
            }

            return strClients;
        }

        /// <summary>
        /// To Validatge the user inputs made.
        /// </summary>
        /// <returns></returns>
        string ValidateData()
        {
            string strRetval = string.Empty;

            if (txtFileName.Text.Trim() == string.Empty)
                strRetval = "Enter File Name";

            string grpTextShow = string.Empty;

            // grpTextShow adds "Client" or "Scrip" to the messages according to the form type.
            if (_FormTypeName == FormTypeName.NorimalClient)
                grpTextShow = "Client";
            else if (_FormTypeName == FormTypeName.Dealer)
                grpTextShow = "Scrip";
            else if (_FormTypeName == FormTypeName.GroupClient)
                grpTextShow = "Client";

            if (chkEntireAccounts.IsChecked != true)
            {
                // Code mode needs both From and To; a null text counts the same as both being
                // empty.
                if (chkAlphabeticalSelect.IsChecked == false)
                {
                    if (txtFrom.Text != null && txtTo.Text != null)
                    {
                        if (txtFrom.Text.Trim() == string.Empty && txtTo.Text.Trim() == string.Empty)
                        {
                            strRetval = string.Format("Enter From {0} code & To {1} Code", grpTextShow, grpTextShow);
                            return strRetval;
                        }
                        if (txtFrom.Text.Trim() == string.Empty)
                        {
                            strRetval = string.Format("Enter From {0} code", grpTextShow);
                            return strRetval;
                        }
                        if (txtTo.Text.Trim() == string.Empty)
                        {
                            strRetval = string.Format("Enter To {0} Code", grpTextShow);
                            return strRetval;
                        }
                    }
                    else
                    {
                        strRetval = string.Format("Enter From {0} code & To {1} Code", grpTextShow, grpTextShow);
                        return strRetval;
                    }
                }
                else
                {
                    // Alphabetical range mode needs both name buttons filled.
                    if (chkRange.IsChecked == true)
                    {
                        if (butNameFrom.Text != null && butNameFrom.Text != null)
                        {
                            if (butNameFrom.Text.Trim() == string.Empty && butNameTo.Text.Trim() == string.Empty)
                            {
                                strRetval = string.Format("Enter From {0} name & To {1} name", grpTextShow, grpTextShow);
                                return strRetval;
                            }
                            if (butNameFrom.Text.Trim() == string.Empty)
                            {
                                strRetval = string.Format("Enter From {0} name", grpTextShow);
                                return strRetval;
                            }

                            if (butNameTo.Text.Trim() == string.Empty)
                            {
                                strRetval = string.Format("Enter To {0} name", grpTextShow);
                                return strRetval;
                            }
                        }
                        else
                        {
                            strRetval = string.Format("Enter From {0} name & To {1} name", grpTextShow, grpTextShow);
                            return strRetval;
                        }
                    }
                    else
                    {
                        // UDS mode needs at least one entry in the selection text.
                        if (chkUDS.IsChecked == true)
                        {
                            if (butNameFrom.Text != null)
                            {
                                if (butNameFrom.Text.Trim() == string.Empty)
                                {
                                    strRetval = string.Format("Enter UDS {0} code", grpTextShow);
                                    return strRetval;
                                }
                            }
                            else
                            {
                                strRetval = string.Format("Enter UDS {0} code", grpTextShow);
                                return strRetval;
                            }
                        }
                    }
                }
            }

            return strRetval;
        }

        #region Evetns from Services

        /// <summary>
        /// Detaches itself first, then either hands the zip name and bytes to CreateFile or, when
        /// ErrorHandle returns false, just restores the busy indicator and OK button.
        /// </summary>
        void objQuanevo_getGlobalDelSharesDosFileCompleted(object sender, getGlobalDelSharesDosFileCompletedEventArgs e)
        {
            this.objQuanevo.getGlobalDelSharesDosFileCompleted -= new EventHandler<getGlobalDelSharesDosFileCompletedEventArgs>(objQuanevo_getGlobalDelSharesDosFileCompleted);

            if (DeCompressor.ErrorHandle(e.Error,"",null,""))
                this.CreateFile(e.Result.ZipName, e.Result.ZipStream, "Global Delivery Status");
            else
            {
                biNotioanlPrint.IsBusy = false;
                navCrud.EnableButton(ButtonType.OK, true);
            }
        }

        /// <summary>
        /// Closes the dialog and detaches first, then downloads the named result, unzips it, and
        /// moves it to "&lt;name&gt;.xml" in the download folder before the report opens.
        /// </summary>
        void objReport_GetGlobalDelSharesReportNameCompleted(object sender, GetGlobalDelSharesReportNameCompletedEventArgs e)
        {
            base.Close();
            this.objReport.GetGlobalDelSharesReportNameCompleted -= new EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs>(objReport_GetGlobalDelSharesReportNameCompleted);
            biNotioanlPrint.IsBusy = false;
            navCrud.EnableButton(ButtonType.OK, true);

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                string fileName = string.Empty;
                clsZipFile ClsZipFileDelShares = null;

                fileName = e.Result;
                ClsZipFileDelShares = objReport.DownloadFile(fileName + ".xml");

                if (ClsZipFileDelShares != null)
                {
                    DeCompressor.UnZipFile(ClsZipFileDelShares, ".xml", false); //To Unzip the File

                    // The unzipped file is expected under the zip's name with ".xml" changed to
                    // ".zip", and it is renamed to the name the service returned plus ".xml".
                    System.IO.File.Move(bllBase.getDownloadPath() + ClsZipFileDelShares.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + fileName + ".xml");
                }

                // The report gets company details and the criteria values. The whole criteria
                // object is serialized and Base64-encoded into CustomeParameter, and the
                // parameters checked for null here are optional in the report layout.
                GlobalDeliverySharesRpt Report = new GlobalDeliverySharesRpt();

                Report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                Report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                Report.Parameters["CompanyAdd1"].Value = CurrentCompany.address1.Trim() + " " + CurrentCompany.address2.Trim();

                if (Report.Parameters["TxnDate"] != null)
                    Report.Parameters["TxnDate"].Value = _objUltimateStatusDeliveryCriteria.POADate.ToString("dd/MM/yyyy");

                // OpCriteria 0 prints "Group Level"; any other value prints "Product Level".
                if (_objUltimateStatusDeliveryCriteria.OpCriteria == 0)
                {
                    if (Report.Parameters["OutputCriteria"] != null)
                        Report.Parameters["OutputCriteria"].Value = "Group Level";
                }
                else
                {
                    if (Report.Parameters["OutputCriteria"] != null)
                        Report.Parameters["OutputCriteria"].Value = "Product Level";
                }

                if (Report.Parameters["FirmSelected"] != null)
                    Report.Parameters["FirmSelected"].Value = _objUltimateStatusDeliveryCriteria.FirmNumber;

                (Report.Parameters["CustomeParameter"]).Value = Convert.ToBase64String(Serialization.Server.Serialize(_objUltimateStatusDeliveryCriteria));
                Report.Parameters["lcFileName"].Value = fileName;

                Report.Parameters["OnlyMismatch"].Value = tnOnlymismatch == 1 ? "Y" : "N";

                // The report and the parent screen are handed to ReportModel; the result is not
                // kept in this class.
                new ReportModel(Report, _UltimateDeliveryStatus, null, true);
            }
        }

        /// <summary>
        /// Starts from a new empty list so a failed call leaves the grid empty and not null, and
        /// GetClientList then binds it and hides the loading panel.
        /// </summary>
        void objQuanevo_getGlobalDelSharesClListCompleted(object sender, getGlobalDelSharesClListCompletedEventArgs e)
        {
            this.objQuanevo.getGlobalDelSharesClListCompleted -= new EventHandler<getGlobalDelSharesClListCompletedEventArgs>(objQuanevo_getGlobalDelSharesClListCompleted);

            try
            {
                biNotioanlPrint.IsBusy = false;
                _listClients = new List<getClientlisttable>();

                if (DeCompressor.ErrorHandle(e.Error,"",null,""))
                    DeCompressor.Execute(e.Result, out _listClients, false);

                GetClientList();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unlike the handler above, it does not reset _listClients first, so after an error the
        /// previous list is bound again.
        /// </summary>
        void objQuanevo_getClientListCompleted(object sender, getClientListCompletedEventArgs e)
        {
            this.objQuanevo.getClientListCompleted -= new EventHandler<getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);
            
            try
            {
                biNotioanlPrint.IsBusy = false;

                if (DeCompressor.ErrorHandle(e.Error,"",null,""))
                    DeCompressor.Execute(e.Result, out _listClients, false);

                GetClientList();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Evetns from Services

        #region Controls Event

        /// <summary>
        /// The file name is editable only for FILE output, and the copy count is disabled for both
        /// preview outputs.
        /// </summary>
        private void cboSendOutputto_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtFileName.IsEnabled = (cboSendOutputto.Text.ToUpperInvariant() == "FILE" ? true : false);
            spNoOfCopies.IsEnabled = (!(cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW") &&
                    !(cboSendOutputto.Text.ToUpperInvariant() == "WINDOW PREVIEW")
                    ? true : false);
        }

        /// <summary>
        /// The space key toggles the output drop-down open and closed.
        /// </summary>
        private void cboSendOutputto_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (!cboSendOutputto.IsPopupOpen)
                    cboSendOutputto.IsPopupOpen = true;
                else
                    cboSendOutputto.IsPopupOpen = false;
            }
        }

        /// <summary>
        /// Captures the check box reference from the sender and detaches, so it runs only once for
        /// this box.
        /// </summary>
        private void chkAlphabeticalSelects_Loaded(object sender, RoutedEventArgs e)
        {
            chkAlphabeticalSelect = ((CheckEdit)sender);
            DisabledAllControls();
            chkAlphabeticalSelect.Loaded -= new RoutedEventHandler(chkAlphabeticalSelects_Loaded);
        }

        /// <summary>
        /// Switching to name selection clears every selection text, disables the code boxes, and
        /// enables the name buttons and the range and UDS boxes.
        /// </summary>
        void chkAlphabeticalSelects_Checked(object sender, RoutedEventArgs e)
        {
            txtTo.IsEnabled = txtFrom.IsEnabled = false;
            butNameFrom.Text = butNameTo.Text = txtFrom.Text = txtTo.Text = string.Empty;
            butNameFrom.IsEnabled = butNameTo.IsEnabled = chkRange.IsEnabled = chkUDS.IsEnabled = true;
        }

        /// <summary>
        /// Switching back to code selection clears only the name buttons and disables the name
        /// controls, so typed codes are kept.
        /// </summary>
        private void chkAlphabeticalSelects_Unchecked(object sender, RoutedEventArgs e)
        {
            txtTo.IsEnabled = txtFrom.IsEnabled = true;
            butNameFrom.Text = butNameTo.Text = string.Empty;
            butNameFrom.IsEnabled = butNameTo.IsEnabled = chkUDS.IsEnabled = chkRange.IsEnabled = false;
        }

        /// <summary>
        /// Range and UDS exclude each other. Checking Range unchecks UDS, and UDS's Unchecked
        /// handler then sets Range, which is already checked, so no further events fire.
        /// </summary>
        void chkRange_Checked(object sender, RoutedEventArgs e)
        {
            chkUDS.IsChecked = false;

            layItemTo.Visibility = Visibility.Visible;
            layItemFrom.Label = "From";
            butNameFrom.Text = butNameTo.Text = string.Empty;
            // Range names are read-only and can only be filled from the search window, which also
            // removes any UDS mask.
            butNameFrom.IsTextEditable = !(butNameFrom.IsReadOnly = true);
            butNameFrom.MaskType = DevExpress.Xpf.Editors.MaskType.None;
        }

        private void chkRange_Loaded(object sender, RoutedEventArgs e)
        {
            chkRange = ((CheckEdit)sender);
            DisabledAllControls();
            chkRange.Loaded -= new RoutedEventHandler(chkRange_Loaded);
        }

        /// <summary>
        /// Unchecking Range checks UDS, so one of the two modes always stays selected.
        /// </summary>
        private void chkRange_Unchecked(object sender, RoutedEventArgs e)
        {
            chkUDS.IsChecked = true;
        }

        private void chkUDS_Checked(object sender, RoutedEventArgs e)
        {
            chkRange.IsChecked = false;

            layItemTo.Visibility = Visibility.Collapsed;
            layItemFrom.Label = "Selection :";
            butNameFrom.Text = butNameTo.Text = string.Empty;

            // UDS text can be typed, limited by the mask to up to 300 upper-case letters, digits,
            // spaces and commas.
            butNameFrom.IsTextEditable = !(butNameFrom.IsReadOnly = false);

            butNameFrom.MaskType = MaskType.RegEx;
            butNameFrom.Mask = "[A-Z 0-9,]{0,300}";
        }

        private void chkUDS_Unchecked(object sender, RoutedEventArgs e)
        {
            chkRange.IsChecked = true;
        }

        /// <summary>
        /// Unlike the other Loaded handlers, this one stays attached, so it runs on every load of
        /// the UDS box.
        /// </summary>
        private void chkUDS_Loaded(object sender, RoutedEventArgs e)
        {
            chkUDS = ((CheckEdit)sender);
            DisabledAllControls();
        }

        /// <summary>
        /// To Show Search Window
        /// </summary>
        private void ShowSearch(bool RangeSelected)
        {
            // Records which endpoint a range pick fills, rebuilds the columns for the form type
            // (form types other than those three keep the old columns), and shows the search
            // window modally.
            IsRangeFromSelected = RangeSelected;

            if (_FormTypeName == FormTypeName.Dealer)
                GridColumnGeneratorForScrip();
            else if (_FormTypeName == FormTypeName.NorimalClient || _FormTypeName == FormTypeName.GroupClient)
                GridColumnGenerator();

            frmSearch.ShowDialog();
        }

        /// <summary>
        /// Passes true, so a range pick fills the From name and code.
        /// </summary>
        void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            this.ShowSearch(true);
        }

        /// <summary>
        /// Passes false, so a range pick fills the To name and code.
        /// </summary>
        private void ButtonInfo_Click_1(object sender, RoutedEventArgs e)
        {
            this.ShowSearch(false);
        }

        /// <summary>
        /// Checking the alphabetical box first runs its handler, which enables the name controls;
        /// EnabledControls(true) then disables the selection controls, and all entered texts are
        /// cleared.
        /// </summary>
        private void chkEntireAccounts_Checked(object sender, RoutedEventArgs e)
        {
            if (chkAlphabeticalSelect != null)
                chkAlphabeticalSelect.IsChecked = true;

            EnabledControls(true);
            txtTo.Text = 
                txtFrom.Text = 
                butNameTo.Text = 
                butNameFrom.Text = 
            string.Empty;
        }

        private void chkEntireAccounts_Unchecked(object sender, RoutedEventArgs e)
        {
            EnabledControls(false);
        }

        /// <summary>
        /// When clients exist, Entire Accounts starts disabled, because Selected Client is checked
        /// by default.
        /// </summary>
        private void chkEntireAccounts_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireAccounts = ((CheckEdit)sender);

            if (!IsClientListEmpty)
                chkEntireAccounts.IsEnabled = false;

            DisabledAllControls();
            chkEntireAccounts.Loaded -= new RoutedEventHandler(chkEntireAccounts_Loaded);
        }

        /// <summary>
        /// With clients, Entire Accounts is locked while Selected Client is checked. Without any
        /// clients, Entire Accounts is forced on instead. _listClients must be non-null here.
        /// </summary>
        private void chkSelectedClient_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireAccounts != null)
            {
                if (_listClients.Count > 0)
                    chkEntireAccounts.IsEnabled = false;
                else
                {
                    chkEntireAccounts.IsChecked = true;
                    EnabledControls(false);
                }
            }
        }

        /// <summary>
        /// Unchecking Selected Client frees Entire Accounts again.
        /// </summary>
        private void chkSelectedClient_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkEntireAccounts != null)
                chkEntireAccounts.IsEnabled = true;
        }

        /// <summary>
        /// Focus is queued on the dispatcher so the output combo gets it after the layout has
        /// finished loading.
        /// </summary>
        void layoutControl1_Loaded(object sender, RoutedEventArgs e)
        {
            base.Dispatcher.BeginInvoke(() =>
            {
                cboSendOutputto.Focus();
            });
        }

        #endregion Controls Event

        #region IDisposable Members

        /// <summary>
        /// Aborts any service call still in progress before detaching its handlers, so no
        /// completion handler runs against cleared fields. It then drops criteria, screen and
        /// control references and clears the content.
        /// </summary>
        public void Dispose()
        {
            if (objReport != null)
            {
                objReport.Abort();
                objReport.GetGlobalDelSharesReportNameCompleted -= new EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs>(objReport_GetGlobalDelSharesReportNameCompleted);
                objReport = null;
            }

            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getClientListCompleted -= new EventHandler<getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);
                objQuanevo.getGlobalDelSharesClListCompleted -= new EventHandler<getGlobalDelSharesClListCompletedEventArgs>(objQuanevo_getGlobalDelSharesClListCompleted);
                objQuanevo.getGlobalDelSharesDosFileCompleted -= new EventHandler<getGlobalDelSharesDosFileCompletedEventArgs>(objQuanevo_getGlobalDelSharesDosFileCompleted);
                objQuanevo = null;
            }

            this._listClients = null;
            this._objClientSpanMarginCriteria = null;
            this._objNotionalPrfLossFilterCriteria = null;
            this._objUltimateStatusDeliveryCriteria = null;

            this._UltimateDeliveryStatus = null;
            this._NotionalProfitLossDerScreen = null;
            this._TransactionsScreen = null;
            this._SpanMargin = null;


            if (chkEntireAccounts != null)
            {
                chkEntireAccounts.Checked -= new RoutedEventHandler(chkEntireAccounts_Checked);
                chkEntireAccounts.Unchecked -= new RoutedEventHandler(chkEntireAccounts_Unchecked);
                chkEntireAccounts.Loaded -= new RoutedEventHandler(chkEntireAccounts_Loaded);
                chkEntireAccounts = null;
            }

            if (chkUDS != null)
            {
                chkUDS.Checked -= new RoutedEventHandler(chkUDS_Checked);
                chkUDS.Unchecked -= new RoutedEventHandler(chkUDS_Unchecked);
                chkUDS.Loaded -= new RoutedEventHandler(chkUDS_Loaded);
                chkUDS = null;
            }
            // The range box's handlers are detached here, and its field is cleared with the other
            // check boxes below.
            if (chkRange != null)
            {
                chkRange.Checked -= new RoutedEventHandler(chkRange_Checked);
                chkRange.Unchecked -= new RoutedEventHandler(chkRange_Unchecked);
                chkRange.Loaded -= new RoutedEventHandler(chkRange_Loaded);
            }

            if (cboSendOutputto != null)
            {
                cboSendOutputto.SelectedIndexChanged -= new RoutedEventHandler(cboSendOutputto_SelectedIndexChanged);
                cboSendOutputto.KeyDown -= new System.Windows.Input.KeyEventHandler(cboSendOutputto_KeyDown);
            }
            cboSendOutputto.ItemsSource = null;

            cboSendOutputto = null;


            if (chkAlphabeticalSelect != null)
            {
                chkAlphabeticalSelect.Checked -= new RoutedEventHandler(chkAlphabeticalSelects_Checked);
                chkAlphabeticalSelect.Loaded -= new RoutedEventHandler(chkAlphabeticalSelects_Loaded);
                chkAlphabeticalSelect.Unchecked -= new RoutedEventHandler(chkAlphabeticalSelects_Unchecked);
            }

            if (chkSelectedClient != null)
            {
                chkSelectedClient.Checked -= new RoutedEventHandler(chkSelectedClient_Checked);
                chkSelectedClient.Unchecked -= new RoutedEventHandler(chkSelectedClient_Unchecked);
            }


            // The search window's handlers are detached before the reference is dropped, but the
            // window itself is not closed here.
            if (frmSearch != null)
            {
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }

            layoutControl1.Loaded -= new RoutedEventHandler(layoutControl1_Loaded);

            this.chkAlphabeticalSelect = null;
            this.chkRange = null;
            this.chkUDS = null;
            this.chkEntireAccounts = null;
            this.frmSearch = null;
            this.txtFileName = null;
            this.txtFrom = null;
            this.txtFromClientCode = null;
            this.txtTo = null;
            this.txtToClientCode = null;
            this.layGroupRangeUDS = null;
            this.layItemFrom = null;
            this.layItemTo = null;
            this.layoutControl1 = null;
            this.layoutGroup1 = null;
            this.layoutGroup11 = null;
            this.layoutGroup12 = null;
            this.layoutGroup3 = null;
            this.layoutGroup6 = null;
            this.layoutItem1 = null;
            this.layoutItem18 = null;
            this.layoutItem19 = null;
            this.layoutItem2 = null;
            this.layoutItem22 = null;
            this.layoutItem23 = null;
            this.layoutItem3 = null;
            this.layoutItem5 = null;
            this.LayoutRoot = null;

            this.DataContext = null;
            this.Content = null;
        }
        #endregion
    }
}
