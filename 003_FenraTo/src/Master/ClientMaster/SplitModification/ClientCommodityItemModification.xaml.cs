/*
 * Lets a user find a client, either by typing a code or by picking one in a search popup, and
 * shows that client's name, code, terminal, UCC category, UCC subcategory, commodity subcategory
 * and a grid of commodity items with Y/N flags. In edit mode the user can change the flags and
 * subcategories and save them back through the master service. The constructor starts the async
 * lookups that fill the combo boxes, locks the view, wires the crud toolbar callbacks and search
 * events, and asks the addon service whether Save is allowed. The crud Edit callback sets
 * CurrCRUDState, Save checks loList and sends the record built by Assign, and a successful save
 * relocks the view and fetches the client again. Service calls are async, so fields are filled
 * only when their reply arrives.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;

namespace FenraTo.Master.ClientMaster.SplitModification
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    public partial class ClientCommodityItemModification : BaseControl, IBaseControl
    {
        #region Declaration

        /// <summary>
        /// One search popup instance serves every search. Its events are wired once in the
        /// constructor, and closing it only hides it.
        /// </summary>
        private LDSearchWindow gcSearch = new LDSearchWindow();
        /// <summary>
        /// Each request replaces this with a new client: FillDetails, the search radio buttons,
        /// Save and FetchingRecord all do so. Dispose therefore aborts and detaches only the client
        /// created last.
        /// </summary>
        private MasterServiceClient loWebSrv = null;
        /// <summary>
        /// Created on the first CheckRole call and pointed at the application's current URL.
        /// </summary>
        private AddonServiceClient _AddonProxy = null;
        App app = (App)Application.Current;
        /// <summary>
        /// EditFunc sets this to "Updated" and CancelFunc sets it to "Cancel". A successful save
        /// clears it. Assign sends its first character as the user action, so "Updated" is sent as
        /// "U".
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Set to true when the lookup comes from the typed code through the OK button. In that
        /// case FetchingRecord shows "Client Code not Found" for a missing client and does not
        /// touch the grid. A successful header fetch resets it to false.
        /// </summary>
        bool loClientCodeCheck = false;
        /// <summary>
        /// Holds the grid rows from the last non-empty fetch and is the grid's ItemsSource, so flag
        /// edits made in the grid are what the Save check reads.
        /// </summary>
        List<modclientcommitemModificationgrd> loList = new List<modclientcommitemModificationgrd>();

        /// <summary>
        /// Gives the host the control that should receive focus first, which is the typed client
        /// code box.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return txtClientcode; }
        }

        /// <summary>
        /// UCC subcategory rows from the master details reply. They also feed the UCC subcategory
        /// combo, and Assign reads csubcatcode from the selected row.
        /// </summary>
        List<ClientUccSubCategoryMasterSC> _uccsubcat = new List<ClientUccSubCategoryMasterSC>();
        /// <summary>
        /// Stays false until the role reply's first element converts to true. Save refuses to run
        /// while it is false.
        /// </summary>
        bool lSaveEnable = false;
        #endregion Declaration
        #region Constructor

        /// <summary>
        /// The order matters. The lookup requests go out first, the fields and grid are locked, the
        /// crud callbacks are registered before the role reply can call crud.SetEnable, and then
        /// the role check is sent.
        /// </summary>
        public ClientCommodityItemModification(string OptionType)
        {
            InitializeComponent();
            // Only sends requests. The combos fill later, in the completion handlers.
            FillDetails();
            TextReadOnly(true);
            grVwCommodityDetails.AllowEditing = false;
            grVwCommodityDetails.IsRowCellMenuEnabled = false;
            CrudNavigation();

            // Wired once here. Later searches reuse the same popup and these handlers.
            gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
            gcSearch.Closed += new EventHandler(gcSearch_Closed);

            ShortCutBind();
            // The reply to this async call enables or disables Save. Until it arrives lSaveEnable
            // stays false.
            CheckRole();
        }

        #endregion Constructor
        #region IBaseControl Members

        public string GetTitle()
        {
            return "Client Commodity Item Modification";
        }
        #endregion

        #region IDisposable Members

        /// <summary>
        /// Aborts both service clients and detaches their handlers, then clears the bindings, text
        /// and masks of the controls and drops the references to them. The control cannot be used
        /// afterwards.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                // Detaching the handlers stops the aborted client from holding a reference back to
                // this control.
                loWebSrv.getSearchMasterCompleted -= new EventHandler<getSearchMasterCompletedEventArgs>(mClient_getSearchMasterCompleted);
                loWebSrv.GetClientCommItemUpdateCompleted -= new EventHandler<GetClientCommItemUpdateCompletedEventArgs>(loWebSrv_GetClientCommItemUpdateCompleted);
                loWebSrv.getMasterDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
                loWebSrv.getOtherDetailsMasterCompleted -= new EventHandler<getOtherDetailsMasterCompletedEventArgs>(_MasterProxy_getOtherDetailsMasterCompleted);
                loWebSrv = null;
            }

            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }

            if (_uccsubcat != null)
            {
                _uccsubcat = null;
            }

            if (cbcSubCategoryComm != null)
            {
                cbcSubCategoryComm.DataContext = null;
                cbcSubCategoryComm.ItemsSource = null;
                cbcSubCategoryComm.DisplayMember = null;
                cbcSubCategoryComm.ValueMember = null;
                cbcSubCategoryComm = null;
            }

            if (cbcUccCategory != null)
            {
                cbcUccCategory.DataContext = null;
                cbcUccCategory.ItemsSource = null;
                cbcUccCategory.DisplayMember = null;
                cbcUccCategory.ValueMember = null;
                cbcUccCategory = null;
            }

            if (cbcUccSubCat != null)
            {
                cbcUccSubCat.DataContext = null;
                cbcUccSubCat.ItemsSource = null;
                cbcUccSubCat.DisplayMember = null;
                cbcUccSubCat.ValueMember = null;
                cbcUccSubCat = null;
            }
            if (crud != null)
            {
                crud = null;
            }
            // The grid's summaries, source and columns are cleared here, while the reference still
            // exists. The same field is nulled a few steps later.
            if (gridCommodityDetails != null)
            {
                gridCommodityDetails.DataContext = null;
                gridCommodityDetails.TotalSummary.Clear();
                gridCommodityDetails.GroupSummary.Clear();
                gridCommodityDetails.ItemsSource = null;
                gridCommodityDetails.Columns.Clear();
            }
            if (grVwCommodityDetails != null)
            {
                grVwCommodityDetails = null;
            }
            if (gridCommodityDetails != null)
            {
                gridCommodityDetails = null;
            }
            if (txtClientcode != null)
            {
                txtClientcode.Text = null;
                txtClientcode.Mask = null;
                txtClientcode.EditValue = null;
                txtClientcode = null;
            }
            if (txtclname != null)
            {
                txtclname.Text = null;
                txtclname.Mask = null;
                txtclname.EditValue = null;
                txtclname = null;
            }
            if (txtcode != null)
            {
                txtcode.Text = null;
                txtcode.Mask = null;
                txtcode.EditValue = null;
                txtcode = null;
            }
            if (txtterminal != null)
            {
                txtterminal.Text = null;
                txtterminal.Mask = null;
                txtterminal.EditValue = null;
                txtterminal = null;
            }
            if (lytBtns != null)
            {
                lytBtns.Children.Clear();
                lytBtns.Header = null;
                lytBtns = null;
            }
            // A chained assignment that nulls all three grid column fields at once.
            cExchange = cCommosityItemname = ccommFlag = null;
            CurrCRUDState = null;
            gcSearch = null;
            if (LayoutRoot != null)
            {
                LayoutRoot.DataContext = null;
                LayoutRoot.Children.Clear();
                LayoutRoot = null;
            }
            if (laysubcatncdx != null)
            {
                laysubcatncdx.Label = null;
                laysubcatncdx.Content = null;
                laysubcatncdx = null;
            }
            if (layUCCCate != null)
            {
                layUCCCate.Label = null;
                layUCCCate.Content = null;
                layUCCCate = null;
            }
            navCrudOK = null;
        }
        #endregion

        #region Event

        /// <summary>
        /// Detaches itself first, so each CheckRole call handles one reply. If there is an error it
        /// is shown. Otherwise the first result element is converted to bool and drives both
        /// lSaveEnable and the Save button. A null or empty result leaves Save refused.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                if (e.Result != null && e.Result.Count > 0)
                {
                    lSaveEnable = Convert.ToBoolean(e.Result[0]);
                    crud.SetEnable(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
                }
            }
        }

        /// <summary>
        /// Reads fixed positions 30 and 43 of the decompressed container list. The category rows
        /// are reduced to one per description and sorted by description. For example, the
        /// descriptions B, A, B become A, B. Description is both the display and the value, which
        /// is why FetchingRecord can select a category by setting Text.
        /// </summary>
        void mClient_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)//Used to get the UCC category & UCC sub category
        {
            List<ListContainer> _listcontainer = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out _listcontainer, false, "", ""))
                {
                    List<ClientUccCategoryMasterSC> _client = DeCompressor.Execute<List<ClientUccCategoryMasterSC>>(_listcontainer[30].ListItem, "");
                    List<ClientUccCategoryMasterSC> upd_client = _client.GroupBy(p => p.CUccCategoryDesc).Select(g => g.First()).OrderBy(s => s.CUccCategoryDesc).ToList();
                    cbcUccCategory.ItemsSource = upd_client;
                    cbcUccCategory.DisplayMember = "CUccCategoryDesc";
                    cbcUccCategory.ValueMember = "CUccCategoryDesc";
                    // The subcategory list is kept in the field as well as bound, and nothing
                    // filters it by the chosen category.
                    _uccsubcat = DeCompressor.Execute<List<ClientUccSubCategoryMasterSC>>(_listcontainer[43].ListItem, "");
                    cbcUccSubCat.ItemsSource = _uccsubcat;//sub Category details
                }
            }
        }

        /// <summary>
        /// Binds the lookup list at container position 4 to the commodity subcategory combo. Str2
        /// is shown, and Str1 is the value that Assign sends as lcCommodityCategory. FetchingRecord
        /// sets this combo by EditValue, so the stored value must match an Str1.
        /// </summary>
        void _MasterProxy_getOtherDetailsMasterCompleted(object sender, getOtherDetailsMasterCompletedEventArgs e)
        {
            List<ListContainer> listContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out listContainer, false, "", ""))
                {
                    List<getRiskProfileMaster> _getRiskemp = DeCompressor.Execute<List<getRiskProfileMaster>>(listContainer[0].ListItem, "");
                    List<tblld> _getlookupsubcategory = DeCompressor.Execute<List<tblld>>(listContainer[4].ListItem, "");
                    cbcSubCategoryComm.DisplayMember = "Str2";
                    cbcSubCategoryComm.ValueMember = "Str1";
                    cbcSubCategoryComm.ItemsSource = _getlookupsubcategory;
                }
            }
        }

        /// <summary>
        /// Detaches itself, clears the popup grid and hides its loading panel before it binds the
        /// new rows. Exceptions are logged and turn off the form's loading flag.
        /// </summary>
        void mClient_getSearchMasterCompleted(object sender, getSearchMasterCompletedEventArgs e)
        {
            try
            {
                loWebSrv.getSearchMasterCompleted -= new EventHandler<getSearchMasterCompletedEventArgs>(mClient_getSearchMasterCompleted);
                gcSearch.GridControl.ItemsSource = "";

                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getClientlisttable> _promotersummary = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out _promotersummary))
                {
                    // The "No Data Found" message appears only when the popup grid still has a
                    // focused row and the result is empty. In every other case an empty list is
                    // simply bound with no message.
                    if (gcSearch.GridControl.GetFocusedRow() != null)
                    {
                        if (_promotersummary.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            this.gcSearch.GridControl.ShowLoadingPanel = false;
                            gcSearch.ItemsSource = "";
                            return;
                        }
                    }
                    gcSearch.ItemsSource = _promotersummary;
                }
            }
            catch (Exception err)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the loading flag and detaches itself. On success it shows the message, returns
        /// the form to view mode and fetches the client again so the grid shows the stored flags.
        /// It then locks the grid, clears CurrCRUDState and commits the crud transaction. On error
        /// it cancels the transaction instead.
        /// </summary>
        void loWebSrv_GetClientCommItemUpdateCompleted(object sender, GetClientCommItemUpdateCompletedEventArgs e)
        {
            this.IsLoading = false;
            loWebSrv.GetClientCommItemUpdateCompleted -= new EventHandler<GetClientCommItemUpdateCompletedEventArgs>(loWebSrv_GetClientCommItemUpdateCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                MessageHelper.Show("Record Updated Successfully", txtClientcode.Text);
                this.IsLoading = false;
                txtclname.IsEnabled = true;
                txtcode.IsEnabled = true;
                txtterminal.IsEnabled = true;
                TextReadOnly(true);
                txtClientcode.IsEnabled = true;
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                // Uses txtcode rather than txtClientcode, because every successful fetch empties
                // txtClientcode.
                FetchingRecord(null, txtcode.Text);
                // Relocks the flag column that MaskSetting opened during edit.
                gridCommodityDetails.Columns["cFlag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                gridReadOnly();// to introduce commodity item details in read only Mode after updation.
                grVwCommodityDetails.AllowEditing = false; // to make the grvwcommodity items to non editable after row updation

                CurrCRUDState = string.Empty;
                crud.CommitTransaction();
            }
            else
            {
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// Rebuilds the popup's columns before each ShowDialog, so every search starts with the
        /// same layout.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                GridColumnGenerator();//grid generator
                gcSearch.ShowDialog();
            }
            catch (Exception w)
            {
                LDErrorWriter.WriteToErrorLog(w.Message, w.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Acts only when the popup reports completion and the selected row is a
        /// getClientlisttable. It copies the three header values at once, then fetches the full
        /// record using the OOWNCODE of the focused row. loClientCodeCheck is not changed here, so
        /// after a successful earlier fetch it is false and the grid loads.
        /// </summary>
        void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    getClientlisttable _getpromotersummary = gcSearch.GridControl.SelectedItem as getClientlisttable;

                    if (_getpromotersummary != null)
                    {
                        txtcode.Text = _getpromotersummary.OOWNCODE;
                        txtclname.Text = _getpromotersummary.FIBSACCT;
                        txtterminal.Text = _getpromotersummary.CTERMCODE;

                        string VstrclientCode = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, "OOWNCODE");
                        FetchingRecord(null, VstrclientCode);

                        gcSearch.Hide();
                        completedWork = false;
                        return;
                    }
                }
            }
            catch (Exception c)
            {
                LDErrorWriter.WriteToErrorLog(c.Message, c.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The checked radio button's text is the search mode, and "All" is sent as "Refresh". Each
        /// click creates a new master client and sends the search with fixed numeric arguments.
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string cRadioButtonContent = ((ContentControl)sender).Content.ToString();
                int nMenuId = 58;
                if (cRadioButtonContent == "All")
                {
                    cRadioButtonContent = "Refresh";
                }
                loWebSrv = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                loWebSrv.getSearchMasterCompleted += new EventHandler<getSearchMasterCompletedEventArgs>(mClient_getSearchMasterCompleted);
                loWebSrv.getSearchMasterAsync(nMenuId, cRadioButtonContent, 1385, "", null);
            }
            catch (Exception w)
            {
                LDErrorWriter.WriteToErrorLog(w.Message, w.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Hides the popup instead of closing it, so the next search can show the same instance
        /// again.
        /// </summary>
        void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                gcSearch.Hide();
            }
            catch (Exception q)
            {
                LDErrorWriter.WriteToErrorLog(q.Message, q.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Locks every grid column, then MaskSetting reopens only the flag column with a Y/N
        /// editor. The header text boxes and the OK button are disabled. TextReadOnly(false)
        /// enables all three combos, so the lines that keep the UCC category locked must come after
        /// it. The UCC subcategory and commodity subcategory stay editable.
        /// </summary>
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)//clik edit button
        {
            try
            {
                gridReadOnly();//this section is used to introduce all commodity items in read only mode initially
                // Queued on the dispatcher, so the focus change runs after the current handler
                // finishes. The null check covers a queued call that runs after Dispose.
                this.Dispatcher.BeginInvoke(() =>
                {
                    if (txtClientcode != null) txtClientcode.Focus();

                });
                TextReadOnly(false);
                this.IsLoading = false;
                txtClientcode.IsEnabled = false;
                navCrudOK.IsEnabled = false;
                txtclname.IsEnabled = false;
                txtcode.IsEnabled = false;
                txtterminal.IsEnabled = false;
                MaskSetting("");
                cbcUccCategory.IsEnabled = false;//made readonly based on bl factor 11/04/2016
                cbcUccCategory.IsReadOnly = true;//made readonly based on bl factor 11/04/2016
                cbcUccSubCat.IsEnabled = true;
                cbcUccSubCat.IsReadOnly = false;
                cbcSubCategoryComm.IsEnabled = true;
                cbcSubCategoryComm.IsReadOnly = false;
                grVwCommodityDetails.AllowEditing = false;
            }
            catch (Exception z)
            {
                LDErrorWriter.WriteToErrorLog(z.Message, z.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Works in three stages. It checks the role, then blocks restricted commodities for the
        /// Farmers/FPOs subcategory, then sends the record from Assign asynchronously. Both
        /// refusals cancel the crud transaction so the toolbar leaves save state.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                if (lSaveEnable == true)
                {
                    // Counts the rows whose trimmed flag is exactly "Y" and whose trimmed item
                    // matches one of the ten names. The match is case-sensitive. For example, a
                    // row GOLD with flag "Y " counts, GOLD with "N" does not, and "Gold" with "Y"
                    // does not. If a row has a null flag or item, Trim throws and the catch logs
                    // it.
                    Int32 count = loList.Where(p => p.cFlag.Trim().Equals("Y") &&
                                                 ((p.cCommitem.Trim().Equals("CRUDE OIL")) ||
                                                     (p.cCommitem.Trim().Equals("NATURAL GAS")) ||
                                                     (p.cCommitem.Trim().Equals("ALUMINIUM")) ||
                                                     (p.cCommitem.Trim().Equals("BRASS")) ||
                                                     (p.cCommitem.Trim().Equals("COPPER")) ||
                                                     (p.cCommitem.Trim().Equals("LEAD")) ||
                                                     (p.cCommitem.Trim().Equals("NICKEL")) ||
                                                     (p.cCommitem.Trim().Equals("ZINC")) ||
                                                     (p.cCommitem.Trim().Equals("GOLD")) ||
                                                     (p.cCommitem.Trim().Equals("SILVER"))

                                                  )).Count();

                    // The commodity rule applies only when the combo's displayed text is exactly
                    // "Farmers/FPOs".
                    if (count > 0 && cbcSubCategoryComm.DisplayText == "Farmers/FPOs")
                    {
                        MessageHelper.Show("CRUDE OIL,NATURAL GAS,ALUMINIUM,BRASS,COPPER,LEAD,NICKEL,ZINC,GOLD,SILVER, these Commodity Items are not allowed for category" +
                                            " " + " Farmers/FPOs", "Message");
                        crud.CancelTransaction();
                        return;
                    }

                    // The completion handler clears this loading flag. So does the catch, if
                    // sending fails.
                    this.IsLoading = true;
                    loWebSrv = ServiceFactory.CreateMasterClient();
                    loWebSrv.GetClientCommItemUpdateCompleted += new EventHandler<GetClientCommItemUpdateCompletedEventArgs>(loWebSrv_GetClientCommItemUpdateCompleted);
                    loWebSrv.GetClientCommItemUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
                }
                else
                {
                    MessageHelper.Show("You do not have rights to Access this Option", "Client Modification");
                    crud.CancelTransaction();
                    return;
                }
            }
            catch (Exception w)
            {
                this.IsLoading = false;
                LDErrorWriter.WriteToErrorLog(w.Message, w.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void navCrudOK_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            loClientCodeCheck = true;
            if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);

            else
            {
                FetchingRecord(null, txtClientcode.Text);
            }
        }
        #endregion

        #region Method

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Creates the addon client only once, but attaches the handler on every call. The handler
        /// detaches itself when the reply comes. The option id requested here matches the id on the
        /// Save row in ShortCutBind.
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress endpointAddress = new System.ServiceModel.EndpointAddress((app.Current_Url));
                _AddonProxy.Endpoint.Address = endpointAddress;
            }

            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("COMMIDITYITEMMOD", "", "", null);
        }

        /// <summary>
        /// Sends two requests on the same client. Their replies are handled independently and in no
        /// fixed order, and each fills its own combos.
        /// </summary>
        public void FillDetails()/*This method is used to load UCC category, UCC sub category and commodity sub category for UI*/
        {
            loWebSrv = ServiceFactory.CreateMasterClient();
            loWebSrv.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);//category,sub category and uccclientcategory
            loWebSrv.getMasterDetailsAsync(32, "");
            loWebSrv.getOtherDetailsMasterCompleted += new EventHandler<getOtherDetailsMasterCompletedEventArgs>(_MasterProxy_getOtherDetailsMasterCompleted);
            loWebSrv.getOtherDetailsMasterAsync(null);
        }

        /// <summary>
        /// Builds the update record from the header text, the three combo selections and the
        /// visible grid rows. If the UCC category or commodity subcategory has no selection, the
        /// cast gives null and reading a property from it throws. The catch then clears the loading
        /// flag, shows the message and returns null.
        /// </summary>
        private modclientcommitemModificationgrd Assign()
        {
            try
            {
                string _subcatdesc = string.Empty;
                string _clientname = this.txtclname.Text;
                string _clientcode = this.txtcode.Text;//instead of navccode writing child code into master table
                string _terminal = this.txtterminal.Text;
                string _uccclientcategory = ((ClientUccCategoryMasterSC)cbcUccCategory.SelectedItem).CUccCategoryDesc;
                // The UCC subcategory is optional. If the combo's text is blank, csubcatdesc is
                // sent empty. Otherwise the code of the selected row is sent.
                if (!string.IsNullOrWhiteSpace(cbcUccSubCat.Text))
                {
                    _subcatdesc = ((ClientUccSubCategoryMasterSC)cbcUccSubCat.SelectedItem).csubcatcode;
                }
                string _CommodityCategory = ((tblld)cbcSubCategoryComm.SelectedItem).Str1;
                string _commoditydetails = string.Empty;

                // Rows are read by visible handle, so grouped, filtered or hidden rows change what
                // gets sent. Each row becomes "exchange~item~flag~|". Example: two rows give
                // "CALTATRA~GOLD~Y~|NCDEX~GUAR~N~|".
                for (int i = 0; i <= gridCommodityDetails.VisibleRowCount - 1; i++)
                {
                    _commoditydetails = _commoditydetails + gridCommodityDetails.GetCellValue(i, "cExchangecode") + "~"
                                              + gridCommodityDetails.GetCellValue(i, "cCommitem") + "~"
                                              + gridCommodityDetails.GetCellValue(i, "cFlag") + "~" + "|";
                }

                // icuseraction takes the first letter of CurrCRUDState, for example "U" from
                // "Updated".
                modclientcommitemModificationgrd _modclientcommitemmodification = new modclientcommitemModificationgrd()
                {
                    icfirmnumber = CurrentCompany.Firmnumber,
                    CLIENTNAME = _clientname,
                    CLIENTCODE = _clientcode,
                    CTERMINAL = _terminal,
                    Uccclientcategory = _uccclientcategory,
                    csubcatdesc = _subcatdesc,
                    lcCommodityCategory = _CommodityCategory,
                    icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                    lcCommItemUpdate = _commoditydetails,
                };

                return _modclientcommitemmodification;
            }
            catch (Exception e)
            {
                this.IsLoading = false;
                MessageHelper.Show(e.Message);
                return null;
            }

        }

        /// <summary>
        /// This method is used to introduce commodity Item details read only
        /// </summary>
        public void gridReadOnly()
        {
            // Locks every column. MaskSetting then opens cFlag alone, which is the order
            // btnBasic_EditClick follows.
            for (int i = 0; i <= gridCommodityDetails.Columns.Count - 1; i++)
            {
                gridCommodityDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
        }

        /// <summary>
        /// Gives the flag column a Y/N combo editor with AutoComplete and allows editing that
        /// column. It acts only when vColumnName is blank, and the one call here passes an empty
        /// string.
        /// </summary>
        private void MaskSetting(String vColumnName = "")
        {
            List<modclientcommitemModificationgrd> loa = new List<modclientcommitemModificationgrd>();
            loa.Add(new modclientcommitemModificationgrd() { cFlag = "Y" });
            loa.Add(new modclientcommitemModificationgrd() { cFlag = "N" });

            // A new editor settings object is built on each call, so repeated edits do not share
            // state.
            ComboBoxEditSettings dv = new ComboBoxEditSettings();
            dv.DisplayMember = "cFlag";
            dv.ValueMember = "cFlag";
            dv.ItemsSource = loa;
            dv.AutoComplete = true;

            if (string.IsNullOrWhiteSpace(vColumnName))
            {
                gridCommodityDetails.Columns["cFlag"].EditSettings = dv;
                gridCommodityDetails.Columns["cFlag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
        }

        /// <summary>
        /// Applies the same read-only value to the three text boxes and three combos. The combos
        /// are also disabled whenever they are read-only. The text boxes' IsEnabled is left to the
        /// callers.
        /// </summary>
        public void TextReadOnly(bool vIsReadOnly) //This method is used to introduce readonly property on all the widgets in the modification window
        {
            txtclname.IsReadOnly = vIsReadOnly;
            txtcode.IsReadOnly = vIsReadOnly;
            txtterminal.IsReadOnly = vIsReadOnly;
            cbcUccCategory.IsReadOnly = vIsReadOnly;
            cbcUccSubCat.IsReadOnly = vIsReadOnly;
            cbcSubCategoryComm.IsReadOnly = vIsReadOnly;
            if (vIsReadOnly)
            {
                cbcUccCategory.IsEnabled = false;
                cbcUccSubCat.IsEnabled = false;
                cbcSubCategoryComm.IsEnabled = false;
            }
            else
            {
                cbcUccCategory.IsEnabled = true;
                cbcUccSubCat.IsEnabled = true;
                cbcSubCategoryComm.IsEnabled = true;
            }
        }

        /// <summary>
        /// Each pipe-separated string lists one entry per column, in the same order as the field
        /// names. With the visible flags given, only the first column, Client Code, is shown, and
        /// the rest stay bound but hidden.
        /// </summary>
        private void GridColumnGenerator() //grid generator is used to search the client code in UI
        {
            try
            {
                gcSearch.Columns.Clear();//clearing grid columns
                SearchBox function = new SearchBox();
                string captionGenwithseperator = string.Empty;
                string cWidthGenwithSeperator = string.Empty;
                string alignGenwithseperator = string.Empty;
                string columnGenwithseperator = string.Empty;
                string readOnlyGenwithseperator = string.Empty;
                string visible = string.Empty;

                captionGenwithseperator = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                columnGenwithseperator = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                cWidthGenwithSeperator = "100|250|100|120|100|100|100|100";
                alignGenwithseperator = "C|C|C|C|C|C|C|C";
                readOnlyGenwithseperator = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                visible = "Y|N|N|N|N|N|N|N|N";
                function.Generate(captionGenwithseperator, columnGenwithseperator, readOnlyGenwithseperator, cWidthGenwithSeperator,
                alignGenwithseperator, visible, gcSearch.GridControl, "", false, "", "");
            }
            catch (Exception e)
            {
                LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Creates a new client and sends the lookup by record number and client code. The reply
        /// carries the header at container position 0 and the commodity rows at position 1. If a
        /// header is found, the form fills from the first row, the typed code is cleared and
        /// loClientCodeCheck is reset. The grid is then loaded only when that flag is false. If
        /// there are no rows, every field and the grid are cleared instead.
        /// </summary>
        public void FetchingRecord(Int32? nRecordNo, String cclientcode)
        {
            try
            {
                this.IsLoading = true;
                loWebSrv = ServiceFactory.CreateMasterClient();
                // A new lambda is attached to each new client, so each fetch handles only its own
                // reply.
                loWebSrv.GetClientMastClientCommompleted += (src, e) =>
                {
                    List<ListContainer> listContainer = new List<ListContainer>();
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out listContainer, true, "", ""))
                    {
                        List<modclientcommitemModification> lModifictaionList = DeCompressor.Execute<List<modclientcommitemModification>>(listContainer[0].ListItem, "");
                        if (lModifictaionList != null && lModifictaionList.Count > 0)
                        {
                            this.txtclname.Text = lModifictaionList.FirstOrDefault().CLIENTNAME;
                            this.txtcode.Text = lModifictaionList.FirstOrDefault().CLIENTCODE;
                            this.txtterminal.Text = lModifictaionList.FirstOrDefault().CTERMINAL;
                            // The category is selected by Text because the category combo uses the
                            // description for both display and value.
                            this.cbcUccCategory.Text = lModifictaionList.FirstOrDefault().Uccclientcategory;
                            this.cbcUccSubCat.EditValue = lModifictaionList.FirstOrDefault().csubcatdesc;
                            this.cbcSubCategoryComm.EditValue = lModifictaionList.FirstOrDefault().csubcatdesccSubCategoryCommodity;
                            this.txtClientcode.Text = string.Empty; //after searching cleint details, clearing the clientcode
                            loClientCodeCheck = false;
                        }
                        else
                        {
                            // For example, if a typed code is not found, the flag stays true, the
                            // message is shown, and the grid-loading step below is skipped.
                            if (loClientCodeCheck)
                                MessageHelper.Show("Client Code not Found ", "Message Box", txtClientcode);
                        }
                        List<modclientcommitemModificationgrd> lModifictaionListComm = DeCompressor.Execute<List<modclientcommitemModificationgrd>>(listContainer[1].ListItem, "");
                        if (!loClientCodeCheck)
                        {
                            if (lModifictaionListComm.Count > 0)
                            {
                                // The list becomes the grid source, which lets the Save check see
                                // flag edits made in the grid.
                                loList = DeCompressor.Execute<List<modclientcommitemModificationgrd>>(listContainer[1].ListItem, "");
                                this.gridCommodityDetails.ItemsSource = loList;
                            }
                            else
                            {
                                txtClientcode.Text = ""; txtclname.Text = ""; txtcode.Text = ""; txtterminal.Text = ""; cbcUccCategory.Text = ""; cbcUccSubCat.Text = "";
                                cbcSubCategoryComm.Text = ""; this.gridCommodityDetails.ItemsSource = null;
                            }
                        }
                    }
                    // Sits outside the success branch, so the loading flag clears even when the
                    // reply has an error.
                    this.IsLoading = false;
                };
                loWebSrv.GetClientMastClientCommIdAsync(nRecordNo, false, cclientcode, null);
            }
            catch (Exception w)
            {
                LDErrorWriter.WriteToErrorLog(w.Message, w.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Registers the callbacks that the crud toolbar invokes, and each one returns true.
        /// EditFunc sets CurrCRUDState before it runs the edit logic, so a later Save sends "U".
        /// CancelFunc sets "Cancel" and returns the form to view mode with all grid columns locked.
        /// </summary>
        private void CrudNavigation()//crud navigation
        {
            this._CurrCRUDControl = crud;
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                btnBasic_SearchClick(null, null);
                return true;
            };
            crud.SaveFunc = () =>
            {
                btnBasic_SaveClick(null, null);
                return true;
            };
            crud.CancelFunc = () =>
            {
                CurrCRUDState = "Cancel";
                this.IsLoading = false;
                txtclname.IsEnabled = false;
                txtcode.IsEnabled = false;
                txtterminal.IsEnabled = false;
                TextReadOnly(true);
                // Turns off grid editing and the row cell menu, matching the state the constructor
                // sets up.
                grVwCommodityDetails.AllowEditing = false;
                grVwCommodityDetails.IsRowCellMenuEnabled = false;
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                // Queued so that focus reaches the client code box after the cancel processing has
                // finished.
                this.Dispatcher.BeginInvoke(() =>
                {
                    if (txtClientcode != null) txtClientcode.Focus();
                });
                for (int i = 0; i <= gridCommodityDetails.Columns.Count - 1; i++)
                {
                    gridCommodityDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Fills the shortcut help grid with the four toolbar actions and their keys. The Save row
        /// carries the same option id that CheckRole sends.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> loa = new List<tbllds>();
            loa.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data" });
            loa.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "COMMIDITYITEMMOD" }); // this is the popup option menu ID
            loa.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            loa.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(loa, true);
        }
        #endregion
    }
}
