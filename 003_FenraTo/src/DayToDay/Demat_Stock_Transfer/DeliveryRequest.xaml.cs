/*
 * A WPF screen for entering delivery requests against a client's demat holdings, driven by the
 * Operations toolbar (CRUD) whose Refresh, Edit, Save, Cancel, Validate and Info delegates are
 * wired in IntializeCRUD. Refresh validates the client code and transaction date in the header
 * entity, then asks the day-to-day service for the delivery rows and DP list, which fill the grid
 * and the DP combo. Edit unlocks the request and DP columns, where cell changes recompute market
 * values and map DP ids to codes. Save serializes the whole grid list with the header and resets
 * the form on success. Every service call builds a fresh proxy into _Proxy or mclient2, subscribes
 * a completion handler, and the handler unsubscribes itself.
 */
#region NameSpaces

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.DayToDayProxy;
using AppControls;
using Model;
using DevExpress.Utils;
using DevExpress.Xpf.Grid;
using System.Collections.ObjectModel;
using DevExpress.Xpf.Grid.LookUp;
using System.Globalization;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.AddonProxy;

#endregion

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    public partial class DeliveryRequest : BaseControl, IBaseControl
    {
        #region Variable

        /// <summary>
        /// Filled only from the second pipe-separated field of the client-exists message in
        /// _Proxy_getClientCompleted.
        /// </summary>
        private string lcPanNumber;

        /// <summary>
        /// The header entity lives in LayoutRoot.DataContext so XAML bindings see it; assigning a
        /// new instance (as Initialize does) rebinds every header field at once.
        /// </summary>
        public DeliveryRequestEntity DeliveryRequestContext
        {
            get { return (DeliveryRequestEntity)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// Grid rows; always assigned together with gridDeliveryRequest.ItemsSource so both point
        /// at the same collection, and it is the list Save sends and the totals sum over.
        /// </summary>
        private ObservableCollection<DeliveryRequestEntity> _DeliveryrequestList = null;
        private List<DeliveryRequestFormula> _FormulaList = null;
        private List<getClientlisttable> _ClientList = null;
        private List<GetBranchMaster> _BranchList = null;
        /// <summary>
        /// DP choices from the second container of the getDeliveryRequest result; feeds cboDPID and
        /// maps a chosen dpid back to a dpcode in CellValueChanging.
        /// </summary>
        private List<DPEntity> _DPList = null;
        /// <summary>
        /// Holds only the most recent day-to-day client, because every call replaces it; Dispose
        /// can therefore abort and unhook only that one.
        /// </summary>
        private DayToDayServiceClient _Proxy = null;
        private String ClientCode = string.Empty;
        /// <summary>
        /// Captured when the control is built, so SaveCommand can spot that the current company
        /// changed while the screen was open.
        /// </summary>
        private String FirmNumber = CurrentCompany.Firmnumber;
        /// <summary>
        /// Rewritten on every key press in Form_Keydown to say whether Ctrl is held.
        /// </summary>
        private Boolean Control = false;
        /// <summary>
        /// This value and tcReferencenumber are passed unchanged as the last two arguments of every
        /// getDeliveryRequestAsync call.
        /// </summary>
        private int tnEntirerefno = 1;
        private string tcReferencenumber = string.Empty;
        private SearchBox mSearchBox = null;
        /// <summary>
        /// Replaced by a new window on each btnUDS click; this first instance only exists until
        /// then.
        /// </summary>
        private LDSearchWindow UdsSearch = new LDSearchWindow();
        AddonServiceClient mclient2 = null;
        /// <summary>
        /// Last client list returned by getClientlisttable, whether from the search window or the
        /// client code box.
        /// </summary>
        List<getClientlisttable> ListOffset = new List<getClientlisttable>();
        #endregion

        #region function

        /// <summary>
        /// InitializeComponent must run first so the named controls exist; the header starts
        /// unlocked, the grid disabled and Edit off until a refresh loads rows.
        /// </summary>
        public DeliveryRequest()
        {
            InitializeComponent();
            ShortCutBind();
            IntializeCRUD();
            EnableControls(false);
            _CurrCRUDControl = CRUD;
            dgvDeliveryRequest.IsEnabled = false;
            CRUD.SetEnable(ButtonType.Edit, false);
            DeliveryRequestContext = new DeliveryRequestEntity() { TransactionDate = DateTime.Now };
            SelectedTabIndex = 0;
        }

        #endregion 

        #region Edit

        /// <summary>
        /// Succeeds only when a refresh has loaded at least one row; otherwise it disables the
        /// grid, tells the user and returns false.
        /// </summary>
        private Boolean EditCommand()
        {
            if (_DeliveryrequestList!=null && _DeliveryrequestList.Count>0)
            {
                dgvDeliveryRequest.IsEnabled = true;
                // Refresh shows the DP column through CLDPCode with no editor; Edit switches it to
                // CombineDP and attaches the cboDPID combo so a DP can be picked.
                coldp.FieldName = "CombineDP";
                coldp.EditSettings = cboDPID;
                setGridFocus();
                // Passing true sets IsReadOnly on the client code and date, locking the header
                // while rows are edited.
                EnableControls(true);
                SetDps();
            }
            else
            {
                dgvDeliveryRequest.IsEnabled = false;
                ShowInformation("Delivery request not found in grid");
                return false;
            }
            return true;
        }

        #endregion

        #region Save

        /// <summary>
        /// Refuses to save after a company switch, otherwise posts the full grid list and the
        /// header entity and returns true at once, before the server answers; the reset happens in
        /// the completion handler.
        /// </summary>
        private Boolean SaveCommand()
        {
            // FirmNumber was read at construction, so a company change made elsewhere after that
            // leaves it different from CurrentCompany.Firmnumber and the pending work is
            // cancelled.
            if (FirmNumber != CurrentCompany.Firmnumber)
            {
                ShowInformation("Online Firm change has been taken place Please perform Again");
                CRUD.CancelFunc();
                return false;
            }

            IsLoading = true;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.InsertUpdateDeliveryRequestCompleted += _Proxy_InsertUpdateDeliveryRequestCompleted;
            // ToList copies the rows into a new List, so the serialized payload is built from a
            // snapshot of the observable collection.
            var lTempList = _DeliveryrequestList.ToList();
            byte[] response = Serialization.Server.Serialize(lTempList);

            _Proxy.InsertUpdateDeliveryRequestAsync(response, DeliveryRequestContext, null);
            // Keeps the client code and date read-only while the save is in flight.
            EnableControls(true);
            return true;
        }

        /// <summary>
        /// Unsubscribes first so this proxy instance cannot raise the handler again; on success it
        /// locks both editable columns, resets the form through Initialize and passes le.Result to
        /// the saved message.
        /// </summary>
        private void _Proxy_InsertUpdateDeliveryRequestCompleted(object sender, InsertUpdateDeliveryRequestCompletedEventArgs le)
        {
            _Proxy.InsertUpdateDeliveryRequestCompleted -= _Proxy_InsertUpdateDeliveryRequestCompleted;
            IsLoading = false;

            if (le.Error == null)
            {
                coldp.AllowEditing = DefaultBoolean.False;
                colRequest.AllowEditing = DefaultBoolean.False;
                Initialize();

                MyMessageHelperEx.ShowSavedSuccessfully(this, le.Result);
            }
            else
                MyMessageHelperEx.ShowServiceError(this, le.Error);
        }

        #endregion

        #region Refresh
        /// <summary>
        /// Locks editing and returns the DP column to CLDPCode, then checks client code, the
        /// MinDate to MaxDate window and the company year before loading; any failed check shows a
        /// message and returns false without a service call.
        /// </summary>
        private Boolean RefreshCommand()
        {
            coldp.AllowEditing = DefaultBoolean.False;
            colRequest.AllowEditing = DefaultBoolean.False;
            coldp.FieldName = "CLDPCode";
            if (string.IsNullOrWhiteSpace(DeliveryRequestContext.ClientCode))
            {
                MessageHelper.Show("Client Code should not blank");
                return false;
            }
            if (string.IsNullOrWhiteSpace(Convert.ToString(DeliveryRequestContext.TransactionDate)))
            {
                MessageHelper.Show("Transaction date should not blank");
                return false;
            }
            // DateTime.Compare is positive when the first value is later, so this fires when
            // TransactionDate is earlier than MinDate; the next check rejects dates after MaxDate.
            if (DateTime.Compare(DeliveryRequestContext.MinDate, DeliveryRequestContext.TransactionDate) > 0)
            {
                MessageHelper.Show("Transaction date should not less than Today's Date");
                return false;
            }
            if (DateTime.Compare(DeliveryRequestContext.TransactionDate,DeliveryRequestContext.MaxDate)>0)
            {
                MessageHelper.Show("Transaction date should not greater than Today's Date");
                return false;
            }

            // Reads the picker rather than the entity, takes the first ten characters of its
            // string form and parses them as dd/MM/yyyy; ParseExact throws FormatException if the
            // current culture renders the date any other way.
            DateTime dtTransDate = DateTime.ParseExact(Convert.ToString(dtpTransactionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            // The parsed date must lie inside the company's start and end dates, both inclusive.
            if (dtTransDate < Convert.ToDateTime(CurrentCompany.Startdate) || dtTransDate > Convert.ToDateTime(CurrentCompany.Enddate))
            {
                MessageHelper.Show("Transaction Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtpTransactionDate);
                return false;
            }
            getDeliveryData();
            return true;
        }
        #endregion

        #region shortcut Bind

        /// <summary>
        /// Rows for the shortcut help grid; each tbllds carries the action, its key, a description
        /// and, for Save, an extra fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            var ldsList = new List<tbllds>();
            ldsList.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Existing Data" });
            ldsList.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "CHANGEDELIVERYREQUESTSTATUS" });
            ldsList.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Work" });
            ldsList.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ldsList.Add(new tbllds { STr1 = "Grid Menu Options", STr2 = "Right Click", STr3 = "Grid Header Menu Options" });
            ShortcutKeyInfo.FillGrid(ldsList, true);
        }

        #endregion

        #region other method

        #region Fill Grid

        /// <summary>
        /// Sends client code, transaction date, an empty string and the two reference fields; the
        /// result arrives in _Proxy_getDeliveryRequestCompleted.
        /// </summary>
        private void getDeliveryData()
        {
            IsLoading = true;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.getDeliveryRequestCompleted += _Proxy_getDeliveryRequestCompleted;
            _Proxy.getDeliveryRequestAsync(DeliveryRequestContext.ClientCode, DeliveryRequestContext.TransactionDate, "", tnEntirerefno, tcReferencenumber, null);
        }

        /// <summary>
        /// The result must unpack into at least two containers: index 0 holds the delivery rows and
        /// index 1 the DP list. Edit is enabled only when both unpack.
        /// </summary>
        private void _Proxy_getDeliveryRequestCompleted(object s, getDeliveryRequestCompletedEventArgs e)
        {
            _Proxy.getDeliveryRequestCompleted -= _Proxy_getDeliveryRequestCompleted;
            IsLoading = false;
            List<ListContainer> lfwList = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lfwList, true))
            {
                // The chained assignment makes the field and the grid share one collection, so
                // cell edits update the list that the totals and Save read.
                gridDeliveryRequest.ItemsSource = _DeliveryrequestList = DeCompressor.Execute<List<DeliveryRequestEntity>>(lfwList[0].ListItem).ToObservableCollection();

                _DPList = DeCompressor.Execute<List<DPEntity>>(lfwList[1].ListItem);
                cboDPID.ItemsSource = _DPList;
                // Removing the editor leaves the DP column as plain text until EditCommand
                // attaches cboDPID again.
                coldp.EditSettings = null;

                CRUD.SetEnable(ButtonType.Edit, true);
            }
            else
            {
                MyMessageHelperEx.ShowServiceError(this, e.Error);
                CRUD.SetEnable(ButtonType.Edit, false);
                EnableControls(false);
            }
        }
        #endregion

        #region Refresh Controls

        /// <summary>
        /// Returns the screen to its opening state: new header dated now, empty grid, Edit off,
        /// Refresh on, header unlocked.
        /// </summary>
        private void Initialize()
        {
            DeliveryRequestContext = new DeliveryRequestEntity() { TransactionDate = DateTime.Now };
            gridDeliveryRequest.ItemsSource = _DeliveryrequestList = new ObservableCollection<DeliveryRequestEntity>();
            CRUD.SetEnable(ButtonType.Edit, false);
            CRUD.SetEnable(ButtonType.Refresh, true);
            EnableControls(false);
        }
        #endregion

        /// <summary>
        /// Empties the grid and zeroes the four header totals while keeping client, branch and
        /// date, so stale figures don't survive a client or branch change.
        /// </summary>
        private void RefreshData()
        {
            gridDeliveryRequest.ItemsSource = _DeliveryrequestList = new ObservableCollection<DeliveryRequestEntity>();
            DeliveryRequestContext.ClientDebitBalance
                = DeliveryRequestContext.TotalRequestAmount
                = DeliveryRequestContext.TotalReleaseStockAmount
                = DeliveryRequestContext.TotalAvailableMargin = 0;
        }
      
        #region control Enable

        /// <summary>
        /// The flag goes straight to IsReadOnly, so true locks the client code and date pickers and
        /// false unlocks them.
        /// </summary>
        private void EnableControls(bool isEnable)
        {
            cboClientCode.IsReadOnly = dtpTransactionDate.IsReadOnly = isEnable;
        }

        #endregion

        #region select Branch

        /// <summary>
        /// Does nothing until _BranchList holds entries. BranchCode must be non-null because it is
        /// upper-cased before matching; a match stores the list's name and code and clears the
        /// client, a miss clears branch and client fields.
        /// </summary>
        private void SearchBranchCode() // To search for Branch information
        {
            if (_BranchList != null && _BranchList.Count > 0)
            {
                GetBranchMaster lcSelectedBranchCode = _BranchList.Where(p => p.BRANCHCODE == DeliveryRequestContext.BranchCode.ToUpperInvariant()).FirstOrDefault();
                if (lcSelectedBranchCode != null)
                {
                    DeliveryRequestContext.BranchName = lcSelectedBranchCode.BRANCHNAME;
                    DeliveryRequestContext.BranchCode = lcSelectedBranchCode.BRANCHCODE;
                    DeliveryRequestContext.ClientCode = DeliveryRequestContext.ClientName = string.Empty;
                    RefreshData();
                }
                else
                {
                    DeliveryRequestContext.BranchName = DeliveryRequestContext.BranchCode = DeliveryRequestContext.ClientCode = DeliveryRequestContext.ClientName = string.Empty;
                    ShowInformation("Invalid Branch Code");
                }
            }
        }

        #endregion

        #region getClientDetails

        /// <summary>
        /// Looks up the typed client within the current branch, tagging the call "DeliveryRequest";
        /// the reply is handled in _Proxy_getClientCompleted.
        /// </summary>
        private void getClientDetails()
        {
            IsLoading = true;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.getClientCompleted += _Proxy_getClientCompleted;
            _Proxy.getClientAsync(DeliveryRequestContext.ClientCode, DeliveryRequestContext.BranchCode, "DeliveryRequest", null);
        }

        /// <summary>
        /// Runs only when DeCompressor.ErrorHandle accepts the error. A non-empty TransDateCheck
        /// pins the transaction date and MaxDate to that dd/MM/yyyy value and disables the picker.
        /// </summary>
        private void _Proxy_getClientCompleted(object ls, getClientCompletedEventArgs le)
        {
            _Proxy.getClientCompleted -= _Proxy_getClientCompleted;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(le.Error))
            {
                if (!string.IsNullOrWhiteSpace(le.TransDateCheck))
                {
                    DeliveryRequestContext.TransactionDate = DateTime.ParseExact(le.TransDateCheck, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DeliveryRequestContext.MaxDate = DeliveryRequestContext.TransactionDate;
                    dtpTransactionDate.IsEnabled = false;
                }
                else
                    dtpTransactionDate.IsEnabled = true;

                // ClientExistMessage must be non-null; when non-empty it is split on '|' and needs
                // at least four parts: message, PAN, internal code and client name, else indexing
                // throws.
                if (!le.ClientExistMessage.Equals(string.Empty))
                {
                    var lcDataArray = le.ClientExistMessage.Split(new[] { "|" }, StringSplitOptions.None);
                    MyMessageHelper.ShowMessage(lcDataArray[0]);
                    lcPanNumber = lcDataArray[1];
                    DeliveryRequestContext.InternalCode = lcDataArray[2];
                    DeliveryRequestContext.ClientName = string.Empty;
                    DeliveryRequestContext.ClientName = lcDataArray[3];
                    // In this branch the grid is emptied, the header unlocked and Edit turned off,
                    // so no rows load for the client.
                    gridDeliveryRequest.ItemsSource = _DeliveryrequestList = new ObservableCollection<DeliveryRequestEntity>();
                    EnableControls(false);
                    CRUD.SetEnable(ButtonType.Edit, false);
                }
                else
                {
                    // Otherwise the unzipped result is read as a client list and its first entry
                    // supplies name and internal code; an empty list makes ElementAt(0) throw.
                    var lcList = DeCompressor.Execute<List<ClientListEntity>>(DeCompressor.UnZipData(le.Result));
                    DeliveryRequestContext.ClientName = lcList.ElementAt(0).ClientName;
                    DeliveryRequestContext.PanNumber = string.Empty;
                    DeliveryRequestContext.InternalCode = lcList.ElementAt(0).InternalCode;


                    // Clearing first then calling getDeliveryData loads the new client's rows
                    // without a manual Refresh.
                    RefreshData();
                    getDeliveryData();
                }
            }
        }

        #endregion

        #region setFocusOnGrid

        /// <summary>
        /// Queued through the Dispatcher so it runs after the current UI work, once the column's
        /// new editor settings have taken effect; it puts the cursor in the request column with the
        /// editor open.
        /// </summary>
        private void setGridFocus()
        {
            this.Dispatcher.BeginInvoke(() =>
            {
                gridDeliveryRequest.CurrentColumn = colRequest;
                dgvDeliveryRequest.ShowEditor();
            });
        }

        #endregion

        #region ChkTotalStockTransfer

        /// <summary>
        /// Sums MarketValue over all rows into TotalRequestAmount and reports whether it exceeds
        /// TotalReleaseStockAmount; rows worth 100, 200 and 300 give 600, which against 500 returns
        /// true.
        /// </summary>
        private bool chkTotalStock()
        {
            var lnTotal = _DeliveryrequestList.Sum(p => p.MarketValue);
            DeliveryRequestContext.TotalRequestAmount = lnTotal;
            if (lnTotal > DeliveryRequestContext.TotalReleaseStockAmount)
                return true;

            return false;
        }

        #endregion

        #region Set DPS

        /// <summary>
        /// Both the request quantity and DP columns become editable; RefreshCommand and a
        /// successful save set them back to False.
        /// </summary>
        private void SetDps()
        {
            colRequest.AllowEditing = DefaultBoolean.True;
            coldp.AllowEditing = DefaultBoolean.True;
        }
        #endregion

        #region validateSave

        /// <summary>
        /// Grid validation runs first; then the header fails when AvailableQty is below
        /// TotalReleaseStockAmount, so 40 against 50 shows the error and returns false, while equal
        /// values pass.
        /// </summary>
        private Boolean ValidateCommand()
        {
            if (!MyValidationHelper.IsValid(dgvDeliveryRequest, this)) return false;

            else if (DeliveryRequestContext.AvailableQty < DeliveryRequestContext.TotalReleaseStockAmount)
            {
                MyMessageHelperEx.ShowError(this, "Request Quantity can not be less than Available Quantity.");
                return false;
            }
                return true;
        }

        #endregion

        #region keydown

        private void Form_Keydown(object sender, KeyEventArgs e)
        {
            try
            {
                // Ctrl is tested with a bitwise AND, so it counts even when other modifiers are
                // held too.
                if ((Keyboard.Modifiers & ModifierKeys.Control) != 0)
                    Control = true;
                else
                    Control = false;

                if (!Control)
               {
               switch (e.Key)
                    {
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are only logged, with the method name taken by reflection; nothing is
                // shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// Cancel discards loaded rows and header input by resetting through Initialize.
        /// </summary>
        private Boolean CommandCancel()
        {
            Initialize();
            return true;
        }

        Boolean InfoClick()
        {

            ShowShortcutKeyInfo = true;

            return true;
        }

        /// <summary>
        /// The six pipe-separated strings are parallel lists that must all hold ten entries in the
        /// same order: the third column, for example, is headed Branch Code, bound to BRCODE, 100
        /// wide, a lookup column, not editable and centre-aligned.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {

                string Headers = string.Empty;
                string Columns = string.Empty;
                string LookUpColumn = string.Empty;
                string EditColumn = string.Empty;
                string Width = string.Empty;
                string ColumnAlign = string.Empty;
                SearchBox lSearchBox = new SearchBox();

                // Clears old columns and filter first so a reopened window does not keep the
                // previous ones.
                UdsSearch.Columns.Clear();
                UdsSearch.GridControl.FilterString = string.Empty;
                UdsSearch.Title = "Client Uds Window";
                lSearchBox.GridView.ShowGroupPanel = false;
                Headers = string.Format("Client Code{0}Client Name{0}Branch Code{0}Terminal Code{0}Family Code{0}Remissier{0}Sub Family{0}Active{0}Print Contract{0}E-Confirmation", '|');
                Width = string.Format("90{0}300{0}100{0}100{0}100{0}100{0}100{0}90{0}100{0}100", '|');
                Columns = string.Format("OOWNCODE{0}FIBSACCT{0}BRCODE{0}CTERMCODE{0}FAMILY{0}SUBCODE{0}SUBFAMILY{0}CACTIVE{0}CATHOPRINTCONTRACT{0}CECONFIRMATION", '|');
                LookUpColumn = string.Format("Y{0}Y{0}Y{0}Y{0}Y{0}Y{0}Y{0}Y{0}Y{0}Y", '|');
                EditColumn = string.Format("N{0}N{0}N{0}N{0}N{0}N{0}N{0}N{0}N{0}N", '|');
                ColumnAlign = string.Format("C{0}C{0}C{0}C{0}C{0}C{0}C{0}C{0}C{0}C", '|');
                lSearchBox.Generate(Headers, Columns, LookUpColumn, Width, ColumnAlign, EditColumn, UdsSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)

            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// A fresh window each time, with its three handlers wired and its columns generated before
        /// ShowDialog opens it modally.
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            UdsSearch = new LDSearchWindow();
            UdsSearch.Title = "Client Search window";
            UdsSearch.molSelectedItems.Clear();
            UdsSearch.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            UdsSearch.Closed += new EventHandler(UdsSearch_Closed);
            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UDSGridColumnGenerator();
            UdsSearch.ShowDialog();
        }

        /// <summary>
        /// Hides the window, drops its radio handler, and if the focused row handle is valid copies
        /// the selected client's OOWNCODE and FIBSACCT into the header; a selection that is not a
        /// getClientlisttable gives a null object, which lands in the catch.
        /// </summary>
        private void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                UdsSearch.Hide();
                completedWork = false;
                UdsSearch.DataContext = null;
                UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);

                if (UdsSearch.GridControl.IsValidRowHandle(UdsSearch.TableView.FocusedRowHandle))
                {
                    var lcClientObject = UdsSearch.GridControl.SelectedItem as getClientlisttable;

                    DeliveryRequestContext.ClientCode = lcClientObject.OOWNCODE;
                    DeliveryRequestContext.ClientName = lcClientObject.FIBSACCT;
                }

                SetFocus(CRUD);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Removing then re-adding SearchDone leaves that handler subscribed on the window while
        /// the radio handler is dropped and the list emptied.
        /// </summary>
        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            UdsSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);

            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.ItemsSource = string.Empty;
        }

        /// <summary>
        /// The clicked button's caption picks the filter: All means none, 0-9 keeps names whose
        /// first character's ASCII code lies outside 65 to 90 (uppercase A to Z), any other caption
        /// matches names starting with it, and Refresh loads unfiltered.
        /// </summary>
        private void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                mclient2 = ServiceFactory.CreateAddonServiceClient();
                string lcExtractUdsClause = "";
                string question = "";
                question = ((ContentControl)sender).Content.ToString();

                string lcMarketWhereClause = string.Empty;

                // Confirm matches neither block, so it sends no request; every request creates a
                // new mclient2 and tags the call "Button".
                if (question != "Refresh" && question != "Confirm")
                {
                    if (question == "All")
                        lcMarketWhereClause = "";
                    else if (question == "0-9")
                        lcMarketWhereClause = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                    else
                        lcMarketWhereClause = lcMarketWhereClause + " And fibsacct like '" + question + "%' ";

                    mclient2.getClientlisttableCompleted += mclient2_getClientlisttableCompleted;

                    mclient2.getClientlisttableAsync(17, 0, "Ldfibs", "Fibsacct1", lcMarketWhereClause, "","Oracle","Button");
                    UdsSearch.GridControl.ShowLoadingPanel = true;
                }
                if (question == "Refresh")
                {
                    lcMarketWhereClause = string.Empty;
                    mclient2.getClientlisttableCompleted += mclient2_getClientlisttableCompleted;

                    mclient2.getClientlisttableAsync(17, 0, "Ldfibs", "Fibsacct1", lcExtractUdsClause, "", "Oracle", "Button");
                    UdsSearch.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reads container 0 as the client list. A "LostFocus" tag comes from the client code box
        /// and fills txtClientName from the first match, then moves focus to the date; other tags
        /// fill the search window.
        /// </summary>
        private void mclient2_getClientlisttableCompleted(object s, FenraTo.AddonProxy.getClientlisttableCompletedEventArgs arg)
        {
            try
            {
                IsLoading = false;
                mclient2.getClientlisttableCompleted -= mclient2_getClientlisttableCompleted;

                List<ListContainer> listContainers = null;

                if (DeCompressor.ErrorHandle(arg.Error) && DeCompressor.Execute(arg.Result, out listContainers, true))
                {

                    ListOffset = DeCompressor.Execute<List<getClientlisttable>>(listContainers[0].ListItem);

                    if (ListOffset.Count > 0)
                    {
                        if (arg.UserState.Equals("LostFocus"))
                        {
                            txtClientName.Text = ListOffset[0].FIBSACCT;
                            SetFocus(dtpTransactionDate);
                        }
                        else
                        {
                            UdsSearch.ItemsSource = ListOffset;
                        }
                    }
                    else
                    {
                        UdsSearch.ItemsSource = ListOffset;
                        MessageHelper.Show("No data found", "Data");
                    }

                    // Reached only when the result unpacks, so a failed call leaves the loading
                    // panel visible.
                    UdsSearch.GridControl.ShowLoadingPanel = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Grid

        /// <summary>
        /// For the request column the row's NewMarketValue becomes MarketRate times the entered
        /// quantity, blank giving 0: rate 12.5 and quantity 40 give 500. The sum over all rows then
        /// goes to both the row and the header total.
        /// </summary>
        private void dgvDeliveryRequest_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            DeliveryRequestEntity lcCurrenItem = gridDeliveryRequest.CurrentItem as DeliveryRequestEntity;
            if (e.Column == colRequest)
            {
                if (string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
                    lcCurrenItem.NewMarketValue = 0;
                else
                    lcCurrenItem.NewMarketValue = lcCurrenItem.MarketRate * Convert.ToDouble(e.Value);
                DeliveryRequestContext.TotalRequestAmount = lcCurrenItem.TotalRequestAmount = Convert.ToDecimal(_DeliveryrequestList.Sum(p => p.NewMarketValue));
            }
            else if (e.Column == coldp)
            {
                // Matches the chosen dpid against _DPList and copies its dpcode into CLDPCode; no
                // match leaves the row's code unchanged.
                DPEntity SelectedDp = _DPList.Where(p => p.dpid == Convert.ToString(e.Value)).FirstOrDefault();
                if (SelectedDp != null)
                {
                    ((DeliveryRequestEntity)gridDeliveryRequest.CurrentItem).CLDPCode = SelectedDp.dpcode;
                }
            }
        }

        /// <summary>
        /// Rows whose ActiveFlag is exactly "No" never open an editor, so they can't be changed.
        /// </summary>
        private void dgvDeliveryRequest_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.Row != null)
            {
                if ((e.Row as DeliveryRequestEntity).ActiveFlag == "No")
                {
                    e.Cancel = true;
                    e.Handled = true;
                }
            }
        }

        #endregion

        /// <summary>
        /// A non-empty client code triggers a lookup with single quotes doubled, tagged "LostFocus"
        /// so the completion handler fills the client name; IsLoading is cleared in that handler.
        /// </summary>
        private void cboClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (!string.IsNullOrEmpty(cboClientCode.Text))
                {
                    IsLoading = true;
                    string lcMarketWhereClause = string.Empty;
                    lcMarketWhereClause = " and Ldfibs.Oowncode ='" + cboClientCode.Text.Replace("'", "''") + "' ";

                    mclient2 = ServiceFactory.CreateAddonServiceClient();
                    mclient2.getClientlisttableCompleted += mclient2_getClientlisttableCompleted;

                    mclient2.getClientlisttableAsync(58, 0, "Ldfibs", "Fibsacct1", lcMarketWhereClause, "", "Oracle", "LostFocus");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region BackStageControl

        public string GetTitle()
        {
             return "Delivery Request";
        }

        /// <summary>
        /// While the toolbar is in Edit state focus goes to the grid; otherwise, including when
        /// CRUD is null, it goes to the client code box.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return (CRUD != null && CRUD.CurrFormState == FormStates.Edit) ? (Control)dgvDeliveryRequest : (Control)cboClientCode; }
        }

        public MyBackStage GetBackStageControl()
        {
            return null;
        }

        #endregion

        #region Operations

        public Operations GetCRUDControl()
        {
            return CRUD;
        }

        /// <summary>
        /// Must run before any toolbar action, since these delegates are how the toolbar reaches
        /// this screen's commands; the constructor calls it.
        /// </summary>
        public void IntializeCRUD()
        {
            CRUD.RefreshFunc = RefreshCommand;
            CRUD.SaveFunc = SaveCommand;
            CRUD.EditFunc = EditCommand;
            CRUD.CancelFunc = CommandCancel;
            CRUD.ValidateFunc = ValidateCommand;
            CRUD.InfoFunc = InfoClick;
        }

        #endregion

        #region ExportMethods

        public object GetExcelParameters()
        {
            return null;
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Aborts the latest proxies, unhooks every handler this class attached and drops its
        /// references; the grid's ItemsSource is cleared before its columns and the control itself
        /// is nulled last. Any later call that touches these fields throws NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            if (_Proxy != null)
            {
                _Proxy.Abort();
                _Proxy.getDeliveryRequestCompleted -= _Proxy_getDeliveryRequestCompleted;
                _Proxy.getClientCompleted -= _Proxy_getClientCompleted;
                _Proxy.InsertUpdateDeliveryRequestCompleted -= _Proxy_InsertUpdateDeliveryRequestCompleted;
                _Proxy = null;
            }
            if (mclient2 !=null)
            {
                mclient2.Abort();
                mclient2.getClientlisttableCompleted -= mclient2_getClientlisttableCompleted;
                mclient2 = null;
            }
            _DeliveryrequestList = null;
            _BranchList = null;
            _ClientList = null;
            _DPList = null;
            _FormulaList = null;
            btnUDS.Click -= btnUDS_Click;
            cboClientCode.LostFocus -= cboClientCode_LostFocus;
            cboDPID = null;
            dgvDeliveryRequest.CellValueChanging -= dgvDeliveryRequest_CellValueChanging;
            dgvDeliveryRequest.ShowingEditor -= dgvDeliveryRequest_ShowingEditor;
            dgvDeliveryRequest = null;
            gridDeliveryRequest.ItemsSource = null;
            gridDeliveryRequest.Columns.Clear();
            gridDeliveryRequest = null;
            ListOffset = null;
            mSearchBox = null;
            // Detached before the field is nulled so the window no longer holds this screen
            // through its events.
            UdsSearch.Closed -= new EventHandler(UdsSearch_Closed);
            UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            UdsSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch = null;
            LayoutRoot = null;
            Content = null;
            DataContext = null;

        }

        #endregion
    }
}
