/*
 * Maintains region records (code, name, zonal code and three address lines) in a form that shows
 * one record at a time, backed by asynchronous calls to a master service. The constructor starts
 * two fetches: one fills _Regional with the region list and the other fills _Zonal with zonal
 * codes. It then wires the toolbar btnBasic so each Add, Edit or Delete press sets CurrCRUDState
 * before its handler runs. Save and Delete both send Assign's parameter object, which carries the
 * first letter of CurrCRUDState, to one service operation; its completion handler commits or
 * cancels the toolbar transaction. Pager moves, Browse double-clicks and Search lookups all end in
 * FetchingRecord, which copies one list entry into the fields by zero-based index.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Model;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using System.ComponentModel;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;

namespace FenraTo.Master
{
    public partial class RegionMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Region rows from the last successful fetch, in server order. A record's position here is
        /// the zero-based index that the pager, the Browse grid and the lookup pass to
        /// FetchingRecord.
        /// </summary>
        private List<Model.GetRegionMaster> _Regional = null;
        /// <summary>
        /// Zonal rows, used only to fill the zonal-code combo when Add or Edit opens the form.
        /// </summary>
        private List<Model.ZonalMasterSC> _Zonal = null;
        /// <summary>
        /// Rows for the shortcut help grid. STr1 to STr4 hold, by position, the action, key chord,
        /// description and, for the Add, Edit and Delete rows only, an extra code string.
        /// </summary>
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Last item picked in the Search lookup. It is one of the objects in _Regional, which is
        /// what lets IndexOf locate it.
        /// </summary>
        private Model.GetRegionMaster SelectInt = null;
        /// <summary>
        /// Decompressed result containers. Both fetch handlers read their payload from the first
        /// element's ListItem.
        /// </summary>
        private List<Model.ListContainer> mContainer = null;

        /// <summary>
        /// Excel export reuses whatever instance is held here, while Browse replaces it with a new
        /// one on each press.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();

        /// <summary>
        /// Current record index. The pager handler and the lookup set it zero-based.
        /// </summary>
        int ln_RecNo = 1;
        /// <summary>
        /// Record count handed to the pager after each successful region fetch.
        /// </summary>
        int ln_MaxRecNo = 0;

        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. Assign sends its first letter ("I", "U"
        /// or "D"), and the save completion handler branches on the full word. An empty value makes
        /// Assign's Substring(0, 1) throw.
        /// </summary>
        string CurrCRUDState = string.Empty;

        /// <summary>
        /// Export settings filled in btnBasic_ExcelClick. lcFieldname and lcColorStyle are
        /// pipe-separated lists, and lcStr receives the message the export returns.
        /// </summary>
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;


        /// <summary>
        /// Each service call creates a fresh client and stores it here, replacing the previous one,
        /// so Dispose can abort only the most recent client.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;

        /// <summary>
        /// Same pattern for the client that records menu actions; each Browse, Excel or Search
        /// press replaces it.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;


        public RegionMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();

            _CurrCRUDControl = btnBasic;
            // Both fetches are in flight at once and can complete in either order. Each completion
            // handler enables the pager and locks the fields, so the form starts read-only
            // whichever one arrives first.
            FillDataView();
            FillZonalCode();
            CrudNavigation();
            ShortCutBind();
        }

        private void CrudNavigation()
        {
            // Each delegate stores the state word before calling its handler, so Assign and the
            // save completion handler can tell which action is underway.
            btnBasic.AddFunc = delegate { CurrCRUDState = "Inserted"; btnBasic_AddClick(); return true; };
            btnBasic.EditFunc = delegate { CurrCRUDState = "Updated"; btnBasic_EditClick(); return true; };
            btnBasic.DeleteFunc = delegate { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(); return true; };
            // Save leaves CurrCRUDState as Add or Edit set it, and that value decides whether the
            // record is inserted or updated.
            btnBasic.SaveFunc = delegate
            {
                btnBasic_SaveClick();
                return true;
            };
            btnBasic.ExcelFunc = delegate { btnBasic_ExcelClick(); return true; };
            btnBasic.BrowseFunc = delegate { btnBasic_BrowseClick(); return true; };
            btnBasic.SearchFunc = delegate { btnBasic_SearchClick(); return true; };
            // Cancel clears the state and reloads the list from the server, which replaces
            // whatever was typed into the fields.
            btnBasic.CancelFunc = delegate { CurrCRUDState = string.Empty; FillDataView(); return true; };
            btnBasic.InfoFunc = delegate { InfoClick(); return true; };
            btnBasic.control = ctxtRegcode;
            btnBasic.ValidateFunc = Validate;
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        void ShortCutBind()
        {

            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "REGIONALGROUPMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "REGIONALGROUPMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "REGIONALGROUPMASTERDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }


        #region Fetch Data

        void FillZonalCode()
        {
            // This client replaces the one FillDataView just stored in mClient.
            mClient = ServiceFactory.CreateMasterClient();
            // The handler is a lambda, so it is never detached. Like the region handler, it
            // re-locks the fields and re-enables the pager.
            mClient.GetZonalCodeCompleted += (s, args) =>
            {
                try
                {
                    mClient.getRegionalDetailsCompleted -= mClient_getRegionalDetailsCompleted;
                    myPager.IsEnabled = true;
                    ctxtRegcode.IsEnabled = true;
                    ctxtRegcode.IsReadOnly =
                    ctxtRegName.IsReadOnly = ccboZonalCode.IsReadOnly = ctxtAdd1.IsReadOnly = ctxtAdd2.IsReadOnly = ctxtAdd3.IsReadOnly = true;
                    IsLoading = false;

                    mContainer = null;
                    // _Zonal changes only when ErrorHandle accepts args.Error and Execute unpacks
                    // the result. Otherwise it keeps its earlier value, which is null on first
                    // load.
                    if (DeCompressor.ErrorHandle(args.Error) && DeCompressor.Execute(args.Result, out mContainer))
                    {
                        // Applies the role data returned with the call to the toolbar buttons.
                        Helper.RoleButton(btnBasic, args.RoleButton);

                        _Zonal = DeCompressor.Execute<List<Model.ZonalMasterSC>>(mContainer[0].ListItem);
                        ln_RecNo = 1;
                    };
                }
                catch (Exception ex)
                {
                    IsLoading = false;
                    // Failures are logged with the exception's message, stack trace and a method
                    // name. The user only sees the loading state cleared.
                    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            };
            // IsLoading is raised after the request is issued and lowered by the completion
            // handler or its catch block.
            mClient.getZonalCodeAsync();
            IsLoading = true;
        }


        /// <summary>
        /// Reads the whole region list; the completion handler replaces _Regional and shows its
        /// first entry. It runs at start, on Cancel, and after a successful update or delete.
        /// </summary>
        void FillDataView()
        {
            mClient = ServiceFactory.CreateMasterClient();
            // A named handler is used so it can be removed inside the handler itself and in
            // Dispose.
            mClient.getRegionalDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getRegionalDetailsCompletedEventArgs>(mClient_getRegionalDetailsCompleted);
            mClient.getRegionalDetailsAsync();
            IsLoading = true;
        }
        #endregion

        #region Assign
        /// <summary>
        /// Builds the service parameter from the field texts. The financial year is cut to its
        /// first four characters, so it must be at least that long. An empty address line is sent
        /// as a single space. icuseraction is the first letter of CurrCRUDState: "Updated" gives
        /// "U". This method must therefore run only after Add, Edit or Delete has set the state.
        /// </summary>
        private Model.RegionalMasterParam Assign()
        {
            return new Model.RegionalMasterParam
            {
                icfirmnumber = CurrentCompany.Firmnumber,
                infinancialyear = CurrentCompany.FinancialYear.Substring(0, 4),
                icregioncode = ctxtRegcode.Text,
                icregionname = ctxtRegName.Text,
                iczocode = ccboZonalCode.Text,
                icregionaddress1 = ctxtAdd1.Text == string.Empty ? " " : ctxtAdd1.Text,
                icregionaddress2 = ctxtAdd2.Text == string.Empty ? " " : ctxtAdd2.Text,
                icregionaddress3 = ctxtAdd3.Text == string.Empty ? " " : ctxtAdd3.Text,
                icuseraction = CurrCRUDState.Substring(0, 1)
            };
        }
        #endregion

        #region Add Function
        /// <summary>
        /// Prepares the form for a new region. It turns the pager off so navigation cannot
        /// overwrite the fields, clears and unlocks the fields, and fills the zonal combo with the
        /// first zone preselected.
        /// </summary>
        private void AddFunction()
        {
        
            myPager.IsEnabled = false;
            // Focus is queued through the dispatcher, so it runs after this method returns, by
            // which time the fields below have been unlocked.
            this.Dispatcher.BeginInvoke(new Action(delegate
            {
                ctxtRegcode.Focus();

            }));

            ctxtRegcode.Text = ctxtRegName.Text = 
                ccboZonalCode.Text = ctxtAdd1.Text = ctxtAdd2.Text = ctxtAdd3.Text = string.Empty;
            ctxtRegcode.IsReadOnly = ctxtRegName.IsReadOnly = 
                ccboZonalCode.IsReadOnly = ctxtAdd1.IsReadOnly = ctxtAdd2.IsReadOnly = ctxtAdd3.IsReadOnly = false;


            // With no zonal data the combo stays empty and unbound, and Save then rejects the
            // empty zonal code unless one is typed.
            if (_Zonal != null && _Zonal.Count > 0)
            {
                ccboZonalCode.Clear();

                // ToList gives the combo its own list, so replacing _Zonal later does not change
                // the combo's items.
                ccboZonalCode.ItemsSource = _Zonal.ToList();
                ccboZonalCode.DisplayMember = "CZOCODE";
                ccboZonalCode.ValueMember = "CZOCODE";
                ccboZonalCode.SelectedIndex = 0;
            };


        }

        private void btnBasic_AddClick()
        {
          
                AddFunction();

        }
        #endregion

        #region Edit Function
        /// <summary>
        /// Editing requires _Regional to be non-empty.
        /// </summary>
        private void EditFunction()
        {
            if (_Regional != null && _Regional.Count > 0)
            {
              
                    myPager.IsEnabled = false;
                   
                    this.Dispatcher.BeginInvoke(new Action(delegate
                    {
                        ctxtRegName.Focus();
                    }));
                    // The region code is locked and disabled during an edit, so Assign sends the
                    // code of the record being changed. btnBasic_SaveClick re-enables it.
                    ctxtRegcode.IsReadOnly = true;
                    ctxtRegcode.IsEnabled = false;
                    ctxtRegName.IsReadOnly = ccboZonalCode.IsReadOnly = ctxtAdd1.IsReadOnly = ctxtAdd2.IsReadOnly = ctxtAdd3.IsReadOnly = false;


                    if (_Zonal != null)
                    {
                        // Pairs each zone with its position and picks the one whose code matches
                        // the combo text. For example, a match on the third zone gives index 2.
                        // The position is taken before ItemsSource is reset and then used to
                        // reselect that zone. With no match, the selection is left as the
                        // rebinding leaves it.
                        var qurPartyCode = _Zonal.Select((value, index) => new { index, value }).
                            Where(k => k.value.CZOCODE == ccboZonalCode.Text).FirstOrDefault();

                        ccboZonalCode.ItemsSource = _Zonal.ToList();
                        ccboZonalCode.DisplayMember = "CZOCODE";
                        ccboZonalCode.ValueMember = "CZOCODE";
                        if (qurPartyCode != null) ccboZonalCode.SelectedIndex = qurPartyCode.index;
                    }
            }
            else
            {
                MessageHelper.Show("No Data Found For Edit", "No Data");
            }
        }

        private void btnBasic_EditClick()
        {

                EditFunction();

        }
        #endregion

        /// <summary>
        /// Copies one region into the fields by zero-based index. The index must not be negative.
        /// An index at or past Count shows the last-record message and leaves the fields as they
        /// were.
        /// </summary>
        private void FetchingRecord(int nRecordNo)
        {
            if (nRecordNo < _Regional.Count)
            {
              
                    ctxtRegcode.Text = _Regional[nRecordNo].CROCODE;
                    ctxtRegName.Text = _Regional[nRecordNo].CRONAME;
                    ccboZonalCode.Text = _Regional[nRecordNo].CZOCODE;
                    ctxtAdd1.Text = _Regional[nRecordNo].CADDRESS1;
                    ctxtAdd2.Text = _Regional[nRecordNo].CADDRESS2;
                    ctxtAdd3.Text = _Regional[nRecordNo].CADDRESS3;
                
            }
            else
            {
                MessageHelper.Show("You are at last record pointer", "Record Navigation");
            }
        }


        #region Browse
        /// <summary>
        /// Configures six grid columns. The header, width, type, field-name, visibility and summary
        /// arrays are matched by position, so a column added to one array must be added to all. The
        /// field names are the same members FetchingRecord reads.
        /// </summary>
        private void GenerateBrowseWindow()
        {

            // Clearing the filter string makes the grid list every region when it is reopened.
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.Width = 1000;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse Regional Master");

            mSearchBox.SetFieldHeader(new string[] { "Regional Code", "Regional Name", "Address 1", "Address 2", "Address 3"
                    , "Zonal Code"});
            mSearchBox.SetColumnWidth(new string[] { "100", "200", "150", "150", "150", "88" });
            mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C" });
            mSearchBox.SetFieldName(new string[] { "CROCODE", "CRONAME", "CADDRESS1", "CADDRESS2", "CADDRESS3", "CZOCODE" });
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N" });

        }

        private void btnBasic_BrowseClick()
        {
            Browse();
        }
        /// <summary>
        /// Opens a new tab holding a fresh search grid over _Regional; double-clicking a row loads
        /// that row into the form.
        /// </summary>
        private void Browse()
        {
            IsLoading = true;
            if (_Regional != null && _Regional.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // Records the Browse action with the add-on service. The completion handler only
                // detaches itself.
                mOptionHistory.OptionHistoryAsync("Master", "Regional Group Master - Browse Click", 1318);

                // A new instance is created on each press, so each grid gets the double-click
                // handler attached once.
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));

                GenerateBrowseWindow();
                mSearchBox.Open(true);

                // ItemsSource is the _Regional list itself, so a row's list index in the grid
                // equals its record index for the pager.
                mSearchBox.GridControl.ItemsSource = _Regional;


            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data"); return; 
            }

            IsLoading = false;
        }
        #endregion

        #region Excel Click
        /// <summary>
        /// The export runs through the search grid. The grid is configured, opened, bound to
        /// _Regional, handed to the export helper, then closed, all within this call.
        /// </summary>
        private void btnBasic_ExcelClick()
        {
            if (_Regional != null && _Regional.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master", "Regional Group Master - Excel Click", 1318);

                GenerateBrowseWindow();

                //Open Browse Window
                mSearchBox.Open(true);

                mSearchBox.GridControl.ItemsSource = _Regional;


                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    Cursor = Cursors.Wait;
                    // The report header appends the full financial-year text rather than the four
                    // characters Assign uses.
                    sRepHdr = "Regional Master Details For F.Y." + CurrentCompany.FinancialYear;
                    // lcColorStyle has the same number of pipe-separated entries as lcFieldname.
                    lcFieldname = "CRONAME|CZOCODE"; //Grid Columns For Filter
                    lcColorStyle = "Cyan|Yellow";
                    //Export the Data to Excel
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "RegionalMaster", "RegionalMaster", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);

                    // A non-blank return value from the export is shown to the user as it is.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Excel");
                    }
                    Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }


                // The grid is closed whether or not any rows were exported.
                mSearchBox.Close();

            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }
        #endregion

        //Validate
        bool Validate()
        {
            // Returns false after showing the errors. The toolbar receives this result through
            // ValidateFunc.
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }

            return true;
        }

        #region Save Function
        /// <summary>
        /// Saves the fields as an insert or an update, chosen by CurrCRUDState. An empty zonal code
        /// cancels the toolbar transaction and sends nothing.
        /// </summary>
        private void btnBasic_SaveClick()
        {
         

                if (string.IsNullOrWhiteSpace(ccboZonalCode.Text))
                {
                    MessageHelper.Show("Zonal Code Cannot be Left Empty", "Zonal Code Error");
                    btnBasic.CancelTransaction();
                    return;
                }
                // Undoes the disabling EditFunction applies, before the request is sent.
                ctxtRegcode.IsEnabled = true;

                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcRegionalMastCompleted += new EventHandler<FenraTo.MasterProxy.ExProcRegionalMastCompletedEventArgs>(mProcMaster_ExProcRegionalMastCompleted);
                // The result arrives in mProcMaster_ExProcRegionalMastCompleted, attached to this
                // new client.
                mClient.ExProcRegionalMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;

          


        }

        #endregion

        #region Delete Function
        /// <summary>
        /// Deletes the record shown in the fields. Assign reads them while CurrCRUDState is
        /// "Deleted", so the action letter is "D". It uses the same service operation and
        /// completion handler as Save.
        /// </summary>
        private void btnBasic_DeleteClick()
        {
            if (_Regional != null && _Regional.Count > 0)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcRegionalMastCompleted += new EventHandler<FenraTo.MasterProxy.ExProcRegionalMastCompletedEventArgs>(mProcMaster_ExProcRegionalMastCompleted);
                mClient.ExProcRegionalMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
            else
            {
                // With no records, the toolbar transaction is cancelled before the message
                // appears.
                btnBasic.CancelTransaction();
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }
        #endregion

        #region Search Function
        /// <summary>
        /// Swaps the code box for a lookup over a copy of _Regional, prefilled with the current
        /// code. Closing the popup loads the chosen record.
        /// </summary>
        private void btnBasic_SearchClick()
        {
            if (_Regional != null && _Regional.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master", "Regional Group Master - Search Click", 1318);

                lookupCatCode.ClosePopup();
                layoutCtxtCode.Visibility = Visibility.Collapsed;
                layoutLookupCode.Visibility = Visibility.Visible;
                lookupCatCode.Text = ctxtRegcode.Text;
                // ToList copies the list but keeps the same region objects, so the item selected
                // later can be found in _Regional with IndexOf.
                lookupCatCode.ItemsSource = _Regional.ToList();
                this.Dispatcher.BeginInvoke(new Action(delegate
                    {
                        lookupCatCode.Focus();
                    }));
                // A handler is attached on every search and removes itself when the popup closes,
                // so it runs once per search.
                lookupCatCode.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(lookupCatCode_PopupClosed);

            }
            else
            {
                MessageHelper.Show("No Record For Search", "No Record"); return;
            }
        }
        #endregion

        /// <summary>
        /// The pager counts from one and the list from zero, so page 3 loads _Regional[2].
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }
   
        #region Search
        /// <summary>
        /// Loads a double-clicked Browse row unless an add or edit is in progress, and switches
        /// back to the first tab.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {

            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On"); return;
            }
            else
            {
                // The tab switch is queued on the dispatcher, so it happens after the double-click
                // handling finishes.
                this.Dispatcher.BeginInvoke(new Action(delegate
                {
                    TabControl.SelectedIndex = 0;
                }));

                if (SelectedRecordNo > -1)
                {
                    // The pager position comes from the focused row's index in the grid's source
                    // list, which is _Regional.
                    int CurrentRow = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(SelectedRecordNo); ln_RecNo = CurrentRow;
                    // TxtTop shows the one-based position: list index 4 is displayed as "5".
                    myPager._CurrRec = ln_RecNo; myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }

            }


        }
        #endregion
        #region Lookup

        /// <summary>
        /// Search attaches a new copy of this handler on each press, so it unhooks itself first.
        /// When something is selected, the chosen region's position in _Regional becomes the
        /// current record and is loaded.
        /// </summary>
        private void lookupCatCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            lookupCatCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lookupCatCode_PopupClosed);
            
            if(lookupCatCode.SelectedIndex != -1)
            {
                SelectInt = lookupCatCode.SelectedItem as Model.GetRegionMaster;
                if (SelectInt == null) return;
                layoutCtxtCode.Visibility = Visibility.Visible;
                layoutLookupCode.Visibility = Visibility.Collapsed;

                int pg = _Regional.IndexOf(SelectInt);

                ln_RecNo = pg;
                FetchingRecord(pg);

            }

            // The plain code box is shown again whatever was chosen.
            layoutCtxtCode.Visibility = Visibility.Visible;
            layoutLookupCode.Visibility = Visibility.Collapsed;


        }

        private void lookupCatCode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (lookupCatCode.IsPopupOpen)
                {
                    lookupCatCode.ShowPopup();
                }
                else
                {
                    lookupCatCode.ClosePopup();
                }
            }
        }
        #endregion


        private void ccboZonalCode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboZonalCode.IsPopupOpen)
                {
                    ccboZonalCode.ShowPopup();
                }
                else
                {
                    ccboZonalCode.ClosePopup();
                }
            }
        }

        /// <summary>
        /// A read-only combo is closed as soon as it opens. Zones can therefore be picked only
        /// during Add or Edit, when AddFunction or EditFunction clears IsReadOnly.
        /// </summary>
        private void ccboZonalCode_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboZonalCode.IsReadOnly)
            {
                ccboZonalCode.IsPopupOpen = false;
            }
            else
            {
                ccboZonalCode.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// A one-shot handler: it detaches itself and does not read the result.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }


        /// <summary>
        /// Re-locks the fields and enables the pager as at start. On success it replaces _Regional,
        /// sizes the pager to the record count and shows the first record.
        /// </summary>
        void mClient_getRegionalDetailsCompleted(object sender, FenraTo.MasterProxy.getRegionalDetailsCompletedEventArgs e)
        {
            try
            {
                // Detaches from the client held in mClient at this moment.
                mClient.getRegionalDetailsCompleted -= mClient_getRegionalDetailsCompleted;
                myPager.IsEnabled = true;
                ctxtRegcode.IsEnabled = true;
                ctxtRegcode.IsReadOnly =
                ctxtRegName.IsReadOnly = ccboZonalCode.IsReadOnly = ctxtAdd1.IsReadOnly = ctxtAdd2.IsReadOnly = ctxtAdd3.IsReadOnly = true;
                IsLoading = false;

                // Reset before unpacking, so a failed Execute cannot leave an earlier container in
                // place.
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    Helper.RoleButton(btnBasic, e.RoleButton);

                    _Regional = DeCompressor.Execute<List<Model.GetRegionMaster>>(mContainer[0].ListItem);

                    if (_Regional.Count > 0 && _Regional != null)
                    {
                        // Each pager page is one record: 12 regions give 12 pages.
                        ln_MaxRecNo = _Regional.Count;
                        myPager.InitializePager(ln_MaxRecNo);

                        ctxtRegcode.Text = _Regional.FirstOrDefault().CROCODE;
                        ctxtRegName.Text = _Regional.FirstOrDefault().CRONAME;
                        ccboZonalCode.Clear();
                        ccboZonalCode.Text = _Regional.FirstOrDefault().CZOCODE;
                        ctxtAdd1.Text = _Regional.FirstOrDefault().CADDRESS1;
                        ctxtAdd2.Text = _Regional.FirstOrDefault().CADDRESS2;
                        ctxtAdd3.Text = _Regional.FirstOrDefault().CADDRESS3;
                    }
                    else
                    {
                        // An empty list clears every field before the message is shown.
                        ctxtRegcode.Text = ctxtRegName.Text = ccboZonalCode.Text = ctxtAdd1.Text = ctxtAdd2.Text = ctxtAdd3.Text = string.Empty;

                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                };

            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs after a save or delete. On success, an insert cancels the toolbar transaction and
        /// calls AddFunction so the form is cleared for the next new region. An update commits,
        /// locks the fields again and reloads the list. A delete commits and reloads the list. On
        /// error the transaction is cancelled and focus returns to the code field.
        /// </summary>
        void mProcMaster_ExProcRegionalMastCompleted(object sender, FenraTo.MasterProxy.ExProcRegionalMastCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Detaches from the client Save or Delete just created, so a later save attaches
                // the handler afresh.
                mClient.ExProcRegionalMastCompleted -= new EventHandler<FenraTo.MasterProxy.ExProcRegionalMastCompletedEventArgs>(mProcMaster_ExProcRegionalMastCompleted);

                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // The message is built from the state word, for example "Record Updated
                    // Successfully.".
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Regional Master", ctxtRegcode);

                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        btnBasic.CommitTransaction();
                        // Both a delete and an update reload from the server, so the pager and
                        // Browse show the saved values.
                        FillDataView();

                        if (Convert.ToString(CurrCRUDState) == "Updated")
                        {
                            ctxtRegName.IsReadOnly = ccboZonalCode.IsReadOnly = ctxtAdd1.IsReadOnly = ctxtAdd2.IsReadOnly = ctxtAdd3.IsReadOnly = true;
                        }
                        CurrCRUDState = string.Empty;
                    }
                    else
                    {
                        // After an insert, CurrCRUDState stays "Inserted" and the list is not
                        // reloaded. The next Save inserts again, and the new row is missing from
                        // _Regional until a later fetch.
                        btnBasic.CancelTransaction();
                        AddFunction();

                    }

                }
                else
                {
                    // On a service error the toolbar transaction is cancelled and focus is queued
                    // back to the code box.
                    btnBasic.CancelTransaction();
                    this.Dispatcher.BeginInvoke(new Action(delegate
                    {
                        ctxtRegcode.Focus();
                    }));

                }

            }
            catch (Exception ex)
            {
                // An exception in this handler also cancels the toolbar transaction.
                btnBasic.CancelTransaction();
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public string GetTitle()
        {
            return "Regional Master";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }


        /// <summary>
        /// Aborts any client still held, removes the handlers this form attached, then drops its
        /// references. Removing a handler with a newly built delegate works because delegates
        /// compare equal by target and method. myPager and btnBasic become null here, so handlers
        /// that use them fail if they run afterwards.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getRegionalDetailsCompleted -= mClient_getRegionalDetailsCompleted;
                mClient.ExProcRegionalMastCompleted -= new EventHandler<FenraTo.MasterProxy.ExProcRegionalMastCompletedEventArgs>(mProcMaster_ExProcRegionalMastCompleted);
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
                ccboZonalCode.KeyDown -= ccboZonalCode_KeyDown;
                ccboZonalCode.PopupOpened -= ccboZonalCode_PopupOpened;
                lookupCatCode.KeyDown -= lookupCatCode_KeyDown;
                lookupCatCode.PopupClosed -= lookupCatCode_PopupClosed;
                 if (mSearchBox != null)
                 {
                     mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                     mSearchBox = null;
                 }
                myPager.PagerIndexChanged -= myPager_PagerIndexChanged;


            _Regional = null;
            _Zonal = null;
            ln_MaxRecNo = 0;
            ln_RecNo = 0;
            CurrCRUDState = string.Empty;
            sRepHdr = string.Empty;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            myPager = null;
            btnBasic = null;
            lstShortcutInfo = null;
            SelectInt = null;

        }
    }
}
