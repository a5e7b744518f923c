/*
 * Shows, pages, browses, exports and saves records that pair an exchange and book type with a
 * broker book type, demat and CDSL book types, and a clearing exchange and clearing book type. The
 * constructor locks the editors, starts loading the first record and the combo lists through
 * FillDetails, and wires the crud toolbar lambdas. Each lambda sets CurrCRUDState before calling
 * its handler, and that state then drives ReadOnly, the icuact letter built in Assign, and how the
 * save completion responds. Every service call is asynchronous: a new MasterServiceClient is
 * stored in mClient, a completion handler is attached, and that handler fills the controls and
 * clears IsLoading. The group, down and equider codes have no editors; they are kept in fields
 * copied from the chosen or loaded row so that Assign can send them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using DevExpress.Xpf.Core;
using TalteTra;

namespace FenraTo.Master
{
    public partial class BookTypeCreation : BaseControl, IBaseControl
    {
        #region DECLARATION

        /// <summary>
        /// Full Booktype list from the second combo payload; cbcExch_SelectedIndexChanged hands it
        /// to DataSelection together with cbcBooktype.
        /// </summary>
        List<Booktype> _BookType;
        List<Booktype> _ClBookType;
        /// <summary>
        /// Current pager record number, starting at 1. It is set from pager events, from successful
        /// fetches, and from grid picks as the row number plus one.
        /// </summary>
        private int? ln_RecNo = 1;
        /// <summary>
        /// Total record count reported by the first FillDetails load. It sizes the pager and is the
        /// position the pager falls back to when a fetch returns no list.
        /// </summary>
        private int LastRecordNumber = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Browse" or empty after a cancel. Its first character
        /// becomes icuact in Assign, so "Updated" is sent as "U".
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Group, equider and down codes of the current row. They are sent by Assign, and the down
        /// code starts as the single-space placeholder Assign uses for blanks.
        /// </summary>
        private string ctxtgroupcode = string.Empty;
        private string ctxtequider = string.Empty;
        private string ctxtdowncode = " ";
        private string ctxtGroupBrokCode = string.Empty;
        private string lcSql = string.Empty;
        /// <summary>
        /// Group code of the clearing book type that is sent as ClearingBooktypecode. It is
        /// reassigned only when the clearing combo has text, so otherwise it keeps its earlier
        /// value.
        /// </summary>
        private string lcClBooktypecode = string.Empty;
        /// <summary>
        /// Browse grid window. Browse replaces it with a new instance, while Excel reuses it
        /// whenever it already has an items source.
        /// </summary>
        private SearchBox searchbox = new SearchBox();
        List<getExchangeBooktype> loExch = new List<getExchangeBooktype>();
        /// <summary>
        /// Rows from the latest FillDetails load. It is the browse grid's source and the list that
        /// a grid double click indexes into.
        /// </summary>
        List<getExchangeBooktype> loExchlist = null;

        /// <summary>
        /// Combo payload read by position: index 0 holds exchanges, index 1 Booktype rows and index
        /// 2 getExchangeBooktype rows.
        /// </summary>
        List<ListContainer> mList = null;
        getExchangemaster cbcExchSelectedItem = null;
        getExchangemaster cbcClExchSelectedItem = null;
        List<Booktype> lcBookType = null;

        List<getExchangeBooktype> lo_exch = null;
        List<getExchangeBooktype> lo_book = null;
        List<getExchangeBooktype> mobj = null;
        List<getExchangeBooktype> lo = null;

        List<Booktype> mobjBook = null;
        List<Booktype> loBook = null;

        //Shortcut Info
        List<tbllds> lstShortcutInfo = null;

        #endregion

        /// <summary>
        /// Client of the most recent call. Every request overwrites it, so the save completion
        /// detaches from whichever client is current at that moment.
        /// </summary>
        MasterServiceClient mClient = null;

        #region Constructor
        /// <summary>
        /// The editors are locked before the first load starts, so the record that arrives is shown
        /// read-only until Add or Edit unlocks them.
        /// </summary>
        public BookTypeCreation()
        {
            this.AllowMultipleInstance = false;
            InitializeComponent();
            // Gives the progress bar a marquee (indeterminate) style.
            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();

            ReadOnly(true);
            FillDetails("Normal");
            CrudNavigation();
            ShortCutBind();
        }
        #endregion

        #region ComboBoxEdit OPEN POPUP Event in readonly
        /// <summary>
        /// Cancels the opening dropdown on read-only combos, so a locked field can't be changed
        /// through its popup; editable combos keep the popup open.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            ComboBoxEdit cbcGrid = (ComboBoxEdit)sender;
            if (cbcGrid.IsReadOnly)
                cbcGrid.IsPopupOpen = false;
            else
                cbcGrid.IsPopupOpen = true;
        }

        /// <summary>
        /// Space toggles the popup, for example a closed popup is shown and an open one is closed.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, System.Windows.Input.KeyEventArgs e)
        {
            ComboBoxEdit cbcGrid = (ComboBoxEdit)sender;
            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (cbcGrid.IsPopupOpen)
                    cbcGrid.ClosePopup();
                else
                    cbcGrid.ShowPopup();
            }
        }
        #endregion

        # region CancleClick
        /// <summary>
        /// Clears the state, then runs the same CancelFunc lambda the toolbar uses (re-enable the
        /// pager, reload the first record, lock the editors) and calls CommitTransaction on the
        /// crud bar.
        /// </summary>
        public void CancleClick()
        {
            CurrCRUDState = string.Empty;
            crud.CancelFunc();
            crud.CommitTransaction();
        }
        #endregion

        # region SaveClick
        /// <summary>
        /// Locks the editors and sends the Assign() entity with the current state as the operation
        /// name. The reply is handled in mClient_getGroupExchangeBookDetailCompleted, which unlocks
        /// the editors again if the call fails.
        /// </summary>
        public void SaveClick()
        {
            string lcUpddate = string.Empty;
            this.IsLoading = true;
            ReadOnly(true);
            switch (Convert.ToString(CurrCRUDState))
            {
                case "Updated":
                    lcUpddate = "Update";
                    break;
                case "Inserted":
                    lcUpddate = "Save";
                    break;
            }
            // A new client is used for each save. Its handler removes itself on completion, so it
            // runs at most once for that client.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getGroupExchangeBookDetailCompleted += new EventHandler<getGroupExchangeBookDetailCompletedEventArgs>(mClient_getGroupExchangeBookDetailCompleted);
            // Assign() reads the controls when the call is made, so the payload holds the values
            // present at click time.
            mClient.getGroupExchangeBookDetailAsync(Assign(), Convert.ToString(CurrCRUDState));
            ReadOnly(true);
            if (lcUpddate == "Update")
            {
                ReadOnly(true);
            }
        }
        #endregion

        # region CRUD Navigation
        /// <summary>
        /// Connects the toolbar buttons to this form's handlers, with Excel and Browse starting
        /// disabled. Every lambda returns true after its work.
        /// </summary>
        private void CrudNavigation()
        {
            _CurrCRUDControl = crud;
            crud.SetEnable(ButtonType.Excel, false);
            crud.SetEnable(ButtonType.Browse, false);

            // The state is set before the handler runs because the combo change handlers that Add
            // attaches act only while the state is "Inserted" or "Updated".
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                BasicButtons_AddClick(null, null);
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                BasicButtons_EditClick(null, null);
                return true;
            };
            // Excel leaves CurrCRUDState unchanged.
            crud.ExcelFunc = () =>
            {
                BasicButtons_ExcelClick(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                CurrCRUDState = "Browse";
                BasicButtons_BrowseClick(null, null);
                return true;
            };
            crud.SaveFunc = () =>
            {
                BasicButtons_SaveClick(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            crud.CancelFunc = () =>
            {
                myPager.IsEnabled = true;
                FillDetails("Normal");
                ReadOnly(true);
                return true;
            };
        }
        #endregion


        # region FillDetails
        /// <summary>
        /// Starts two independent async calls: one for the record or the full list, one for the
        /// combo lists. "Browse", "Excel" and "Search" set the second argument to true, and any
        /// other value, such as "Normal", leaves it false. cCalledFor also travels as the user
        /// state, so the completion can tell the calls apart.
        /// </summary>
        public void FillDetails(string cCalledFor)
        {
            try
            {
                lcSql = string.Empty;
                bool flag = false;
                this.IsLoading = true;
                if (cCalledFor == "Browse" | cCalledFor == "Excel")
                {
                    flag = true;
                }
                else if (cCalledFor == "Search")
                {
                    flag = true;
                }
                mClient = ServiceFactory.CreateMasterClient();
                // On success with rows, sizes the pager from e.count. Browse and Excel loads feed
                // the grid; any other load binds the first row to the layout.
                mClient.getGroupExchangeBookCompleted += (src, e) =>
                {
                    loExchlist = null;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loExchlist))
                    {
                        IsLoading = false;
                        // Role buttons are applied on every successful reply, even when the list
                        // is empty.
                        Helper.RoleButton(crud, e.RoleButton);
                        if (loExchlist != null && loExchlist.Count > 0)
                        {
                            LastRecordNumber = e.count;
                            if (loExchlist.Count > 0)
                                myPager.InitializePager(LastRecordNumber);
                            if (e.UserState.ToString() == "Browse" | e.UserState.ToString() == "Excel" || e.UserState.ToString() == "Excel")
                            {
                                searchbox.GridControl.ItemsSource = loExchlist;
                                searchbox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                                if (e.UserState.ToString() == "Browse")
                                    AddTabItem(searchbox.GridControl, String.Format("{0}-Browse Window", TitleHint));
                                // The export runs only after the grid source is set, so it reads
                                // the rows just loaded.
                                if (e.UserState.ToString() == "Excel" || cCalledFor == "Excel")
                                {
                                    GenerateExcelFile();
                                }
                            }
                            else
                            {
                                // The first row is bound to the layout, and its codes are copied
                                // into fields because Assign reads them from there and not from
                                // the data context.
                                LayoutRoot.DataContext = loExchlist[0];
                                ctxtgroupcode = loExchlist[0].GROUPCODE;
                                ctxtdowncode = loExchlist[0].DOWNCODE;
                                ctxtequider = loExchlist[0].EQUIDER;
                                cbcClBooktype.Text = loExchlist[0].ClearingBooktype;
                            }
                            IsLoading = false;
                        }
                    }
                    else
                    {
                        IsLoading = false;
                    }
                };
                // The record number is null here. cCalledFor is passed both as an argument and as
                // the trailing user state, which the completion reads back as e.UserState.
                mClient.getGroupExchangeBookAsync(null, flag, cCalledFor, cCalledFor);
                // Replacing the field does not cancel the first call; its completion lambda does
                // not use mClient and still runs.
                mClient = null;
                mClient = ServiceFactory.CreateMasterClient();
                // Fills both exchange combos from the same list and selects the first entry in
                // each. It then fills cbcBooktype with the Booktype rows of the selected exchange
                // and loads the clearing book types.
                mClient.getExchBookTypeComboCompleted += new EventHandler<getExchBookTypeComboCompletedEventArgs>((src, e1) =>
                {
                    mList = null;
                    if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute(e1.Result, e1.Error, out mList))
                    {
                        this.IsLoading = false;
                        if (mList != null && mList.Count > 0)
                        {
                            cbcClExch.ItemsSource = cbcExch.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                            cbcClExch.DisplayMember = cbcExch.DisplayMember = "CODE";
                            cbcClExch.ValueMember = cbcExch.ValueMember = "CODE";
                            (cbcClExch.SelectedIndex) = (cbcExch.SelectedIndex) = 0;

                            _BookType = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem);
                            // Runs once per selected exchange, and each pass replaces
                            // cbcBooktype's source, so the last selected item wins. For example, a
                            // selected CODE of X keeps only the Booktype rows whose Code is X.
                            for (int i = 0; !(i > cbcExch.SelectedItems.Count - 1); i++)
                            {
                                cbcExchSelectedItem = (getExchangemaster)cbcExch.SelectedItems[i];
                                lcBookType = new List<Booktype>();
                                lcBookType.AddRange(DeCompressor.Execute<List<Booktype>>(mList[1].ListItem).Where(BookType => BookType.Code == cbcExchSelectedItem.CODE).ToList());
                                cbcBooktype.ItemsSource = lcBookType;
                                cbcBooktype.DisplayMember = "BookType";
                                // GroupCode is the value member, so cbcBooktype.EditValue is the
                                // group code that Assign sends as BOOKTYPEBROK.
                                cbcBooktype.ValueMember = "GroupCode";
                                cbcBooktype.SelectedIndex = 0;
                            }

                            cbcClBooktype.ItemsSource = DeCompressor.Execute<List<getExchangeBooktype>>(mList[2].ListItem);
                            cbcClBooktype.DisplayMember = "BOOKTYPE";
                            cbcClBooktype.ValueMember = "BOOKTYPE";
                            // Defaults to the first clearing book type only when nothing is bound
                            // and the form is not browsing, so a clearing value taken from a
                            // loaded record is not overwritten.
                            if (CurrCRUDState != "Browse" && LayoutRoot.DataContext == null)
                                cbcClBooktype.SelectedIndex = 0;

                        }
                    }
                    else
                    {
                        this.IsLoading = false;
                    }
                });
                mClient.getExchBookTypeComboAsync(null);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        # region FetchRecords
        /// <summary>
        /// Loads the single record at RecordNumber with "View" and writes its fields into the
        /// controls one by one instead of replacing the data context.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                this.IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getGroupExchangeBookCompleted += (src, e) =>
                {
                    lo_exch = null;
                    // Execute decides success from both the result and the error.
                    if (DeCompressor.Execute<List<getExchangeBooktype>>(e.Result, e.Error, out lo_exch))
                    {
                        if (lo_exch == null)
                        {
                            // A null list means there is no record at that number, so the pager
                            // returns to the last record, for example to 25 when LastRecordNumber
                            // is 25.
                            myPager._CurrRec = LastRecordNumber;
                        }
                        else if (lo_exch.Count > 0)
                        {
                            cbcexchcode.Text = lo_exch[0].CODE;
                            cbcBookTypeSel.Text = lo_exch[0].BOOKTYPE;
                            ctxtdematbooktype.Text = lo_exch[0].DEMATBOOKTYPE;
                            ctxtcdslbook.Text = lo_exch[0].CDSLBOOKTYP;
                            ctxtgroupcode = lo_exch[0].GROUPCODE;
                            ctxtdowncode = lo_exch[0].DOWNCODE;
                            ctxtequider = lo_exch[0].EQUIDER;
                            cbcClExch.EditValue = lo_exch[0].ClearingExchange;
                            cbcClBooktype.Text = lo_exch[0].ClearingBooktype;
                            cbcClBooktype.EditValue = lo_exch[0].ClearingBooktype;
                            // The requested number becomes current only after a row has arrived.
                            ln_RecNo = RecordNumber;
                            myPager._CurrRec = ln_RecNo.Value;
                        }
                        this.IsLoading = false;
                    }
                    else
                    {
                        this.IsLoading = false;
                    }
                };
                mClient.getGroupExchangeBookAsync(RecordNumber, false, "View");

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        # region Assign
        /// <summary>
        /// Builds the entity to save from the controls and the hidden code fields. Blank demat,
        /// CDSL and down codes are sent as a single space, so an empty ctxtdematbooktype goes out
        /// as " ". cbcBooktype must have an edit value, and CurrCRUDState must be non-empty,
        /// because its first character is taken.
        /// </summary>
        private getExchangeBooktype Assign()
        {
            // When the clearing combo has text, the group code comes from its selected
            // getExchangeBooktype row.
            if (string.IsNullOrEmpty(cbcClBooktype.Text) == false)
            {
                mobjBook = null;
                lcClBooktypecode = (cbcClBooktype.SelectedItem as getExchangeBooktype).GROUPCODE;
            }
            getExchangeBooktype obj = new getExchangeBooktype()
            {
                CODE = cbcexchcode.Text,
                BOOKTYPE = cbcBookTypeSel.Text,
                DEMATBOOKTYPE = string.IsNullOrWhiteSpace(ctxtdematbooktype.Text) ? " " : ctxtdematbooktype.Text,
                CDSLBOOKTYP = string.IsNullOrWhiteSpace(ctxtcdslbook.Text) ? " " : ctxtcdslbook.Text,
                EXCHBROK = this.cbcExch.Text,
                BOOKTYPEBROK = cbcBooktype.EditValue.ToString(),
                GROUPCODE = this.ctxtgroupcode,
                DOWNCODE = string.IsNullOrWhiteSpace(this.ctxtdowncode) ? " " : this.ctxtdowncode,
                EQUIDER = this.ctxtequider,
                icuact = Convert.ToString(CurrCRUDState).Substring(0, 1),
                ClearingExchange = cbcClExch.Text,
                ClearingBooktype = cbcClBooktype.Text,
                ClearingBooktypecode = lcClBooktypecode
            };
            return obj;
        }
        #endregion

        /// <summary>
        /// Sets IsEnabled on the seven listed editors to status.
        /// </summary>
        public void EnableDisable(bool status)
        {
            cbcexchcode.IsEnabled = cbcexchcode.IsEnabled = cbcexchcode.IsEnabled = true;
            cbcexchcode.IsEnabled = cbcBooktype.IsEnabled = cbcBookTypeSel.IsEnabled = cbcExch.IsEnabled = ctxtcdslbook.IsEnabled = ctxtdematbooktype.IsEnabled = cbcClBooktype.IsEnabled = status;
        }

        # region ReadOnly Function
        /// <summary>
        /// Sets read-only on all eight editors. While the state is "Updated", the exchange code,
        /// book type, exchange and broker book type selectors stay locked, so ReadOnly(false) then
        /// unlocks only the demat, CDSL and clearing fields.
        /// </summary>
        public void ReadOnly(bool cStatus)
        {
            cbcClExch.IsReadOnly = cbcClBooktype.IsReadOnly = cbcBooktype.IsReadOnly = cbcExch.IsReadOnly = ctxtcdslbook.IsReadOnly = ctxtdematbooktype.IsReadOnly
            = cbcBookTypeSel.IsReadOnly = cbcexchcode.IsReadOnly = cStatus;
            if (CurrCRUDState.ToString() == "Updated")
            {
                cbcexchcode.IsReadOnly = cbcBookTypeSel.IsReadOnly = cbcExch.IsReadOnly =
                cbcBooktype.IsReadOnly = true;
            }
        }
        #endregion

        # region CreateBrowseGrid

        /// <summary>
        /// Sets up the browse grid from six parallel arrays whose positions describe the same
        /// column. For example, index 1 is the header "Book Type", field BOOKTYPE, type "C" and
        /// width 120. All six arrays must keep the same length and order.
        /// </summary>
        public void CreateBrowseGrid()
        {
            try
            {
                searchbox.SearchTitle = "Browse Booktype Accounts";
                searchbox.SetFieldHeader(new string[] { "Exchange", "Book Type", "Demat BookType", "Cdsl BookType", "Clearing Exchange", "Clearing Booktype" });
                searchbox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C" });
                searchbox.SetFieldName(new string[] { "CODE", "BOOKTYPE", "DEMATBOOKTYPE", "CDSLBOOKTYP", "ClearingExchange", "ClearingBooktype" });
                searchbox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y" });
                searchbox.SetColumnWidth(new string[] { "120", "120", "120", "120", "120", "120" });
                searchbox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N" });
                searchbox.ShowColumnChooser(false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region GenerateExcelFile
        /// <summary>
        /// Export is allowed when a record is bound to the layout; the rows exported are those in
        /// the browse grid. The title carries the company's financial year, and a message appears
        /// only when the exporter returns non-blank text.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (LayoutRoot.DataContext != null)
            {
                string FYrExcel = "Exchange BookType Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                string lcMessage = ExportToExcel.ExportDataGrid(searchbox.GridControl, "BookTypeCreation", "BookTypeCreation", FYrExcel, CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion, 0);
                if (!string.IsNullOrWhiteSpace(lcMessage))
                    MessageHelper.Show(lcMessage, "Export Done");
            }
            else
            {
                MessageHelper.Show("No record found for Export to Excel.");
            }
        }
        #endregion

        #region CrudNavigation Button Related Events

        /// <summary>
        /// The first export builds and opens the grid, then loads it with FillDetails("Excel"),
        /// which exports in its completion. Later exports use the rows already loaded without
        /// reloading.
        /// </summary>
        private void BasicButtons_ExcelClick(object sender, BasicButtonArgs e)
        {
            if (searchbox.GridControl.ItemsSource == null)
            {
                CreateBrowseGrid();
                searchbox.Open(true);
                FillDetails("Excel");
            }
            else
            {
                GenerateExcelFile();
            }
        }

        /// <summary>
        /// Works only when a record is bound. A new SearchBox is built each time and the
        /// double-click handler is attached to it; the rows arrive later through
        /// FillDetails("Browse").
        /// </summary>
        private void BasicButtons_BrowseClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                searchbox = new SearchBox();
                CreateBrowseGrid();
                searchbox.Open(true);
                FillDetails("Browse");
                searchbox.GridView.ShowGroupPanel = searchbox.KeepPosition = false;
                searchbox.GridDoubleClickHandler += new SearchBox.GridRowSelected(searchbox_GridDoubleClickHandler);
            }
            else
            {
                MessageHelper.Show("No data found.");
            }
        }

        /// <summary>
        /// Without a filter and with a positive row number, the row is taken from loExchlist by
        /// index; with a filter, or for row 0, the grid's selected item is used instead. The pager
        /// moves to NROWNUMBER plus one, so a NROWNUMBER of 4 shows record 5.
        /// </summary>
        void searchbox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            getExchangeBooktype lo;
            if (string.IsNullOrWhiteSpace(searchbox.GridControl.FilterString) && SelectedRecordNo > 0)
            {
                if (loExchlist != null && loExchlist[SelectedRecordNo] != null)
                {
                    lo = loExchlist[SelectedRecordNo];
                    {
                        ln_RecNo = lo.NROWNUMBER + 1;
                        myPager._CurrRec = ln_RecNo.Value;
                        myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                    }
                    LayoutRoot.DataContext = lo;

                    ctxtgroupcode = lo.GROUPCODE;
                    ctxtequider = lo.EQUIDER;
                    ctxtdowncode = lo.DOWNCODE;
                    cbcClExch.EditValue = lo.ClearingExchange;
                    cbcClBooktype.Text = lo.ClearingBooktype;
                    cbcClBooktype.EditValue = lo.ClearingBooktype;
                    // The tab switch is queued on the dispatcher, so it runs after the grid's
                    // double-click handling finishes.
                    this.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        this.SelectedTabIndex = 0;
                    }));
                }
            }
            else
            {
                lo = searchbox.GridControl.SelectedItem as getExchangeBooktype;
                if (lo != null)
                {
                    {
                        ln_RecNo = lo.NROWNUMBER + 1;
                        myPager._CurrRec = ln_RecNo.Value;
                        myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                    }
                    LayoutRoot.DataContext = lo;
                    ctxtgroupcode = lo.GROUPCODE;
                    ctxtequider = lo.EQUIDER;
                    ctxtdowncode = lo.DOWNCODE;
                    cbcClExch.EditValue = lo.ClearingExchange;
                    cbcClBooktype.Text = lo.ClearingBooktype;
                    cbcClBooktype.EditValue = lo.ClearingBooktype;

                    this.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        this.SelectedTabIndex = 0;
                    }));
                }
            }


        }
        /// <summary>
        /// Disables the pager, loads the combo lists, binds a blank entity and unlocks the editors
        /// while the state is "Inserted". In the reply, the book type and clearing combos both use
        /// list index 2, and the hidden codes come from its first row, which matches the index 0
        /// selection.
        /// </summary>
        private void BasicButtons_AddClick(object sender, AppControls.BasicButtonArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            myPager.IsEnabled = false;
            mClient.getExchBookTypeComboCompleted += new EventHandler<getExchBookTypeComboCompletedEventArgs>((src, e1) =>
            {
                mList = null;
                if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute(e1.Result, e1.Error, out mList))
                {
                    cbcexchcode.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                    cbcexchcode.DisplayMember = "CODE";
                    cbcexchcode.ValueMember = "CODE";
                    cbcexchcode.SelectedIndex = 0;

                    cbcBookTypeSel.ItemsSource = DeCompressor.Execute<List<getExchangeBooktype>>(mList[2].ListItem);
                    cbcBookTypeSel.DisplayMember = "BOOKTYPE";
                    cbcBookTypeSel.ValueMember = "BOOKTYPE";
                    cbcBookTypeSel.SelectedIndex = 0;

                    cbcClBooktype.ItemsSource = DeCompressor.Execute<List<getExchangeBooktype>>(mList[2].ListItem);
                    cbcClBooktype.DisplayMember = "BOOKTYPE";
                    cbcClBooktype.ValueMember = "BOOKTYPE";
                    cbcClBooktype.SelectedIndex = 0;
                    lo_book = DeCompressor.Execute<List<getExchangeBooktype>>(mList[2].ListItem);
                    ctxtgroupcode = lo_book[0].GROUPCODE;
                    ctxtdowncode = lo_book[0].DOWNCODE;
                    ctxtequider = lo_book[0].EQUIDER;

                }
            });
            mClient.getExchBookTypeComboAsync(null);
            // The change handlers are attached here, so their lookups fire from this point on
            // while the user edits.
            cbcExch.SelectedIndexChanged += new RoutedEventHandler(cbcExch_SelectedIndexChanged);
            cbcBookTypeSel.SelectedIndexChanged += new RoutedEventHandler(cbcBookTypeSel_SelectedIndexChanged);
            cbcBooktype.SelectedIndexChanged += new RoutedEventHandler(cbcBooktype_SelectedIndexChanged);
            cbcClBooktype.SelectedIndexChanged += new RoutedEventHandler(cbcClBooktype_SelectedIndexChanged);
            // The blank entity is bound before the async lists return, and ReadOnly(false) under
            // "Inserted" leaves every editor writable.
            LayoutRoot.DataContext = new getExchangeBooktype();
            ReadOnly(false);
            cbcexchcode.Focus();
        }
        /// <summary>
        /// Acts only while inserting or editing. It takes the first listed row whose BOOKTYPE
        /// matches the combo text and copies its down, group and equider codes; with no match, the
        /// previous codes remain.
        /// </summary>
        void cbcBookTypeSel_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if ((this.CurrCRUDState.ToString() == "Updated" || this.CurrCRUDState.ToString() == "Inserted"))
            {
                mobj = null;
                IEnumerable<getExchangeBooktype> loSelected;
                lo = cbcBookTypeSel.ItemsSource as List<getExchangeBooktype>;
                loSelected = lo.Where(i => i.BOOKTYPE == cbcBookTypeSel.Text);
                mobj = new List<getExchangeBooktype>();
                mobj.AddRange(loSelected.ToList());
                if (mobj.Count > 0)
                {
                    ctxtdowncode = mobj.ElementAt(0).DOWNCODE;
                    ctxtgroupcode = mobj.ElementAt(0).GROUPCODE;
                    ctxtequider = mobj.ElementAt(0).EQUIDER;
                }
            }
        }
        /// <summary>
        /// Keeps the GroupCode of the first Booktype row whose name matches the combo text; with no
        /// match, the previous value remains.
        /// </summary>
        void cbcBooktype_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            mobjBook = null;
            loBook = cbcBooktype.ItemsSource as List<Booktype>;
            IEnumerable<Booktype> lo;
            lo = loBook.Where(i => i.BookType == cbcBooktype.Text);
            mobjBook = new List<Booktype>();
            mobjBook.AddRange(lo.ToList());
            if (mobjBook.Count > 0)
            {
                ctxtGroupBrokCode = mobjBook.ElementAt(0).GroupCode;
            }
        }
        /// <summary>
        /// Hands cbcExch, cbcBooktype and the full Booktype list to DataSelection. The null check
        /// covers events arriving after Dispose has cleared cbcExch.
        /// </summary>
        void cbcExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cbcExch != null)
                DataSelection.cbcExchangeSelectedValue(cbcExch, cbcBooktype, _BookType);
        }

        /// <summary>
        /// While inserting or editing and with clearing text present, looks up a Booktype row with
        /// the same name in the combo source and keeps its GroupCode in lcClBooktypecode.
        /// </summary>
        void cbcClBooktype_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if ((this.CurrCRUDState.ToString() == "Updated" || this.CurrCRUDState.ToString() == "Inserted"))
            {
                if (string.IsNullOrEmpty(cbcClBooktype.Text) == false)
                {
                    mobjBook = null;
                    loBook = cbcClBooktype.ItemsSource as List<Booktype>;
                    if (loBook != null)
                    {
                        IEnumerable<Booktype> lo0;
                        lo0 = loBook.Where(i => i.BookType == cbcClBooktype.Text);
                        mobjBook = new List<Booktype>();
                        mobjBook.AddRange(lo0.ToList());
                        if (mobjBook.Count > 0)
                        {
                            lcClBooktypecode = mobjBook.ElementAt(0).GroupCode;
                        }
                    }
                }
            }
        }

        private void cbcClExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// Exceptions from SaveClick, including those thrown while Assign reads the controls, are
        /// written to the error log instead of propagating.
        /// </summary>
        private void BasicButtons_SaveClick(object sender, AppControls.BasicButtonArgs e)
        {
            try
            {
                SaveClick();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requires a bound record. The state is already "Updated", so ReadOnly keeps the selectors
        /// locked, and focus is queued so it happens after the current input processing.
        /// </summary>
        private void BasicButtons_EditClick(object sender, AppControls.BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                cbcClBooktype.SelectedIndexChanged += new RoutedEventHandler(cbcClBooktype_SelectedIndexChanged);
                myPager.IsEnabled = false;
                ReadOnly(false);
                this.Dispatcher.BeginInvoke(() => { ctxtdematbooktype.Focus(); });
            }
            else
            {
                MessageHelper.Show("No record to Edit.");
            }
        }
        /// <summary>
        /// Sends Assign() with the current state to the same detail call as a save, and the reply
        /// goes to the shared completion handler.
        /// </summary>
        private void BasicButtons_DeleteClick(object sender, AppControls.BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getGroupExchangeBookDetailCompleted += new EventHandler<getGroupExchangeBookDetailCompletedEventArgs>(mClient_getGroupExchangeBookDetailCompleted);
                mClient.getGroupExchangeBookDetailAsync(Assign(), Convert.ToString(CurrCRUDState));
            }
            else
            {
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }
        }
        #endregion  CrudNavigation Button Related Events

        #region layout KeyDown events

        /// <summary>
        /// Ctrl+Shift+V saves only while inserting or editing; Ctrl+Shift+C cancels in any state.
        /// </summary>
        private void LayoutRoot_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.V && DevExpress.Xpf.Core.Keyboard2.IsControlPressed && DevExpress.Xpf.Core.Keyboard2.IsShiftPressed)
            {
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                    SaveClick();
            }
            else if (e.Key == Key.C && DevExpress.Xpf.Core.Keyboard2.IsControlPressed && DevExpress.Xpf.Core.Keyboard2.IsShiftPressed)
            {
                CancleClick();
            }
        }
        #endregion

        #region MyPager_PagerIndexChanged events

        /// <summary>
        /// Each pager move fetches the record at the new position.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }
        #endregion

        #region mClient_getGroupExchangeBookDetailCompleted event

        /// <summary>
        /// Removes itself first, then re-enables the pager. Only a null Result with no error counts
        /// as success and shows the message. On an error, the editors are unlocked and the crud
        /// transaction is cancelled, so the user can correct the entry and retry.
        /// </summary>
        void mClient_getGroupExchangeBookDetailCompleted(object sender, getGroupExchangeBookDetailCompletedEventArgs e)
        {
            // Removal works with a new delegate instance because delegates compare equal when
            // their target and method match.
            mClient.getGroupExchangeBookDetailCompleted -= new EventHandler<getGroupExchangeBookDetailCompletedEventArgs>(mClient_getGroupExchangeBookDetailCompleted);
            myPager.IsEnabled = true;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                this.IsLoading = false;
                if (e.Result == null)
                {
                    // The text is built from the state, for example "Record Inserted
                    // Successfully".
                    ErrorWindow.Result ob = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                    if (ob == ErrorWindow.Result.Yes)
                    {
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            cbcexchcode.Focus();
                        });

                        // After Yes, an insert binds a blank entity for the next entry and an
                        // update only refocuses. Any other state except "Deleted" reloads the
                        // first record.
                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            LayoutRoot.DataContext = new getExchangeBooktype();
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                cbcexchcode.Focus();

                            });
                        }
                        else if (CurrCRUDState.ToString() != "Deleted")
                        {
                            FillDetails("Normal");
                        }
                    }

                    this.Dispatcher.BeginInvoke(() =>
                    {
                        cbcExch.Focus();
                    });
                }
            }
            else
            {
                this.IsLoading = false;
                ReadOnly(false);
                crud.CancelTransaction();

                this.Dispatcher.BeginInvoke(() =>
                {
                    cbcExch.Focus();
                });
            }
        }
        #endregion

        /// <summary>
        /// Shows the shortcut panel filled by ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Each row holds a label, its key combination and a description. Only the Add and Edit
        /// rows carry a fourth value.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add New Record", STr4 = "EXGROUPADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Update Record", STr4 = "EXGROUPEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Record" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        #region IBaseTransview memeber
        public string GetTitle()
        {
            return "Exchange Group Creation";
        }

        /// <summary>
        /// No default focus control is supplied.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }
        #endregion

        #region IDisposable Members
        /// <summary>
        /// Aborts the current client, detaches handlers, and drops the lists and combo references,
        /// resetting the counters to their starting values of 1 and 0.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // Abort closes the channel at once instead of waiting for pending calls.
                mClient.Abort();
                mClient.getGroupExchangeBookDetailCompleted -= new EventHandler<getGroupExchangeBookDetailCompletedEventArgs>(mClient_getGroupExchangeBookDetailCompleted);
                mClient = null;
            }

            cbcExch.SelectedIndexChanged -= new RoutedEventHandler(cbcExch_SelectedIndexChanged);
            cbcBookTypeSel.SelectedIndexChanged -= new RoutedEventHandler(cbcBookTypeSel_SelectedIndexChanged);
            cbcClExch.SelectedIndexChanged -= new RoutedEventHandler(cbcClExch_SelectedIndexChanged);
            cbcClBooktype.SelectedIndexChanged -= new RoutedEventHandler(cbcClBooktype_SelectedIndexChanged);
            cbcBooktype.KeyDown -= new System.Windows.Input.KeyEventHandler(ComboBoxKeyEvent);
            cbcBookTypeSel.KeyDown -= new System.Windows.Input.KeyEventHandler(ComboBoxKeyEvent);
            cbcExch.KeyDown -= new System.Windows.Input.KeyEventHandler(ComboBoxKeyEvent);
            cbcexchcode.KeyDown -= new System.Windows.Input.KeyEventHandler(ComboBoxKeyEvent);

            _BookType = null;
            loExch = null;
            loExchlist = null;
            mList = null;

            cbcExchSelectedItem = cbcClExchSelectedItem = null;
            lcBookType = null;
            lo_exch = null;
            lo_book = null;
            mobj = null;
            lo = null;

            mobjBook = null;
            loBook = null;
            // Shortcut info
            lstShortcutInfo = null;

            ln_RecNo = 1;
            LastRecordNumber = 0;
            CurrCRUDState = null;
            ctxtgroupcode = null;
            ctxtequider = null;
            ctxtdowncode = null;
            ctxtGroupBrokCode = null;
            // The combos are cleared only after their handlers were removed above, since removing
            // a handler needs the control reference.
            cbcExch = cbcBooktype = cbcClBooktype = cbcClExch = null;

            lcSql = null;
            if (searchbox != null)
            {
                // The handler is detached before the reference is dropped, because the reference
                // is needed for the removal.
                searchbox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(searchbox_GridDoubleClickHandler);
                searchbox = null;
            }
        }
        #endregion
    }
}
