/*
 * A master-data screen that runs in one of two modes, chosen by the Option string passed to the
 * constructor. With "brGeneralMas2739" it edits content-printing settings (report type, date
 * range, client/branch/family code ranges, images, flags) that are bound to layoutGroup3 and
 * fetched one record at a time from the master service. In any other case it loads the whole POA
 * category list once and pages, searches, browses and exports from that in-memory list. The
 * delegates wired in CrudNavigation set CurrCRUDState and then call the add, edit, delete, save,
 * browse, search and Excel handlers. Save and delete send Assign()'s parameter and the state
 * string to ExProcPoacatMastAsync. Each completion handler detaches itself from the client field
 * when it runs.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.ServiceModel;
using AppControls;
using Model;
using DevExpress.Xpf.Grid;

namespace FenraTo.Master.GeneralMaster
{
    public partial class PoacategoryMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Master-service client. FillViewData, FillRecords, save, delete and FuncClientAsyn each
        /// replace it with a new client, and the completion handlers detach through this field.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Add-on service client used for the role lookup in CheckRole and for option-history
        /// logging. Most logging calls create a fresh instance here.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Supplies Current_Url, the endpoint that CheckRole points the role lookup at.
        /// </summary>
        App app = (App)App.Current;
        /// <summary>
        /// Grid window used for the browse tab and as the grid that Excel export reads from. Browse
        /// paths replace it only when no browse tab exists; the Excel path reuses whatever instance
        /// is current.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Modal search window shared by both modes: record search in POA mode and the start/end
        /// client-code pick in content mode. It is created once and hidden in the constructor, and
        /// SearchGridColumnGenerator rebuilds its columns before each use.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        SearchBox generateCol = new SearchBox();
        /// <summary>
        /// Current record position. It is a zero-based list index in POA mode (pager value minus
        /// one) and is passed through unchanged as a record number in content mode.
        /// </summary>
        int ln_RecNo = 1;
        /// <summary>
        /// Record count given to the pager: the list count in POA mode, or the server-reported
        /// e.Count in content mode.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted", "Search" or empty. It is sent to the server as
        /// the operation, printed in the success message (e.g. "Record Updated Successfully."), and
        /// read by IsActive, the double-click handler and the browse handler.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Search filter. In content mode it is a query fragment sent to getClientMasterAsync; in
        /// POA mode it is a name prefix matched in memory.
        /// </summary>
        string tcMainstring = string.Empty;
        string lcFilter = string.Empty;
        /// <summary>
        /// Pipe-separated column specs for the search grid. Position i in each string describes
        /// column i, so three headers need three names, widths, types, visibility and summary
        /// flags.
        /// </summary>
        string FieldHeader = string.Empty, FieldName = string.Empty, ColumnWidth = string.Empty, DataType = string.Empty, ColumnVisible = string.Empty, ColumnSummary = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty, lcColorStyle = string.Empty, lcStr = string.Empty;
        /// <summary>
        /// Full POA category list in POA mode. The pager, search, browse and Excel paths all read
        /// from this list rather than calling the server again.
        /// </summary>
        List<PoacategorySC> _Poacategorylist = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Last object built by Assign. In content mode it is the same instance as the bound param.
        /// </summary>
        PoacategoryParam PoaParam = null;
        List<ListContainer> mContainer = null;
        private string OptionTyp = string.Empty;
        /// <summary>
        /// 1 after the start-client search button, 2 after the end-client one. search_SearchDone
        /// writes to the start code only for 1 and to the end code for any other value.
        /// </summary>
        private int UdsSelect = 0;

        /// <summary>
        /// The order of steps matters: param gets an empty model first so layoutGroup3 has a data
        /// context, the mode-specific layout and role checks follow, then the buttons are wired
        /// before FillViewData loads the first data.
        /// </summary>
        public PoacategoryMaster(string Option)
        {
            AllowMultipleInstance = false;
            InitializeComponent();

            param = new PoacategoryParam();
            _CurrCRUDControl = btnBasic;

            OptionTyp = Option;

            // Content-printing mode collapses layoutGroup2, shows layoutGroup3, hides the
            // toolbar's search button and widens nothing beyond 500 for the main layout.
            if (OptionTyp.Equals("brGeneralMas2739"))
            {
                layoutGroup2.Visibility = Visibility.Collapsed;
                btnBasic.ShowSearch = false;
                layoutGroup3.Visibility = Visibility.Visible;
                MainLatControl.Width = 500;
                layoutGroup1.Header = "Content Printing";

                // Data controls start disabled and are enabled only by Add or Edit.
                IsActive(false);
                // The POA inputs are marked not required in this mode so the MyValidationHelper
                // check in Validate does not demand them.
                MyControlManager.SetIsRequired(ctxtCategoryName, false);
                MyControlManager.SetIsRequired(ctxtPoacode, false);
                MyControlManager.SetIsRequired(ntxtMaxpoabenifit, false);
                // Asks the server which of add, edit and delete this user may use; the reply
                // enables or disables those buttons.
                CheckRole();
            }
            CrudNavigation();
            ShortCutBind();
            FillViewData();

            // The window stays hidden until a search button calls ShowDialog. Its Closed and
            // SearchDone handlers are attached once here; search_Closed re-attaches SearchDone
            // itself.
            search.Hide();
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        }

        /// <summary>
        /// Creates the add-on client only when none exists and points its endpoint at
        /// app.Current_Url, then requests three role flags in the order add, edit, delete.
        /// </summary>
        void CheckRole()
        {
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                var adr = new System.ServiceModel.EndpointAddress(app.Current_Url);
                mOptionHistory.Endpoint.Address = adr;
            }
            mOptionHistory.GetRolesDetailsCompleted += mOptionHistory_GetRolesDetailsCompleted;
            mOptionHistory.GetRolesDetailsAsync("CONTENTPRINTADD", "CONTENTPRINTEDIT", "CONTENTPRINTDEL");
        }

        /// <summary>
        /// Detaching first stops repeated CheckRole calls from stacking handlers. Result entries 0,
        /// 1 and 2 follow the request order, so entry 0 drives the Add button, 1 Edit and 2 Delete,
        /// each through Convert.ToBoolean.
        /// </summary>
        void mOptionHistory_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= mOptionHistory_GetRolesDetailsCompleted;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                if (e.Result != null && e.Result.Count > 0)
                {
                    btnBasic.SetEnable(ButtonType.AddButton, Convert.ToBoolean(e.Result[0]));
                    btnBasic.SetEnable(ButtonType.EditButton, Convert.ToBoolean(e.Result[1]));
                    btnBasic.SetEnable(ButtonType.DeleteButton, Convert.ToBoolean(e.Result[2]));
                }
            }
        }

        /// <summary>
        /// The form's bound model. Reading it returns layoutGroup3's DataContext cast to
        /// PoacategoryParam (null if it holds anything else). The setter does nothing once
        /// layoutGroup3 is null, which is the case when Dispose assigns param after nulling that
        /// group.
        /// </summary>
        private Model.PoacategoryParam param
        {
            get { return this.layoutGroup3.DataContext as Model.PoacategoryParam; }
            set { if (this.layoutGroup3 != null) this.layoutGroup3.DataContext = value; }
        }

        /// <summary>
        /// Turns the data controls on or off through MyControlManager with the "IsEnableData" key.
        /// In "Updated" state the report combo and start date are forced off even when vValue is
        /// true, so an edit cannot change those two fields.
        /// </summary>
        void IsActive(bool vValue)
        {
            MyControlManager.IsEnabled(this, "IsEnableData", vValue);

            if (CurrCRUDState == "Updated") cboReport.IsEnabled = dtStart.IsEnabled = false;
        }

        /// <summary>
        /// Rebuilds the shared search window's columns each time before it is shown. Content mode
        /// with UdsSelect 1 or 2 gets three client columns, and POA mode gets three category
        /// columns. Content mode with any other UdsSelect passes empty specs. The title is "Account
        /// Search" in both modes.
        /// </summary>
        public void SearchGridColumnGenerator()
        {
            search.Columns.Clear();
            generateCol = new SearchBox();

            // Clears any filter typed in a previous search so it cannot hide rows of the new list.
            search.GridControl.FilterString = string.Empty;

            // Resets the specs so a call that matches neither branch passes empty strings instead
            // of the previous column set.
            FieldHeader = string.Empty; FieldName = string.Empty; ColumnWidth = string.Empty; DataType = string.Empty; ColumnVisible = string.Empty; ColumnSummary = string.Empty;

            search.Title = "Account Search";
            if (OptionTyp.Equals("brGeneralMas2739"))
            {
                if (UdsSelect == 1 || UdsSelect == 2)
                {
                    FieldHeader = "Client Code" + "|" + "Client Name" + "|" + "Branch Code";
                    FieldName = "OOWNCODE" + "|" + "FIBSACCT" + "|" + "BRCODE";
                    ColumnVisible = "Y" + "|" + "Y" + "|" + "Y";
                    ColumnWidth = "150" + "|" + "300" + "|" + "100";
                    DataType = "C" + "|" + "C" + "|" + "C";
                    ColumnSummary = "N" + "|" + "N" + "|" + "N";
                }
            }
            else
            {
                FieldHeader = "POA Category Code" + "|" + "POA Category Name" + "|" + "Max POA Benefit";
                FieldName = "CCATEGORYCODE" + "|" + "CCATEGORYNAME" + "|" + "NMAXPOABENEFIT";
                ColumnVisible = "Y" + "|" + "Y" + "|" + "Y";
                ColumnWidth = "150" + "|" + "250" + "|" + "180";
                DataType = "C" + "|" + "C" + "|" + "N2";
                ColumnSummary = "N" + "|" + "N" + "|" + "N";
            }
            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, search.GridControl, "");
        }

        /// <summary>
        /// Each delegate returns true after its handler runs. State is set before the handler
        /// because save, IsActive and the completion handlers read CurrCRUDState. Save, Excel and
        /// Browse leave the state unchanged, and Cancel reloads through FillViewData, which clears
        /// it.
        /// </summary>
        void CrudNavigation()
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
                CurrCRUDState = "Search";
                btnBasic_SearchClick();
                return true;
            };

            btnBasic.CancelFunc = () =>
            {
                FillViewData();
                return true;
            };

            btnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            btnBasic.ValidateFunc = () =>
            {
                return Validate();
            };
        }

        /// <summary>
        /// Content mode first checks the date range against the financial year, then three code
        /// ranges (client, branch, family). Each range must have both ends or neither filled, and
        /// the end must not sort before the start. Both modes then run MyValidationHelper over the
        /// control.
        /// </summary>
        private bool Validate()
        {
            if (OptionTyp.Equals("brGeneralMas2739"))
            {
                if (!Helper.DateCheck(dtStart, dtEnd, CurrentCompany.FinStartdate, CurrentCompany.FinEnddate, dtStart)) return false;

                // Fails when exactly one end is filled, and focuses the empty one. Both empty
                // passes, because string.Compare of two empty texts is 0.
                if ((string.IsNullOrWhiteSpace(ctxtUdsSel2.Text) && !string.IsNullOrWhiteSpace(ctxtUdsSel1.Text)) || (string.IsNullOrWhiteSpace(ctxtUdsSel1.Text) && !string.IsNullOrWhiteSpace(ctxtUdsSel2.Text)))
                {
                    MessageHelper.Show("Client Code cannot be Left Empty", "Error", string.IsNullOrWhiteSpace(ctxtUdsSel1.Text) ? ctxtUdsSel1 : ctxtUdsSel2);
                    return false;
                }

                // string.Compare orders the texts culture-sensitively. With start "B100" and end
                // "A200" the result is negative and the save is refused; equal codes give 0 and
                // pass.
                if ((string.Compare(ctxtUdsSel2.Text, ctxtUdsSel1.Text)) < 0)
                {
                    MessageHelper.Show("End Client Code cannot be more than Start Client Code", "Error", ctxtUdsSel2);
                    return false;
                }

                // The combos' first item is a single space (added in the View load), which
                // IsNullOrWhiteSpace treats as empty, so picking it counts as leaving that end
                // unset.
                if ((string.IsNullOrWhiteSpace(cboBrnach2.DisplayText) && !string.IsNullOrWhiteSpace(cboBrnach1.DisplayText)) || (string.IsNullOrWhiteSpace(cboBrnach1.DisplayText) && !string.IsNullOrWhiteSpace(cboBrnach2.DisplayText)))
                {
                    MessageHelper.Show("Branch Code cannot be Left Empty", "Error", string.IsNullOrWhiteSpace(cboBrnach1.DisplayText) ? cboBrnach1 : cboBrnach2);
                    return false;
                }

                if ((string.Compare(cboBrnach2.DisplayText, cboBrnach1.DisplayText)) < 0)
                {
                    MessageHelper.Show("End Branch Code cannot be more than Start Branch Code", "Error", cboBrnach2);
                    return false;
                }

                if ((string.IsNullOrWhiteSpace(cboFarm2.DisplayText) && !string.IsNullOrWhiteSpace(cboFarm1.DisplayText)) || (string.IsNullOrWhiteSpace(cboFarm1.DisplayText) && !string.IsNullOrWhiteSpace(cboFarm2.DisplayText)))
                {
                    MessageHelper.Show("Family Code cannot be Left Empty", "Error", string.IsNullOrWhiteSpace(cboFarm1.DisplayText) ? cboFarm1 : cboFarm2);
                    return false;
                }

                if ((string.Compare(cboFarm2.DisplayText, cboFarm1.DisplayText)) < 0)
                {
                    MessageHelper.Show("End Family Code cannot be more than Start Family Code", "Error", cboFarm2);
                    return false;
                }

            }

            // Runs in both modes after the mode-specific checks; any failure shows the collected
            // errors and blocks the save.
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }

            return true;
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the shortcut help grid. STr1 is the action, STr2 the key, STr3 the description,
        /// and only Add, Edit and Delete carry a role key in STr4, which differs by mode. POA mode
        /// gets eight rows. Content mode gets seven, because the Search row is left out to match
        /// the search button disabled in the constructor.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Add",
                STr2 = "Alt + A",
                STr3 = "Add new Data",
                STr4 = (OptionTyp.Equals("brGeneralMas2739")) ? "CONTENTPRINTADD" : "POACATEGORYADD"
            });

            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Edit",
                STr2 = "Alt + E",
                STr3 = "Edit Previous Data",
                STr4 = (OptionTyp.Equals("brGeneralMas2739")) ? "CONTENTPRINTEDIT" : "POACATEGORYEDIT"
            });

            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Delete",
                STr2 = "Alt + X",
                STr3 = "Delete Data",
                STr4 = (OptionTyp.Equals("brGeneralMas2739")) ? "CONTENTPRINTDEL" : "POACATEGORYDELETE"
            });

            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });

            if (!OptionTyp.Equals("brGeneralMas2739"))
                lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });

            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Returns the screen to view state: inputs disabled and CRUD state cleared. Content mode
        /// requests the first record plus the combo lists through FillRecords with "View". POA mode
        /// requests the whole category list. IsLoading is cleared by the completion handlers.
        /// </summary>
        void FillViewData()
        {
            IsActive(false);

            CurrCRUDState = string.Empty;

            if (OptionTyp.Equals("brGeneralMas2739"))
                FillRecords(null, "View", true, false);
            else
            {
                mClient = ServiceFactory.CreateMasterClient();

                mClient.getPoacategoryCompleted += new EventHandler<MasterProxy.getPoacategoryCompletedEventArgs>(mClient_getPoacategoryCompleted);
                mClient.getPoacategoryAsync(null);
            }

            IsLoading = true;
        }

        /// <summary>
        /// cCalledFor travels as the async user state and comes back as e.UserState, which picks
        /// the branch in mClient_getContentBranchFamilyCompleted. combo asks for the branch and
        /// family lists as well, and AllRecords asks for every record. The same text is logged to
        /// option history, e.g. "General Master III - Content Printing - Browse Click", with no
        /// completion handler attached.
        /// </summary>
        private void FillRecords(int? RecordNo, string cCalledFor, bool combo, bool AllRecords)
        {
            mClient = ServiceFactory.CreateMasterClient();

            mClient.getContentBranchFamilyCompleted += new EventHandler<MasterProxy.getContentBranchFamilyCompletedEventArgs>(mClient_getContentBranchFamilyCompleted);

            mClient.getContentBranchFamilyAsync(RecordNo, AllRecords, combo, cCalledFor);

            IsLoading = true;

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Master", "General Master III - Content Printing - " + cCalledFor + " Click", 2739);
        }

        /// <summary>
        /// The reply container holds families at index 0, branches at 1 and content records at 2.
        /// The View branch fills the combos and shows the first record. Browse fills the browse
        /// grid, Search shows the fetched record, and Excel exports. The local mContainer shadows
        /// the field of the same name.
        /// </summary>
        void mClient_getContentBranchFamilyCompleted(object sender, MasterProxy.getContentBranchFamilyCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getContentBranchFamilyCompleted -= mClient_getContentBranchFamilyCompleted;

            List<ListContainer> mContainer;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer))
            {
                _Contain = new List<PoacategoryParam>();
                // Record rows are decoded for every user state; each branch below decides where
                // they go.
                _Contain = DeCompressor.Execute<List<PoacategoryParam>>(mContainer[2].ListItem);

                // Only this comparison converts the user state to string; the later branches call
                // Equals on the state object itself.
                if (Convert.ToString(e.UserState) == "View")
                {
                    myPager.IsEnabled = true;
                    List<FullFamilyMaster> _FullFamily = DeCompressor.Execute<List<FullFamilyMaster>>(mContainer[0].ListItem);
                    // A blank first entry lets a range end be left unset. Its single-space codes
                    // count as empty in Validate.
                    _FullFamily.Insert(0, new FullFamilyMaster()
                    {
                        COOWNCODE = " ",
                        CFIBSACCT = " ",
                        CBRCODE = " "
                    });

                    List<GetBranchMaster> _GetBranch = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[1].ListItem);
                    _GetBranch.Insert(0, new GetBranchMaster()
                    {
                        BRANCHCODE = " ",
                        BRANCHNAME = " "
                    });

                    // Start and end combos share one list, so both offer the same choices.
                    this.cboBrnach1.ItemsSource = this.cboBrnach2.ItemsSource = _GetBranch;
                    this.cboFarm1.ItemsSource = this.cboFarm2.ItemsSource = _FullFamily;

                    _FullFamily = null;
                    _GetBranch = null;

                    if (_Contain != null && _Contain.Count > 0) param = _Contain[0];
                    // The server's e.Count, not the decoded list length, sizes the pager.
                    ln_MaxRecNo = e.Count;
                    myPager.InitializePager(ln_MaxRecNo);
                }
                else if (e.UserState.Equals("Browse") || e.UserState.Equals("Search"))
                {
                    if (e.UserState.Equals("Browse"))
                    {
                        if (_Contain != null && _Contain.Count > 0)
                        {
                            mSearchBox.GridControl.ItemsSource = _Contain;
                            mSearchBox.GridView.ReportCode = "800";
                            // At most one browse tab exists per title. A later browse refills the
                            // grid already shown in that tab instead of adding another.
                            if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint))) AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                        }
                        // Runs even when no rows came back, so the panel does not stay up over an
                        // empty grid.
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        // For a single-record fetch, e.Count is taken as the pager's current
                        // record and the first returned row becomes the form's model.
                        int RecNo = e.Count;
                        myPager._CurrRec = RecNo;
                        if (_Contain != null && _Contain.Count > 0) param = _Contain[0];
                    }
                }
                else if (e.UserState.Equals("Excel"))
                {
                    // The filter is cleared so the export covers every returned record, not only
                    // rows a previous filter left visible.
                    mSearchBox.GridControl.FilterString = string.Empty;
                    mSearchBox.GridControl.ItemsSource = _Contain;

                    // The report header carries the financial year. "CREPORTTYPE" and "Cyan" are
                    // passed to the exporter along with the grid. A message appears only when the
                    // exporter returns non-blank text.
                    sRepHdr = "Content Printing Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "CREPORTTYPE";
                    lcColorStyle = "Cyan";
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "ContentPrinting", "ContentPrinting", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);

                    if (!string.IsNullOrWhiteSpace(lcStr))
                        MessageHelper.Show(lcStr, "Export Done", "");
                }
            }
        }

        /// <summary>
        /// POA mode builds a new parameter from the trimmed text boxes and the company firm number.
        /// Content mode sends the bound param instance itself, so whatever the form edited is what
        /// is saved. Either way OptionTyp is stamped on it so the call carries the mode.
        /// </summary>
        PoacategoryParam Assign()        
        {
            PoaParam = new PoacategoryParam();

            if (!OptionTyp.Equals("brGeneralMas2739"))
            {
                PoaParam.icfirmnumber = CurrentCompany.Firmnumber;
                PoaParam.iccategorycode = ctxtPoacode.Text.Trim();
                PoaParam.iccategoryname = ctxtCategoryName.Text.Trim();
                PoaParam.inmaxpoabenefit = ntxtMaxpoabenifit.Text.Trim();
            }
            else
                PoaParam = param;

            PoaParam.OptionTyp = OptionTyp;

            return PoaParam;
        }

        /// <summary>
        /// The pager is disabled so paging cannot replace the form during entry. This also runs
        /// after a successful insert to start the next entry.
        /// </summary>
        void AddFunction()
        {
            myPager.IsEnabled = false;

            if (OptionTyp.Equals("brGeneralMas2739"))
            {
                IsActive(true);
                
                // A fresh model replaces the form's data context, with "Contract" preselected as
                // report type.
                param = new PoacategoryParam()
                {
                    CREPORTTYPE = "Contract"
                };

                cboReport.Focus();
            }
            else
            {
                ctxtPoacode.IsEnabled = true;
                ctxtCategoryName.IsEnabled = true;
                ntxtMaxpoabenifit.IsEnabled = true;
                ctxtPoacode.Text = string.Empty;
                ctxtCategoryName.Text = string.Empty;
                ntxtMaxpoabenifit.EditValue = 0;
                // Focus is queued on the dispatcher so it runs after the current UI work, once the
                // enabled and cleared boxes are ready.
                this.Dispatcher.BeginInvoke(() =>
                {
                    ctxtPoacode.Focus();
                });
            }
        }
        void btnBasic_AddClick()
        {
            AddFunction();
        }

        /// <summary>
        /// Content mode relies on CurrCRUDState already being "Updated", so IsActive leaves report
        /// type and start date disabled, and focus goes to the end date. POA mode keeps the
        /// category code disabled and allows edits only while the list holds entries.
        /// </summary>
        void EditFunction()
        {
            myPager.IsEnabled = false;
            if (OptionTyp.Equals("brGeneralMas2739"))
            {
                IsActive(true);

                dtEnd.Focus();
            }
            else
            {
                if ((_Poacategorylist != null) && (_Poacategorylist.Count > 0))
                {
                    ctxtPoacode.IsEnabled = false;
                    ctxtCategoryName.IsEnabled = true;
                    ntxtMaxpoabenifit.IsEnabled = true;

                    this.Dispatcher.BeginInvoke(() =>
                    {
                        ctxtCategoryName.Focus();
                    });
                }
                else
                {
                    MessageHelper.Show("No Data Found For Edit", "No Data");
                }
            }
        }

        void btnBasic_EditClick()
        {
            EditFunction();
        }

        /// <summary>
        /// Reachable in POA mode only, as content mode hides the search button. It requires a
        /// loaded list, logs the click, and then opens the modal search. The option-history reply
        /// also opens a browse-style window with the full list, because CurrCRUDState is "Search"
        /// when mOptionHistory_OptionHistoryCompleted runs.
        /// </summary>
        void btnBasic_SearchClick()
        {
            if (_Poacategorylist != null && _Poacategorylist.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master - General Master II", "Poa Category Master - Search Click", 1859);

                // Attached on every open; search_SearchDone and search_Closed remove it again.
                search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);

                SearchGridColumnGenerator();
                search.ShowDialog();
            }
            else
            {
                MessageHelper.Show("No Record For Search", "No Record");
            }
        }

        /// <summary>
        /// Sets up and opens the current mSearchBox as the export grid. Content mode fetches every
        /// record asynchronously and exports in the "Excel" branch of the content completion
        /// handler. POA mode binds the in-memory list and exports in
        /// mOptionHistory_2OptionHistoryCompleted after the click is logged.
        /// </summary>
        void btnBasic_ExcelClick()
        {
            GenerateBrowseWindow();
            mSearchBox.Open(true);
            
            if (OptionTyp.Equals("brGeneralMas2739"))
                FillRecords(null, "Excel", false, true);
            else
            {
                if (_Poacategorylist != null && _Poacategorylist.Count > 0)
                {
                    mSearchBox.GridControl.ItemsSource = _Poacategorylist;

                    // Export goes ahead only if binding produced visible rows.
                    if (mSearchBox.GridControl.VisibleRowCount > 0)
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_2OptionHistoryCompleted);
                        mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Poa Category Master - Excel Click", 1859);
                    }
                    else
                        MessageHelper.Show("No records found for Export to Excel");
                }
                else
                    MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
            // Close runs straight after the requests are sent; both exports read
            // mSearchBox.GridControl later, in their completion handlers.
            mSearchBox.Close();
        }

        /// <summary>
        /// Content mode shows the browse window at once with a loading panel and fills it from an
        /// "all records" fetch. POA mode first logs the click, and
        /// mOptionHistory_OptionHistoryCompleted then builds and fills the window from the
        /// in-memory list.
        /// </summary>
        void btnBasic_BrowseClick()
        {
            if (OptionTyp.Equals("brGeneralMas2739"))
            {
                IsLoading = true;
                // A new SearchBox is made only while no browse tab is open, so the double-click
                // handler is attached to it once and a later browse refills the grid shown in
                // that tab.
                if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                {
                    mSearchBox = new SearchBox();
                    GenerateBrowseWindow();
                    mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
                }
                mSearchBox.Open(true);
                mSearchBox.GridControl.ShowLoadingPanel = true;
                FillRecords(null, "Browse", false, true);
            }
            else
            {
                if (_Poacategorylist != null && _Poacategorylist.Count > 0)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Masters", "General Master II - POA Category Master - Browse Click", 1859);
                }
                else
                {
                    MessageHelper.Show("No Data For Browse", "No Data");
                }
            }
        }

        /// <summary>
        /// Configures the current mSearchBox. Every setter takes values by position, so the i-th
        /// header pairs with the i-th field name, width, data type, visibility and summary flag.
        /// The content layout has fifteen columns and the POA layout three. The loading panel is
        /// left on for the caller to clear when data arrives.
        /// </summary>
        void GenerateBrowseWindow()
        {
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.Width = 530;
            mSearchBox.KeepPosition = false;
            if (OptionTyp.Equals("brGeneralMas2739"))
            {
                mSearchBox.SetTitle("Browse Content Printing Master");
                mSearchBox.SetFieldHeader("Report Typ.", "Start Date", "End Date", "Start Clientcode", "End Clientcode", "Start Branchcode", "End Branchcode", "Start Branchcode", "End Branchcode", "Start Family Code", "End Family Code", "Spl. Message", "NRI Client", "LAS Client", "SEBI MTF");
                mSearchBox.SetColumnWidth("90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "90", "70", "70", "70");
                mSearchBox.SetDataType("C", "D", "D", "C", "C", "C", "C", "C", "C", "C", "C", "C", "N", "N", "N");
                mSearchBox.SetFieldName("CREPORTTYPE", "DSTARTDATE", "DENDDATE", "CSTARTCLIENTCODE", "CENDCLIENTCODE", "CSTARTBRANCHCODE", "CENDBRANCHCODE", "CSTARTBRANCHCODE", "CENDBRANCHCODE", "CSTARTFAMILYCODE", "CENDFAMILYCODE", "CSPECIALMESSAGE", "NNRICLIENT", "CLASCLIENT", "CSEBIMTF");
                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
            }
            else
            {
                mSearchBox.SetTitle("Browse POA Category Master");
                mSearchBox.SetFieldHeader("Code", "Category Name", "Max POA Benefit");
                mSearchBox.SetColumnWidth("90", "200", "150");
                mSearchBox.SetDataType("C", "C", "N2");
                mSearchBox.SetFieldName("CCATEGORYCODE", "CCATEGORYNAME", "NMAXPOABENEFIT");
                mSearchBox.SetColumnVisible("Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N");
            }
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }

        /// <summary>
        /// Content mode asks the server for record nRecordNo with "Search", so the reply handler
        /// shows it. POA mode copies the list entry at that zero-based index into the three inputs
        /// and ignores indexes outside 0..Count-1; with five entries, index 5 does nothing.
        /// </summary>
        void FetchingRecord(int nRecordNo)
        {
            if (OptionTyp.Equals("brGeneralMas2739"))
                FillRecords(nRecordNo, "Search", false, false);
            else
            {
                if (nRecordNo >= 0 && nRecordNo < this._Poacategorylist.Count)
                {
                    ctxtPoacode.Text = _Poacategorylist[nRecordNo].CCATEGORYCODE;
                    ctxtCategoryName.Text = _Poacategorylist[nRecordNo].CCATEGORYNAME;
                    ntxtMaxpoabenifit.EditValue = Convert.ToDecimal(_Poacategorylist[nRecordNo].NMAXPOABENEFIT);
                }
            }
        }

        /// <summary>
        /// Disables the pager until the reply arrives, and sends Assign()'s parameter with the
        /// current state ("Inserted" or "Updated") as the operation.
        /// </summary>
        void btnBasic_SaveClick()
        {
            myPager.IsEnabled = false;
            ctxtPoacode.IsEnabled = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.ExProcPoacatMastCompleted += new EventHandler<MasterProxy.ExProcPoacatMastCompletedEventArgs>(mProcMaster_ExProcPoacatMastCompleted);
            mClient.ExProcPoacatMastAsync(Assign(), Convert.ToString(CurrCRUDState));
            IsLoading = true;
        }

        /// <summary>
        /// POA mode refuses to delete from an empty list; content mode has no such check. The
        /// current form is sent with state "Deleted".
        /// </summary>
        void btnBasic_DeleteClick()
        {
            if (!OptionTyp.Equals("brGeneralMas2739"))
            {
                if (_Poacategorylist == null || _Poacategorylist.Count <= 0)
                {
                    MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
                    return;
                }
            }

            myPager.IsEnabled = false;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.ExProcPoacatMastCompleted += new EventHandler<MasterProxy.ExProcPoacatMastCompletedEventArgs>(mProcMaster_ExProcPoacatMastCompleted);
            mClient.ExProcPoacatMastAsync(Assign(), Convert.ToString(CurrCRUDState));
            IsLoading = true;
        }

        /// <summary>
        /// Ignored unless the window reports completed work. Content mode writes the chosen
        /// client's OOWNCODE to the start code when UdsSelect is 1 and to the end code otherwise,
        /// then hides and clears the window and detaches the radio handler. POA mode shows the
        /// matching record and returns early, leaving the window as it is.
        /// </summary>
        void search_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                if (OptionTyp.Equals("brGeneralMas2739"))
                {
                    getClientlisttable branchdata = search.GridControl.SelectedItem as getClientlisttable;

                    if (UdsSelect == 1)
                        param.CSTARTCLIENTCODE = branchdata.OOWNCODE;
                    else
                        param.CENDCLIENTCODE = branchdata.OOWNCODE;
                }
                else
                {
                    PoacategorySC oSelected = search.TableView.DataControl.SelectedItem as PoacategorySC;
                    if (oSelected != null)
                    {
                        // Finds the first list entry whose code and name both match the selection
                        // and takes its position. If the selection is the third entry, the index
                        // is 2, the pager moves to 2 and its text box shows "3".
                        var recordDetails = _Poacategorylist.Select((value, index) => new { value, index }).Where(k => k.value.CCATEGORYCODE == oSelected.CCATEGORYCODE && k.value.CCATEGORYNAME == oSelected.CCATEGORYNAME).FirstOrDefault();
                        ln_RecNo = recordDetails.index;
                        FetchingRecord(ln_RecNo);
                        myPager._CurrRec = ln_RecNo;
                        myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                        oSelected = null;
                        return;
                    }
                }
                search.Hide();
                search.ItemsSource = null;
                search.DataContext = null;
                completedWork = false;
                search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            }
        }

        /// <summary>
        /// Runs after the POA Excel click is logged and exports the grid that btnBasic_ExcelClick
        /// bound. The header carries the financial year, and the cursor shows wait until the export
        /// call returns.
        /// </summary>
        private void mOptionHistory_2OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_2OptionHistoryCompleted;
            this.Cursor = Cursors.Wait;
            sRepHdr = "POA Category Master For F.Y." + CurrentCompany.FinancialYear;
            lcFieldname = "CCATEGORYNAME";
            lcColorStyle = "Cyan";
            lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "POACategory", "POACategory", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);

            if (!string.IsNullOrWhiteSpace(lcStr))
                MessageHelper.Show(lcStr, "Excel");
            
            this.Cursor = Cursors.Arrow;    
        }

        /// <summary>
        /// Shared by POA browse and search. Search always gets a new SearchBox with no tab and no
        /// double-click handler. Browse with no tab open gets a new one with a double-click handler
        /// and its own tab. Browse with a tab open reuses the existing one. In every case the
        /// columns are rebuilt and the full list is bound.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;

            IsLoading = true;
            // A browse while its tab is open keeps the SearchBox shown in that tab and refills
            // its grid.
            if (Convert.ToString(CurrCRUDState) == "Search" || !ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
            {
                mSearchBox = new SearchBox();
                if (Convert.ToString(CurrCRUDState) != "Search")
                {
                    mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
                    AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                }
            }
            GenerateBrowseWindow();
            mSearchBox.Open(true);
            mSearchBox.GridControl.ItemsSource = _Poacategorylist;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            IsLoading = false;
        }

        /// <summary>
        /// Locks the three inputs, applies the role flags in e.RoleButton to the toolbar, decodes
        /// the list from container index 0, sizes the pager to the list count, and shows the first
        /// entry or blank fields. If decoding fails nothing is shown, but loading is already
        /// cleared and the pager re-enabled.
        /// </summary>
        void mClient_getPoacategoryCompleted(object sender, MasterProxy.getPoacategoryCompletedEventArgs e)
        {
            IsLoading = false;
            myPager.IsEnabled = true;
            mClient.getPoacategoryCompleted -= mClient_getPoacategoryCompleted;
            ctxtPoacode.IsEnabled = false;
            ctxtCategoryName.IsEnabled = false;
            ntxtMaxpoabenifit.IsEnabled = false;
            mContainer = null;
            if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer))
            {
                Helper.RoleButton(btnBasic, e.RoleButton);
                _Poacategorylist = DeCompressor.Execute<List<PoacategorySC>>(mContainer[0].ListItem);
                ln_MaxRecNo = _Poacategorylist.Count;
                myPager.InitializePager(ln_MaxRecNo);
                if (_Poacategorylist != null && _Poacategorylist.Count > 0)
                {
                    ctxtPoacode.Text = _Poacategorylist.FirstOrDefault().CCATEGORYCODE;
                    ctxtCategoryName.Text = _Poacategorylist.FirstOrDefault().CCATEGORYNAME;
                    ntxtMaxpoabenifit.EditValue = _Poacategorylist.FirstOrDefault().NMAXPOABENEFIT;
                }
                else
                {
                    ctxtPoacode.Text = string.Empty;
                    ctxtCategoryName.Text = string.Empty;
                    ntxtMaxpoabenifit.Text = Convert.ToString(0);
                }
            }

        }

        /// <summary>
        /// On success the message names the state, e.g. "Record Deleted Successfully.". Updates and
        /// deletes reload the view and commit the toolbar transaction. An insert instead clears the
        /// form for another entry through AddFunction and cancels the toolbar transaction. When
        /// ErrorHandle reports an error, only the loading and pager resets run.
        /// </summary>
        void mProcMaster_ExProcPoacatMastCompleted(object sender, MasterProxy.ExProcPoacatMastCompletedEventArgs e)
        {
            IsLoading = false;
            myPager.IsEnabled = true;
            mClient.ExProcPoacatMastCompleted -= mProcMaster_ExProcPoacatMastCompleted;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Save", ctxtPoacode);

                if (Convert.ToString(CurrCRUDState) != "Inserted")
                {
                    FillViewData();
                    btnBasic.CommitTransaction();
                }
                else
                {
                    AddFunction();
                    btnBasic.CancelTransaction();
                }
            }
            IsLoading = false;
        }

        /// <summary>
        /// Both image controls share this handler; the sender's Name decides whether the bytes go
        /// to the report image or the mobile image on param.
        /// </summary>
        private void imagebox1_ExtendedImageChanged(object sender, EventArgs e)
        {
            var CompanyImage = sender as AppControls.MyExtendedImage;

            if (CompanyImage.Name == reportImg.Name)
                param.PREPORTIMAGE = CompanyImage.ImageByte;
            else if (CompanyImage.Name == MobileImg.Name)
                param.CMOBILEIMAGE = CompanyImage.ImageByte;
        }

        /// <summary>
        /// Marks the start-client pick so search_SearchDone writes CSTARTCLIENTCODE, and builds the
        /// client columns before showing the dialog.
        /// </summary>
        private void udsSelect_click1(object sender, RoutedEventArgs e)
        {
            UdsSelect = 1;
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        /// <summary>
        /// Marks the end-client pick; search_SearchDone writes CENDCLIENTCODE for this value.
        /// </summary>
        private void udsSelect_click2(object sender, RoutedEventArgs e)
        {
            UdsSelect = 2;
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        /// <summary>
        /// Content mode passes the pager value straight through as a record number. POA mode
        /// subtracts one to get a zero-based list index, so page 1 shows entry 0.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = (OptionTyp.Equals("brGeneralMas2739")) ? e.NewValue : e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        /// <summary>
        /// Ignored while adding or editing, so a pick cannot overwrite unsaved entry. Otherwise it
        /// queues a switch to the first tab and loads the focused row. If the focused list index is
        /// 2, POA mode shows entry 2, content mode fetches SelectedRecordNo + 1, and the pager text
        /// becomes "3".
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    TabControl.SelectedIndex = 0;
                }));
                if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle))
                {
                    int row = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord((OptionTyp.Equals("brGeneralMas2739")) ? SelectedRecordNo + 1 : row);

                    ln_RecNo = row;
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }

        /// <summary>
        /// Sends the filter fragment with the given user state and keeps the search grid's loading
        /// panel up until mClient_getClientMasterCompleted clears it.
        /// </summary>
        void FuncClientAsyn(string tcMainstring, string UserState)
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getClientMasterCompleted += new EventHandler<MasterProxy.getClientMasterCompletedEventArgs>(mClient_getClientMasterCompleted);
            mClient.getClientMasterAsync(tcMainstring, UserState);
            search.GridControl.ShowLoadingPanel = true;
        }

        List<PoacategoryParam> _Contain = null;
        /// <summary>
        /// The checked radio button's text is the filter. Content mode builds a query fragment and
        /// loads clients from the server. POA mode filters the in-memory list by name prefix, sorts
        /// it by name and binds the result, showing "No data found" when nothing matches. "Confirm"
        /// does nothing in either mode.
        /// </summary>
        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            search.DataContext = null;
            search.ItemsSource = null;
            // Reset on every click, so each filter stands alone rather than adding to the previous
            // one.
            tcMainstring = string.Empty;
            lcFilter = ((RadioButton)sender).Content.ToString();

            if (OptionTyp.Equals("brGeneralMas2739"))
            {
                if (UdsSelect == 1 || UdsSelect == 2)
                {
                    if (lcFilter != "Refresh" && lcFilter != "Confirm")
                    {
                        // "All" sends only the ordering clause. "0-9" keeps accounts whose first
                        // character's code is below 65 or above 90, i.e. outside ASCII A to Z. Any
                        // other button adds a LIKE prefix on fibsacct, with single quotes doubled
                        // so the text stays inside the quoted literal.
                        if (lcFilter == "All")
                            tcMainstring = "order by fibsacct";
                        else if (lcFilter == "0-9")
                            tcMainstring = " and Substr(Ldfibs.Code,1,2)='In' And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) order by fibsacct ";
                        else
                            tcMainstring = tcMainstring + " and Substr(Ldfibs.Code,1,2)='In' And fibsacct like '" + lcFilter.Replace("'", "''") + "%' order by fibsacct ";

                        FuncClientAsyn(tcMainstring, "ButtunClick");
                    }
                    // Refresh resends the fragment, which was just reset to empty, so the request
                    // carries no filter.
                    if (lcFilter == "Refresh")
                    {
                        FuncClientAsyn(tcMainstring, "ButtunClick");
                    }
                }
            }
            else
            {
                List<PoacategorySC> _lstPoaCategory;

                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                    {
                        tcMainstring = string.Empty;
                        search.GridControl.ShowLoadingPanel = true;
                        // An empty prefix matches every name, since StartsWith("") is true for any
                        // string, so "All" lists the whole category list sorted by name.
                        _lstPoaCategory = _Poacategorylist.Where(x => x.CCATEGORYNAME.StartsWith(tcMainstring)).OrderBy(X => X.CCATEGORYNAME).ToList();

                        if (_lstPoaCategory.Count > 0)
                        {
                            search.ItemsSource = _lstPoaCategory;
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = _lstPoaCategory;
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                    else if (lcFilter == "0-9")
                    {
                        search.GridControl.ShowLoadingPanel = true;
                        // Keeps names whose first character is a digit from 0 to 9.
                        _lstPoaCategory = _Poacategorylist.Where(x => (x.CCATEGORYNAME.StartsWith("0") || x.CCATEGORYNAME.StartsWith("1") || x.CCATEGORYNAME.StartsWith("2") || x.CCATEGORYNAME.StartsWith("3") || x.CCATEGORYNAME.StartsWith("4") || x.CCATEGORYNAME.StartsWith("5") || x.CCATEGORYNAME.StartsWith("6") || x.CCATEGORYNAME.StartsWith("7") || x.CCATEGORYNAME.StartsWith("8") || x.CCATEGORYNAME.StartsWith("9"))).OrderBy(X => X.CCATEGORYNAME).ToList();

                        if (_lstPoaCategory.Count > 0)
                        {
                            search.ItemsSource = _lstPoaCategory;
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = _lstPoaCategory;
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                    else
                    {
                        // tcMainstring is empty here, so the prefix is just the button text; with
                        // "B", names starting "B" match, and StartsWith is case-sensitive, so
                        // "b..." does not.
                        tcMainstring += lcFilter;
                        search.GridControl.ShowLoadingPanel = true;
                        _lstPoaCategory = _Poacategorylist.Where(x => x.CCATEGORYNAME.StartsWith(tcMainstring)).OrderBy(X => X.CCATEGORYNAME).ToList();
                        if (_lstPoaCategory.Count > 0)
                        {
                            search.ItemsSource = _lstPoaCategory;
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = _lstPoaCategory;
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                }

                if (lcFilter == "Refresh")
                {
                    search.GridControl.ShowLoadingPanel = true;
                    // The prefix is empty after the reset at the top, so Refresh lists every
                    // category again.
                    _lstPoaCategory = _Poacategorylist.Where(x => x.CCATEGORYNAME.StartsWith(tcMainstring)).OrderBy(X => X.CCATEGORYNAME).ToList();
                    if (_lstPoaCategory.Count > 0)
                    {
                        search.ItemsSource = _lstPoaCategory;
                        search.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        search.ItemsSource = _lstPoaCategory;
                        search.GridControl.ShowLoadingPanel = false;
                        MessageHelper.Show("No data found", "Data");
                    }
                }
            }
        }

        /// <summary>
        /// Decodes the client list from container index 0 and binds it to the search grid, or
        /// clears the grid and shows "No Client found" when the list is empty.
        /// </summary>
        void mClient_getClientMasterCompleted(object sender, MasterProxy.getClientMasterCompletedEventArgs e)
        {
            mClient.getClientMasterCompleted -= mClient_getClientMasterCompleted;

            IsLoading = false;

            search.GridControl.ShowLoadingPanel = false;

            mContainer = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error , out mContainer))
            {
                List<getClientlisttable> _getClient = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem);

                if (_getClient.Count > 0 && _getClient != null)
                {
                    search.ItemsSource = _getClient;
                }
                else
                {
                    search.ItemsSource = null;
                    MessageHelper.Show("No Client found", "No Data");
                }
                _getClient = null;
            }
        }

        /// <summary>
        /// Removing and then re-adding SearchDone leaves exactly one subscription however many
        /// times the window closes. The radio handler added on each open is removed and the grid is
        /// cleared for the next use.
        /// </summary>
        void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ItemsSource = null;
        }
               
        /// <summary>
        /// Returns the screen title for the mode. In content mode it also renames the first tab
        /// header as a side effect.
        /// </summary>
        public string GetTitle()
        {
            if (OptionTyp.Equals("brGeneralMas2739"))
            {
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Content Printing - Main Window";
                return "Content Printing";
            }
            else
                return "Poa Category Master";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        #region Destructor
        /// <summary>
        /// Aborts both service clients and detaches their handlers, then releases the search
        /// windows, lists, strings and named controls. layoutGroup3 is nulled before param, so the
        /// param setter's guard turns that assignment into a no-op. Image and button handlers are
        /// detached only when their control still exists.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getPoacategoryCompleted -= new EventHandler<MasterProxy.getPoacategoryCompletedEventArgs>(mClient_getPoacategoryCompleted);
                mClient.ExProcPoacatMastCompleted -= new EventHandler<MasterProxy.ExProcPoacatMastCompletedEventArgs>(mProcMaster_ExProcPoacatMastCompleted);
                mClient.getContentBranchFamilyCompleted -= new EventHandler<MasterProxy.getContentBranchFamilyCompletedEventArgs>(mClient_getContentBranchFamilyCompleted);
                mClient = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_2OptionHistoryCompleted;
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }

            mSearchBox.GridDoubleClickHandler -= mSearchBox_GridDoubleClickHandler;
            mSearchBox = null;
            
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.Closed -= new EventHandler(search_Closed);
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search = null;

            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            _Poacategorylist = null;
            lstShortcutInfo = null;
            PoaParam = null;
            mContainer = null;
            CurrCRUDState = null;
            tcMainstring = null;
            lcFilter = null;
            FieldHeader = null;
            FieldName = null;
            ColumnWidth = null;
            DataType = null;
            ColumnVisible = null;
            ColumnSummary = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            btnBasic = null;
            myPager = null;
            _Contain = null;
            this.cboBrnach1.ItemsSource = null;
            cboBrnach1 = null;
            this.cboBrnach2.ItemsSource = null;
            cboBrnach2 = null;
            this.cboFarm1.ItemsSource = null;
            cboFarm1 = null;
            this.cboFarm2.ItemsSource = null;
            cboFarm2 = null;
            this.cboReport.ItemsSource = null;
            cboReport = null;
            chkLAS = null;
            chkNRI = null;
            chkSEBI = null;
            ctxtCategoryName = null;
            ctxtPoacode = null;
            ctxtSpecialMessage = null;
            ctxtUdsSel1 = null;
            ctxtUdsSel2 = null;
            dtEnd = null;
            dtStart = null;
            generateCol = null;
            layoutGroup1 = null;
            layoutGroup2 = null;
            layoutGroup3 = null;
            layoutItem1 = null;
            layoutItem2 = null;
            layoutItem3 = null;
            layoutItem4 = null;
            lytSpecialMessage = null;
            MainLatControl = null;
            
            if(MobileImg != null) MobileImg.ExtendedImageChanged -= new AppControls.MyExtendedImage.ImageChangedHandler(imagebox1_ExtendedImageChanged);
            MobileImg = null;
            
            ntxtMaxpoabenifit = null; OptionTyp = null;
            param = null;
            
            if(reportImg != null) reportImg.ExtendedImageChanged -= new AppControls.MyExtendedImage.ImageChangedHandler(imagebox1_ExtendedImageChanged);
            reportImg = null;
            
            if(UdsSearchBtn1 != null) UdsSearchBtn1.Click -= new RoutedEventHandler(udsSelect_click1);
            if(UdsSearchBtn2 != null) UdsSearchBtn2.Click -= new RoutedEventHandler(udsSelect_click2);
            UdsSearchBtn1 = null;
            UdsSearchBtn2 = null;
        }
        #endregion
    }
}
