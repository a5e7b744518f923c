/*
 * Maintains one of two master lists, chosen by the option name passed to the constructor: state
 * GST account mappings (state, account code, account type), or, when the option is
 * "brGeneralMas2816", commodity items per exchange. The constructor fills the account-type list,
 * asks the service for states, wires the toolbar delegates and loads the first record. Every
 * server call creates a fresh MasterServiceClient, subscribes a completion handler and starts an
 * async call, and each named handler unsubscribes itself. Add, Edit and Delete set CurrCRUDState,
 * which Save and Delete send as cUserAction; the completion handler then commits or cancels the
 * toolbar transaction and reloads.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using TalteTra;
using Model;
using FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using System.Windows.Threading;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Export;
using DevExpress.XtraPrinting;
using System.Reflection;
using System.ComponentModel;
using System.Windows.Markup;

namespace FenraTo.Master.General_Master
{
    /// <summary>
    /// Code behind for StateGstAcc.xaml
    /// </summary>
    public partial class StateGstAcc : BaseControl, IBaseControl
    {
        #region Initial Veriable
        /// <summary>
        /// Reads and replaces the record bound to Layoutroot, so assigning it swaps everything the
        /// XAML bindings show; the "as" cast gives null when the DataContext holds any other type.
        /// </summary>
        private modStateGstAcc param
        {
            get { return Layoutroot.DataContext as modStateGstAcc; }
            set { Layoutroot.DataContext = value; }
        }
        

        //'--------------- Object of Web service----------------
        private MasterProxy.MasterServiceClient mProxy = null;
        /// <summary>
        /// Dialog used by Find; btnFind_Click replaces it with a new instance on each use, and the
        /// constructor and Dispose attach or detach handlers on whichever instance is current.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        /// <summary>
        /// Account-code picker opened by AccBtn_Click; its rows come from GetStateGstAccDet and its
        /// columns from SearchGridColumnGenerator.
        /// </summary>
        LDSearchWindow mAccountCode = new LDSearchWindow();
        /// <summary>
        /// Browse grid for Browse and Excel; its Generate method also builds columns for the Find
        /// grid and the account picker grid.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Rows for the shortcut-key panel, rebuilt by ShortcutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        /// <summary>
        /// Pipe-separated column definitions shared by SearchGridColumnGenerator; entries at the
        /// same position in each string describe one column.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Extra query condition text built by the radio-button handlers; empty means no extra
        /// condition.
        /// </summary>
        string tcMainstring = string.Empty;
        string lcFilter = string.Empty;
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted", set by the toolbar delegates and sent to the
        /// service as cUserAction.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Load mode for FillSateAccDet; the constructor sets it to "Normal", and the completion
        /// handler also reads this field alongside e.UserState.
        /// </summary>
        string cCalledForEmp = string.Empty;
        /// <summary>
        /// Total record count reported by the service, used to size the pager; the pager handler
        /// also writes the selected page number here.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// 1-based number of the record on screen; FetchRecords updates it only when a row comes
        /// back.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Last list returned by GetStateAccDetails; SaveData's duplicate check and the browse
        /// double-click read it.
        /// </summary>
        List<modStateGstAcc> loAcclist = new List<modStateGstAcc>();
        /// <summary>
        /// Commodity row picked in the browse grid.
        /// </summary>
        modStateGstAcc _param = null;
        /// <summary>
        /// When true, choosing an account in the picker triggers a "Search" reload of the matching
        /// record; btnAdd_Click clears it so that in add mode the pick only fills the code box.
        /// </summary>
        bool flag = true;
        #endregion

        #region Constructor, Dispose
        /// <summary>
        /// InitializeComponent must run before anything touches the controls, and tcOptionName must
        /// be set before ShortcutBind, which reads it. The "Normal" load at the end shows the first
        /// record, and in commodity mode the state layout and pager are hidden and the exchange
        /// list is requested.
        /// </summary>
        public StateGstAcc(string tcOptionType)
        {
            InitializeComponent();
            tcOptionName = tcOptionType;
            FillDetails();
            CrudNavigation();
            ShortcutBind();
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            _CurrCRUDControl = btnBasic;
            cCalledForEmp = "Normal";
            FillSateAccDet(cCalledForEmp);
            // Commodity mode swaps layout groups and hides Search, Excel and Edit, because records
            // are picked through Browse instead of the pager.
            if (tcOptionName == "brGeneralMas2816")
            {
                lygDetails.Visibility = Visibility.Collapsed;
                layoutGroup1.Visibility = Visibility.Visible;
                myPager.Visibility = Visibility.Collapsed;
                btnBasic.ShowSearch = false;
                btnBasic.ShowExcel = false;
                btnBasic.ShowEdit = false;
                exchange.Visibility = Visibility.Visible;
                FillExch();
            }
        }

        /// <summary>
        /// Copies state, account code and account type of the chosen Find row into the editors; it
        /// returns without hiding the window when the search was not confirmed or nothing is
        /// selected.
        /// </summary>
        void search_SearchDone(bool completedWork)
        {
            modStateGstAcc param = (search.TableView.DataControl.SelectedItem as modStateGstAcc);
            if (!completedWork || param == null)
                return;
            cboState.Text = param.cState;
            ctxtAcccode.Text = param.cAccCode;
            cboAccType.Text = param.cAccType;
            // Detaches the radio handler that btnFind_Click attaches to each new window before the
            // window is hidden.
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.Hide();
        }

        #endregion

        #region Basic Procedures

        /// <summary>
        /// Locks or unlocks all five editors together; callers such as btnEdit_Click then unlock
        /// single editors after this call.
        /// </summary>
        private void ReadOnly(bool isReadOnly)
        {
            cboState.IsReadOnly = cboAccType.IsReadOnly = ctxtAcccode.IsReadOnly = cboExchange.IsReadOnly = ctxtcommodityitem.IsReadOnly = isReadOnly;
        }

        /// <summary>
        /// Forces the dropdown shut on read-only combos so a locked editor cannot change its value
        /// through the popup.
        /// </summary>
        void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            ComboBoxEdit lookedit = (ComboBoxEdit)sender;
            if (lookedit.IsReadOnly)
                lookedit.IsPopupOpen = false;
            else
			    lookedit.IsPopupOpen = true;
        }

        /// <summary>
        /// STr1 is the action, STr2 the key, STr3 the description and STr4 the rights code. The
        /// codes depend on the option: "brGeneralMas2720" gets the STATEGSTACCT codes and an Edit
        /// row, and any other option gets the COMMODITY codes and no Edit row.
        /// </summary>
        private void ShortcutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data",STr4= tcOptionName == "brGeneralMas2720"? "STATEGSTACCTADD":"COMMODITYADD" });
            if (tcOptionName == "brGeneralMas2720")
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "STATEGSTACCTEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4     = tcOptionName == "brGeneralMas2720" ? "STATEGSTACCTDEL" : "COMMODITYDEL" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

       /// <summary>
       /// Routes toolbar actions to the handlers. Add, Edit and Delete set CurrCRUDState first;
       /// Save and Cancel leave it alone, so Save sends whichever state the last Add or Edit set.
       /// </summary>
       void CrudNavigation()
        {
            btnBasic.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };
            btnBasic.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };
            btnBasic.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };
            btnBasic.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };
            btnBasic.CancelFunc = () =>
            {
                CancelClick();
                return true;
            };
            btnBasic.ExcelFunc = btnExcel_Click;
            btnBasic.SearchFunc = btnFind_Click;
            btnBasic.BrowseFunc = btnBrws_Click;
            btnBasic.InfoFunc = InfoClick;
        }
        /// <summary>
        /// Reloads the first record in "Normal" mode and locks the editors; the pager is re-enabled
        /// only outside commodity mode, where the pager is hidden.
        /// </summary>
        private void CancelClick()
        {
            if (tcOptionName != "brGeneralMas2816")
            {
                myPager.IsEnabled = true;
                ReadOnly(true);
                    FillSateAccDet("Normal");
            }
            else
            {
                FillSateAccDet("Normal");
            }
            ReadOnly(true);
        }
        /// <summary>
        /// Works only when a record is already bound. It defines the columns, opens the box and
        /// requests the list in "Browse" mode, and mProxy_GetStateAccDetailsCompleted fills the
        /// grid and adds it as a tab. Each call attaches the double-click handler again.
        /// </summary>
        bool btnBrws_Click()
        {
            if (Layoutroot.DataContext != null)
            {
                if (mSearchBox == null)
                {
                    mSearchBox = new SearchBox();
                }
                CreateBrowseGrid();
                mSearchBox.Open(true);
                mSearchBox.GridView.ShowGroupPanel = mSearchBox.KeepPosition = false;
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                FillSateAccDet("Browse");
            }
            else
            {
                MessageHelper.Show("No data found.");
            }
            return true;
        }
         /// <summary>
         /// In commodity mode the picked row's exchange and item go into the editors. Otherwise the
         /// focused row is turned into a 0-based list index and fetched as a 1-based record, for
         /// example the third row: index 2, FetchRecords(3), and the pager shows 3.
         /// </summary>
         void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {           
            if (tcOptionName == "brGeneralMas2816")
            {
                _param = (mSearchBox.GridControl.SelectedItem as modStateGstAcc);
                if (loAcclist != null)
                {
                    cboExchange.Text = _param.CEXCHANGECODE;
                    ctxtcommodityitem.Text = _param.CCOMMODITYITEM;
                }
            }
            else
            {
                int currRowIndex = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                FetchRecords(currRowIndex + 1);
                ln_RecNo = currRowIndex + 1;
                myPager._CurrRec = ln_RecNo.Value;
                myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                // Switching back to the first tab is queued on the dispatcher so it runs after the
                // double-click has been handled.
                Dispatcher.BeginInvoke(new Action(() =>
                {
                    TabControl.SelectedIndex = 0;
                }));
            }          
        }

       /// <summary>
       /// Builds a fresh search window with its columns and handlers, then shows it modally; its
       /// rows arrive only when a radio filter triggers the "Find" request. flag is set so that
       /// account picks reload the matching record.
       /// </summary>
       bool btnFind_Click()
       {
           flag = true;
            search = new LDSearchWindow();
            CreateBrowseGrid1();
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ShowDialog();
            return true;
        }

       /// <summary>
       /// If the browse grid has never been filled, it is built and loaded in "Excel" mode, and the
       /// completion handler exports it; otherwise the existing rows are exported at once.
       /// </summary>
       bool btnExcel_Click()
       {
           if (mSearchBox.GridControl.ItemsSource == null)
           {
               CreateBrowseGrid();
               mSearchBox.Open(true);

               FillSateAccDet("Excel");
           }
           else
           {
               GenerateExcelFile();
           }

           return true;
       }

        #endregion

        #region Data Base Operations


         /// <summary>
         /// The arrays are parallel, so position n in each array describes the same column: two
         /// columns in commodity mode and five otherwise. DataType uses "C" and "N". Errors are
         /// only logged.
         /// </summary>
         public void CreateBrowseGrid()
        {
            try
            {
                if (tcOptionName == "brGeneralMas2816")
                {
                    mSearchBox.SearchTitle = "Browse Commodity Item";
                    mSearchBox.SetFieldHeader(new string[]
                    { "Commodity Item", "Exchange Code" });
                    mSearchBox.SetDataType(new string[]
                    { "C", "C" });
                    mSearchBox.SetFieldName(new string[]
                    { "CCOMMODITYITEM", "CEXCHANGECODE" });
                    mSearchBox.SetColumnVisible(new string[]
                    { "Y", "Y" });
                    mSearchBox.SetColumnWidth(new string[]
                    { "100", "80" });
                    mSearchBox.SetColumnSummary(new string[]
                    { "N", "N" });
                    mSearchBox.ShowColumnChooser(false);
                }
                else
                {
                    mSearchBox.SearchTitle = "Browse State Gst Account";
                    mSearchBox.SetFieldHeader(new string[]
                { "Firm Number", "Financial Year", "State", "Account Code", "Account Type" });
                    mSearchBox.SetDataType(new string[]
                { "C", "N", "C", "C", "N" });
                    mSearchBox.SetFieldName(new string[]
                { "cFirmnumber", "nFinancialyear", "cState", "cAccCode", "cAccType" });
                    mSearchBox.SetColumnVisible(new string[]
                { "Y", "Y", "Y", "Y", "Y" });
                    mSearchBox.SetColumnWidth(new string[]
                { "100", "80", "200", "100", "100" });
                    mSearchBox.SetColumnSummary(new string[]
                { "N", "N", "N", "N", "N" });
                    mSearchBox.ShowColumnChooser(false);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

         /// <summary>
         /// Builds the Find window's columns from pipe-separated strings through
         /// mSearchBox.Generate, which targets search.GridControl. The local strings hide the
         /// same-named fields, so the shared account-picker definitions stay untouched.
         /// </summary>
         public void CreateBrowseGrid1()
         {
             try
             {
                 search.Columns.Clear();
                 mSearchBox.GridControl.FilterString = string.Empty;
                 mSearchBox.Title = "Account Search";
                 string lcFieldHeader = "Firm Number|Financial Year|State|Account Code|Account Type";
                 string lcFieldName = "cFirmnumber|nFinancialyear|cState|cAccCode|cAccType";
                 string lcColumnVisible = "Y|Y|Y|Y|Y";
                 string lnColumnWidth = "100|80|200|100|100";
                 string lcDataType = "C|N|C|C|N";
                 string lcColumnSummary = "C|N|C|C|N";
                 mSearchBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, search.GridControl);
             }
             catch (Exception ex)
             {
                 LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
             }
         }

       /// <summary>
       /// Shows the shortcut panel filled by ShortcutBind.
       /// </summary>
       bool InfoClick()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Commodity mode clears only the item text, so the exchange selection carries over into
        /// the new record. State mode locks the pager, clears the three key editors, re-enables the
        /// account code and clears flag.
        /// </summary>
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            if (tcOptionName == "brGeneralMas2816")
            {
                CurrCRUDState = "Inserted";
                ReadOnly(false);
                ctxtcommodityitem.Text = string.Empty;
                // Focus is queued so it runs after the read-only changes have taken effect.
                Dispatcher.BeginInvoke(() =>
                {
                    cboExchange.Focus();
                });
            }
            else
            {
                CurrCRUDState = "Inserted";
                myPager.IsEnabled = false;
                ReadOnly(false);
                ctxtAcccode.IsEnabled = true;
                flag = false;
                cboState.Text = cboAccType.Text = ctxtAcccode.Text = string.Empty;
                Dispatcher.BeginInvoke(() =>
                {
                    cboState.Focus();
                });
            }
        }

        /// <summary>
        /// Only the account type stays editable; the state stays read-only and the account code is
        /// disabled, so an update can change nothing but the type.
        /// </summary>
        public void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            CurrCRUDState = "Updated";
            ReadOnly(true);
            ctxtAcccode.IsEnabled = false;
            cboAccType.IsReadOnly = false;
            myPager.IsEnabled = false;
            Dispatcher.BeginInvoke(() =>
            {
                cboAccType.Focus();
            });
        }

        /// <summary>
        /// Delete goes through the same SaveStateGstAcc call as Save, with cUserAction "Deleted",
        /// using the values currently in the editors. The completion handler locks the editors,
        /// reloads and commits or cancels.
        /// </summary>
        public void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            CurrCRUDState = "Deleted";
            myPager.IsEnabled = false;
            ReadOnly(true);
            if (Layoutroot.DataContext != null)
            {
                if (tcOptionName == "brGeneralMas2816")
                {
                    // Unlocks the editors again after the lock above;
                    // mProxy_SaveStateGstAccCompleted locks them once the call returns.
                    ReadOnly(false);
                    mProxy = ServiceFactory.CreateMasterClient();
                    param = new modStateGstAcc()
                    {
                        tcOptionName = tcOptionName,
                        CEXCHANGECODE = Convert.ToString((cboExchange.SelectedItem as getExchangemaster).CODE),
                        CCOMMODITYITEM = ctxtcommodityitem.Text,
                        cUserAction = CurrCRUDState
                    };
                    mProxy.SaveStateGstAccCompleted += new EventHandler<SaveStateGstAccCompletedEventArgs>(mProxy_SaveStateGstAccCompleted);
                    mProxy.SaveStateGstAccAsync(param);
                }
                else
                {
                    myPager.IsEnabled = false;
                    mProxy = ServiceFactory.CreateMasterClient();
                    param = new modStateGstAcc()
                    {
                        cAccCode = ctxtAcccode.Text,
                        nAccType = Convert.ToInt32((cboAccType.SelectedItem as tbllds).STr1),
                        cState = cboState.Text,
                        cUserAction = CurrCRUDState
                    };
                    mProxy.SaveStateGstAccCompleted += new EventHandler<SaveStateGstAccCompletedEventArgs>(mProxy_SaveStateGstAccCompleted);
                    mProxy.SaveStateGstAccAsync(param);
                }
            }
            else
            {
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }
        }

        /// <summary>
        /// Toolbar Save entry point; all work is in SaveData.
        /// </summary>
        void btnSave_Click(object sender, BasicButtonArgs e)
        {
            SaveData();
        }

        /// <summary>
        /// Builds the record from the editors and sends it with the current CRUD state. In state
        /// mode the checks run in order (state, account code, account type), and the first empty
        /// field stops the save with a message and no CancelTransaction.
        /// </summary>
        void SaveData()
        {
            try
            {
                if (tcOptionName == "brGeneralMas2816")
                {
                    // Counts loaded rows whose exchange text and item both match the editors, and
                    // rejects only when the count exceeds one. With two matching rows, 2 > 1
                    // rejects the save and cancels the toolbar transaction; with one matching row
                    // the save goes ahead.
                    if (loAcclist.Where(x => x.CEXCHANGECODE == cboExchange.Text && x.CCOMMODITYITEM == ctxtcommodityitem.Text).ToList().Count > 1)
                    {
                        MessageHelper.Show("Duplicate Record");
                        btnBasic.CancelTransaction();
                        return;
                    }
                    param = new modStateGstAcc()
                    {
                        tcOptionName = tcOptionName,
                        CEXCHANGECODE = Convert.ToString((cboExchange.SelectedItem as getExchangemaster).CODE),
                        CCOMMODITYITEM = ctxtcommodityitem.Text,
                        cUserAction = CurrCRUDState
                    };
                }
                else
                {
                    if (cboState.Text == string.Empty)
                    {
                        MessageHelper.Show("State can not be left Empty", "Error Message");
                        return;
                    }
                    else if (ctxtAcccode.Text == string.Empty)
                    {
                        MessageHelper.Show("Account code can not be left Empty", "Error Message");
                        return;
                    }
                    else if (cboAccType.Text == string.Empty)
                    {
                        MessageHelper.Show("Account type can not be left Empty", "Error Message");
                        return;
                    }                    
                    // nAccType is parsed from the selected type's STr1; for example, "SGST A/c"
                    // carries "2", which becomes 2.
                    param = new modStateGstAcc()
                    {
                        cAccCode = ctxtAcccode.Text,
                        nAccType = Convert.ToInt32((cboAccType.SelectedItem as tbllds).STr1),
                        cState = cboState.Text,
                        cUserAction = CurrCRUDState
                    };
                }
                // IsLoading stays set until mProxy_SaveStateGstAccCompleted clears it.
                base.IsLoading = true;
                mProxy = ServiceFactory.CreateMasterClient();
                mProxy.SaveStateGstAccCompleted += new EventHandler<SaveStateGstAccCompletedEventArgs>(mProxy_SaveStateGstAccCompleted);
                mProxy.SaveStateGstAccAsync(param);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself from the current client first, then locks the editors, clears loading
        /// and re-enables the pager whatever the result. Commodity mode shows the result, reloads
        /// and commits without an error check. State mode does this only when
        /// DeCompressor.ErrorHandle accepts the error and cancels the toolbar transaction
        /// otherwise.
        /// </summary>
        void mProxy_SaveStateGstAccCompleted(object sender, SaveStateGstAccCompletedEventArgs e)
        {
            mProxy.SaveStateGstAccCompleted -= new EventHandler<SaveStateGstAccCompletedEventArgs>(mProxy_SaveStateGstAccCompleted);
            ReadOnly(true);
            base.IsLoading = false;
            myPager.IsEnabled = true;
            try
            {
                if (tcOptionName == "brGeneralMas2816")
                {
                    MessageHelper.Show(e.Result);
                    FillSateAccDet("Normal");
                    btnBasic.CommitTransaction();
                }
                else
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null))
                    {
                        MessageHelper.Show(e.Result);
                        FillSateAccDet("Normal");
                        btnBasic.CommitTransaction();
                    }
                    else
                    {
                        btnBasic.CancelTransaction();
                    }
                }
            }
            catch(Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Public Procedures

        /// <summary>
        /// Account types are displayed by STr2 and stored by STr1, with values "1" to "7".
        /// IsLoading is set here and cleared by mProxy_getStatelookupCompleted when the state list
        /// arrives.
        /// </summary>
        void FillDetails()
        {
            try
            {
                List<tbllds> lstAccType = new List<tbllds>();
                lstAccType.Add(new tbllds() { STr1 = "1", STr2 = "CGST A/c" });
                lstAccType.Add(new tbllds() { STr1 = "2", STr2 = "SGST A/c" });
                lstAccType.Add(new tbllds() { STr1 = "3", STr2 = "IGST A/c" });
                lstAccType.Add(new tbllds() { STr1 = "4", STr2 = "UGST A/c" });
                lstAccType.Add(new tbllds() { STr1 = "5", STr2 = "BSE State Stamp charges" });
                lstAccType.Add(new tbllds() { STr1 = "6", STr2 = "NSE State Stamp charges" });
                lstAccType.Add(new tbllds() { STr1 = "7", STr2 = "Others State Stamp charges" });
                cboAccType.ItemsSource = lstAccType;
                cboAccType.DisplayMember = "STr2";
                cboAccType.ValueMember = "STr1";

                base.IsLoading = true;
                mProxy = ServiceFactory.CreateMasterClient();
                mProxy.getStatelookupCompleted += new EventHandler<getStatelookupCompletedEventArgs>(mProxy_getStatelookupCompleted);
                mProxy.getStatelookupAsync();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The mode is passed both as a call argument and as the user state, so the completion
        /// handler reads it back from e.UserState. "Browse" and "Excel" also show the browse grid's
        /// loading panel, and "Search" only asks the service for the loading-panel flag.
        /// </summary>
        void FillSateAccDet(string cCalledForEmp)
        {
            try
            {
                base.IsLoading = true;
                string searchValue = string.Empty;
                bool showLoadingPanel = false;
                if (cCalledForEmp == "Browse" || cCalledForEmp == "Excel")
                {
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                    showLoadingPanel = true;
                }
                else if (cCalledForEmp == "Search")
                {
                    showLoadingPanel = true;
                }
                mProxy = ServiceFactory.CreateMasterClient();
                if (tcOptionName == "brGeneralMas2816")
                {
                    mProxy.GetStateAccDetailsCompleted += new EventHandler<GetStateAccDetailsCompletedEventArgs>(mProxy_GetStateAccDetailsCompleted);
                    // The first argument is null here; FetchRecords passes a record number in this
                    // position.
                    mProxy.GetStateAccDetailsAsync(null, showLoadingPanel, cCalledForEmp, tcOptionName, cCalledForEmp);
                }
                else
                {
                    mProxy.GetStateAccDetailsCompleted += new EventHandler<GetStateAccDetailsCompletedEventArgs>(mProxy_GetStateAccDetailsCompleted);
                    mProxy.GetStateAccDetailsAsync(null, showLoadingPanel, cCalledForEmp, tcOptionName, cCalledForEmp);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

         /// <summary>
         /// Acts only when the error check and decompression both succeed and the list is
         /// non-empty; otherwise the display is left as it was. The mode then decides the target:
         /// Browse or Excel fill the browse grid, Find fills the search window, and Search picks
         /// the row matching the typed account code. Any other mode binds the first row.
         /// </summary>
         void mProxy_GetStateAccDetailsCompleted(object sender, GetStateAccDetailsCompletedEventArgs e)
        {
            mProxy.GetStateAccDetailsCompleted -= new EventHandler<GetStateAccDetailsCompletedEventArgs>(mProxy_GetStateAccDetailsCompleted);
            try
            {
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<modStateGstAcc>>(e.Result, out loAcclist))
                {
                    // e.count sizes the pager, so record numbers run from 1 to this count.
                    ln_MaxRecNo = e.count;
                    if (loAcclist != null && loAcclist.Count > 0)
                    {
                        myPager.InitializePager(ln_MaxRecNo);
                        // Applies the rights sent with the result to the toolbar buttons.
                        Helper.RoleButton(btnBasic, e.RoleButton);
                        // Browse adds the grid as a tab and focuses it, and Excel exports it; both
                        // bind the same list first.
                        if (e.UserState.ToString() == "Browse" || e.UserState.ToString() == "Excel" || cCalledForEmp == "Excel")
                        {
                            mSearchBox.GridControl.ItemsSource = loAcclist;
                            mSearchBox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                            if (e.UserState.ToString() == "Browse")
                            {
                                AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                                mSearchBox.GridControl.Focus();
                            }
                            if (e.UserState.ToString() == "Excel" || cCalledForEmp == "Excel")
                            {
                                GenerateExcelFile();
                            }
                        }
                        else if (e.UserState.ToString() == "Find" || cCalledForEmp == "Find")
                        {
                            search.ItemsSource = loAcclist;
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else if (e.UserState.ToString() == "Search")
                        {
                            modStateGstAcc param = null;
                            // The loop does not stop at a match, so when several rows share the
                            // code, the last one is shown; with no match the display stays
                            // unchanged.
                            foreach (modStateGstAcc item in loAcclist)
                            {
                                if(ctxtAcccode.Text == Convert.ToString(item.cAccCode))
                                    param = item;
                            }
                            if(param != null) { 
                            Layoutroot.DataContext = param;
                            cboAccType.Text = param.cAccType;
                            }
                        }
                        else if (tcOptionName == "brGeneralMas2816")
                        {
                            Layoutroot.DataContext = loAcclist[0];
                            cboExchange.Text = loAcclist[0].CEXCHANGECODE;
                            ctxtcommodityitem.Text = loAcclist[0].CCOMMODITYITEM;
                        }
                        else
                        {
                            Layoutroot.DataContext = loAcclist[0];
                            cboAccType.Text = loAcclist[0].cAccType;
                        }
                    }
                }
                // The loading panel is cleared on both success and failure.
                if (mSearchBox.GridControl != null)
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                // Focuses the first column so the browse grid can be used from the keyboard right
                // away.
                if (Convert.ToString(e.UserState) == "Browse")
                {
                    mSearchBox.GridControl.View.Focus();
                    mSearchBox.GridControl.Columns[0].Focus();
                }               
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Excel

        /// <summary>
        /// Exports the browse grid's current rows, with the financial year in the title; it needs a
        /// bound record, otherwise it only shows a message.
        /// </summary>
        public void GenerateExcelFile()
        {

            if (Layoutroot.DataContext != null)
            {
                string lcTitle = "State Gst Account Details for Financial Year : " + CurrentCompany.FinancialYear;
                TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "StateGstAccDet", "StateGstAcc", lcTitle, CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion);
            }
            else
                MessageHelper.Show("No record found for Export to Excel.");
        }

        #endregion
        
        #region Account Code

        /// <summary>
        /// Fills the account picker. A non-empty result rebuilds the columns and binds the rows,
        /// de-duplicated with the type's own equality and sorted by OOWNCODE. An empty result shows
        /// "No Data Found" and leaves the grid empty.
        /// </summary>
        void mProxy_GetStateGstAccDetCompleted(object sender, GetStateGstAccDetCompletedEventArgs e)
        {
            try
            {
                mAccountCode.GridControl.ShowLoadingPanel = false;
                mProxy.GetStateGstAccDetCompleted -= new EventHandler<GetStateGstAccDetCompletedEventArgs>(mProxy_GetStateGstAccDetCompleted);
                List<GetSetupAccountsSearch> lmAuth;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<GetSetupAccountsSearch>>(e.Result, out lmAuth))
                {
                    if (lmAuth.Count > 0)
                    {
                        mAccountCode.Columns.Clear();
                        mAccountCode.Title = "Account Search";
                        SearchGridColumnGenerator();
                        mAccountCode.ItemsSource = lmAuth.Distinct().OrderBy(x => x.OOWNCODE).ToList();
                    }
                    else
                    {
                        mAccountCode.ItemsSource = lmAuth.Distinct().OrderBy(x => x.OOWNCODE).ToList();
                        MessageHelper.Show("No Data Found", "Data");
                        mAccountCode.ItemsSource = null;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        

        /// <summary>
        /// Detaches the Find handlers and drops the rows when the window closes.
        /// </summary>
        void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.ItemsSource = null;
        }

        /// <summary>
        /// On a confirmed pick the account code goes into the code box and the picker hides. When
        /// flag is set (Find rather than Add), a "Search" reload follows, and its completion
        /// selects the row with that code.
        /// </summary>
        void mAccountCode_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    GetSetupAccountsSearch param = (mAccountCode.GridControl.SelectedItem as GetSetupAccountsSearch);
                    ctxtAcccode.Text = param.OOWNCODE;
                    mAccountCode.Hide();
            completedWork = false;
            mAccountCode.RadioButtonChecked += new EventHandler(mAccountCode_RadioButtonChecked);
                    if (flag)
                    {
                        FillSateAccDet("Search");
                    }
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// Binds the state combo with cstate as both display text and value; an empty or failed
        /// result leaves the combo as it was.
        /// </summary>
        void mProxy_getStatelookupCompleted(object sender, getStatelookupCompletedEventArgs e)
        {
                base.IsLoading = false;
                mProxy.getStatelookupCompleted -= new EventHandler<getStatelookupCompletedEventArgs>(mProxy_getStatelookupCompleted);
                try
                {
                    List<StateSC> compList = new List<StateSC>();
                    if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<StateSC>>(e.Result, out compList))
                    {
                        if (compList != null && compList.Count > 0)
                        {
                            cboState.ItemsSource = compList;
                            cboState.DisplayMember = "cstate";
                            cboState.ValueMember = "cstate";
                        }
                    }
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
        }

        #region Account Code

        /// <summary>
        /// When the code box is left with text in it, the full account list is requested (empty
        /// filter, "LostF"), and mProxy_GetStateGstAccDetCompleted loads it into the picker grid.
        /// </summary>
        void ctxtAcccode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrEmpty(ctxtAcccode.Text))
            {
                mProxy = ServiceFactory.CreateMasterClient();
                mProxy.GetStateGstAccDetCompleted += new EventHandler<GetStateGstAccDetCompletedEventArgs>(mProxy_GetStateGstAccDetCompleted);
                tcMainstring = string.Empty;
                mProxy.GetStateGstAccDetAsync(tcMainstring, "LostF");
            }
        }

        /// <summary>
        /// Does nothing; Dispose still detaches it from ctxtAcccode.KeyDown.
        /// </summary>
        void ctxtAcccode_KeyDown(object sender, KeyEventArgs e)
        {
        }

            /// <summary>
            /// Clears the code and the picker rows, attaches the picker handlers, builds the
            /// columns and opens the picker modally; rows arrive when the user picks a radio
            /// filter.
            /// </summary>
            void AccBtn_Click(object sender, RoutedEventArgs e)
            {
                ctxtAcccode.Text = string.Empty;
                mAccountCode.ItemsSource = null;
                mAccountCode.RadioButtonChecked += new EventHandler(mAccountCode_RadioButtonChecked);
                mAccountCode.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mAccountCode_SearchDone);
                mAccountCode.Closed += new EventHandler(mAccountCode_Closed);
                SearchGridColumnGenerator();
                mAccountCode.ShowDialog();
            }

        /// <summary>
        /// Detaches the radio handler. SearchDone is removed and then attached again, so it stays
        /// subscribed after the dialog closes.
        /// </summary>
        void mAccountCode_Closed(object sender, EventArgs e)
        {
            mAccountCode.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mAccountCode_SearchDone);
            mAccountCode.RadioButtonChecked -= new EventHandler(mAccountCode_RadioButtonChecked);
            mAccountCode.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mAccountCode_SearchDone);
        }

        /// <summary>
        /// The caption of the pressed radio button is the filter. "All" adds no condition, and
        /// "0-9" keeps accounts whose first character is outside ASCII 65–90. Any other caption
        /// becomes a prefix with single quotes doubled, so "M" gives " And fibsacct like 'M%' ".
        /// "Confirm" sends no request.
        /// </summary>
        void mAccountCode_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                mAccountCode.DataContext = null;
                mAccountCode.ItemsSource = null;
                tcMainstring = string.Empty;
                lcFilter = ((ContentControl)sender).Content.ToString();
                mProxy = ServiceFactory.CreateMasterClient();
                mProxy.GetStateGstAccDetCompleted += new EventHandler<GetStateGstAccDetCompletedEventArgs>(mProxy_GetStateGstAccDetCompleted);
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        tcMainstring = string.Empty;
                    else if (lcFilter == "0-9")
                        tcMainstring = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                    else
                        tcMainstring = " And fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                    mProxy.GetStateGstAccDetAsync(tcMainstring, "LostF");
                    mAccountCode.GridControl.ShowLoadingPanel = true;
                }
                // tcMainstring was reset at the start of this handler, so Refresh asks for the
                // list with no extra condition.
                if (lcFilter == "Refresh")
                {
                    if (lcFilter == "All")
                        tcMainstring = string.Empty;
                    mProxy.GetStateGstAccDetAsync(tcMainstring, "LostF");
                    search.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the condition the same way as the account picker, then requests the "Find" list
        /// starting from ln_RecNo; the completion handler binds "Find" results to
        /// search.ItemsSource.
        /// </summary>
        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                search.DataContext = null;
                search.ItemsSource = null;
                tcMainstring = string.Empty;
                lcFilter = ((ContentControl)sender).Content.ToString();
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        tcMainstring = string.Empty;
                    else if (lcFilter == "0-9")
                        tcMainstring = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                    else
                        tcMainstring = " And fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                    mProxy = ServiceFactory.CreateMasterClient();
                    mProxy.GetStateAccDetailsCompleted += new EventHandler<GetStateAccDetailsCompletedEventArgs>(mProxy_GetStateAccDetailsCompleted);
                    mProxy.GetStateAccDetailsAsync(ln_RecNo, true, "Find", tcOptionName, "Find");
                    search.GridControl.ShowLoadingPanel = true;
                }
                // Refresh goes through GetStateGstAccDet on the current client with an empty user
                // state instead of the Find request.
                if (lcFilter == "Refresh")
                {
                    if (lcFilter == "All")
                        tcMainstring = string.Empty;
                    mProxy.GetStateGstAccDetAsync(tcMainstring,"");
                    search.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Search Grid Generator

        /// <summary>
        /// Defines the account picker's four columns in the shared fields and builds them on
        /// mAccountCode.GridControl, using mSearchBox.Generate as the builder.
        /// </summary>
        void SearchGridColumnGenerator()
        {
            mAccountCode.Columns.Clear();
            mAccountCode.GridControl.FilterString = string.Empty;
            mAccountCode.Title = "Account Search";
            lcFieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
            lcFieldName = "OOWNCODE|FIBSACCT|TERMINALCODE|BRANCHCODE";
            lcColumnVisible = "Y|Y|Y|Y";
            lnColumnWidth = "100|250|120|100";
            lcDataType = "C|C|C|C";
            lcColumnSummary = "N|N|N|N";
            mSearchBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mAccountCode.GridControl);
        }

        #endregion

        /// <summary>
        /// Page value 0 is ignored; any other value is fetched as that record number, so page 5
        /// calls FetchRecords(5).
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            if(e.NewValue!=0)
            {
            ln_MaxRecNo = e.NewValue;
            FetchRecords(ln_MaxRecNo);
            }
        }

        /// <summary>
        /// Loads one record in "View" mode and binds its first row. The inline handler belongs to a
        /// client created for this call only, and IsLoading is reset once the result decompresses.
        /// ln_RecNo changes only when a row comes back.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                base.IsLoading = true;
                mProxy = ServiceFactory.CreateMasterClient();
                mProxy.GetStateAccDetailsCompleted += delegate(object src, GetStateAccDetailsCompletedEventArgs e)
                {
                    List<modStateGstAcc> data;
                    if (DeCompressor.Execute<List<modStateGstAcc>>(e.Result, e.Error, out data))
                    {
                        IsLoading = false;
                        if (data != null && data.Count > 0)
                        {
                            Layoutroot.DataContext = data[0];
                            cboAccType.Text = data[0].cAccType;
                            ln_RecNo = RecordNumber;
                        }
                    }
                };
                mProxy.GetStateAccDetailsAsync(RecordNumber,false,"View",tcOptionName);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Interface properties

        /// <summary>
        /// Title depends on the mode chosen by tcOptionName.
        /// </summary>
        public string GetTitle()
        {
            if (tcOptionName == "brGeneralMas2816")
            {
                return "Commodity Item";
            }
            else
            {
                return "State Gst Account";
            }
        }

        /// <summary>
        /// No control gets default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion

        #region Exchange code

        /// <summary>
        /// Separate client for the exchange list, so replacing mProxy for other calls leaves this
        /// request alone.
        /// </summary>
        MasterServiceClient mClient = null;
        List<getExchangemaster> lstExchange = null;
        /// <summary>
        /// Option name from the constructor; every mode branch in this class compares against it.
        /// </summary>
        string tcOptionName = string.Empty;
        /// <summary>
        /// Requests the exchange list, which mClient_getExchBookTypeComboCompleted binds to
        /// cboExchange.
        /// </summary>
        void FillExch()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getExchBookTypeComboCompleted += new EventHandler<getExchBookTypeComboCompletedEventArgs>(mClient_getExchBookTypeComboCompleted);
            mClient.getExchBookTypeComboAsync();
        }

        /// <summary>
        /// The result is a list of containers, and the first container's ListItem holds the
        /// exchanges. The combo offers only codes that equal "CALTATRA" or "NCDX" once trimmed,
        /// while its text starts as the first exchange of the unfiltered list.
        /// </summary>
        void mClient_getExchBookTypeComboCompleted(object sender, getExchBookTypeComboCompletedEventArgs e)
        {
                try
                {
                    base.IsLoading = false;
                    mClient.getExchBookTypeComboCompleted -= new EventHandler<getExchBookTypeComboCompletedEventArgs>(mClient_getExchBookTypeComboCompleted);
                    List<ListContainer> LoData = null;
                    if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result,e.Error,out LoData))
                    {
                        lstExchange = DeCompressor.Execute<List<getExchangemaster>>(LoData[0].ListItem);
                        cboExchange.ItemsSource = lstExchange.Where(x => x.CODE.Trim() == "CALTATRA" || x.CODE.Trim() == "NCDX").ToList();
                        cboExchange.Text = lstExchange[0].CODE;
                    }
                    LoData = null;
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
        }
        #endregion

        /// <summary>
        /// Aborts both service clients and detaches their handlers before dropping them, then
        /// releases windows, working strings, controls and lists. Layoutroot's DataContext is
        /// cleared before Layoutroot itself is released.
        /// </summary>
        public void Dispose()
        {
            if (mProxy != null)
            {
                mProxy.Abort();
                mProxy.getStatelookupCompleted -= new EventHandler<getStatelookupCompletedEventArgs>(mProxy_getStatelookupCompleted);
                mProxy.GetStateAccDetailsCompleted -= new EventHandler<GetStateAccDetailsCompletedEventArgs>(mProxy_GetStateAccDetailsCompleted);
                mProxy.GetStateGstAccDetCompleted -= new EventHandler<GetStateGstAccDetCompletedEventArgs>(mProxy_GetStateGstAccDetCompleted);
                mProxy.SaveStateGstAccCompleted -= new EventHandler<SaveStateGstAccCompletedEventArgs>(mProxy_SaveStateGstAccCompleted);
                mProxy = null;
            }
            search.Closed -= new EventHandler(search_Closed);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search = null;
            mSearchBox = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            tcMainstring = null;
            lcFilter = null;
            CurrCRUDState = null;
            cCalledForEmp = null;

            // Handlers are detached while the control reference is still available, and the field
            // is cleared afterwards.
            if (ctxtAcccode != null)
            {
                ctxtAcccode.LostFocus -= new RoutedEventHandler(ctxtAcccode_LostFocus);
                ctxtAcccode.KeyDown -= new KeyEventHandler(ctxtAcccode_KeyDown);
            }
            if (AccBtn != null)
                AccBtn.Click -= new RoutedEventHandler(AccBtn_Click);
            AccBtn = null;
            btnBasic = null;
            cboAccType = null;
            cboState = null;
            ctxtAcccode = null;

            layoutGroup = null;
            layoutItem = null;

            ln_MaxRecNo = 0;
            ln_RecNo = 0;
            loAcclist = null;
            lstShortcutInfo = null;
            lygDetails = null;
            lytAcc = null;
            lytAcctype = null;
            lytState = null;
            mProxy = null;
            myPager = null;
            Layoutroot.DataContext = null;
            Layoutroot = null;

            // Label and content are cleared before the field is released.
            lycommodityitem.Label = null;
            lycommodityitem.Content = null;
            lycommodityitem = null;

            mAccountCode = null;

            if (mClient != null)
            {
                mClient.Abort();
                mClient = null;
            }
            _param = null;
            if (lstExchange != null)
            {
                lstExchange.Clear();
                lstExchange = null;
            }
            tcOptionName = string.Empty;

            // Items, members and data context are cleared first so the combo holds no list
            // references once released.
            if (cboExchange != null)
            {
                cboExchange.DataContext = null;
                cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;
            }
            cboExchange = null;

            ctxtcommodityitem.Text = null;
            ctxtcommodityitem.Mask = null;
            ctxtcommodityitem.EditValue = null;
            ctxtcommodityitem = null;

            exchange.Label = null;
            exchange.Content = null;
            exchange = null;

            // Children are cleared before the group field is released.
            layoutGroup1.Children.Clear();
            layoutGroup1.Header = null;
            layoutGroup1 = null;



        }
    }
}
