/*
 * Maintains option-writer brokerage masters: a header with code, description, default flag and
 * minimum brokerage, plus a grid of slab rows whose end values chain up to MAXLIMITRS. The CRUD
 * control's delegates set CurrCRUDState and call the button handlers. Every read goes through
 * GetOptionWriterBrokerageViewAsync on a new service client, and the completion handler branches
 * on the UserState string to bind the header, lookup, pager or browse grid. A save needs
 * ValidateControls to run before Assign, because validation builds the lcBrokdetail string that
 * Assign sends. The grid handlers act only in the Inserted or Updated state, and all of them edit
 * loBrowse22, the collection bound to the grid.
 */
using Model;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using FenraTo.Master;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Printing;
using TalteTra;
using DevExpress.Xpf.Editors;
using System.Reflection;
using DevExpress.XtraEditors.DXErrorProvider;
using DevExpress.Xpf.Bars;

namespace FenraTo.Master.BrokerageMaster
{
    public partial class OptionWriterBrokerage : BaseControl, IBaseControl
    {
        /// <summary>
        /// Print-options window built by btnPrnt_Click. dxBillPrint_Closed resets it to null, so
        /// Dispose only detaches from a window that is still open.
        /// </summary>
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Print settings. The OK handler replaces this with the PrintOptionsSC instance that
        /// raised the event, and Function_chkCriteria reads copies, file name and output index from
        /// it.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Slab rows bound to GrConOpWrBrok. Loads replace the whole collection, so the row-adding
        /// and row-removing code always goes through this field rather than a saved reference,
        /// keeping edits on the collection the grid actually shows.
        /// </summary>
        ObservableCollection<GetOptionWriterBrokerageDetails> loBrowse22 = new ObservableCollection<GetOptionWriterBrokerageDetails>();

        /// <summary>
        /// Browse or Excel window. It is recreated for each browse or export, and the view and
        /// browse completion handlers write to whichever instance the field holds when the reply
        /// arrives.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        BillPrintOption usrReportOptionWriterBrokerage = null;
        /// <summary>
        /// End value that closes the slab chain. ValidateControls requires the last slab to end
        /// exactly here, and reaching it stops new rows from being added. CreateRow and addRowItem
        /// reject any end above it.
        /// </summary>
        private double MAXLIMITRS = 9999999.99;
        /// <summary>
        /// Record position used by paging. The pager, the lookup selection and the double-click
        /// search all set it, but they use different bases: the lookup stores a zero-based list
        /// index, while the other two store the server's row number.
        /// </summary>
        int? ln_RecNo = 1;
        int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count from the last non-search view reply (e.vCount). A Normal reply passes
        /// it to myPager.InitializePager.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Firm number and financial year are copied from CurrentCompany when the control loads,
        /// and Assign puts them into every update request.
        /// </summary>
        string lcFirmumber = string.Empty;
        string lcFinancialYear = "";
        /// <summary>
        /// Slab detail string rebuilt by ValidateControls: one "~"-separated group per grid row,
        /// each ending in "|". Assign sends whatever this holds at that moment.
        /// </summary>
        string lcBrokdetail = string.Empty;
        /// <summary>
        /// Maximum slab rate from the third reply container. The value 0 turns off the cap check in
        /// ValidateControls.
        /// </summary>
        double lnMaxBrokAllowed = 0;
        string lcBrokCode = string.Empty;
        bool llNewRow = false;
        /// <summary>
        /// Header rows from the most recent view reply. FillRecords reuses them for Browse or Excel
        /// when there is more than one row.
        /// </summary>
        public List<GetOptionWriterBrokerage> loOptionWriterBrok;
        /// <summary>
        /// Current action: "Inserted", "Updated", "Deleted" or "Print". Assign sends its first
        /// letter as the user action, and the grid editing handlers do nothing unless it is
        /// Inserted or Updated.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Clients are created fresh for each request, and these fields keep only the latest one.
        /// Dispose can therefore abort and detach only that client.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient mClient = null;
        FenraTo.ReportDataProxy.MyServiceClient mDos = null;
        /// <summary>
        /// Context-menu items for grid cells. Add and Edit put them on the row-cell menu; Cancel
        /// and a successful save take them off again.
        /// </summary>
        BarButtonItem addRowItem = new BarButtonItem() { Content = "Add Record", Name = "addRowItem" };
        BarButtonItem deleteRowItem = new BarButtonItem() { Content = "Delete", Name = "deleteRowItem" };
        /// <summary>
        /// Role-button list from the last view reply. It is applied to the CRUD control again after
        /// each save.
        /// </summary>
        List<string> RolesDet = new List<string>();

        /// <summary>
        /// The order matters: ClearControls seeds the grid with a starter slab,
        /// FillRecords("Normal") then asks for the first record (its reply replaces the header and
        /// slabs when data exists), and CrudAction finally wires the toolbar delegates.
        /// </summary>
        public OptionWriterBrokerage()
        {
            this.AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            ShortCutBind();
            ClearControls();
            FillRecords("Normal",false,"");
            CrudAction();
        }

        /// <summary>
        /// Each delegate returns true once its handler has been called. Add, Edit, Delete and Print
        /// set CurrCRUDState before calling their handler, because the handler, the grid events and
        /// Assign all read that state.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.control = ctxtBrokCode;
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                this.btnAdd_Click(null, null);
                return true;
            };

            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                this.btnEdit_Click(null, null);
                return true;
            };

            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                this.btnDelete_Click(null, null);
                return true;
            };

            // The CRUD control's result for validation is ValidateControls' result. That call also
            // builds lcBrokdetail, which a later SaveFunc call sends through Assign.
            crud.ValidateFunc = () =>
            {
                return this.ValidateControls();
            };

            crud.SaveFunc = () =>
            {
                this.btnSave_Click(null, null);
                return true;
            };

            crud.PrintFunc = () =>
            {
                CurrCRUDState = "Print";
                this.btnPrnt_Click(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                this.btnExcel_Click(null, null);
                return true;
            };

            crud.SearchFunc = () =>
            {
                this.btnFind_Click(null, null);
                return true;
            };

            crud.BrowseFunc = () =>
            {
                this.btnBrws_Click(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel drops the grid context-menu items, reloads the first record with a Normal
            // fill, locks the controls again and puts the pager back on record 1.
            crud.CancelFunc = () =>
            {
                grVwOpWrBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwOpWrBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                FillRecords("Normal",false,"");
                EnableDisableControls(true);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                return true;
            };

        }
        /// <summary>
        /// Setting the base flag asks BaseControl to show the shortcut list that ShortCutBind
        /// filled.
        /// </summary>
        void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }
        private void LayoutRoot_KeyUp(object sender, KeyEventArgs e)
        {
        }

        /// <summary>
        /// Runs when a row in the browse window is double-clicked. It takes that row's BROKCODE and
        /// requests the record as a search (record 0, search flag true, UserState "Search"). The
        /// inline handler then binds the header and slabs and moves the pager to the row's number.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            this.TabControl.SelectedIndex = 0;
            int SelectRecord = 0;
            string lcOowncode = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "BROKCODE"));

            mClient = ServiceFactory.CreateMasterClient();
            // This lambda is attached to a client created just above and is never detached.
            // Because every call makes a new client, handlers do not pile up on a single client.
            mClient.GetOptionWriterBrokerageViewCompleted += (src, ex) =>
            {
                var Error = ex.Error;
                var Result = ex.Result;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                List<ListContainer> loRetVal;
                // ErrorHandle has to accept the error before the result is unpacked. If either
                // step fails, nothing is bound, but the loading indicators are still cleared
                // below.
                if (DeCompressor.ErrorHandle(Error) && DeCompressor.Execute<List<ListContainer>>(Result, out loRetVal))
                {
                    List<GetOptionWriterMaxBrokAllowed> loMaxBroksAllowed = DeCompressor.Execute<List<GetOptionWriterMaxBrokAllowed>>(loRetVal[2].ListItem);
                    loOptionWriterBrok = DeCompressor.Execute<List<GetOptionWriterBrokerage>>(loRetVal[0].ListItem);
                    if (ex.UserState.Equals("Search"))
                    {
                        // This assumes the search returned at least one header row. The checkbox
                        // is set by hand from BROKDEFAULT being "Y".
                        LayoutRoot.DataContext = loOptionWriterBrok[0];
                        if (loOptionWriterBrok[0].BROKDEFAULT == "Y")
                        {
                            chkSetDefault.IsChecked = true;
                        }
                        else
                        {
                            chkSetDefault.IsChecked = false;
                        }

                        SelectRecord = loOptionWriterBrok[0].NROWNUMBER;
                        CurrentRecordNumber = loOptionWriterBrok[0].NROWNUMBER;
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                        GrConOpWrBrok.ItemsSource = DeCompressor.Execute<List<GetOptionWriterBrokerageDetails>>(loRetVal[1].ListItem);
                        List<GetOptionWriterBrokerageDetails> loResult = DeCompressor.Execute<List<GetOptionWriterBrokerageDetails>>(loRetVal[1].ListItem);
                        // The slabs are wrapped in an ObservableCollection and stored in
                        // loBrowse22, so the later add-row and delete-row handlers change the
                        // collection that is bound to the grid.
                        ObservableCollection<GetOptionWriterBrokerageDetails> loInsUdsp = new ObservableCollection<GetOptionWriterBrokerageDetails>(loResult);
                        loBrowse22 = loInsUdsp;
                        GrConOpWrBrok.ItemsSource = loBrowse22;
                        ln_RecNo = SelectRecord;
                    }
                }
                this.IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            };
            string lcCalledFor = "Search";
            // A blank code sends no request, so the loading flags set by btnBrws_Click stay as
            // they are.
            if (lcOowncode != string.Empty)
            {
                mClient.GetOptionWriterBrokerageViewAsync(0, false, true, lcOowncode, lcCalledFor);
            }
        }

        /// <summary>
        /// These values are captured on Loaded rather than in the constructor. Assign reads them,
        /// so a save made before the control loads would send empty strings.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {

            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        /// <summary>
        /// Resets the header and puts a single starter slab in the grid: start 0.01, end 0, rate 0,
        /// type Rs. Column 3 gets a combo editor limited to "%" and "Rs.". Any exception is shown
        /// as a "01~" message instead of being thrown.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                ctxtBrokCode.Text = "";
                ctxtBrokDescription.Text = "";
                chkSetDefault.IsChecked = false;
                ntxtMinBrokerage.Text = "";
                GrConOpWrBrok.ItemsSource = null;
                loBrowse22.Clear();
                // The starter row has an end of 0, so CreateRow and the add-row menu refuse to add
                // a second row until a real end value is typed in.
                loBrowse22.Add(new GetOptionWriterBrokerageDetails { STARTS = 0.01, ENDRS = 0, BROKRATE=0, BROKRS="Rs." });
                List<GetNormalBrokRs> loBrokRS = new List<GetNormalBrokRs>();
                loBrokRS.Add(new GetNormalBrokRs { STR1 = "%" });
                loBrokRS.Add(new GetNormalBrokRs { STR1 = "Rs." });
                ComboBoxEditSettings it1 = new ComboBoxEditSettings();
                it1.ItemsSource = loBrokRS;
                it1.DisplayMember = "STR1";
                it1.ValueMember = "STR1";
                it1.ImmediatePopup = true;
                it1.AutoComplete = true;
                GrConOpWrBrok.Columns[3].EditSettings = it1;
                // ItemsSource was set to null above and is rebound here after loBrowse22 has been
                // refilled.
                GrConOpWrBrok.ItemsSource = loBrowse22;
                GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["Endrs"];
            }

            catch (Exception _Excep)
            {
                MessageHelper.Show("01~Error Description : " + _Excep.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
        void btnAdd_Click(object sender, AppControls.BasicButtonArgs e)
        {

            // The handlers are detached before being attached again on every Add or Edit, so
            // repeated Add or Edit does not stack them on the same BarButtonItem.
            this.addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            this.deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            this.addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            this.deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            // The items go on the row-cell menu of this view. Cancel and a successful save remove
            // them.
            grVwOpWrBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwOpWrBrok.RowCellMenuCustomizations.Add(deleteRowItem);

            // The pager is disabled during entry so that paging cannot load another record over
            // the form being typed.
            myPager.IsEnabled = false;
            lkpBrokCode.Visibility = Visibility.Collapsed;
            ctxtBrokCode.Visibility = Visibility.Visible;
            // ClearControls runs before EnableDisableControls(false) so that the blank header and
            // starter slab are the ones opened for input.
            ClearControls();
            EnableDisableControls(false);
            ctxtBrokCode.Focus();
        }

        /// <summary>
        /// Refuses to edit when no record is bound: it commits the CRUD transaction, shows a
        /// message and returns. Otherwise it rewires the menu items, rebuilds the Rs./% combo and
        /// opens the form for input.
        /// </summary>
        void btnEdit_Click(object sender, AppControls.BasicButtonArgs e)
        {

            if (this.LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result loMsgRes = MessageHelper.Show("No Detail Found for Editing.", "No Data"); crud.CommitTransaction(); ctxtBrokCode.Focus(); return;
            }

            this.addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            this.deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            this.addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            this.deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            grVwOpWrBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwOpWrBrok.RowCellMenuCustomizations.Add(deleteRowItem);

            ComboBoxEditSettings it1 = new ComboBoxEditSettings();
            List<GetOptionWriterBrokRs> loBrokRS = new List<GetOptionWriterBrokRs>();
            loBrokRS.Add(new GetOptionWriterBrokRs { STR1 = "%" });
            loBrokRS.Add(new GetOptionWriterBrokRs { STR1 = "Rs." });
            it1.ImmediatePopup = true;
            it1.AutoComplete = true;
            it1.ItemsSource = loBrokRS;
            it1.DisplayMember = "STR1";
            it1.ValueMember = "STR1";
            GrConOpWrBrok.Columns[3].EditSettings = it1;

            myPager.IsEnabled = false;
            lkpBrokCode.Visibility = Visibility.Collapsed;
            ctxtBrokCode.Visibility = Visibility.Visible;
            EnableDisableControls(false);
            // This has to follow EnableDisableControls(false), which makes the code box editable.
            // The code stays locked during Edit and focus moves to the description.
            ctxtBrokCode.IsReadOnly = true;
            ctxtBrokDescription.Focus();
        }

        /// <summary>
        /// Sends the bound record with state "Deleted", so the user action is "D". The shared
        /// completion handler then reloads the first record. Assign sends whatever lcBrokdetail was
        /// last built.
        /// </summary>
        void btnDelete_Click(object sender, AppControls.BasicButtonArgs e)
        {
            if (this.LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result loMsgRes = MessageHelper.Show("No Detail Found for Deletion", "No Data"); crud.CommitTransaction(); ctxtBrokCode.Focus(); return;
            }
            this.IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetOptionWriterBrokerageUpdateCompleted += mClient_GetOptionWriterBrokerageUpdateCompleted;
            mClient.GetOptionWriterBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState));
        }

        /// <summary>
        /// Swaps the code text box for the lookup, starts the lookup with the current code and
        /// loads every code with a Search fill. The lookup's PopupClosed handler loads the code
        /// that is picked.
        /// </summary>
        void btnFind_Click(object sender, AppControls.BasicButtonArgs e)
        {
            if (this.LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result loMsgRes = MessageHelper.Show("No Detail Found", "No Data"); crud.CommitTransaction(); ctxtBrokCode.Focus(); return;
            }
            EnableDisableControls(true);
            ctxtBrokCode.Visibility = Visibility.Collapsed;
            lkpBrokCode.Visibility = Visibility.Visible;
            lkpBrokCode.Text = ctxtBrokCode.Text;
            FillRecords("Search",false,"");

        }

        /// <summary>
        /// Opens the browse window and asks for browse rows. GenerateBrowseWindow replaces
        /// mSearchBox with its own instance again, so Open and the loading panel apply to that
        /// instance, and that one receives the reply.
        /// </summary>
        void btnBrws_Click(object sender, AppControls.BasicButtonArgs e)
        {
            if (this.LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result loMsgRes = MessageHelper.Show("No Detail Found", "No Data"); crud.CommitTransaction(); ctxtBrokCode.Focus(); return;
            }
            this.IsLoading = true;
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
            GenerateBrowseWindow("Browse");
            mSearchBox.Open(true);
            mSearchBox.GridControl.ShowLoadingPanel = true;
            
            BrowseRecords("Browse");
        }

        /// <summary>
        /// Sends the header and lcBrokdetail with the current state, Inserted or Updated. The
        /// completion handler detaches itself from this client once the reply arrives.
        /// </summary>
        void btnSave_Click(object sender, AppControls.BasicButtonArgs e)
        {
            this.IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetOptionWriterBrokerageUpdateCompleted += mClient_GetOptionWriterBrokerageUpdateCompleted;
            mClient.GetOptionWriterBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState));
        }

        /// <summary>
        /// On error the pager is enabled again and the CRUD transaction is cancelled, which leaves
        /// the form in edit mode. On success the user sees, for example, "Record Inserted
        /// Successfully", the menu items are removed, the controls are locked and the role buttons
        /// are applied again.
        /// </summary>
        void mClient_GetOptionWriterBrokerageUpdateCompleted(object sender, GetOptionWriterBrokerageUpdateCompletedEventArgs e)
        {
            mClient.GetOptionWriterBrokerageUpdateCompleted -= mClient_GetOptionWriterBrokerageUpdateCompleted;
            if (e.Error != null)
            {
                this.IsLoading = false;
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
            }
            else
            {
                this.IsLoading = false;
                MessageHelper.Show("Record " + CurrCRUDState + " Successfully", CurrCRUDState + " Successfully");
                grVwOpWrBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwOpWrBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                // Only a delete reloads; after insert or update the saved values stay on screen.
                // The Normal fill resets the pager to the first record.
                if (CurrCRUDState.ToString() == "Deleted")
                {
                    FillRecords("Normal",false,"");
                }
                EnableDisableControls(true);
                myPager.IsEnabled = true;
                Helper.RoleButton(crud,RolesDet);
            }
        }

        /// <summary>
        /// Builds the print-options dialog for this report: PDF and e-mail outputs are removed,
        /// brokerage From/To combos are shown and unrelated filters are hidden. The dialog opens
        /// only after the header list comes back and fills both combos, so a failed reply shows no
        /// dialog.
        /// </summary>
        void btnPrnt_Click(object sender, AppControls.BasicButtonArgs e)
        {
            bool SearchRecord = true;
            bool lcFetch = false;
            usrReportOptionWriterBrokerage = new BillPrintOption(" ");
            usrReportOptionWriterBrokerage.Loaded += (Src, ex) =>
            {
                usrReportOptionWriterBrokerage.ccboOutput.ItemsSource = (usrReportOptionWriterBrokerage.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };
            usrReportOptionWriterBrokerage.OkClickEvent += new EventHandler(usrReportOptionWriterBrokerage_OkClickEvent);
            dxWindow = new BaseDXWindow
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.Slide,
                Title = "Option Writer Brokerage Master Report",
                Content = usrReportOptionWriterBrokerage,
                _CurrActionControl = usrReportOptionWriterBrokerage.navPrintOk
            };
            dxWindow.Closed += dxBillPrint_Closed;
            // Index 2 matches "Window Preview" in the output mapping used by the OK handler.
            usrReportOptionWriterBrokerage.ccboOutput.SelectedIndex = 2;
            usrReportOptionWriterBrokerage.ctxtFilename.Text = "OPTBROK";
            usrReportOptionWriterBrokerage.lytGrpClient.Visibility = Visibility.Visible;
            usrReportOptionWriterBrokerage.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
            usrReportOptionWriterBrokerage.lytItemEntAcc.Visibility = Visibility.Visible;
            usrReportOptionWriterBrokerage.lytItemEntAcc.Label = " Entire Brokerage Code";
            usrReportOptionWriterBrokerage.lytitmBrokageA.Visibility = Visibility.Visible;
            usrReportOptionWriterBrokerage.lytitmBrokageB.Visibility = Visibility.Visible;
            usrReportOptionWriterBrokerage.cboBrokA.Visibility = Visibility.Visible;
            usrReportOptionWriterBrokerage.cboBrokB.Visibility = Visibility.Visible;
            usrReportOptionWriterBrokerage.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytAlphaTo.Visibility = Visibility.Collapsed;
            usrReportOptionWriterBrokerage.layoutItem12.Visibility = Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytClientRange.Visibility = Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytClientUds.Visibility = Visibility.Collapsed;
            usrReportOptionWriterBrokerage.ctxtUdsSel.Visibility = Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytAccountTo.Visibility = Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytGrpCompany.Visibility = Visibility.Collapsed;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetOptionWriterBrokerageViewCompleted += (src, ex) =>
            {
                var Error = ex.Error;
                var Result = ex.Result;
                List<ListContainer> loRetVal;

                if (DeCompressor.ErrorHandle(Error) && DeCompressor.Execute<List<ListContainer>>(Result, out loRetVal))
                {

                    usrReportOptionWriterBrokerage.cboBrokA.ItemsSource = DeCompressor.Execute<List<GetOptionWriterBrokerage>>(loRetVal[0].ListItem);
                    usrReportOptionWriterBrokerage.cboBrokB.ItemsSource = DeCompressor.Execute<List<GetOptionWriterBrokerage>>(loRetVal[0].ListItem);
                    usrReportOptionWriterBrokerage.cboBrokA.ValueMember = "BROKCODE";
                    usrReportOptionWriterBrokerage.cboBrokA.DisplayMember = "BROKCODE";
                    usrReportOptionWriterBrokerage.cboBrokB.ValueMember = "BROKCODE";
                    usrReportOptionWriterBrokerage.cboBrokB.DisplayMember = "BROKCODE";
                    usrReportOptionWriterBrokerage.cboBrokA.SelectedIndex = 0;
                    usrReportOptionWriterBrokerage.cboBrokB.SelectedIndex = 0;
                    dxWindow.ShowDialog();
                }
            };
            // No record number, code or UserState is sent. The reply fills both combos from the
            // first container, and the first code is selected in each.
            mClient.GetOptionWriterBrokerageViewAsync(new int?(), SearchRecord, lcFetch, "");

        }

        /// <summary>
        /// Puts focus on the output combo through DelayedExecute, which waits until the dialog is
        /// on screen.
        /// </summary>
        void dxBillPrint_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() =>
            {
                usrReportOptionWriterBrokerage.ccboOutput.Focus();
            });
        }
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// Unless "entire" is checked, both the From and the To brokerage codes must be filled in.
        /// Before closing, the window's content is detached, and the output index is turned into a
        /// mode: 0 Printer, 1 File, 2 Window Preview, 3 Dos Preview, any other value an empty
        /// string.
        /// </summary>
        void usrReportOptionWriterBrokerage_OkClickEvent(object sender, EventArgs e)
        {
            string lcFilters = string.Empty;
            string lcCriteria = string.Empty;
            string lcErrMsg = string.Empty;
            if (!(bool)usrReportOptionWriterBrokerage.chkEntAcc.IsChecked && (usrReportOptionWriterBrokerage.cboBrokA.Text.Trim()== string.Empty || usrReportOptionWriterBrokerage.cboBrokB.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
            }
            else
            {
                _PrintOptionsSC = (PrintOptionsSC)sender;
                dxWindow.Content = null; 
                dxWindow.Close();
                _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
                if (_PrintOptionsSC.PrintOption != null)
                {
                    Function_chkCriteria();
                }
                else MessageHelper.Show("Output Type not Selected");
            }
        }

        /// <summary>
        /// The alpha range is added to the filter only when the report is not in alpha order.
        /// Copies are read only for Printer or File; every other mode uses 1. The last argument
        /// comes back as UserState, and the completion handler branches on it.
        /// </summary>
        public void Function_chkCriteria()
        {
            this.IsLoading = true;
            string lcFilters = string.Empty;

            if (!_PrintOptionsSC.IsReportOrderAlpha)
            {
                lcFilters = _PrintOptionsSC.AlphaSelFrom + "|" + _PrintOptionsSC.AlphaSelTo;
            }

            int lnNoofCopies = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosOptionWriterBrokerageCompleted += mDos_GetDosOptionWriterBrokerageCompleted;
            mDos.GetDosOptionWriterBrokerageAsync(lcFilters, _PrintOptionsSC.cFileName, lnNoofCopies, _PrintOptionsSC.OutputIndex, "","", _PrintOptionsSC.PrintOption);
        }
        


        /// <summary>
        /// The handler detaches itself first. Window Preview continues only if ErrorHandle accepts
        /// the error. The other modes are checked separately, and an unknown mode does nothing.
        /// </summary>
        void mDos_GetDosOptionWriterBrokerageCompleted(object sender, ReportDataProxy.GetDosOptionWriterBrokerageCompletedEventArgs e)
        {
        mDos.GetDosOptionWriterBrokerageCompleted -= mDos_GetDosOptionWriterBrokerageCompleted;
            this.IsLoading = false;
            
            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error))
            {
                string lcFilters = string.Empty;
                if (!(bool)usrReportOptionWriterBrokerage.chkEntAcc.IsChecked)
                {
                    // The report filter is "From|To" built from the combos, or empty when the
                    // entire range is chosen.
                    lcFilters = usrReportOptionWriterBrokerage.cboBrokA.Text + "|" + usrReportOptionWriterBrokerage.cboBrokB.Text;
                }
                DeCompressor.UnZipFile(e.Result, ".xml");
                FenraTo.Web.Reports.OptionWriterBrokerageReport _Report = new FenraTo.Web.Reports.OptionWriterBrokerageReport();
                _Report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                _Report.Parameters["pcTelnoFen"].Visible = false;
                _Report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                _Report.Parameters["lcFinancialYear"].Visible = false;
                _Report.Parameters["lcFilterString"].Visible = false;
                _Report.Parameters["lcFilterString"].Value = lcFilters;
                // The report reads the unzipped XML named after the zip without its extension; for
                // example, "OPTBROK.zip" becomes "OPTBROK".
                _Report.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(_Report, this);
            }
            
            else if (e.UserState.Equals("Dos Preview") || e.UserState.Equals("File") || e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Output codes passed to PrintFactory: File is 2, Printer is 1, and Dos
                    // Preview is 4.
                    int ex = (e.UserState.Equals("File") ? 2 : (e.UserState.Equals("Printer") ? 1 : 4));
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, ex, null);
                }
            }
        }

        /// <summary>
        /// Builds a document preview from the model, creates the document before the preview is
        /// shown, and opens it in a new tab.
        /// </summary>
        void PrintReport(ReportPreviewModel model)
        {
            var preview = new DocumentPreview();
            preview.Model = model;
            model.CreateDocument();

            AddTabItem(preview, string.Format("Option Writer Brokerage Master Report"));
        }
        /// <summary>
        /// Creates a new browse window with eight columns. Headers, widths, types, field names and
        /// flags are all matched by position. Browse shows the default flag as an NBROKDEFAULT
        /// column of type K with a four-place rate; Excel uses BROKDEFAULT and a two-place rate.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
            mSearchBox.SetTitle("Browse Option-Writer Brokerage Master");
            mSearchBox.SetFieldHeader("Code", "Description", "Default", "M.Brokerage", "Start", "End", "Brokerage", "Rs. / %");
            mSearchBox.SetColumnWidth("80", "150", "60", "110", "110", "110", "110", "60");
            if (lcBrExcel == "Browse")
            {
                mSearchBox.SetDataType("C", "C", "K", "N","N2","N2","N4","C");
                mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "NBROKDEFAULT", "MINBROK","STARTS","ENDRS","BROKRATE","BROKRS");
            }
            else
            {
                mSearchBox.SetDataType("C", "C", "K", "N", "N2", "N2", "N2", "C");
                mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "BROKDEFAULT", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS");
            }
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N");
        }
        void btnExcel_Click(object sender, AppControls.BasicButtonArgs e)
        {
            GenerateExcelFile();
        }
        /// <summary>
        /// A newly created SearchBox is checked for ItemsSource, and GenerateBrowseWindow then
        /// replaces it. The rows arrive through BrowseRecords with UserState "Excel". Errors are
        /// logged, not shown.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                mSearchBox = new SearchBox();
                if (mSearchBox.GridControl.ItemsSource == null)
                {
                    GenerateBrowseWindow("Excel");
                    mSearchBox.Open(true);
                    BrowseRecords("Excel");
                }
            }
            catch (Exception _Excep)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Excep.Message, _Excep.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// tcCalledFor is passed twice, as a request argument and as UserState, so one value
        /// controls both the server call and the completion branch. The handler is added to a fresh
        /// client on every call.
        /// </summary>
        public void BrowseRecords(string tcCalledFor)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetOptionWriterBrokerageBrowseCompleted += mClient_GetOptionWriterBrokerageBrowseCompleted;
                mClient.GetOptionWriterBrokerageBrowseAsync("", "", tcCalledFor, "", tcCalledFor);
            }

            catch (Exception _Excep)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Excep.Message, _Excep.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Binds the browse rows to the search grid. In Browse mode column 2 can be edited and a
        /// tab is added only when none with that title is open. In Excel mode the filter is cleared
        /// and the grid is exported, with the hidden and coloured columns given as "|"-separated
        /// lists.
        /// </summary>
        void mClient_GetOptionWriterBrokerageBrowseCompleted(object sender, GetOptionWriterBrokerageBrowseCompletedEventArgs e)
        {
            List<Model.ListContainer> loRetVal;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out loRetVal))
            {
                List<GetOptionWriterBrokerageBrowse> loOutPut = DeCompressor.Execute<List<GetOptionWriterBrokerageBrowse>>(loRetVal[0].ListItem);
                this.IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = loOutPut;
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    mSearchBox.GridView.ReportCode = "372";
                    if (!ContainsTab(string.Format("{0}-Browse Window", this.TitleHint))) AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.FilterString = string.Empty;
                    // The export name ends with the current financial year, so each year produces
                    // its own file name.
                    string fileName = "Option-Writer Brokerage Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                    string hiddenColumnList = "BROKNAME|BROKDEFAULT|";
                    string colorColumnList = "Cyan|Yellow|";
                    string lcStatus = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "OptionWriterBrokerage", "OptionWriterBrokerage", fileName, CurrentCompany.Telnofen, hiddenColumnList, colorColumnList, AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(lcStatus))
                        MessageHelper.Show(lcStatus, "Excel");

                }
            }       
        }
        /// <summary>
        /// Copies the chosen header into the form and runs a Search fill with the search flag and
        /// the code. That reply rebuilds the lookup list and replaces loBrowse22 with this code's
        /// slabs, and the lookup is then swapped back for the text box.
        /// </summary>
        private void lkpOWBrokCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                // Closing the popup without a selection changes nothing.
                if (lkpBrokCode.SelectedItem == null) return;

                string lcOowncode = ((GetOptionWriterBrokerage)lkpBrokCode.SelectedItem).BROKCODE;
                ctxtBrokCode.Text = ((GetOptionWriterBrokerage)lkpBrokCode.SelectedItem).BROKCODE;
                ctxtBrokDescription.Text = ((GetOptionWriterBrokerage)lkpBrokCode.SelectedItem).BROKNAME;
                chkSetDefault.IsChecked = (((GetOptionWriterBrokerage)lkpBrokCode.SelectedItem).BROKDEFAULT == "Y") ? true : false;
                ntxtMinBrokerage.Text = ((double)((GetOptionWriterBrokerage)lkpBrokCode.SelectedItem).MINBROK).ToString();
                FillRecords("Search", true, lcOowncode);

                lkpBrokCode.Visibility = Visibility.Collapsed;
                ctxtBrokCode.Visibility = Visibility.Visible;
                // ln_RecNo gets the lookup's zero-based index, while the pager shows the record's
                // NROWNUMBER.
                int lnRecNo = lkpBrokCode.SelectedIndex;
                ln_RecNo = lnRecNo;
                CurrentRecordNumber = ((GetOptionWriterBrokerage)lkpBrokCode.SelectedItem).NROWNUMBER;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                myPager._CurrRec = (int)CurrentRecordNumber;
                DevExpress.Xpf.Editors.ComboBoxEdit cinfo = new DevExpress.Xpf.Editors.ComboBoxEdit();

            }
            catch (Exception _Excep)
            {
                MessageHelper.Show(_Excep.Message);
            }
        }

        /// <summary>
        /// Handles Tab in the slab grid, only while inserting or editing and with no validation
        /// error on the view. Tab on the last cell of the last row appends a slab unless that row
        /// already ends at MAXLIMITRS. Tab on any earlier row moves the next row's start forward,
        /// or cuts the chain if this row now ends at MAXLIMITRS.
        /// </summary>
        private void GrConOpWrBrok_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            TableView view = sender as TableView;
            GridControl grid = view.Grid;
            double FromAmount;
            double ToAmount;

            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                FromAmount = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "STARTS");
                ToAmount = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "ENDRS");
                // A last row that ends at MAXLIMITRS closes the chain, so Tab on it does not
                // create another slab.
                if (ToAmount != MAXLIMITRS)
                {
                    CreateRow();
                    view.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }
            }
            else if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                // The edit is committed first so that the end value read below is the one just
                // typed.
                GrConOpWrBrok.View.CommitEditing();
                FromAmount = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "STARTS");
                ToAmount = 0;
                // ShouldChangeNextRowStarts accepts only Tab, so only Tab reaches this branch.
                if (e.KeyEventArgs.Key == Key.Return || e.KeyEventArgs.Key == Key.Tab)
                {
                    ToAmount = double.Parse(GrConOpWrBrok.GetFocusedRowCellValue("ENDRS").ToString());
                    // An end at MAXLIMITRS makes every later slab redundant. For example, with
                    // four rows and row 1 ending at MAXLIMITRS, focus moves to row 2 and rows 2
                    // and 3 are removed.
                    if (ToAmount == MAXLIMITRS)
                    {
                        GrConOpWrBrok.View.CommitEditing();
                        grVwOpWrBrok.MoveNextRow();
                        ObservableCollection<GetOptionWriterBrokerageDetails> items = new ObservableCollection<GetOptionWriterBrokerageDetails>();
                        int end = GrConOpWrBrok.VisibleRowCount - 1;
                        // The rows are gathered by handle before anything is removed, because
                        // removing from loBrowse22 while walking the grid would shift the handles
                        // still to be read.
                        for (int i = this.grVwOpWrBrok.FocusedRowHandle; i <= end; i++)
                        {
                            items.Add(GrConOpWrBrok.GetRow(i) as GetOptionWriterBrokerageDetails);
                        }
                        foreach (GetOptionWriterBrokerageDetails item in items)
                        {
                            bool Res = this.loBrowse22.Remove(item);
                        }
                        GrConOpWrBrok.RefreshData();
                        grVwOpWrBrok.MoveFirstRow();
                    }
                    else
                    {
                        GrConOpWrBrok.View.CommitEditing();
                        grVwOpWrBrok.MoveNextRow();
                        // The following row starts just above this end; for example, an end of
                        // 1000 gives a next start of 1000.0001. Focus then goes back to the edited
                        // row and on to its next cell.
                        GrConOpWrBrok.SetCellValue(grVwOpWrBrok.FocusedRowHandle, "STARTS", ToAmount + 0.0001);
                        grVwOpWrBrok.MovePrevRow();
                        grVwOpWrBrok.MoveNextCell();
                    }
                }
            }
        }
        /// <summary>
        /// True for Tab on a visible column of any row except the last. ShouldCreateNewRow covers
        /// the last row.
        /// </summary>
        bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && e.Key == Key.Tab;
        }
        /// <summary>
        /// A grid with no current column never creates a row. Otherwise a row is added only for Tab
        /// on the last visible cell of the last row.
        /// </summary>
        bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (grid.CurrentColumn == null)
            {
                return false;
            }
            return view.FocusedRowHandle == grid.VisibleRowCount - 1 && // last row
              grid.CurrentColumn.Visible && // not hidden column
              grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 && // last cell
              e.Key == Key.Tab;
        }

        /// <summary>
        /// Checks the focused slab in order: the end must not be 0, must not be below the start,
        /// must not exceed MAXLIMITRS, and the rate must be above 0. The first failure shows a
        /// message and stops. A start equal to the end passes. If all checks pass, a starter slab
        /// is appended that begins 0.01 above this end.
        /// </summary>
        private void CreateRow()
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {

                double FromAmount = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "STARTS");
                double ToAmount = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "ENDRS");
                double BroFst = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "BROKRATE");
                string loBrokType = (string)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "BROKRS");
                if (ToAmount == 0)
                {
                    ErrorWindow.Result loMsgRes = MessageHelper.Show("End Slab Rate Cannot be Zero", "End Slab Rate Problem");
                    // Focus is queued on the dispatcher, so it goes back to the grid after the
                    // current key handling has finished.
                    Dispatcher.BeginInvoke(() =>
                    {
                        GrConOpWrBrok.Focus();
                    });
                    return;
                }
                else if (ToAmount < FromAmount)
                {
                    ErrorWindow.Result loMsgRes = MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate", "End Slab Rate Problem");
                    Dispatcher.BeginInvoke(() =>
                    {
                        GrConOpWrBrok.Focus();
                    });
                    return;
                }
                else if (ToAmount > MAXLIMITRS)
                {
                    ErrorWindow.Result loMsgRes = MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.99", "End Slab Rate Problem");
                    Dispatcher.BeginInvoke(() =>
                    {
                        GrConOpWrBrok.Focus();
                    });
                    return;
                }
                else if (BroFst <= 0)
                {
                    ErrorWindow.Result loMsgRes = MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Brokerage Slab Rate Problem");
                    Dispatcher.BeginInvoke(() =>
                    {
                        GrConOpWrBrok.Focus();
                    });
                    return;
                }
                llNewRow = true;
                loBrowse22.Add(new GetOptionWriterBrokerageDetails { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs." });
                GrConOpWrBrok.ItemsSource = loBrowse22;
                GrConOpWrBrok.View.CommitEditing();
                grVwOpWrBrok.MoveLastRow();
                // The new last row starts 0.01 above the previous end; for example, an end of 500
                // gives a start of 500.01. Focus moves to its end column.
                GrConOpWrBrok.SetCellValue(grVwOpWrBrok.FocusedRowHandle, "STARTS", ToAmount + 0.01);
                GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["ENDRS"];
            }
        }
        /// <summary>
        /// Validates an end cell. It is valid only when it is above 0, no more than MAXLIMITRS and
        /// above the row's start. A negative value gets the "Greater than Zero" message; 0, a value
        /// at or below the start, or one above the limit gets the other message. For example, start
        /// 100.01 and end 100 is rejected with the second message.
        /// </summary>
        private void GridColumn_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            // The edit is committed first, so the start is read from the committed row.
            GrConOpWrBrok.View.CommitEditing();
            double FromAmount = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "STARTS");
            double EndAmount = (double)e.Value;
            e.IsValid = (EndAmount > 0 && EndAmount <= MAXLIMITRS && EndAmount > FromAmount) ? true : false;
            if (!e.IsValid)
            {
                e.ErrorType = ErrorType.Critical;
                if (EndAmount < 0)
                {
                    e.ErrorContent = string.Format("End Slab Rate has to be Greater than Zero");
                    MessageHelper.Show("End Slab Rate has to be Greater than Zero");
                }
                else
                {
                    e.ErrorContent = string.Format("End Slab Rate cannot be Zero & and Should be Greater than Start Slab Rate");
                    MessageHelper.Show("End Slab Rate cannot be Zero & and Should be Greater than Start Slab Rate");
                }
            }
        }

        private void GridColumn_Validate1(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
        }

        /// <summary>
        /// When the ENDRS editor closes, the value is committed straight away, so the handlers that
        /// later read ENDRS with GetCellValue see the new end.
        /// </summary>
        private void grVwOpWrBrok_HiddenEditor(object sender, DevExpress.Xpf.Grid.EditorEventArgs e)
        {
            if (e.Column.FieldName != "ENDRS") return;
            GrConOpWrBrok.View.CommitEditing();
        }

        /// <summary>
        /// A slab's start comes from the previous row's end, so its editor is always cancelled for
        /// data rows. Negative row handles are not affected.
        /// </summary>
        private void grVwOpWrBrok_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;

            if (e.Column.FieldName == "STARTS")
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Deletes the focused slab while inserting or editing. Row 0, the first slab, is always
        /// kept.
        /// </summary>
        void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grVwOpWrBrok.FocusedRowHandle == 0)
                {
                   MessageHelper.Show("First Slab Details Cannot be Deleted"); 
                }
                else
                {
                    grVwOpWrBrok.DeleteRow(grVwOpWrBrok.FocusedRowHandle);
                }
            }
        }
        /// <summary>
        /// Uses the same four checks as CreateRow. Failures show a message and move the current
        /// column, without refocusing the grid. If the checks pass, the new slab is always added at
        /// the end, starting 0.01 above the focused row's end; for example, a focused end of 2000
        /// gives a last-row start of 2000.01.
        /// </summary>
        void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double FromAmount = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "STARTS");
                double ToAmount = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "ENDRS");
                double BroFst = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "BROKRATE");
                string loBrokType = (string)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "BROKRS");
                if (ToAmount == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["Endrs"];
                }
                else if (ToAmount < FromAmount)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["Endrs"];
                }
                else if (ToAmount > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.99");
                    GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["Endrs"];
                }
                else if (BroFst <= 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["Endrs"];
                }
                else
                {
                    loBrowse22.Add(new GetOptionWriterBrokerageDetails { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs." });
                    GrConOpWrBrok.ItemsSource = loBrowse22;
                    GrConOpWrBrok.View.CommitEditing();
                    grVwOpWrBrok.MoveLastRow();
                    GrConOpWrBrok.SetCellValue(grVwOpWrBrok.FocusedRowHandle, "STARTS", ToAmount + 0.01);
                    GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["ENDRS"];
                }
            }
        }

        private void grVwOpWrBrok_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
        }

        /// <summary>
        /// Acts only on changes to the "Opposrs" field while inserting or editing. It repeats the
        /// slab checks and adds a following slab unless the row ends at MAXLIMITRS. A bad rate
        /// moves focus to the rate column instead of the end column.
        /// </summary>
        private void grVwOpWrBrok_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            string lcFieldNameUpdated = e.Column.FieldName;
            if (lcFieldNameUpdated == "Opposrs")
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    double FromAmount = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "STARTS");
                    double ToAmount = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "ENDRS");
                    double BroFst = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "BROKRATE");
                    string loBrokType = (string)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "BROKRS");
                    if (ToAmount == 0)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Zero");
                        GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["Endrs"];
                        return;
                    }
                    else if (ToAmount < FromAmount)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                        GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["Endrs"];
                        return;
                    }
                    else if (ToAmount > MAXLIMITRS)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.99");
                        GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["Endrs"];
                        return;
                    }
                    else if (BroFst <= 0)
                    {
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                        GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["Brokrate"];
                        return;
                    }
                    else if (ToAmount != MAXLIMITRS)
                    {
                        loBrowse22.Add(new GetOptionWriterBrokerageDetails { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs." });
                        GrConOpWrBrok.ItemsSource = loBrowse22;
                        GrConOpWrBrok.View.CommitEditing();
                        grVwOpWrBrok.MoveLastRow();
                        GrConOpWrBrok.SetCellValue(grVwOpWrBrok.FocusedRowHandle, "STARTS", ToAmount + 0.01);
                        GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["ENDRS"];
                    }
                }

            }
        }

        /// <summary>
        /// Requests header and slab data and locks the form for viewing. The cCalledFor value comes
        /// back as UserState and selects the branch in the completion handler. A search with
        /// SearchRecord passes record 0 and the code; otherwise no record number is sent.
        /// </summary>
        public void FillRecords(string cCalledFor,bool SearchRecord,string lcOowncode)
        {

            try
            {
                string lcSearchFetch = string.Empty;
                bool lcFetch = false;
                EnableDisableControls(true);

                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // When more than one header row is already in memory, Browse and Excel reuse
                    // them without calling the server.
                    if (loOptionWriterBrok.Count > 1)
                    {
                        this.IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loOptionWriterBrok;
                        return;
                    }
                    else
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        lcFetch = true;
                    }
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    lcFetch = true;
                }

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetOptionWriterBrokerageViewCompleted += mClient_GetOptionWriterBrokerageViewCompleted;
                if (SearchRecord)
                {
                    mClient.GetOptionWriterBrokerageViewAsync(0,lcFetch, SearchRecord, lcOowncode, cCalledFor);
                }
                else
                {
                    mClient.GetOptionWriterBrokerageViewAsync(new int?(), lcFetch, SearchRecord, lcOowncode, cCalledFor);
                }
            }
            catch (Exception _Excep)
            {
                MessageHelper.Show("01~Error Description : " + _Excep.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
        

        /// <summary>
        /// Detaches from the client that raised the event. Reply containers: 0 is headers, 1 is
        /// slabs, 2 is the brokerage cap. Role buttons are applied on every successful reply. The
        /// loading indicators are cleared even after an error.
        /// </summary>
        void mClient_GetOptionWriterBrokerageViewCompleted(object sender, GetOptionWriterBrokerageViewCompletedEventArgs e)
        {
            ((MasterServiceClient)sender).GetOptionWriterBrokerageViewCompleted -= mClient_GetOptionWriterBrokerageViewCompleted;
            List<ListContainer> loRetVal;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loRetVal))
            {
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud,RolesDet);
                List<GetOptionWriterMaxBrokAllowed> loMaxBroksAllowed = DeCompressor.Execute<List<GetOptionWriterMaxBrokAllowed>>(loRetVal[2].ListItem);
                loOptionWriterBrok = DeCompressor.Execute<List<GetOptionWriterBrokerage>>(loRetVal[0].ListItem);
                // Search replies leave the record count alone, and only a Normal reply resets the
                // pager. Fetching replies from paging keep the pager's current page.
                if (!e.UserState.Equals("Search"))
                {
                    if (loOptionWriterBrok.Count > 0) ln_MaxRecNo = e.vCount;
                    if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                }

                // The cap changes only when the third container has rows; otherwise the previous
                // cap, or 0, stays in effect.
                if (loRetVal != null && loRetVal.Count > 0 && loMaxBroksAllowed != null && loMaxBroksAllowed.Count > 0) lnMaxBrokAllowed = Convert.ToDouble(loMaxBroksAllowed[0].MAXBROKALLOWED);

                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loOptionWriterBrok;
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ItemsSource = loOptionWriterBrok;
                }
                else if (e.UserState.Equals("Search"))
                {
                    // In search mode the lookup gets every code. The slab rows replace loBrowse22,
                    // so later row adds go to the collection the grid shows.
                    lkpBrokCode.ItemsSource = DeCompressor.Execute<List<GetOptionWriterBrokerage>>(loRetVal[0].ListItem);
                    lkpBrokCode.PopupWidth = 360;
                    lkpBrokCode.PopupHeight = 440;
                    loBrowse22 = new ObservableCollection<GetOptionWriterBrokerageDetails>(DeCompressor.Execute<List<GetOptionWriterBrokerageDetails>>(loRetVal[1].ListItem));
                    GrConOpWrBrok.ItemsSource = loBrowse22;
                    lkpBrokCode.Focus();
                }
                else
                {
                    // Normal and Fetching replies bind the first header row and its slabs. An
                    // empty reply leaves the old form content and shows "No Detail Found.".
                    if (loOptionWriterBrok.Count > 0)
                    {
                        LayoutRoot.DataContext = loOptionWriterBrok[0];
                        if (loOptionWriterBrok[0].BROKDEFAULT == "Y")
                        {
                            chkSetDefault.IsChecked = true;
                        }
                        else
                        {
                            chkSetDefault.IsChecked = false;
                        }
                        MyControlManager.SetIsRequired(ctxtBrokCode, true);
                        List<GetOptionWriterBrokerageDetails> loResult = DeCompressor.Execute<List<GetOptionWriterBrokerageDetails>>(loRetVal[1].ListItem);
                        ObservableCollection<GetOptionWriterBrokerageDetails> loInsUdsp = new ObservableCollection<GetOptionWriterBrokerageDetails>(loResult);
                        loBrowse22 = loInsUdsp;
                        GrConOpWrBrok.ItemsSource = loBrowse22;
                    }
                    else
                    {
                        MessageHelper.Show("No Detail Found.", "No Data");
                    }
                }
            }
            this.IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Loads a single record by its pager number, with the fetch and search flags off and
        /// UserState "Fetching", through the shared view completion handler.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnableDisableControls(true);
                this.IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetOptionWriterBrokerageViewCompleted += mClient_GetOptionWriterBrokerageViewCompleted;
                mClient.GetOptionWriterBrokerageViewAsync(nRecordNo, false, false,"","Fetching");
            }
            catch (Exception _Excep)
            {
                MessageHelper.Show("01~Error Description : " + _Excep.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Passing true makes the header read-only. Passing false opens the header and the end,
        /// rate and Rs./% columns for input.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            ctxtBrokCode.IsReadOnly = tcEnable;
            ctxtBrokDescription.IsReadOnly = tcEnable;
            chkSetDefault.IsReadOnly = tcEnable;
            ntxtMinBrokerage.IsReadOnly = tcEnable;
            if (!tcEnable)
            {
                // Grid column 0 can be edited in both modes. Only columns 1 to 3 change with the
                // flag.
                GrConOpWrBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConOpWrBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConOpWrBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConOpWrBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            else
            {
                GrConOpWrBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConOpWrBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConOpWrBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConOpWrBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            // The method always returns null. Callers use it only for what it does to the
            // controls.
            return null;
        }

        /// <summary>
        /// Collects every header and slab error into one message. Blank code, a description of one
        /// character or less, negative minimum brokerage and an empty grid are each reported. A
        /// single slab that already ends at MAXLIMITRS skips the rate checks. Otherwise the first
        /// slab with a rate of 0 or less, or above a non-zero cap, is reported, along with a last
        /// slab that does not end at MAXLIMITRS. On any error the CRUD transaction is cancelled and
        /// false is returned.
        /// </summary>
        public bool ValidateControls()
        {
            bool lbReturn = false;
            string lcErrors = "";
            lbReturn = true;
            if (ctxtBrokCode.Text.Trim() == string.Empty)
            {
                lcErrors = "Brokerage Code Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtBrokDescription.Text.Trim() == string.Empty || ctxtBrokDescription.Text.Length <= 1)
            {
                lcErrors += "Brokerage Description Cannot be Left Empty" + Environment.NewLine;
            }
            if (Convert.ToDouble((ntxtMinBrokerage.Text.ToString() == "") ? "0" : ntxtMinBrokerage.Text) < 0.00)
            {
                lcErrors += "Minimum Daily Brokerage cannot be Less than Zero" + Environment.NewLine;
            }
            if (GrConOpWrBrok.VisibleRowCount == 0)
            {
                lcErrors += "No Brokerage Slab Details Has been Added" + Environment.NewLine;
            }

            string lcTo = GrConOpWrBrok.GetCellValue(0, GrConOpWrBrok.Columns[1]).ToString().Trim();
            if (GrConOpWrBrok.VisibleRowCount == 1 & (Convert.ToDouble(lcTo) == this.MAXLIMITRS))
            {
                string lcFst = GrConOpWrBrok.GetCellValue(0, GrConOpWrBrok.Columns[2]).ToString().Trim();
                string lclBrokType = GrConOpWrBrok.GetCellValue(0, GrConOpWrBrok.Columns[3]).ToString().Trim();
            }
            else
            {
                bool lnErrorBrkval = false;
                int lnerrindex = 0;
                double lnTo = 0;
                // The loop stops at the first bad rate. For example, with a cap of 0.05 and rates
                // 0.03 and 0.06, it stops at row 1 with error code 2.
                for (int i = 0; i <= GrConOpWrBrok.VisibleRowCount - 1; i++)
                {
                    lnTo = (double)GrConOpWrBrok.GetCellValue(i, GrConOpWrBrok.Columns[1]);
                    double BroFst = (double)GrConOpWrBrok.GetCellValue(i, "BROKRATE");
                    string loBrokType = (string)GrConOpWrBrok.GetCellValue(i, "BROKRS");
                    if (BroFst <= 0)
                    {
                        lnerrindex = 1;
                        lnErrorBrkval = true;
                        break;
                    }
                    if (lnMaxBrokAllowed != 0 && BroFst > lnMaxBrokAllowed)
                    {
                        lnerrindex = 2;
                        lnErrorBrkval = true;
                        break;
                    }
                }
                if (lnErrorBrkval)
                {
                    if (lnerrindex == 1)
                    {
                        lcErrors += "Brokerage Slab Rate Should be Greater than Zero" + Environment.NewLine;
                    }
                    else if (lnerrindex == 2)
                    {
                        lcErrors += "Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel" + Environment.NewLine;
                    }
                }

                // lnTo holds column 1 of the last row examined. If the loop stopped early, that
                // row's end is the one tested, so an early rate error can also bring this message.
                if (lnTo != this.MAXLIMITRS)
                {
                    lcErrors += "End Slab Rate of Rs 9999999.99 not entered" + Environment.NewLine;
                }
            }


            string lcCrossCheck = string.Empty;
            lcBrokdetail = string.Empty;
            // Builds one group per row from cells 0 to 3. A row reading 0.01, 5000, 0.25 and Rs.
            // with no cross-check value adds "0.01~5000~0.25~Rs.~~|". The string is rebuilt even
            // when errors were found.
            for (int i = 0; i <= GrConOpWrBrok.VisibleRowCount - 1; i++)
            {

                string fnSrno = string.Empty;
                string fnSFromval = string.Empty;
                string fnEToval = string.Empty;
                string fnBrokRate = string.Empty;

                fnSrno = GrConOpWrBrok.GetCellValue(i, GrConOpWrBrok.Columns[0]).ToString().Trim();
                fnSFromval = GrConOpWrBrok.GetCellValue(i, GrConOpWrBrok.Columns[1]).ToString().Trim();
                fnEToval = GrConOpWrBrok.GetCellValue(i, GrConOpWrBrok.Columns[2]).ToString().Trim();
                fnBrokRate = GrConOpWrBrok.GetCellValue(i, GrConOpWrBrok.Columns[3]).ToString().Trim();

                if (CurrCRUDState.ToString() == "Update")
                {
                    lcCrossCheck = GrConOpWrBrok.GetCellValue(i, GrConOpWrBrok.Columns[10]).ToString().Trim();
                }
                else
                {
                    lcCrossCheck = "";
                }

                lcBrokdetail += fnSrno + "~" + fnSFromval + "~" + fnEToval + "~" + fnBrokRate + "~" + lcCrossCheck + "~" + "|";

            }
            if (lcErrors != "")
            {
                crud.CancelTransaction();
                MessageHelper.Show(lcErrors);
                lbReturn = false;
            }
            else
            {
                lbReturn = true;
            }
            return lbReturn;
        }

        /// <summary>
        /// Packs the header and lcBrokdetail into the update parameter. The user action is the
        /// first letter of CurrCRUDState: "Inserted" gives "I", "Updated" gives "U" and "Deleted"
        /// gives "D". The state must be set before this is called, because an empty state makes
        /// Substring throw. The local loOptionWriterBrok hides the field of the same name and
        /// leaves it unchanged.
        /// </summary>
        private OptionWriterBrokerageParam Assign()
        {
            string lcBrokCode = ctxtBrokCode.Text;
            string lcBrokDescription = ctxtBrokDescription.Text;
            string lcBrokDefault = (chkSetDefault.IsChecked == true) ? "Y" : "N";
            // A blank minimum brokerage is sent as 0.
            double lnMinBroker = Convert.ToDouble(Convert.ToDouble((ntxtMinBrokerage.Text.ToString() == "") ? "0" : ntxtMinBrokerage.Text));
            OptionWriterBrokerageParam loOptionWriterBrok = new OptionWriterBrokerageParam()
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                icbrokcode = lcBrokCode,
                icbrokname = lcBrokDescription,
                icbrokdefault = lcBrokDefault,
                incontractbrok = lnMinBroker,
                icbrokdetail = lcBrokdetail

            };

            return loOptionWriterBrok;
        }

        /// <summary>
        /// Each page change loads the record with that number. Paging is off during Add and Edit.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }
        public string GetTitle()
        {
            return "Option Writer Brokerage";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ctxtBrokCode;
            }
        }
        /// <summary>
        /// Aborts the latest master and report clients, detaches every handler this class attached,
        /// and then clears the fields. The grid view's handlers are detached before grVwOpWrBrok is
        /// set to null, so that order must stay. Any earlier client created by a past call is not
        /// reached here.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetOptionWriterBrokerageUpdateCompleted -= mClient_GetOptionWriterBrokerageUpdateCompleted;
                mClient.GetOptionWriterBrokerageViewCompleted -= mClient_GetOptionWriterBrokerageViewCompleted;
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= mSearchBox_GridDoubleClickHandler;
            }

            if (usrReportOptionWriterBrokerage != null)
            {
                usrReportOptionWriterBrokerage.OkClickEvent -= usrReportOptionWriterBrokerage_OkClickEvent;
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= dxBillPrint_Closed;
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosOptionWriterBrokerageCompleted -= mDos_GetDosOptionWriterBrokerageCompleted;
            }
            if (addRowItem != null)
            {
                this.addRowItem.ItemClick -= addRowItem_ItemClick;

            }
            if (deleteRowItem != null)
            {
                this.deleteRowItem.ItemClick -= deleteRowItem_ItemClick;

            }

            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            lkpBrokCode.PopupClosed -= lkpOWBrokCode_PopupClosed;
            grVwOpWrBrok.HiddenEditor -= grVwOpWrBrok_HiddenEditor;
            grVwOpWrBrok.FocusedColumnChanged -= grVwOpWrBrok_FocusedColumnChanged;
            grVwOpWrBrok.ShowingEditor -= grVwOpWrBrok_ShowingEditor;
            grVwOpWrBrok.CellValueChanged -= grVwOpWrBrok_CellValueChanged;
            grVwOpWrBrok = null;
            this.Loaded -= UserControl_Loaded;
            dxWindow = null;
            _PrintOptionsSC = null;
            loBrowse22 = null;
            mSearchBox = null;
            usrReportOptionWriterBrokerage = null;
            MAXLIMITRS = 0;
            ln_RecNo = 0;
            CurrentRecordNumber = ln_MaxRecNo = 0;
            lcFirmumber = lcFinancialYear = lcBrokdetail = lcBrokCode = CurrCRUDState = null;
            lnMaxBrokAllowed = 0;
            llNewRow = false;
            loOptionWriterBrok = null;
            mClient = null;
            mDos = null;
            addRowItem = null;
            deleteRowItem = null;
            _CurrCRUDControl = null;
            RolesDet = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }
        /// <summary>
        /// Fills the shortcut grid shown by InfoClick. Only Add, Edit and Delete carry a fourth
        /// code value. The `new` modifier hides a base member of the same name.
        /// </summary>
        private new void ShortCutBind()
        {
            List<tbllds> ShortList = new List<tbllds>();
            ShortList.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "FOWRITERADD" });
            ShortList.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "FOWRITEREDIT" });
            ShortList.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "FOWRITERDEL" });
            ShortList.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortList.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortList.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortList.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            ShortList.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortList.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(ShortList, true);
        }
    }
}
