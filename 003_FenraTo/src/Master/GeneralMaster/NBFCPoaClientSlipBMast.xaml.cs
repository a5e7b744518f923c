/*
 * Maintains the NBFC POA slip book records for clients. At construction the form loads every
 * record from the master service and shows them one at a time through a pager. From there the user
 * can add, edit, delete, browse, search or export to Excel. Two shared fields drive the behaviour.
 * AddEditFlag (0 view, 1 add, 2 edit) decides which search columns, filters and focus checks
 * apply. CurrCRUDState ("Inserted", "Updated", "Deleted" or empty) is sent with every save or
 * delete and decides what happens afterwards. Each service call creates a new client, subscribes a
 * completion handler and starts an async request, and that handler unsubscribes itself. A
 * successful update or delete reloads the list, which returns the form to view mode. A successful
 * insert resets the fields for another new entry.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace FenraTo.Master.GeneralMaster
{
    using AppControls; using DevExpress.Xpf.Editors; using DevExpress.Xpf.Grid; using DevExpress.Xpf.Editors.DataPager; using DevExpress.Xpf.PdfViewer;
    public partial class NBFCPoaClientSlipBMast : BaseControl, IBaseControl
    {
        #region Declarations
        /// <summary>
        /// Grid used by the browse tab and the Excel export; browse replaces it with a new instance
        /// each time, while export reuses whichever instance is current.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Modal search window reused for both view-mode record search and add-mode client lookup;
        /// it is created once, hidden, and reopened with ShowDialog.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        /// <summary>
        /// Only used to generate the columns of the search window's grid in
        /// SearchGridColumnGenerator.
        /// </summary>
        SearchBox generateCol = new SearchBox();
        /// <summary>
        /// Client for logging option clicks; a new one is created for each browse, search or Excel
        /// click.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// A new master client is stored here for each request; Dispose aborts whichever one is
        /// held last.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        #region Declarations
        /// <summary>
        /// ln_RecNo is the zero-based index into _NBFCslipbook of the record shown; ln_MaxRecNo is
        /// the loaded count handed to the pager.
        /// </summary>
        int ln_RecNo = 0; int ln_MaxRecNo = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty; Assign sends its first letter as icuact
        /// and the save call sends the whole word.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// 0 = view, 1 = add, 2 = edit; every reload sets it back to 0.
        /// </summary>
        int AddEditFlag = 0;
        /// <summary>
        /// tcMainstring is a name prefix for local filtering in view mode, and a SQL fragment for
        /// the client master query in add mode; lcFilter is the caption of the radio button
        /// pressed.
        /// </summary>
        string tcMainstring = string.Empty, lcFilter = string.Empty;
        /// <summary>
        /// Replaced by every client master result; save and the depository focus check look client
        /// codes up here.
        /// </summary>
        List<Model.getClientlisttable> _ClientList = new List<Model.getClientlisttable>();
        /// <summary>
        /// Slip book records from the last load; pager positions map directly onto indices of this
        /// list.
        /// </summary>
        List<Model.getNBFCPoaClientSlipBMast> _NBFCslipbook = new List<Model.getNBFCPoaClientSlipBMast>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Rebuilt from the form fields by each Assign call.
        /// </summary>
        Model.getNBFCpoaslipParam NBFCpoaParam = new Model.getNBFCpoaslipParam();
        /// <summary>
        /// Fixed two-entry list bound to the depository combo in add mode.
        /// </summary>
        List<Depository> Depossitary = new List<Depository>();
        #endregion
        #endregion
        /// <summary>
        /// Decompressed service result; the first item's ListItem holds the serialized list.
        /// </summary>
        List<Model.ListContainer> mContainer = null;


        #region Constructor
        /// <summary>
        /// Wires the toolbar, shortcut grid and search window, then starts the async load; the
        /// fields are filled later, when the load completion handler runs.
        /// </summary>
        public NBFCPoaClientSlipBMast()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            // btnBasic is the toolbar whose delegates CrudNavigation assigns below.
            this._CurrCRUDControl = btnBasic;
            FillViewData();
            ShortCutBind();
            CrudNavigation();
            // The window is hidden rather than closed so the same instance can be shown again by
            // ShowDialog.
            search.Hide();
            // Subscribed once here; search_Closed removes and re-adds SearchDone so only one
            // subscription stays attached.
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        }
        #endregion

        #region Crud/Shortcut
        /// <summary>
        /// Maps each toolbar action to its handler. Add, Edit and Delete set CurrCRUDState before
        /// calling their handler, because Assign and the completion handler read it. Save does not
        /// set it, so it uses the state left by Add or Edit. Every delegate returns true.
        /// </summary>
        void CrudNavigation()
        {
            this.btnBasic.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick();
                return true;
            };

            this.btnBasic.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick();
                return true;
            };

            this.btnBasic.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick();
                return true;
            };

            this.btnBasic.SaveFunc = () =>
            {
                btnBasic_SaveClick();
                return true;
            };

            this.btnBasic.ExcelFunc = () =>
            {
                btnBasic_ExcelClick();
                return true;
            };

            this.btnBasic.BrowseFunc = () =>
            {

                btnBasic_BrowseClick();
                return true;
            };

            this.btnBasic.SearchFunc = () =>
            {

                btnBasic_SearchClick();
                return true;
            };

            this.btnBasic.CancelFunc = () =>
            {
                // Cancel clears the state and reloads from the server; the load completion puts
                // the form back into read-only view mode.
                CurrCRUDState = string.Empty;
                FillViewData();
                return true;
            };
            this.btnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            this.btnBasic.ValidateFunc = Validate;
        }
        /// <summary>
        /// Runs the validation helper over the whole control; if it fails, the errors are shown and
        /// false is returned.
        /// </summary>
        private bool Validate()
        {
            if (!(MyValidationHelper.IsValid(this, new FrameworkElement[] { this })))
            {
                ShowValidationError();
                return false;
            }
            else
                return true;
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the shortcut help grid. Only the Add, Edit and Delete rows carry a fourth value.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "NBFCPOASLIPBOOKADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "NBFCPOASLIPBOOKEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "NBFCPOASLIPBOOKDEL" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo,false);
        }
        #endregion

        #region Method
        /// <summary>
        /// Starts the async load of every slip book record with a null user state; IsLoading stays
        /// true until mClient_getNBFCPoaClientSlipBookMasterCompleted runs.
        /// </summary>
        void FillViewData()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getNBFCPoaClientSlipBookMasterCompleted += new EventHandler<FenraTo.MasterProxy.getNBFCPoaClientSlipBookMasterCompletedEventArgs>(mClient_getNBFCPoaClientSlipBookMasterCompleted);
            mClient.getNBFCPoaClientSlipBookMasterAsync(null);
            IsLoading = true;
        }
        /// <summary>
        /// Copies the form fields into a new parameter object for the insert, update or delete
        /// call. The financial year is cut to its first four characters. Numeric editor values are
        /// converted to Int64. icuact is the first letter of CurrCRUDState, for example "U" for
        /// "Updated", so the state must be non-empty here because Substring(0, 1) throws on an
        /// empty string.
        /// </summary>
        Model.getNBFCpoaslipParam Assign()
        {
            NBFCpoaParam = new Model.getNBFCpoaslipParam();
            NBFCpoaParam.icfirmnumber = CurrentCompany.Firmnumber;
            NBFCpoaParam.infinancialyear = CurrentCompany.FinancialYear.Substring(0, 4);
            NBFCpoaParam.icclientcode = ctxtClientcode.Text;
            NBFCpoaParam.icdepository = ccboDepository.Text;
            NBFCpoaParam.inbooknumber = Convert.ToInt64(ntxtBooknumber.Value);
            NBFCpoaParam.instartchqnumber = Convert.ToInt64(ntxtStartchq.Value);
            NBFCpoaParam.inendchqnumber = Convert.ToInt64(ntxtEndcheque.Value);
            NBFCpoaParam.inentriesallowed = Convert.ToInt64(ntxtEntallowed.Value);
            // Pages are counted inclusively: start 101 and end 150 give 1 + 49 = 50 pages.
            decimal lnintotalpages =  1+(ntxtEndcheque.Value - ntxtStartchq.Value);
           NBFCpoaParam.intotalpages = Convert.ToInt64(lnintotalpages);
            NBFCpoaParam.icuact = Convert.ToString(CurrCRUDState).Substring(0, 1);
            return NBFCpoaParam;
        }

        #endregion

        #region CrudEvents


        /// <summary>
        /// Puts the form into add mode. It disables the pager, clears and enables the client code,
        /// and rebinds the depository combo to its two fixed choices. It zeroes the numbers, makes
        /// the fields editable and attaches the focus-order checks. It also runs again after each
        /// successful insert so the next entry can be typed.
        /// </summary>
        void AddFunction()
        {
            AddEditFlag = 1;
            myPager.IsEnabled = false;
            ctxtClientcode.IsEnabled = true;
            ctxtClientcode.Text = string.Empty;
            ctxtClientname.Text = string.Empty;
            // Focus is queued on the dispatcher so it runs after the current input handling
            // finishes.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
            {
                ctxtClientcode.Focus();
            }));
            // Existing items are cleared because view mode binds the combo to the loaded records.
            ccboDepository.Items.Clear();
            Depossitary = new List<Depository>();
            Depossitary.Add(new Depository { Depos = "CDSL" });
            Depossitary.Add(new Depository { Depos = "NSDL" });
            ccboDepository.ItemsSource = Depossitary;
            ccboDepository.DisplayMember = "Depos";
            // Index 1 selects "NSDL", the second entry added above.
            ccboDepository.SelectedIndex = 1;
            ntxtBooknumber.Value = 0;
            ntxtStartchq.Value = 0;
            ntxtEndcheque.Value = 0;
            ntxtEntallowed.Value = 0;
            // Chained assignment sets all five editors editable in one statement.
            ccboDepository.IsReadOnly = ntxtBooknumber.IsReadOnly = ntxtStartchq.IsReadOnly = ntxtEndcheque.IsReadOnly = ntxtEntallowed.IsReadOnly = false;
            ntxtStartchq.GotFocus += new RoutedEventHandler(ntxtStartchq_GotFocus);
            ntxtEndcheque.GotFocus += new RoutedEventHandler(ntxtEndcheque_GotFocus);
            ntxtEntallowed.GotFocus += new RoutedEventHandler(ntxtEntallowed_GotFocus);
        }

        void btnBasic_AddClick()
        {
            AddFunction();
        }
        /// <summary>
        /// Edits the record currently shown. The client code, depository and book number are locked
        /// because they identify the book. The cheque range and entries allowed stay editable. It
        /// needs at least one loaded record.
        /// </summary>
        void btnBasic_EditClick()
        {
            if (_NBFCslipbook != null && _NBFCslipbook.Count > 0)
            {

                AddEditFlag = 2;
                myPager.IsEnabled = false;
                ctxtClientcode.IsEnabled = false; ;
                ccboDepository.IsReadOnly = true;
                ntxtBooknumber.IsReadOnly = true;
                ntxtStartchq.IsReadOnly = false;
                ntxtEndcheque.IsReadOnly = false;
                ntxtEntallowed.IsReadOnly = false;
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                {
                    ntxtStartchq.Focus();
                }));
            }
            else
            {
                MessageHelper.Show("No data for edit", "No Record");
            }

        }



        #endregion

       
        
        
        #region User Defined Methods


        /// <summary>
        /// Copies the record at the given index into the fields; indices at or past Count are
        /// ignored and the fields keep their values.
        /// </summary>
        void FetchingRecord(int nRecordNo)
        {
            if (nRecordNo < _NBFCslipbook.Count)
            {
                ctxtClientcode.Text = _NBFCslipbook[nRecordNo].OOWNCODE;
                ctxtClientname.Text = _NBFCslipbook[nRecordNo].FIBSACCT;
                ccboDepository.Text = _NBFCslipbook[nRecordNo].DEPOSITORY;
                ntxtBooknumber.Value = _NBFCslipbook[nRecordNo].BOOKNUMBER;
                ntxtStartchq.Value = _NBFCslipbook[nRecordNo].STARTCHEQUENO ;
                ntxtEndcheque.Value = _NBFCslipbook[nRecordNo].ENDCHEQUENO;
                ntxtEntallowed.Value = _NBFCslipbook[nRecordNo].NENTRIESALLOWED;
            }
        }

        /// <summary>
        /// Configures the seven-column layout of mSearchBox. The header, width, type, field,
        /// visibility and summary calls each list their values in the same column order.
        /// </summary>
        void GenerateBrowseWindow()
        {
            (mSearchBox.GridControl).FilterString = String.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.Width = 900;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse NBFC Poa Slip Book Master Data");
            mSearchBox.SetFieldHeader("Client Code", "Client Name", "Depository", "Book Number", "Start Cheque #", "End Cheque #","Entries");
            mSearchBox.SetColumnWidth("90", "250", "100", "105", "109", "105","70");
            mSearchBox.SetDataType("C", "C", "C", "N", "N", "N","N");
            mSearchBox.SetFieldName("OOWNCODE", "FIBSACCT", "DEPOSITORY", "BOOKNUMBER", "STARTCHEQUENO", "ENDCHEQUENO","NENTRIESALLOWED");
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y","Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N","N");
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }

        /// <summary>
        /// Logs the click, then opens a new SearchBox as a tab filled with a copy of the loaded
        /// records. Double-clicking a row returns to that record through
        /// mSearchBox_GridDoubleClickHandler.
        /// </summary>
        void btnBasic_BrowseClick()
        {
            if (_NBFCslipbook!=null && _NBFCslipbook.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master I - NBFC POA Slip Book - Browse Click", 1438);
                IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window",  TitleHint));
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                // The grid gets a copy in the same order as _NBFCslipbook, so its list indices
                // match record indices.
                mSearchBox.GridControl.ItemsSource = _NBFCslipbook.ToList();
                mSearchBox.GridControl.ShowLoadingPanel = false;
                IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }

        }

        /// <summary>
        /// Logs the click, attaches the radio-button filter handler, builds the columns for the
        /// current mode and opens the modal search. The handler is detached again when a row is
        /// chosen or the window closes.
        /// </summary>
        void btnBasic_SearchClick()
        {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master I - NBFC POA Slip Book - Search Click", 1438);

                search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
                SearchGridColumnGenerator();
                search.ShowDialog();
        }
        /// <summary>
        /// Rebuilds the search grid columns for the current mode. View mode shows slip book records
        /// and add mode shows client master rows. For any other flag value the columns are only
        /// cleared.
        /// </summary>
        void SearchGridColumnGenerator()
        {

            search.Columns.Clear();
            generateCol = new SearchBox();
            search.GridControl.FilterString = string.Empty;
            // Each setting is a pipe-separated string with one entry per column, in the same order
            // as the headers.
            string header = string.Empty, fieldHeader = string.Empty, visible = string.Empty, Width = string.Empty, dType = string.Empty, colOrder = string.Empty;
            search.Title = "Account Search";
            if (AddEditFlag == 0)
            {
                 header = "Client Code|Client Name|Depository|Book Number|Start Cheque #|End Cheque #";
                 fieldHeader = "OOWNCODE|FIBSACCT|DEPOSITORY|BOOKNUMBER|STARTCHEQUENO|ENDCHEQUENO";
                visible = "Y|Y|Y|Y|Y|Y";
                Width = "90|280|98|110|110|110";
                dType = "C|C|C|C|C|c";
                colOrder = "N|N|N|N|N|N";
                generateCol.Generate(header, fieldHeader, visible, Width, dType, colOrder, search.GridControl, "", false, "", "");
            }
            else if (AddEditFlag == 1)
            {
                header = "Client Code|Client Name|Branch Code";
                fieldHeader = "OOWNCODE|FIBSACCT|BRCODE";
                visible = "Y|Y|Y";
                Width = "150|300|100";
                dType = "C|C|C";
                colOrder = "N|N|N";
                generateCol.Generate(header, fieldHeader, visible, Width, dType, colOrder, search.GridControl, "", false, "", "");
            }
        }

        /// <summary>
        /// Exports the loaded records, sorted by client name, through the current mSearchBox grid.
        /// The grid is configured, opened, exported and closed without adding a tab. The wait
        /// cursor is shown during the export. A non-empty return string from the exporter is shown
        /// to the user.
        /// </summary>
        void btnBasic_ExcelClick()
        {
            if (_NBFCslipbook != null && _NBFCslipbook.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master I - NBFC POA Slip Book - Excel Click", 1438);

                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _NBFCslipbook.OrderBy(x => x.FIBSACCT).ToList();
                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    this.Cursor = System.Windows.Input.Cursors.Wait;
                    string tcHeader = "NBFC Poa Slip Book Master Details For F.Y." + CurrentCompany.FinancialYear;
                    string colFormat = "FIBSACCT|NENTRIESALLOWED";
                    string subFormat = "Cyan|Yellow";
                    string ExRet = TalteTra.ExportToExcel.ExportDataGrid((mSearchBox.GridControl), "NBFCPoaSlipBook", "NBFCPoaSlipBook", tcHeader, CurrentCompany.Telnofen, colFormat, subFormat, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(ExRet))
                    {
                        MessageHelper.Show(ExRet, "Excel");
                    }
                    this.Cursor = System.Windows.Input.Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
                mSearchBox.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        /// <summary>
        /// Validates the form, then sends the insert or update. An insert must use a client code
        /// found in _ClientList and a book number not already among the loaded records. After that
        /// the checks run in order and stop at the first failure. Book, start and end must be
        /// positive, end must not be below start, entries must be positive, and end minus start
        /// must be at most 9000. Each failure cancels the toolbar transaction and shows a message
        /// tied to the offending field.
        /// </summary>
        void btnBasic_SaveClick()
        {
            if (CurrCRUDState == "Inserted")
            {
                // Both sides are trimmed, so spaces around the typed code do not cause a mismatch.
                var ClientCode = _ClientList.Where(ClientCode => ClientCode.OOWNCODE.Trim() == ctxtClientcode.Text.Trim()).ToList();
                if (ClientCode.Count == 0)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Client Code does not exist in the Client Master", "Client Code Problem", ctxtClientcode);
                    return;
                }
                // Duplicates are checked on book number alone, across the records of every client
                // loaded.
                var NBFCpoaMatch = _NBFCslipbook.Where(NBFCpoaMatch => NBFCpoaMatch.BOOKNUMBER == ntxtBooknumber.Value).ToList();
                if (NBFCpoaMatch.Count > 0)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Duplicate NBFC POA Slip Book Details", "Cheque Book Problem", ntxtBooknumber);
                    return;
                }
            }
            if (ntxtBooknumber.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Book Number cannot be Less than or Equal to Zero", "Book Number Problem", ntxtBooknumber);
            }
            else if (ntxtStartchq.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Start Cheque Number cannot be Less than or equal to Zero", "Start Cheque Number Problem", ntxtStartchq);
            }
            else if (ntxtEndcheque.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("End Cheque Number cannot be Less than or equal to Zero", "End Cheque Number Problem", ntxtEndcheque);
            }
            else if (ntxtEndcheque.Value < ntxtStartchq.Value)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("End Cheque Number cannot be Less than start Cheque Number", "End Cheque Number Problem", ntxtEndcheque);
            }
            else if (ntxtEntallowed.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Total entries allowed cannot be Less than or Equal to Zero", "Total Entries Problem", ntxtEntallowed);
            }
                
            else if ((ntxtEndcheque.Value - ntxtStartchq.Value) > 9000)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Maximum Pages per book cannot exceed 9000", "Maximum Pages Problem", ntxtStartchq);
            }
            else
            {
                // The save result is handled in mProcMaster_ExProcNbfcpoaSlipMastCompleted, which
                // decides between reloading and resetting for another insert.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcNbfcpoaSlipMastCompleted += new EventHandler<FenraTo.MasterProxy.ExProcNbfcpoaSlipMastCompletedEventArgs>(mProcMaster_ExProcNbfcpoaSlipMastCompleted);
                mClient.ExProcNbfcpoaSlipMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
        }

        /// <summary>
        /// Deletes the record whose values are on screen, by sending Assign() with the "Deleted"
        /// state set by the toolbar. If nothing is loaded, the transaction is committed and a
        /// message is shown instead.
        /// </summary>
        void btnBasic_DeleteClick()
        {
            if (_NBFCslipbook.Count > 0 && _NBFCslipbook != null)
            {
                myPager.IsEnabled = false;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcNbfcpoaSlipMastCompleted += new EventHandler<FenraTo.MasterProxy.ExProcNbfcpoaSlipMastCompletedEventArgs>(mProcMaster_ExProcNbfcpoaSlipMastCompleted);
                mClient.ExProcNbfcpoaSlipMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
            else
            {
                btnBasic.CommitTransaction();
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }

        /// <summary>
        /// The pager reports one-based positions; subtracting 1 gives the list index, so position 1
        /// loads record 0.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        /// <summary>
        /// Handles a double-click in the browse tab. In add or edit mode it only shows a message.
        /// Otherwise it switches to the first tab and loads the clicked record.
        /// GetListIndexByRowHandle turns the focused grid row into its index in the bound list, so
        /// sorting or filtering in the grid still leads to the right record.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On","Mode On");
            }
            else
            {
                this.Dispatcher.BeginInvoke(new Action(() => { this.TabControl.SelectedIndex = 0; }));
                if (SelectedRecordNo > -1)
                {
                    var VarRetRecNo = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(VarRetRecNo);
                    ln_RecNo = VarRetRecNo;
                    // The pager's current record and its text box are set directly so its position
                    // matches the record just shown.
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text =  Convert.ToString(ln_RecNo + 1);
                }
            }
        }

        #endregion

        /// <summary>
        /// In add or edit mode the fields are filled in a fixed chain: book number, start cheque,
        /// end cheque, entries. Entering a field while the one before it is zero or less shows a
        /// message and sends focus back.
        /// </summary>
        void ntxtStartchq_GotFocus(object sender, RoutedEventArgs e)
        {
            if ((AddEditFlag == 1 || AddEditFlag == 2) && ntxtBooknumber.Value <= 0)
            {
                ErrorWindow.Result Ret = MessageHelper.Show("Book Number has to be greater than Zero", "Book Cheque Number Problem", MsgBoxBtnType.Ok);
                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { ntxtBooknumber.Focus(); }));
            }
        }

        void ntxtEndcheque_GotFocus(object sender, RoutedEventArgs e)
        {
            if ((AddEditFlag == 1 || AddEditFlag == 2) && ntxtStartchq.Value <= 0)
            {
                ErrorWindow.Result Ret = MessageHelper.Show("Start Cheque Number has to be greater than Zero", "Start Cheque Number Problem", MsgBoxBtnType.Ok);
                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { ntxtStartchq.Focus(); }));
            }
        }

        void ntxtEntallowed_GotFocus(object sender, RoutedEventArgs e)
        {
            if ((AddEditFlag == 1 || AddEditFlag == 2) && ntxtEndcheque.Value <= 0)
            {
                ErrorWindow.Result Ret = MessageHelper.Show("End Cheque Number has to be greater than Zero", "End Cheque Number Problem", MsgBoxBtnType.Ok);
                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { ntxtEndcheque.Focus(); }));
            }
        }

        /// <summary>
        /// In add mode with a client code typed, looks the code up in _ClientList with an exact,
        /// untrimmed match. If found, it fills the client name; if not, it zeroes the numbers and
        /// reports the code. If the list is null or empty, nothing happens. The else branch runs
        /// whenever the flag is not 1, as well as when the code is blank.
        /// </summary>
        void ccboDepository_GotFocus(object sender, RoutedEventArgs e)
        {
            if (AddEditFlag == 1 && !string.IsNullOrWhiteSpace(ctxtClientcode.Text))
            {
                if (_ClientList != null && _ClientList.Count > 0)
                {
                    var ClientCode = _ClientList.Where(ClientMatch => ClientMatch.OOWNCODE == ctxtClientcode.Text).ToList();
                    if (ClientCode.Count == 0)
                    {
                        ntxtBooknumber.Value = 0;
                        ntxtStartchq.Value = 0;
                        ntxtEndcheque.Value = 0;
                        ntxtEntallowed.Value = 0;
                        MessageHelper.Show("Client Code does not exist in the Client Master", "Client Code Problem", ctxtClientcode);
                        return;
                    }
                    // The match list is non-empty here, so FirstOrDefault returns a row.
                    ctxtClientname.Text = ClientCode.FirstOrDefault().FIBSACCT.ToString();
                }
            }
            else
            {
                ntxtBooknumber.Value = 0;
                ntxtStartchq.Value = 0;
                ntxtEndcheque.Value = 0;
                ntxtEntallowed.Value = 0;
                MessageHelper.Show("Client Code Can not Left Empty", "Client Code Problem", ctxtClientcode);
            }
        }

        #region Search And SearchGrid
        /// <summary>
        /// Filters the search grid by the pressed radio button's caption. In view mode the loaded
        /// records are filtered locally by client name. "All" shows every record, "0-9" shows names
        /// starting with a digit, any other caption works as a name prefix, and "Refresh" shows all
        /// again. In add mode a SQL fragment is built and the client master is queried. "Confirm"
        /// does nothing in either mode. Exceptions are logged.
        /// </summary>
        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                search.DataContext = null;
                search.ItemsSource = null;
                // Clearing here means the prefix built later is just the caption, for example "B"
                // matches names starting with "B".
                tcMainstring = string.Empty;
                lcFilter = ((sender) as System.Windows.Controls.RadioButton).Content.ToString();



                if (AddEditFlag == 0)
                {

                    if (lcFilter != "Refresh" && lcFilter != "Confirm")
                    {
                        if (lcFilter == "All")
                        {
                            tcMainstring = string.Empty;
                            search.GridControl.ShowLoadingPanel = true;
                            if (_NBFCslipbook.Count > 0)
                            {
                                search.ItemsSource = _NBFCslipbook.OrderBy(x => x.FIBSACCT).ToList();
                                search.GridControl.ShowLoadingPanel = false;
                            }
                            else
                            {
                                search.ItemsSource = _NBFCslipbook.ToList();
                                search.GridControl.ShowLoadingPanel = false;
                                MessageHelper.Show("No data found", "Data");
                                return;
                            }
                        }
                        else if (lcFilter == "0-9")
                        {
                            tcMainstring = "[0-9]";
                            search.GridControl.ShowLoadingPanel = true;
                            // A name counts as numeric when it starts with any of the ten digit
                            // characters.
                            var AccFilter = _NBFCslipbook.Where(x => x.FIBSACCT.StartsWith("0") || x.FIBSACCT.StartsWith("1") || x.FIBSACCT.StartsWith("2") || x.FIBSACCT.StartsWith("3") || x.FIBSACCT.StartsWith("4") || x.FIBSACCT.StartsWith("5") || x.FIBSACCT.StartsWith("6") || x.FIBSACCT.StartsWith("7") || x.FIBSACCT.StartsWith("8") || x.FIBSACCT.StartsWith("9")).OrderBy(x => x.FIBSACCT).ToList();
                            if (AccFilter.Count > 0)
                            {
                                search.ItemsSource = AccFilter.OrderBy(x => x.FIBSACCT).ToList();
                                search.GridControl.ShowLoadingPanel = false;
                            }
                            else
                            {
                                search.ItemsSource =AccFilter;
                                search.GridControl.ShowLoadingPanel = false;
                                MessageHelper.Show("No data found", "Data");
                                return;
                            }
                        }
                        else
                        {
                            tcMainstring = tcMainstring + lcFilter;
                            search.GridControl.ShowLoadingPanel = true;
                            var AccFilter = _NBFCslipbook.Where(x => x.FIBSACCT.StartsWith(tcMainstring)).ToList();

                            if (AccFilter.Count > 0)
                            {
                                search.ItemsSource = AccFilter.OrderBy(x => x.FIBSACCT).ToList();
                                search.GridControl.ShowLoadingPanel = false;
                            }
                            else
                            {
                                search.ItemsSource = AccFilter;
                                search.GridControl.ShowLoadingPanel = false;
                                MessageHelper.Show("No data found", "Data");
                                return;
                            }
                        }
                    }

                   

                    // Refresh shows every loaded record sorted by name, the same as "All".
                    if (lcFilter == "Refresh")
                    {
                        if (lcFilter == "All")
                            tcMainstring = "";

                        search.GridControl.ShowLoadingPanel = true;
                        if (_NBFCslipbook.Count > 0)
                        {
                            search.ItemsSource = _NBFCslipbook.OrderBy(x => x.FIBSACCT).ToList();
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = _NBFCslipbook.ToList();
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                }

              
              



                else if (AddEditFlag == 1)
                {
                  
                        // In add mode the fragment is appended to the server's client query. "All"
                        // only orders by name. "0-9" keeps names whose first character's ASCII
                        // code is outside 65 to 90, the uppercase letters A to Z. Other captions
                        // become a LIKE prefix. Results arrive in mClient_getClientMasterCompleted
                        // with the user state "SearchWindow".
                        if (lcFilter != "Refresh" && lcFilter != "Confirm")
                    {
                        if (lcFilter == "All")
                            tcMainstring = "order by fibsacct";
                        else if (lcFilter == "0-9")
                            tcMainstring = " and Substr(Ldfibs.Code,1,2)='In' And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) order by fibsacct ";
                        else
                            tcMainstring = tcMainstring + " and Substr(Ldfibs.Code,1,2)='In' And fibsacct like '" + lcFilter.Replace("'", "''") + "%' order by fibsacct ";

                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.getClientMasterCompleted += new EventHandler<FenraTo.MasterProxy.getClientMasterCompletedEventArgs>(mClient_getClientMasterCompleted);
                        mClient.getClientMasterAsync(tcMainstring, "SearchWindow");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                    // tcMainstring was cleared at the top of this handler, so Refresh sends an
                    // empty fragment.
                    if (lcFilter == "Refresh")
                    {
                        if (lcFilter == "All")
                            tcMainstring = " and Substr(Ldfibs.Code,1,2)='In' order by fibsacct";
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.getClientMasterCompleted += new EventHandler<FenraTo.MasterProxy.getClientMasterCompletedEventArgs>(mClient_getClientMasterCompleted);
                        mClient.getClientMasterAsync(tcMainstring, "SearchWindow");
                        search.GridControl.ShowLoadingPanel = true;

                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
        
            }
        }

        /// <summary>
        /// Removing and re-adding SearchDone leaves exactly one subscription. The radio handler is
        /// detached so the next ShowDialog, which attaches it again, does not stack a second copy.
        /// </summary>
        void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ItemsSource = string.Empty;
        }

        /// <summary>
        /// Applies the row chosen in the search window. In view mode the matching loaded record is
        /// shown and the pager is synced to it. In add mode the chosen client's code and name are
        /// copied into the fields. In both cases the window is hidden and its radio handler
        /// detached. Exceptions are logged.
        /// </summary>
        void search_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if(AddEditFlag == 0)
                    {
                    var oSelected = (search.GridControl).SelectedItem as Model.getNBFCPoaClientSlipBMast;
                    if (oSelected != null)
                    {
                        completedWork = false;
                        // Pairs each record with its index and matches on client code and book
                        // number together, since one client can have several books.
                        var myIndex = _NBFCslipbook.Select((value, index) => new { index, value }).Where(k => k.value.OOWNCODE == oSelected.OOWNCODE && k.value.BOOKNUMBER == oSelected.BOOKNUMBER).FirstOrDefault();
                        ln_RecNo = myIndex.index;
                        FetchingRecord(myIndex.index);
                        myPager._CurrRec = ln_RecNo;
                        myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                        search.Hide();
                        search.ItemsSource = null;
                        search.DataContext = null;
                        completedWork = false;
                        search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
                    }
                    }
                    // The row comes from the client master query, so it is the same kind of item
                    // as _ClientList, and save's client check finds it there.
                    if (AddEditFlag == 1)
                    {
                        var oSelected = (search.GridControl).SelectedItem as Model.getClientlisttable;
                        if (oSelected != null)
                        {
                            ctxtClientcode.Text = oSelected.OOWNCODE;
                            ctxtClientname.Text = oSelected.FIBSACCT;
                            search.Hide();
                            search.ItemsSource = null;
                            search.DataContext = null;
                            completedWork = false;
                            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// The space key toggles the depository drop-down open or closed.
        /// </summary>
        void ccboDepository_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (ccboDepository.IsPopupOpen)
                {
                    ccboDepository.ClosePopup();
                }
                else
                {
                    ccboDepository.ShowPopup();
                }
            }
        }

        /// <summary>
        /// A read-only combo is forced closed as soon as its popup opens, so the list cannot be
        /// shown in view mode or edit mode.
        /// </summary>
        private void ccboDepository_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboDepository.IsReadOnly)
            {
                ccboDepository.IsPopupOpen = false;
            }
            else
            {
                ccboDepository.IsPopupOpen = true;
            }
        }

        #region ******** FOCUS EVENTS ********
        /// <summary>
        /// In add mode, leaving a non-empty client code field queries the client master for exactly
        /// that code with the user state "LostF". The completion handler then fills the name or
        /// clears the entry.
        /// </summary>
        private void ctxtClientcode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (AddEditFlag == 1)
            {
                if (!string.IsNullOrEmpty(ctxtClientcode.Text))
                {
                    // The code is trimmed and its quotes are doubled before being placed in the
                    // SQL fragment.
                    tcMainstring = " and Substr(Ldfibs.Code,1,2)='In' and oowncode='" + ctxtClientcode.Text.Trim().Replace("'", "''") + "'";
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getClientMasterCompleted += new EventHandler<FenraTo.MasterProxy.getClientMasterCompletedEventArgs>(mClient_getClientMasterCompleted);
                    mClient.getClientMasterAsync(tcMainstring, "LostF");
                    IsLoading = true;
                }
            }
        }
        #endregion

        #region ******** BUTTONCLICK EVENTS ********

        /// <summary>
        /// Opens the client lookup only in add mode; view and edit modes return at once. The client
        /// code is cleared first so the selection fills it.
        /// </summary>
        private void ClientBtn_Click(object sender, RoutedEventArgs e)
        {
            if (AddEditFlag == 0 || AddEditFlag == 2)
                return;
            ctxtClientcode.Text = string.Empty;
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        
      
        #endregion

        #region ASYNC EVENTS
        /// <summary>
        /// Handles client master results for both the search window ("SearchWindow") and the
        /// lost-focus check ("LostF"), told apart by the user state. _ClientList is replaced either
        /// way, and save later checks client codes against it.
        /// </summary>
        void mClient_getClientMasterCompleted(object sender, FenraTo.MasterProxy.getClientMasterCompletedEventArgs e)
        {
            try
            {
                mClient.getClientMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getClientMasterCompletedEventArgs>(mClient_getClientMasterCompleted);
                IsLoading = false;
                mContainer = null;
                // Both steps must succeed: the error check and the decompression that fills
                // mContainer.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out mContainer))
                {
                    _ClientList = DeCompressor.Execute<List<Model.getClientlisttable>>(mContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "SearchWindow")
                    {

                        search.GridControl.ShowLoadingPanel = false;
                        if (_ClientList.Count > 0 && _ClientList != null)
                        {

                            search.ItemsSource = _ClientList;
                        }
                        else
                        {
                            search.ItemsSource = _ClientList;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                    // For the lost-focus check, a match fills the client name and moves focus to
                    // the depository. No match clears the name and numbers and reports the code.
                    if (Convert.ToString(e.UserState) == "LostF")
                    {
                        if (_ClientList.Count > 0 && _ClientList != null)
                        {
                            ctxtClientname.Text = _ClientList.First().FIBSACCT;
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { ccboDepository.Focus(); }));
                        }

                        else
                        {
                            ctxtClientname.Text = string.Empty;
                            ntxtBooknumber.Value = 0;
                            ntxtStartchq.Value = 0;
                            ntxtEndcheque.Value = 0;
                            ntxtEntallowed.Value = 0;
                            MessageHelper.Show("Client Code does not exist in Client Master", "Client Master Problem", ctxtClientcode);
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
              
            }
        }

        /// <summary>
        /// Only detaches itself; the logging result is not used.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Finishes a load. Whatever the result, the form returns to view mode: the flag is set to
        /// 0, the pager is enabled, the fields become read-only and the add/edit focus checks are
        /// detached. On success it applies the role buttons, stores the records, sizes the pager
        /// and shows the first record. If no records came back, it clears the fields and shows a
        /// message.
        /// </summary>
        void mClient_getNBFCPoaClientSlipBookMasterCompleted(object sender, FenraTo.MasterProxy.getNBFCPoaClientSlipBookMasterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                myPager.IsEnabled = true;
                AddEditFlag = 0;
                ctxtClientcode.IsEnabled = false; ;
                ccboDepository.IsReadOnly = ntxtBooknumber.IsReadOnly = ntxtStartchq.IsReadOnly = ntxtEndcheque.IsReadOnly = ntxtEntallowed.IsReadOnly = true;
                ctxtClientname.IsTabStop = false;
                ccboDepository.GotFocus -= new RoutedEventHandler(ccboDepository_GotFocus);
                ntxtStartchq.GotFocus -= new RoutedEventHandler(ntxtStartchq_GotFocus);
                ntxtEndcheque.GotFocus -= new RoutedEventHandler(ntxtEndcheque_GotFocus);
                ntxtEntallowed.GotFocus -= new RoutedEventHandler(ntxtEntallowed_GotFocus);

                mClient.getNBFCPoaClientSlipBookMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getNBFCPoaClientSlipBookMasterCompletedEventArgs>(mClient_getNBFCPoaClientSlipBookMasterCompleted);
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error,"") && DeCompressor.Execute(e.Result, out mContainer))
                {
                    Helper.RoleButton(btnBasic, e.RoleButton);
                    _NBFCslipbook = DeCompressor.Execute<List<Model.getNBFCPoaClientSlipBMast>>(mContainer[0].ListItem);
                    ln_MaxRecNo = _NBFCslipbook.Count;
                    myPager.InitializePager(ln_MaxRecNo);




                    if (_NBFCslipbook.Count > 0 && _NBFCslipbook != null)
                    {
                        ctxtClientcode.Text = _NBFCslipbook.FirstOrDefault().OOWNCODE;
                        ctxtClientname.Text = _NBFCslipbook.FirstOrDefault().FIBSACCT;
                        // In view mode the combo is bound to the loaded records, showing each
                        // one's depository; FetchingRecord later sets its text per record.
                        ccboDepository.ItemsSource = _NBFCslipbook;
                        ccboDepository.DisplayMember = "DEPOSITORY";
                        ccboDepository.SelectedIndex = 0;
                        ntxtBooknumber.Value = _NBFCslipbook.FirstOrDefault().BOOKNUMBER;
                        ntxtStartchq.Value = _NBFCslipbook.FirstOrDefault().STARTCHEQUENO;
                        ntxtEndcheque.Value = _NBFCslipbook.FirstOrDefault().ENDCHEQUENO;
                        ntxtEntallowed.Value = _NBFCslipbook.FirstOrDefault().NENTRIESALLOWED;
                    }
                    else
                    {
                        ctxtClientcode.Text = string.Empty;
                        ctxtClientname.Text = string.Empty;
                        ccboDepository.Text = string.Empty;
                        ntxtBooknumber.Value = 0;
                        ntxtStartchq.Value = 0;
                        ntxtEndcheque.Value = 0;
                        ntxtEntallowed.Value = 0;
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                    
                }
                // Reached after a successful load with records or after a failed decode; the
                // empty-list branch returns before it.
                ln_RecNo = 0;
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Finishes a save or delete. On success the state word goes into the message, for example
        /// "Record Updated Successfully.". After an update or delete the list is reloaded, the
        /// transaction committed and the state cleared. After an insert, AddFunction clears the
        /// fields for the next entry and the state stays "Inserted". On a service error the
        /// transaction is cancelled and focus returns to the client code.
        /// </summary>
        void mProcMaster_ExProcNbfcpoaSlipMastCompleted(object sender, FenraTo.MasterProxy.ExProcNbfcpoaSlipMastCompletedEventArgs e)
        {
            try
            {
                mClient.ExProcNbfcpoaSlipMastCompleted -= new EventHandler<FenraTo.MasterProxy.ExProcNbfcpoaSlipMastCompletedEventArgs>(mProcMaster_ExProcNbfcpoaSlipMastCompleted);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "NBFC Poa Slip Book Master", ctxtClientcode);
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        FillViewData();
                      
                        btnBasic.CommitTransaction();
                        CurrCRUDState = string.Empty;
                    }
                    else
                    {
                        AddFunction();
                        btnBasic.CancelTransaction();
                    }
                }
                else
                {
                    btnBasic.CancelTransaction();
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { ctxtClientcode.Focus();}));
                  
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        public string GetTitle()
        {
            return "NBFC POA Client Slip Book Master";
        }

        /// <summary>
        /// Row type for the add-mode depository combo; Depos is the property named as its
        /// DisplayMember.
        /// </summary>
        public class Depository
        {
            string Depo;
            public string Depos
            {
                get { return Depo; }
                set { Depo = value; }
            }
        }

        /// <summary>
        /// Client code is the control focused by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ctxtClientcode;
            }
        }

        /// <summary>
        /// Aborts any active service clients and detaches every handler this form attached. It then
        /// clears its fields and search windows, so none of the form's handlers can run after
        /// disposal.
        /// </summary>
        public void Dispose()
        {
            #region ASYNC LOADING
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getNBFCPoaClientSlipBookMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getNBFCPoaClientSlipBookMasterCompletedEventArgs>(mClient_getNBFCPoaClientSlipBookMasterCompleted);
                mClient.getClientMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getClientMasterCompletedEventArgs>(mClient_getClientMasterCompleted);
                mClient.ExProcNbfcpoaSlipMastCompleted -= new EventHandler<FenraTo.MasterProxy.ExProcNbfcpoaSlipMastCompletedEventArgs>(mProcMaster_ExProcNbfcpoaSlipMastCompleted);
                mClient = null;
            }
            #endregion

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            #region Events
            this.ctxtClientcode.LostFocus -= new RoutedEventHandler(ctxtClientcode_LostFocus);
            this.ccboDepository.GotFocus -= new RoutedEventHandler(ccboDepository_GotFocus);
            this.ccboDepository.KeyDown -= new System.Windows.Input.KeyEventHandler(ccboDepository_KeyDown);
            this.ccboDepository.PopupOpened -= new RoutedEventHandler(ccboDepository_PopupOpened);

            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.Closed -= new EventHandler(search_Closed);
            mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            #endregion

            this.mSearchBox = null;
        

            #region Variable Declarations
            CurrCRUDState = null;
            tcMainstring = null;
            lcFilter = null;
            _ClientList = null;
            _NBFCslipbook = null;
            lstShortcutInfo = null;
            NBFCpoaParam = null;
            Depossitary = null;
            mContainer = null;
            search = null;
            generateCol = null;

            #endregion
        }



    }
}
