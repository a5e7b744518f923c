/*
 * Maintains prospective client records on a single-record form. It loads the full list through the
 * master service, shows one record at a time through a pager, and sends inserts, updates and
 * deletes back through one call whose action is the text held in CurrCRUDState. The toolbar
 * btnBasic runs lambdas wired in CrudNavigation: Add and Edit unlock the text boxes and set
 * AddeditCurs to 1, and each reload completion locks them again and resets it to 0. Browse, Search
 * and Excel first call the add-on service's OptionHistory operation and continue only in its
 * completion handler, where they read the shared _ProsClientlist. Each async call creates a fresh
 * proxy client, attaches one completion handler and detaches it when the result arrives.
 */
using System;
using System.ServiceModel;
using AppControls;
using System.Collections.Generic;
using System.Linq;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using Model;
using System.Reflection;
using FenraTo.LDErrorWriter;
using System.Windows.Input;
using System.Windows;
using System.ComponentModel;
using TalteTra;
using System.Globalization;

namespace FenraTo.Master.GeneralMaster
{
    public partial class ProspectiveClientMast : BaseControl, IBaseControl
    {
        #region "Declarations"

        /// <summary>
        /// Master service proxy, replaced by a new instance on every load, save and delete, so it
        /// always points at the most recent call; Dispose aborts whichever instance is current.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Add-on service proxy, recreated on each Browse, Search or Excel click; each click
        /// attaches its own completion handler, which detaches itself when it runs.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Window shown in the browse tab; the Excel path swaps it out temporarily and restores it,
        /// and Dispose detaches its grid events.
        /// </summary>
        MyBrowseWindow mSearchBox = new MyBrowseWindow();
        /// <summary>
        /// Records from the last load; list indexes here are the record numbers used by the pager,
        /// the browse grid, the search dialog and the Excel export.
        /// </summary>
        List<ProspClientMastSC> _ProsClientlist;
        /// <summary>
        /// Single search dialog created once and reused: it is hidden rather than closed after a
        /// selection, and its Closed and SearchDone handlers are attached in the constructor.
        /// </summary>
        AppControls.LDSearchWindow search = new AppControls.LDSearchWindow();
        AppControls.SearchBox generateCol = new AppControls.SearchBox();
        /// <summary>
        /// ln_RecNo holds the zero-based index of the displayed record; ln_MaxRecNo holds the
        /// record count given to the pager.
        /// </summary>
        int ln_RecNo = 1, ln_MaxRecNo = 0;
        /// <summary>
        /// Mode flag: 1 while Add or Edit has unlocked the form, 0 after a reload; Search is
        /// refused and the Address 2 focus check tightens while it is 1.
        /// </summary>
        int AddeditCurs =0;
        /// <summary>
        /// Action text sent with a save or delete ("Inserted", "Updated" or "Deleted") and also
        /// spliced into the success message; FillViewData clears it.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Pipe-delimited column settings rebuilt by SearchGridColumnGenerator; tcMainstring and
        /// lcFilter hold the name prefix and clicked radio button text used by the search filter.
        /// </summary>
        string lcFieldHeader = string.Empty, lcFieldName = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty, lcColumnVisible = string.Empty,
            lcColumnSummary = string.Empty, tcMainstring = string.Empty, lcFilter = string.Empty;
        List<tbllds> lstShortcutInfo = null;
        ProspClientMastParam ProsClientParam = null;
        #endregion

        #region "Constructors"

        /// <summary>
        /// Initializes a new instance of the ProspectiveClientMast class.
        /// </summary>
        public ProspectiveClientMast()
        {
            // Set before InitializeComponent so it is in place when the base control is built.
            AllowMultipleInstance = false;
            // Must run before any named control such as btnBasic, myPager or the text boxes is
            // touched below.
            InitializeComponent();
            _CurrCRUDControl = this.btnBasic;
            // Wires the toolbar first, then the shortcut grid, then starts the asynchronous data
            // load.
            this.CrudNavigation();
            this.ShortCutBind();
            this.FillViewData();
            // The search dialog is created with the field and kept hidden until a Search click
            // shows it.
            this.search.Hide();
            // Attached once here; search_Closed removes and reattaches SearchDone so it stays
            // subscribed once across repeated openings.
            this.search.Closed += new EventHandler(search_Closed);
            this.search.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        }

        /// <summary>
        /// Binds every toolbar action to a lambda that returns true. Add, Edit and Delete first
        /// record the action text in CurrCRUDState, because the save and delete calls and the
        /// completion message read it later.
        /// </summary>
        private void CrudNavigation()
        {
            btnBasic.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick();
                return true;
            };
            btnBasic.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick();
                return true;
            };
            btnBasic.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick();
                return true;
            };
            btnBasic.SaveFunc = () =>
            {
                // Save does not set CurrCRUDState, so it sends whichever action Add or Edit
                // recorded earlier.
                btnBasic_SaveClick();
                return true;
            };
            btnBasic.ExcelFunc = () =>
            {
                btnBasic_ExcelClick();
                return true;
            };
            btnBasic.BrowseFunc = () =>
            {
                btnBasic_BrowseClick();
                return true;
            };
            btnBasic.SearchFunc = () =>
            {
                btnBasic_SearchClick();
                return true;
            };
            btnBasic.CancelFunc = () =>
            {
                // Cancel reloads from the service, which clears CurrCRUDState, relocks the fields
                // and shows the first record again.
                FillViewData();
                return true;
            };
            btnBasic.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };
            // Handed to the toolbar as its validation hook; it returns false after showing the
            // validation errors.
            btnBasic.ValidateFunc = Validate;
        }

        #endregion

        #region "Validation"
        /// <summary>
        /// used to check validation
        /// </summary>
        /// <returns></returns>
        private bool Validate()
        {
            // Runs the shared validation helper over this control; any failure shows the error
            // summary and blocks the toolbar action.
            if (!MyValidationHelper.IsValid(this, this))
            {
                this.ShowValidationError();
                return false;
            }
            else
                return true;
        }

        #endregion

        #region "Info Click"
        /// <summary>
        /// used to show short cut key info
        /// </summary>
        private void InfoClick()
        {
            // Only sets the flag that shows the grid filled in ShortCutBind.
            this.ShowShortcutKeyInfo = true;
        }

        #endregion

        #region "Short cut Bind"
        /// <summary>
        /// used to bind short cut keys
        /// </summary>
        private void ShortCutBind()
        {
            // Builds the rows shown in the shortcut help grid: STr1 is the action, STr2 the key
            // combination, STr3 the description, and STr4 a code set only on the Add, Edit and
            // Delete rows.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data",STr4="PROSPCLIENTADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "PROSPCLIENTEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "PROSPCLIENTDEL" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        #endregion

        #region "Default Controls"

        private void FillViewData()
        {
            CurrCRUDState = string.Empty;
            // A new client each time; its completion handler is removed inside
            // mClient_getProspClientDetailsCompleted, so repeated reloads do not stack handlers on
            // one instance.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getProspClientDetailsCompleted += new EventHandler<MasterProxy.getProspClientDetailsCompletedEventArgs>(mClient_getProspClientDetailsCompleted);
            mClient.getProspClientDetailsAsync(null);
            // Cleared again in the completion handler, including its catch block.
            IsLoading = true;
        }

        #endregion

        #region "Data Assign

        /// <summary>
        /// Data Assign
        /// </summary>
        /// <returns></returns>
        private ProspClientMastParam Assign()
        {
            // Builds the parameter object for the save and delete call from the current text boxes
            // and also stores it in ProsClientParam.
            ProsClientParam = new ProspClientMastParam();
            ProsClientParam.icfirmnumber = CurrentCompany.Firmnumber;
            // Keeps only the first four characters of the financial year; a shorter string makes
            // Substring throw.
            ProsClientParam.icfinancialyear = CurrentCompany.FinancialYear.Substring(0, 4);
            ProsClientParam.icprospclientcode = this.ctxtCleintcode.Text;
            ProsClientParam.icprospclientname = this.ctxtCleintname.Text;
            ProsClientParam.icprospclientaddress1 = this.ctxtAdd1.Text;
            // When Address 1 is empty, the remaining fields are replaced by placeholders rather
            // than read from their boxes: two spaces for Address 2, an empty string for Address 3,
            // one space for the text fields and 0 for the pincode.
            ProsClientParam.icprospclientaddress2 = this.ctxtAdd1.Text == string.Empty ? "  " : this.ctxtAdd2.Text;
            ProsClientParam.icprospclientaddress3 = this.ctxtAdd1.Text == string.Empty ? "" : this.ctxtAdd3.Text;
            ProsClientParam.icprospclientemailid = this.ctxtAdd1.Text == string.Empty ? " " : this.ctxtEmail.Text;
            ProsClientParam.icprospclientcity = this.ctxtAdd1.Text == string.Empty ? " " : this.ctxtCity.Text;
            // An empty pincode box becomes "0"; other text is parsed with the invariant culture,
            // so "400" gives 400 and non-digit text throws a FormatException.
            ProsClientParam.inprospclientpincode = this.ctxtAdd1.Text == string.Empty ? 0 : Convert.ToInt64(this.ctxtPincode.Text == "" ? "0" : this.ctxtPincode.Text, CultureInfo.InvariantCulture);
            ProsClientParam.icprospclientcountry = this.ctxtAdd1.Text == string.Empty ? " " : this.ctxtCountry.Text;
            ProsClientParam.icprospclientstate = this.ctxtAdd1.Text == string.Empty ? " " : this.ctxtState.Text;
            ProsClientParam.ictelephone1 = this.ctxtAdd1.Text == string.Empty ? " " : this.ctxtTel.Text;
            ProsClientParam.icmobileno = this.ctxtAdd1.Text == string.Empty ? " " : this.ctxtMob.Text;
            return ProsClientParam;
        }

        #endregion

        #region "Code for Add"

        /// <summary>
        /// Puts the form into insert mode: disables the pager so navigation cannot overwrite the
        /// fields, unlocks every box, clears them and defaults the country.
        /// </summary>
        private void AddFunction()
        {
            myPager.IsEnabled = false;
            AddeditCurs = 1;    
            ctxtCleintcode.IsReadOnly = false;
            ctxtCleintname.IsReadOnly = false;
            ctxtAdd1.IsReadOnly = false;
            ctxtAdd2.IsReadOnly = false;
            ctxtAdd3.IsReadOnly = false;
            ctxtEmail.IsReadOnly = false;
            ctxtCity.IsReadOnly = false;
            ctxtPincode.IsReadOnly = false;
            ctxtState.IsReadOnly = false;
            ctxtCountry.IsReadOnly = false;
            ctxtTel.IsReadOnly = false;
            ctxtMob.IsReadOnly = false;                   
            ctxtCleintcode.Text=string.Empty;
            ctxtCleintname.Text=string.Empty;
            ctxtAdd1.Text=string.Empty;
            ctxtAdd2.Text=string.Empty;
            ctxtAdd3.Text=string.Empty;
            ctxtCity.Text=string.Empty;
            ctxtEmail.Text=string.Empty;
            ctxtPincode.Text=string.Empty;
            ctxtState.Text=string.Empty;            
            // The country box is the only field prefilled for a new record.
            ctxtCountry.Text="INDIA";
            ctxtTel.Text=string.Empty;
            ctxtMob.Text=string.Empty;
            
           
            // Focus is deferred through the dispatcher so it is applied after the read-only and
            // text changes above have been processed.
            Dispatcher.BeginInvoke(() =>
               {
                   ctxtCleintcode.Focus();
               });
        }
        private void btnBasic_AddClick()
        {
            AddFunction();           
        }

        #endregion

        #region "Code for Edit"

        /// <summary>
        /// Edit needs at least one loaded record. The client code stays read-only because the
        /// record is matched by that code, while every other field is unlocked.
        /// </summary>
        private void EditFunction()
        {
            if (_ProsClientlist != null && _ProsClientlist.Count > 0)
            {
                myPager.IsEnabled = false;
                AddeditCurs = 1;
                ctxtCleintcode.IsReadOnly = true;
                ctxtCleintname.IsReadOnly = false;
                Dispatcher.BeginInvoke(() =>
                {
                    ctxtCleintname.Focus();
                });
                ctxtAdd1.IsReadOnly = false;
                ctxtAdd2.IsReadOnly = false;
                ctxtAdd3.IsReadOnly = false;
                ctxtEmail.IsReadOnly =false;
                ctxtCity.IsReadOnly = false;
                ctxtPincode.IsReadOnly = false;
                ctxtState.IsReadOnly = false;
                ctxtCountry.IsReadOnly = false;
                ctxtTel.IsReadOnly = false;
                ctxtMob.IsReadOnly = false;  
            }
            else
            {                
                    // With no records loaded, the form stays locked and only this message appears.
                    MessageHelper.Show("No Data Found For Edit", "No Data");                
            }
        }
        private void btnBasic_EditClick()
        {
            EditFunction();
        }

        #endregion

        #region "Code for Search"

        private void btnBasic_SearchClick()
        {
            // Search is allowed only when records are loaded and the form is not in add or edit
            // mode.
            if (_ProsClientlist != null && _ProsClientlist.Count > 0 && AddeditCurs == 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The search dialog opens only when the OptionHistory call completes, in
                // mOptionHistory_3OptionHistoryCompleted.
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_3OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - -Prospective Clients Master - Search Click", 1906);
            }
            else
            {
                MessageHelper.Show("No Record For Search","No Record");
            }
        }

        /// <summary>
        /// Copies one record into the text boxes by zero-based index. An index at or past the end
        /// of the list is ignored, which leaves the current values shown.
        /// </summary>
        private void FetchingRecord(int nRecordNo)
        {
            if (nRecordNo < _ProsClientlist.Count)
            {
                ctxtCleintcode.Text = _ProsClientlist[nRecordNo].CPROSPCLIENTCODE;
                ctxtCleintname.Text= _ProsClientlist[nRecordNo].CPROSPCLIENTNAME;
                ctxtAdd1.Text= _ProsClientlist[nRecordNo].CPROSPCLIENTADDRESS1;
                ctxtAdd2.Text= _ProsClientlist[nRecordNo].CPROSPCLIENTADDRESS2;
                ctxtAdd3.Text= _ProsClientlist[nRecordNo].CPROSPCLIENTADDRESS3;
                
                ctxtEmail.Text= _ProsClientlist[nRecordNo].CPROSPCLIENTEMAILID;
                ctxtCity.Text= _ProsClientlist[nRecordNo].CPROSPCLIENTCITY;
                // The pincode is numeric in the record, so it is converted to text for the box.
                ctxtPincode.Text= Convert.ToString( _ProsClientlist[nRecordNo].NPROSPCLIENTPINCODE);
                
                ctxtState.Text= _ProsClientlist[nRecordNo].CPROSPCLIENTSTATE;
                ctxtCountry.Text= _ProsClientlist[nRecordNo].CPROSPCLIENTCOUNTRY;
                ctxtTel.Text= _ProsClientlist[nRecordNo].CTELEPHONE1;
                ctxtMob.Text= _ProsClientlist[nRecordNo].CMOBILENO;
            }
        }

        #endregion

        #region "Code for Browse"

        /// <summary>
        /// Configures the browse grid: the header, width, data type, field name, visibility and
        /// summary lists are positional, so the nth entry of each describes the same column.
        /// Pincode is the one numeric ("N") column, and no column is summed.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse Prospective Client Data");
            mSearchBox.SetFieldHeader("Code", "Prospective Client Name", "Address (1)", "Address (2)", "Address (3)",
                "Email ID", "City", "Pincode", "State", "Country", "Telephone", "Mobile");
            mSearchBox.SetColumnWidth("90", "200", "150", "150", "150", "150", "100", "100", "100", "100", "100", "100", "100");
            mSearchBox.SetDataType("C", "C", "C", "C", "C", "C", "C", "N", "C", "C", "C", "C");
            mSearchBox.SetFieldName("CPROSPCLIENTCODE", "CPROSPCLIENTNAME", "CPROSPCLIENTADDRESS1", "CPROSPCLIENTADDRESS2",
               "CPROSPCLIENTADDRESS3", "CPROSPCLIENTEMAILID", "CPROSPCLIENTCITY", "NPROSPCLIENTPINCODE", "CPROSPCLIENTSTATE", "CPROSPCLIENTCOUNTRY", "CTELEPHONE1", "CMOBILENO");
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
            mSearchBox.GridControl.ShowLoadingPanel = true;

        }
        private void btnBasic_BrowseClick()
        {
            // Browse needs loaded records but, unlike Search, is also allowed in add or edit mode;
            // picking a row is then refused in mSearchBox_GridDoubleClickHandler.
            if (_ProsClientlist != null && _ProsClientlist.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Prospective Clients Master - Browse Click", 1906);
            }
            else
            {
                MessageHelper.Show   ("No Data For Browse", "No Data");
            }
        }

        #endregion

        #region "code for Excel"

        private void btnBasic_ExcelClick()
        {
            // Export needs loaded records; the grid is built and exported in
            // mOptionHistory_2OptionHistoryCompleted.
            if (_ProsClientlist != null && _ProsClientlist.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_2OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Prospective Clients Master - Excel Click", 1906);
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }

        }

        #endregion

        #region "Search Grid Column Generator"

        /// <summary>
        /// Rebuilds the search dialog's grid columns each time it opens. Clearing the columns first
        /// keeps repeated openings from adding duplicates, and the six pipe-delimited strings are
        /// positional, giving four columns: code, name, city and state.
        /// </summary>
        private void SearchGridColumnGenerator()
        {
            search.Columns.Clear();
            generateCol = new AppControls.SearchBox();
            search.GridControl.FilterString = string.Empty;
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            search.Title = "Account Search";
            lcFieldHeader = "Prospective Client Code" + "|" + "Prospective Client Name" + "|" + "City" + "|" + "State";
            lcFieldName = "CPROSPCLIENTCODE" + "|" + "CPROSPCLIENTNAME" + "|" + "CPROSPCLIENTCITY" + "|" + "CPROSPCLIENTSTATE";
            lcColumnVisible = "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y";
            lnColumnWidth = "150" + "|" + "250" + "|" + "150" + "|" + "150";
            lcDataType = "C" + "|" + "C" + "|" + "C" + "|" + "C";
            lcColumnSummary = "N" + "|" + "N" + "|" + "N" + "|" + "N";

            // A new SearchBox generator turns the delimited strings into columns on the search
            // dialog's grid.
            generateCol.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, search.GridControl, string.Empty, false, string.Empty, string.Empty);
        }

        #endregion

        #region "Save"

        /// <summary>
        /// Sends the form's fields and the recorded action to the master service; the outcome is
        /// handled in mProcMaster_ExProcProsClientMastCompleted.
        /// </summary>
        private void btnBasic_SaveClick()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.ExProcProsClientMastCompleted += new EventHandler<FenraTo.MasterProxy.ExProcProsClientMastCompletedEventArgs>(mProcMaster_ExProcProsClientMastCompleted);
            mClient.ExProcProsClientMastAsync(Assign(), Convert.ToString(CurrCRUDState));
            IsLoading = true;
        }

        #endregion

        #region "Delete"
        /// <summary>
        /// Delete uses the same service call and completion handler as Save, with CurrCRUDState
        /// already set to "Deleted" and the record identified by the fields currently on the form.
        /// </summary>
        private void btnBasic_DeleteClick()
        {
            if (_ProsClientlist != null && _ProsClientlist.Count > 0)
            {
                // The pager stays disabled until the reload triggered by a successful delete turns
                // it back on.
                myPager.IsEnabled = false;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcProsClientMastCompleted += new EventHandler<FenraTo.MasterProxy.ExProcProsClientMastCompletedEventArgs>(mProcMaster_ExProcProsClientMastCompleted);
                mClient.ExProcProsClientMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
            else
            {
                // With nothing to delete, the toolbar transaction is committed at once so it
                // leaves delete mode before the message.
                btnBasic.CommitTransaction();
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }
        #endregion

        #region "mOptionHistory Completed"

        /// <summary>
        /// Completion of the Search click's OptionHistory call. The radio button handler is
        /// attached here for this opening and removed again in search_SearchDone or search_Closed.
        /// </summary>
        void mOptionHistory_3OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_3OptionHistoryCompleted);
            search.RadioButtonChecked += new System.EventHandler(search_RadioButtonChecked);
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        /// <summary>
        /// Builds a throwaway browse window only to get a populated grid for export. The browse
        /// tab's window is held in browseTabWindow and restored at the end, so the tab and its
        /// event handlers keep working.
        /// </summary>
        void mOptionHistory_2OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_2OptionHistoryCompleted);
            MyBrowseWindow browseTabWindow = mSearchBox;
            mSearchBox = new MyBrowseWindow();
            GenerateBrowseWindow();
            mSearchBox.GenerateGridColumns();
            mSearchBox.ItemsSource = _ProsClientlist;
            // Export runs only if the grid shows at least one row after binding; otherwise a
            // message is shown.
            if (mSearchBox.GridControl.VisibleRowCount > 0)
            {
                this.Cursor = Cursors.Wait;
                string Header = "Prospective Client Master Details For F.Y." + CurrentCompany.FinancialYear;
                // The column and colour lists pair by position: the name column is coloured cyan
                // and the pincode column yellow.
                string conditionColumnName = "CPROSPCLIENTNAME|NPROSPCLIENTPINCODE";
                string conditionColor = "Cyan" + "|" + "Yellow";
                string path = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "ProspClientMaster", "ProspClientMaster", Header, CurrentCompany.Telnofen, conditionColumnName, conditionColor, AppResources.XLVersion);
                // The export returns the saved file path, which is shown to the user; an empty or
                // blank path shows nothing.
                if (!string.IsNullOrWhiteSpace(path))
                {
                    MessageHelper.Show(path, "Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
            }

            // The temporary window is closed before the field points back at the browse tab's
            // window.
            mSearchBox.Close();
            mSearchBox = browseTabWindow;
        }

        /// <summary>
        /// Completion of the Browse click. It opens at most one browse tab, titled from TitleHint;
        /// if that tab already exists, the handler only selects tab index 1.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            if (!ContainsTab(String.Format("{0}-Browse Window", TitleHint)))
            {
                IsLoading = true;
                mSearchBox = new MyBrowseWindow();
                // Row double-click and Enter on the grid both load the chosen record into the
                // form.
                mSearchBox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridRowDoubleClicked);
                mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                AddTabItem(mSearchBox, String.Format("{0}-Browse Window", TitleHint));
                GenerateBrowseWindow();
                mSearchBox.GenerateGridColumns();
                mSearchBox.ItemsSource = _ProsClientlist;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                IsLoading = false;
            }
            else
                SelectedTabIndex = 1;
        }
        #endregion

        #region "getProspClientDetails Completed"

        /// <summary>
        /// Completion of the load. It first returns the form to view mode (pager on, AddeditCurs 0,
        /// every box read-only), then decodes the result and shows the first record. A failure
        /// inside is logged, not shown.
        /// </summary>
        void mClient_getProspClientDetailsCompleted(object sender, FenraTo.MasterProxy.getProspClientDetailsCompletedEventArgs e)
        {
            try
            {
                myPager.IsEnabled = true;
                AddeditCurs = 0;
                mClient.getProspClientDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getProspClientDetailsCompletedEventArgs>(mClient_getProspClientDetailsCompleted);
                this.IsLoading = false;
                ctxtCleintcode.IsReadOnly = true;
                ctxtCleintname.IsReadOnly = true;
                ctxtAdd1.IsReadOnly = true;
                ctxtAdd2.IsReadOnly = true;
                ctxtAdd3.IsReadOnly = true;
                ctxtEmail.IsReadOnly = true;
                ctxtCity.IsReadOnly = true;
                ctxtPincode.IsReadOnly = true;
                ctxtState.IsReadOnly = true;
                ctxtCountry.IsReadOnly = true;
                ctxtTel.IsReadOnly = true;
                ctxtMob.IsReadOnly = true;

                
                List<ListContainer> uOut = null;
                // Continues only when DeCompressor.ErrorHandle accepts e.Error and the result
                // decodes into a ListContainer list; the client list is then read from the first
                // container's ListItem.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out uOut))
                {
                    // Applies the role button data returned with the result to the toolbar
                    // buttons.
                    Helper.RoleButton(btnBasic, e.RoleButton);
                    _ProsClientlist = DeCompressor.Execute<List<ProspClientMastSC>>(uOut[0].ListItem);
                    if (_ProsClientlist.Count > 0 && _ProsClientlist != null)
                    {
                        // One record per pager page: with 5 records the pager gets 5 pages, and
                        // page n shows list index n - 1.
                        ln_MaxRecNo = _ProsClientlist.Count;
                        if (ln_MaxRecNo > 0)
                            myPager.InitializePager(ln_MaxRecNo);
                        ln_RecNo = 1;

                        // The first record is shown directly here rather than through
                        // FetchingRecord.
                        ctxtCleintcode.Text = _ProsClientlist.FirstOrDefault().CPROSPCLIENTCODE;
                        ctxtCleintname.Text = _ProsClientlist.FirstOrDefault().CPROSPCLIENTNAME;
                        ctxtAdd1.Text = _ProsClientlist.FirstOrDefault().CPROSPCLIENTADDRESS1;
                        ctxtAdd2.Text = _ProsClientlist.FirstOrDefault().CPROSPCLIENTADDRESS2;
                        ctxtAdd3.Text = _ProsClientlist.FirstOrDefault().CPROSPCLIENTADDRESS3;
                        ctxtEmail.Text = _ProsClientlist.FirstOrDefault().CPROSPCLIENTEMAILID;
                        ctxtCity.Text = _ProsClientlist.FirstOrDefault().CPROSPCLIENTCITY;
                        ctxtPincode.Text = _ProsClientlist.FirstOrDefault().NPROSPCLIENTPINCODE.ToString();
                        ctxtState.Text = _ProsClientlist.FirstOrDefault().CPROSPCLIENTSTATE;
                        ctxtCountry.Text = _ProsClientlist.FirstOrDefault().CPROSPCLIENTCOUNTRY;
                        ctxtTel.Text = _ProsClientlist.FirstOrDefault().CTELEPHONE1;
                        ctxtMob.Text = _ProsClientlist.FirstOrDefault().CMOBILENO;                       
                    }
                    else
                    {
                        // An empty result clears every box, including the country, and reports
                        // that no data was found.
                        ctxtCleintcode.Text = string.Empty;
                        ctxtCleintname.Text = string.Empty;
                        ctxtAdd1.Text = string.Empty;
                        ctxtAdd2.Text = string.Empty;
                        ctxtAdd3.Text = string.Empty;
                        ctxtCity.Text = string.Empty;
                        ctxtEmail.Text = string.Empty;
                        ctxtPincode.Text = string.Empty;
                        ctxtState.Text = string.Empty;
                        ctxtCountry.Text = string.Empty;
                        ctxtTel.Text = string.Empty;
                        ctxtMob.Text = string.Empty;                        
                        MessageHelper.Show("No Data Found", "No Data");
                    }
                }
            }
            catch (Exception ex)
            {
                // Clears the loading indicator so the form is not left blocked after an exception;
                // the error goes to the error log with this method's name.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region "Save/Delete Completed"

        /// <summary>
        /// procProspClientMaster Completed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mProcMaster_ExProcProsClientMastCompleted(object sender, ExProcProsClientMastCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.ExProcProsClientMastCompleted -= new EventHandler<FenraTo.MasterProxy.ExProcProsClientMastCompletedEventArgs>(mProcMaster_ExProcProsClientMastCompleted);
                // On success the message reads, for example, "Record Updated Successfully.", built
                // from the action text.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Prospective Client Master", ctxtCleintcode);
                    // After an update or delete, the list is reloaded and the toolbar transaction
                    // committed. After an insert, the transaction is cancelled and AddFunction
                    // clears the form for the next entry, so the new record is not loaded until a
                    // later reload.
                    if ((Convert.ToString(CurrCRUDState) != "Inserted"))
                    {
                        FillViewData();
                        btnBasic.CommitTransaction();
                    }
                    else
                    {
                        btnBasic.CancelTransaction();
                        AddFunction();
                    }
                }
                else
                {
                    // On a service error, the toolbar transaction is cancelled and the form keeps
                    // what was typed.
                    btnBasic.CancelTransaction();
                    
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region "Pager Index Change"

        /// <summary>
        /// The pager reports 1-based page numbers while the list is 0-based, so page 3 loads list
        /// index 2.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        { 
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        #endregion

        #region "GridEnter Clicked"

        void mSearchBox_GridEnterClicked(object sender, KeyEventArgs e)
        {
            // Enter and double-click share one handler; the 0 passed is not used to choose the
            // row.
            mSearchBox_GridDoubleClickHandler(0);
        }

        #endregion

        #region "Grid DoubleClicked"

        void mSearchBox_GridRowDoubleClicked(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            mSearchBox_GridDoubleClickHandler(0);
        }

        #endregion

        #region "Grid DoubleClick Handler"

        /// <summary>
        /// used to fill the control
        /// </summary>
        /// <param name="SelectedRecordNo"></param>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
        
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On"); 
            }
            else
            {
                // The tab switch goes through the dispatcher so it runs after the grid's own event
                // handling.
                Dispatcher.BeginInvoke(new Action(() =>
                {
                    this.TabControl.SelectedIndex = 0;
                }));
                if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle))
                {
                    int id = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(id);
                    ln_RecNo = id;
                    // Keeps the pager in step with the chosen record: _CurrRec holds the
                    // zero-based index and the page box shows index + 1.
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }

        #endregion

        #region "Search"
        /// <summary>
        /// search radio button event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void search_RadioButtonChecked(object sender, System.EventArgs e)
        {
            // Filters the loaded list by the text of the radio button that was clicked and binds
            // the result, sorted by name, to the search dialog. Any exception, such as from a
            // record without a name, is shown as a message.
            List<ProspClientMastSC> searched;
            try
            {
                // The previous result is unbound and the prefix cleared before each filter, so
                // every click starts fresh.
                search.DataContext = null;
                search.ItemsSource = null;
                tcMainstring = string.Empty;
                lcFilter = ((System.Windows.Controls.RadioButton)sender).Content.ToString();
                // "Refresh" and "Confirm" skip the filtering below; "Refresh" is handled
                // afterwards, and "Confirm" binds nothing here.
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                    {
                        tcMainstring = "";
                        search.GridControl.ShowLoadingPanel = true;
                        // "All" uses an empty prefix, which every non-null name starts with, so
                        // all records are listed.
                        searched = (_ProsClientlist.Where(x => x.CPROSPCLIENTNAME.StartsWith(tcMainstring)).OrderBy(X => X.CPROSPCLIENTNAME).ToList());
                        if (searched.Count > 0)
                        {
                            search.ItemsSource = searched;
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = searched;
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                    else if (lcFilter == "0-9")
                    {
                        search.GridControl.ShowLoadingPanel = true;
                        // "0-9" keeps names whose first character is a digit.
                        searched = (_ProsClientlist.Where(x => x.CPROSPCLIENTNAME.StartsWith("0") ||
                            x.CPROSPCLIENTNAME.StartsWith("1") || x.CPROSPCLIENTNAME.StartsWith("2") ||
                            x.CPROSPCLIENTNAME.StartsWith("3") || x.CPROSPCLIENTNAME.StartsWith("4") ||
                            x.CPROSPCLIENTNAME.StartsWith("5") || x.CPROSPCLIENTNAME.StartsWith("6") ||
                            x.CPROSPCLIENTNAME.StartsWith("7") || x.CPROSPCLIENTNAME.StartsWith("8") || x.CPROSPCLIENTNAME.StartsWith("9")).OrderBy(X => X.CPROSPCLIENTNAME).ToList());

                        if (searched.Count > 0)
                        {
                            search.ItemsSource = searched;
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = searched;
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                    else
                    {
                        // tcMainstring was cleared above, so the prefix is just the clicked
                        // button's text; "A" lists names starting with "A".
                        tcMainstring += lcFilter;
                        search.GridControl.ShowLoadingPanel = true;
                        searched = (_ProsClientlist.Where(x => x.CPROSPCLIENTNAME.StartsWith(tcMainstring)).OrderBy(X => X.CPROSPCLIENTNAME).ToList());
                        if (searched.Count > 0)
                        {
                            search.ItemsSource = searched;
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = searched;
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                }
                // "Refresh" filters with tcMainstring, which was cleared at the start of this
                // handler, so it lists every record again.
                if (lcFilter == "Refresh")
                {
                    if (lcFilter == "All") tcMainstring = "";
                    search.GridControl.ShowLoadingPanel = true;
                    searched = (_ProsClientlist.Where(x => x.CPROSPCLIENTNAME.StartsWith(tcMainstring)).OrderBy(X => X.CPROSPCLIENTNAME).ToList());
                    if (searched.Count > 0)
                    {
                        search.ItemsSource = searched;
                        search.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        search.ItemsSource = searched;
                        search.GridControl.ShowLoadingPanel = false;
                        MessageHelper.Show("No data found", "Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// search window closed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void search_Closed(object sender, System.EventArgs e)
        {
            search.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new System.EventHandler(this.search_RadioButtonChecked);
            search.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ItemsSource = string.Empty;
        }

        /// <summary>
        /// search done
        /// </summary>
        /// <param name="completedWork"></param>
        void search_SearchDone(bool completedWork)
        {
            // Runs only when the dialog reports a completed selection. The selected record is
            // found in the loaded list by client code, and the first match's index becomes the
            // current record for both the form and the pager.
            if (completedWork)
            {
                ProspClientMastSC oSelected = (search.TableView.DataControl.SelectedItem) as ProspClientMastSC;
                if (oSelected != null)
                {
                    var collection = _ProsClientlist.Select((value, index) => new { index, value }).Where
                        (k => k.value.CPROSPCLIENTCODE == oSelected.CPROSPCLIENTCODE)
                     .FirstOrDefault();
                    ln_RecNo = collection.index;
                    FetchingRecord(ln_RecNo);
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
                // The dialog is hidden, not closed, so the same instance can be shown again by the
                // next Search.
                search.Hide();
                search.ItemsSource = null;
                search.DataContext = null;
                completedWork = false;
                search.RadioButtonChecked -= new System.EventHandler(this.search_RadioButtonChecked);
            }
        }

        #endregion
               
        #region "Address OE"
        /// <summary>
        /// used to check the adderess focus state
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ctxtAdd2_GotFocus(object sender, RoutedEventArgs e)
        {
            // Redirects focus to the first required field still empty: code (checked only in add
            // or edit mode), then name, then Address 1. Because the code branch tests for an
            // exactly empty string, a whitespace-only code in add mode does not move focus.
            if ((AddeditCurs == 1 && string.IsNullOrWhiteSpace(ctxtCleintcode.Text)) || string.IsNullOrWhiteSpace(ctxtCleintname.Text) || string.IsNullOrWhiteSpace(ctxtAdd1.Text))
            {
                if (ctxtCleintcode.Text == string.Empty)
                {
                    this.ctxtCleintcode.Focus();
                }
                else if (string.IsNullOrWhiteSpace(ctxtCleintname.Text))
                {
                    this.ctxtCleintname.Focus();
                }
                else if (string.IsNullOrWhiteSpace(ctxtAdd1.Text))
                {
                    this.ctxtAdd1.Focus();
                }
            }
        }
        #endregion

        #region "Get Title & Get DefaultFocus Control"

        public string GetTitle()
        {
            return "Prospective Clients Master";
        }

        /// <summary>
        /// The client code box is reported as the control to focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return ctxtCleintcode; }
        }


        #endregion

        #region "Dispose"

        /// <summary>
        /// Dispose method for release resource
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getProspClientDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getProspClientDetailsCompletedEventArgs>(mClient_getProspClientDetailsCompleted);
                mClient.ExProcProsClientMastCompleted -= new EventHandler<FenraTo.MasterProxy.ExProcProsClientMastCompletedEventArgs>(mProcMaster_ExProcProsClientMastCompleted);
                mClient = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                // All three OptionHistory completion handlers are removed, since whichever click
                // ran last may still be pending.
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_3OptionHistoryCompleted);
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_2OptionHistoryCompleted);
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            // mSearchBox is the browse tab's window at this point, so its grid handlers are
            // detached from that instance.
            mSearchBox.GridRowDoubleClicked -= new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridRowDoubleClicked);
            mSearchBox.GridEnterClicked -= new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
            search.Closed -= new System.EventHandler(search_Closed);
            search.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            ctxtAdd2.GotFocus -= new System.Windows.RoutedEventHandler(this.ctxtAdd2_GotFocus);
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);

            _ProsClientlist = null;
            lstShortcutInfo = null;
            ProsClientParam = null;
            CurrCRUDState = null;
            lcFieldHeader=null;
            lcFieldName=null;
            lnColumnWidth=null;
            lcDataType=null;
            lcColumnVisible=null;
            lcColumnSummary=null;
            tcMainstring=null;
            lcFilter=null;
            search=null;
            mSearchBox=null;
            myPager=null;
            btnBasic=null;
         }

        #endregion
    }
}
