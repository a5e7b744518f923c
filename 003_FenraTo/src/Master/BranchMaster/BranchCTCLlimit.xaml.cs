/*
 * Maintains debit and credit limits, with their net available margins, for each branch and product
 * pair in a single-record form driven by a shared CRUD toolbar and a pager. A load call returns
 * one compressed container holding three lists: existing limit rows, branches and products. Its
 * completion handler either resets the form to read-only view mode or, while adding, checks the
 * chosen branch/product pair against the freshly loaded rows. Add, Edit and Delete record the mode
 * in CurrCRUDState, which Assign and the save completion handler read to pick the branch field and
 * the follow-up step. Search, Browse and Excel all work from the loaded limit list. Focus and
 * popup handlers are attached and detached as the mode changes, so each is active only in the
 * modes that call for it.
 */
using AppControls;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;

namespace FenraTo.Master.BranchMaster
{
    // Branch CTCL Limit Child Window Class
    public partial class BranchCTCLlimit : BaseControl, IBaseControl
    {
        #region Variables

        // Branch CTCL Limit List
        List<GetBranchCTCLimitList> _BranchCTCLimitList = null;

        // Branch List
        List<GetBranchMaster> _BranchList = null;

        // Product List
        List<GetProductMaster> _ProductList = null;

        // List of Shortcut Info
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        // Branch CTCL Limit Param to Procedure
        BranchCTCLimitParam BranchCTCLParam = null;

        // Branch CTCL Limit History
        GetBranchCTCLimitList mObj = null;

        // List Container
        List<ListContainer> mContainer = null;

        // Master Client (For Master)
        MasterProxy.MasterServiceClient mClient = null;

        // For Search
        SearchBox mSearchBox = new SearchBox();

        // For Option History
        AddonProxy.AddonServiceClient mOptionHistory = null;

        // Other Variables
        Int32 ln_RecNo = 1;
        /// <summary>
        /// Count of loaded limit rows, set on every successful load. ln_RecNo above is the list
        /// position passed to FetchingRecord; the pager and double-click handlers set it, and loads
        /// and search hits reset it to 1.
        /// </summary>
        Int32 ln_MaxRecNo = 0;
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted" from the toolbar delegates, or is empty. It
        /// goes verbatim to the save procedure as the operation name and also builds the success
        /// message, e.g. "Updated Successfully.".
        /// </summary>
        String CurrCRUDState = String.Empty;
        /// <summary>
        /// Set to 1 by Add and Edit and to 0 by each full reload. The focus handlers on the amount
        /// fields run their checks only when it is 1.
        /// </summary>
        Int32 AddEditCur = 0;
        /// <summary>
        /// Excel export header, field list, colour list and result text; all four are set in
        /// btnBasic_ExcelClick just before and after the export call.
        /// </summary>
        String sRepHdr = String.Empty;
        String lcFieldname = String.Empty;
        String lcColorStyle = String.Empty;
        String lcStr = String.Empty;
        #endregion Variables

        // Constructor
        public BranchCTCLlimit()
        {
            this.AllowMultipleInstance = false;             // Set Multiple Instance of Screen
            // InitializeComponent must run before the calls below, which use btnBasic, the combos,
            // the amount fields and the pager created by the XAML.
            InitializeComponent();                          // Initialize Child Window at Back End
            // Getting the CRUD Control
            _CurrCRUDControl = btnBasic;
            // Crud Calling
            CrudNavigation();
            // Shortcut key Bind Calling
            ShortCutBind();
            // Filling the Data
            FillDataView();
            //GotFocus For Limit Calculation
            ntxtDebitMargin.GotFocus += ntxtDebitMargin_GotFocus;
            // The margin focus handlers are attached once here and removed only in Dispose, so
            // they stay live in every mode; AddEditCur decides inside them whether they do
            // anything.
            ntxtCreditMargin.GotFocus += ntxtCreditMargin_GotFocus;
            //Search Box
            ccboProductdescription.PopupClosed -= ccboProductdescription_SelectedIndexChanged;
        }
        #region Functions

        // Fill Data View
        void FillDataView()
        {
            // Each call creates a new client. The completion handler detaches itself from mClient,
            // so a reload does not leave a stacked handler on that client.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getBranchCTCLimitCompleted += mClient_getBranchCTCLimitCompleted;
            // Requests the full reload. The completion handler resets the form to view mode and
            // reinitialises the pager when e.UserState reads "All".
            mClient.getBranchCTCLimitAsync("All");
            // For Clearing the Data in Add or Edit State
            AddEditCur = 0;
            // Marks the screen busy until the completion handler clears IsLoading, on success or
            // on an exception.
            IsLoading = true;
        }

        // All Crud Status (Add,Edit,Delete,Save,Cancel) for Transaction
        void CrudNavigation()
        {
            // Each delegate runs its action and returns true. Add, Edit and Delete set
            // CurrCRUDState first, because Assign and the save completion handler both read it.
            btnBasic.AddFunc = delegate
            {
                // Add State
                CurrCRUDState = "Inserted";
                btnBasic_AddClick();
                return true;
            };
            btnBasic.EditFunc = delegate
            {
                // Edit State
                CurrCRUDState = "Updated";
                btnBasic_EditClick();
                return true;
            };
            btnBasic.DeleteFunc = delegate
            {
                // Delete State
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick();
                return true;
            };
            // Save does not touch CurrCRUDState, so the same procedure call performs an insert or
            // an update depending on whether Add or Edit came first.
            btnBasic.SaveFunc = delegate
            {
                btnBasic_SaveClick();
                return true;
            };
            btnBasic.ExcelFunc = delegate
            {
                btnBasic_ExcelClick();
                return true;
            };
            btnBasic.BrowseFunc = delegate
            {
                btnBasic_BrowseClick();
                return true;
            };
            btnBasic.SearchFunc = delegate
            {
                btnBasic_SearchClick();
                return true;
            };
            // Cancel clears the mode and reloads everything with "All", which returns the form to
            // read-only view mode showing the first limit row.
            btnBasic.CancelFunc = delegate
            {
                CurrCRUDState = String.Empty;
                FillDataView();
                return true;
            };
            btnBasic.InfoFunc = delegate
            {
                InfoClick();
                return true;
            };
        }

        // Info Click
        void InfoClick()
        {
            // Shows the shortcut grid that ShortCutBind filled in the constructor.
            ShowShortcutKeyInfo = true;
        }

        // ShortCut Bind
        void ShortCutBind()
        {
            // Each row describes one toolbar shortcut for the info grid. Of the eight rows, only
            // Add, Edit and Delete carry a fourth value.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "BRANCHLIMITADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "BRANCHLIMITEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "BRANCHLIMITDELETE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        // Fetch Record to Show in the Screen
        void FetchingRecord(Int32 nRecordNo)
        {
            // Shows the limit row at the given zero-based list index; pager page 3, for example,
            // arrives here as index 2.
            try
            {
                // Junk
                ntxtDebitUpTo.GotFocus -= ntxtDebitUpTo_GotFocus;
                ntxtCreditUpTo.GotFocus -= ntxtCreditUpTo_GotFocus;
                //Search Box
                ccboProductdescription.PopupClosed -= ccboProductdescription_SelectedIndexChanged;
                // Both search handlers are detached so that assigning Text below does not rerun
                // the branch filter or the row lookup. With the up-to focus handlers removed
                // above, viewing a record never starts the "Ins" duplicate check.
                ccboBranchCtcl.SelectedIndexChanged -= ccboBranchCtcl_SelectedIndexChanged;
                // An index at or past Count shows the last-record message instead; with 5 rows,
                // index 4 is the last one shown and index 5 is rejected.
                if (nRecordNo < _BranchCTCLimitList.Count)
                {
                    // Clearing for Transaction
                    ccboBranch.Visibility = Visibility.Collapsed;
                    // View mode shows ccboBranchCtcl, the combo filled from existing limit rows,
                    // and hides ccboBranch, which Add binds to the full branch list.
                    ccboBranchCtcl.Visibility = Visibility.Visible;
                    ccboBranchCtcl.IsReadOnly = true;
                    ccboProductdescription.IsReadOnly = true;
                    ccboBranchCtcl.Clear();
                    ccboProductdescription.Clear();

                    //Search Box Binding
                    ccboProductdescription.ItemsSource = null;
                    ccboProductdescription.ValueMember = null;
                    ccboProductdescription.DisplayMember = null;

                    // Fetching for Transaction
                    ccboBranchCtcl.Text = _BranchCTCLimitList[nRecordNo].CBRANCHCODE;
                    ccboProductdescription.Text = _BranchCTCLimitList[nRecordNo].CPRODUCTDESCRIPTION;
                    // Up-to amounts are kept as whole numbers through Convert.ToInt64, as Assign
                    // does when sending them; margins keep their decimals through
                    // Convert.ToDecimal.
                    ntxtDebitUpTo.Value = Convert.ToInt64(_BranchCTCLimitList[nRecordNo].NDEBITUPTO);
                    ntxtDebitMargin.Value = Convert.ToDecimal(_BranchCTCLimitList[nRecordNo].NDRNETAVAILABLEMARGIN);
                    ntxtCreditUpTo.Value = Convert.ToInt64(_BranchCTCLimitList[nRecordNo].NCREDITUPTO);
                    ntxtCreditMargin.Value = Convert.ToDecimal(_BranchCTCLimitList[nRecordNo].NCRNETAVAILABLEMARGIN);
                }
                else
                {
                    MessageHelper.Show("You are at last record pointer", "Record Navigation");
                    return;
                }
            }
            catch (Exception ex)
            {
                // For Error Logging
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        // Assigning values to Branch CTCL Limit Param for CRUD Procedure Operation
        BranchCTCLimitParam Assign()
        {
            // Declaring Object
            BranchCTCLParam = new BranchCTCLimitParam();

            //Product Code assigning
            int lnProdCode = _ProductList.Where(x => x.CPRODUCTDESCRIPTION == ccboProductdescription.Text).Select(x => x.NPRODUCTCODE).FirstOrDefault();
            // General Data
            BranchCTCLParam.icfirmnumber = CurrentCompany.Firmnumber;
            BranchCTCLParam.icfinancialyear = CurrentCompany.FinancialYear;
            // An insert takes the branch from ccboBranch, bound to the branch master list in
            // AddBtnFunction. Update and Delete take it from ccboBranchCtcl, which holds the
            // branch of the displayed record.
            if (Convert.ToString(CurrCRUDState) == "Inserted")
                BranchCTCLParam.icbranchcode = ccboBranch.Text;
            else
                BranchCTCLParam.icbranchcode = ccboBranchCtcl.Text;
            // The product code comes from looking up the description text in _ProductList.
            // FirstOrDefault on an int yields 0 when no description matches, and that 0 is sent as
            // it is.
            BranchCTCLParam.inproductcode = lnProdCode;

            // User Entered Data
            BranchCTCLParam.indebitupto = Convert.ToInt64(ntxtDebitUpTo.Value);
            // Margins pass through unchanged, while both up-to values go through Convert.ToInt64,
            // which rounds: 1500.75 typed as debit up-to is sent as 1501.
            BranchCTCLParam.indrnetavailablemargin = ntxtDebitMargin.Value;
            BranchCTCLParam.increditupto = Convert.ToInt64(ntxtCreditUpTo.Value);
            BranchCTCLParam.incrnetavailablemargin = ntxtCreditMargin.Value;
            // Retuning with Branch CTCL Limit Param Information
            return BranchCTCLParam;
        }

        // Add Button
        void AddBtnFunction()
        {
            // Changing Foucs
            if (_BranchList != null && _BranchList.Count > 0)
            {
                // Enters add/edit mode, so the up-to focus handlers attached at the end of this
                // method run their checks.
                AddEditCur = 1;
                // Setting Focus for Branch
                Dispatcher.BeginInvoke(() => { ccboBranch.Focus(); });
                // The search handlers are detached so that binding and preselecting items below
                // does not run the branch filter or the row lookup.
                ccboProductdescription.PopupClosed -= ccboProductdescription_SelectedIndexChanged;
                ccboBranchCtcl.SelectedIndexChanged -= ccboBranchCtcl_SelectedIndexChanged;
                //Existing delegate controller inivisible
                ccboBranchCtcl.Visibility = Visibility.Collapsed;
                ccboBranch.Visibility = Visibility.Visible;

                // For Add, Inserting the Value to current Popup
                ccboBranch.IsReadOnly = false;
                ccboProductdescription.IsReadOnly = false;
                ccboBranch.Clear();
                //Search Box Binding
                ccboBranch.ItemsSource = _BranchList.OrderBy(x => x.BRANCHCODE).ToList();
                ccboBranch.IsTextEditable = true;
                ccboBranch.ValueMember = "BRANCHCODE";
                ccboBranch.DisplayMember = "BRANCHCODE";
                ccboBranch.SelectedIndex = 0;

                //Product Description Assigning
                ccboProductdescription.Clear();

                //Bind Search Box
                ccboProductdescription.ItemsSource = _ProductList.OrderBy(x => x.CPRODUCTDESCRIPTION).ToList();
                ccboProductdescription.IsTextEditable = true;
                ccboProductdescription.ValueMember = "CPRODUCTDESCRIPTION";
                ccboProductdescription.DisplayMember = "CPRODUCTDESCRIPTION";
                ccboProductdescription.SelectedIndex = 0;
                // Editable
                ntxtDebitUpTo.IsReadOnly = false;
                ntxtDebitMargin.IsReadOnly = false;
                ntxtCreditUpTo.IsReadOnly = false;
                ntxtCreditMargin.IsReadOnly = false;
                // Setting Debit & Credit Up To Default Value to 0
                ntxtDebitUpTo.Value = 0;
                ntxtDebitMargin.Value = 0;
                ntxtCreditUpTo.Value = 0;
                ntxtCreditMargin.Value = 0;
                //GotFocus For Bulk Calculation
                ntxtDebitUpTo.GotFocus += ntxtDebitUpTo_GotFocus;
                ntxtCreditUpTo.GotFocus += ntxtCreditUpTo_GotFocus;
            }
            else
            {
                MessageHelper.Show("Branch Table does not contain any records", "No Data");
            }
        }

        #endregion Functions

        #region CrudCalling

        // Add Button
        void btnBasic_AddClick()
        {
            if (_BranchList != null && _BranchList.Count > 0)
            {
                // The pager is disabled while adding. The next reload other than "Ins", which
                // follows an update, a delete or a cancel, enables it again.
                myPager.IsEnabled = false;
                ccboBranchCtcl.SelectedIndexChanged -= ccboBranchCtcl_SelectedIndexChanged;
                ccboProductdescription.PopupClosed -= ccboProductdescription_SelectedIndexChanged;
                // Add Button Function
                AddBtnFunction();
            }
            else
            {
                MessageHelper.Show("Branch Table does not contain any records", "No Data");
            }
        }

        // Edit Button
        void btnBasic_EditClick()
        {
            if (_BranchCTCLimitList != null && _BranchCTCLimitList.Count > 0)
            {
                myPager.IsEnabled = false;
                // Edit uses add/edit mode for the margin checks but detaches the up-to focus
                // handlers. As a result, no duplicate check runs against the record's own
                // branch/product pair.
                AddEditCur = 1;
                //GotFocus For Bulk Calculation
                ntxtDebitUpTo.GotFocus -= ntxtDebitUpTo_GotFocus;
                ntxtCreditUpTo.GotFocus -= ntxtCreditUpTo_GotFocus;
                ccboProductdescription.SelectedIndexChanged -= ccboProductdescription_SelectedIndexChanged;

                // Setting Focus and Editable
                Dispatcher.BeginInvoke(() => { ntxtDebitUpTo.Focus(); });
                // Branch and product stay read-only, and only the four amounts can change. Assign
                // reads the branch for an update from ccboBranchCtcl, the displayed record's
                // branch.
                ccboBranch.IsReadOnly = true;
                ccboProductdescription.IsReadOnly = true;
                ntxtDebitUpTo.IsReadOnly = false;
                ntxtDebitMargin.IsReadOnly = false;
                ntxtCreditUpTo.IsReadOnly = false;
                ntxtCreditMargin.IsReadOnly = false;
            }
            else
            {
                MessageHelper.Show("No record to edit", "No Record");
            }
        }

        // Delete Button
        void btnBasic_DeleteClick()
        {
            if (_BranchCTCLimitList != null && _BranchCTCLimitList.Count > 0)
            {
                // Delete sends the form's current values through Assign with "Deleted", with no
                // confirmation step. The result goes to the same completion handler as Save, which
                // reloads the list afterwards.
                myPager.IsEnabled = false;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcBranchCTCLimitCompleted += mProc_ExProcBranchCTCLimitCompleted;
                mClient.ExProcBranchCTCLimitAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }

        // Search Button
        void btnBasic_SearchClick()
        {
            if (_BranchCTCLimitList != null && _BranchCTCLimitList.Count > 0)
            {
                // Each search logs an option-history entry through a new addon client. The
                // completion handler for that call only detaches itself.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.OptionHistoryAsync("Master - H.O. Branch Master", "Branch CTCL Limit - Search Click", 1846);
                //Search
                List<GetBranchCTCLimitList> lstBranchLimit;
                ntxtDebitUpTo.GotFocus -= ntxtDebitUpTo_GotFocus;
                ntxtCreditUpTo.GotFocus -= ntxtCreditUpTo_GotFocus;
                // Search Combo Binding
                ccboBranch.Visibility = Visibility.Collapsed;
                ccboBranchCtcl.Visibility = Visibility.Visible;
                ccboBranchCtcl.IsReadOnly = false;
                ccboProductdescription.IsReadOnly = false;
                Dispatcher.BeginInvoke(() => { ccboBranchCtcl.Focus(); });
                //Clearing for Transaction
                ccboBranchCtcl.Clear();
                //Search Box Binding
                ccboBranchCtcl.ItemsSource = _BranchCTCLimitList.Select(x => x.CBRANCHCODE).Distinct().ToList();
                ccboBranchCtcl.SelectedIndex = 0;
                //Product Description Assigning
                ccboProductdescription.Clear();

                // The filter reads ccboBranchCtcl.Text right after SelectedIndex is set to 0, so
                // the product list starts with the rows of the first branch.
                lstBranchLimit = _BranchCTCLimitList.Where(x => x.CBRANCHCODE == ccboBranchCtcl.Text).ToList();
                //Bind Search Box
                ccboProductdescription.ItemsSource = lstBranchLimit.ToList();
                ccboProductdescription.ValueMember = "CPRODUCTDESCRIPTION";
                ccboProductdescription.DisplayMember = "CPRODUCTDESCRIPTION";
                ccboProductdescription.SelectedIndex = 0;
                // The handlers are attached after the preselection above, so the initial binding
                // does not trigger them. Afterwards, closing the product popup looks up and shows
                // the matching row, and changing the branch rebinds the product list.
                ccboProductdescription.PopupClosed += ccboProductdescription_SelectedIndexChanged;
                ccboBranchCtcl.SelectedIndexChanged += ccboBranchCtcl_SelectedIndexChanged;
                // Not Editable
                ntxtCreditUpTo.IsReadOnly = true;
                ntxtCreditMargin.IsReadOnly = true;
                ntxtDebitUpTo.IsReadOnly = true;
                ntxtDebitMargin.IsReadOnly = true;
            }

            else
            {
                MessageHelper.Show("No record For Search", "No Record");
            }
        }
        
        // Browse Button
        void btnBasic_BrowseClick()
        {
            if (_BranchCTCLimitList != null && _BranchCTCLimitList.Count > 0)
            {
                // Logs the browse action the same way Search does, through a new addon client.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.OptionHistoryAsync("Master - H.O. Branch Master", "Branch CTCL Limit - Browse Click", 1846);

                IsLoading = true;
                mSearchBox.GridControl.ShowLoadingPanel = true;
                // Each browse builds a new SearchBox shown as a tab. Its double-click handler
                // loads the chosen row into the form.
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
                AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));

                // The columns are configured before Open, and the data is bound after it.
                GenerateBrowseWindow();
                mSearchBox.Open();
                // ItemsSource is an unsorted copy of the limit list, so grid list indexes match
                // positions in _BranchCTCLimitList; the double-click handler passes those indexes
                // straight to FetchingRecord.
                mSearchBox.GridControl.ItemsSource = _BranchCTCLimitList.ToList();
                mSearchBox.GridControl.ShowLoadingPanel = false;
                IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }

        // Generating Browser Window
        void GenerateBrowseWindow()
        {
            // Generating Browse Window
            mSearchBox.GridControl.FilterString = String.Empty;

            // Setting Window
            mSearchBox.SetTitle("Branch Limit Browser");

            // Field Header (According to Displayed Data Column
            mSearchBox.SetFieldHeader(new string[] {
                        "Branch"
                        ,"Product Description"
                        ,"Debit Up To"
                        ,"Debit Net Available Margin"
                        ,"Credit Up To"
                        ,"Credit Net Available Margin"
            });

            // Column Width
            mSearchBox.SetColumnWidth(new string[] {
                        "100"
                        ,"150"
                        ,"100"
                        ,"100"
                        ,"100"
                        ,"100"
            });

            // Column Data Type
            mSearchBox.SetDataType(new string[] {
                        "C"
                        ,"C"
                        ,"n"
                        ,"n"
                        ,"n"
                        ,"n"
            });

            // Column Field Name (According to Source Table Column)
            mSearchBox.SetFieldName(new string[] {
                        "CBRANCHCODE"
                        ,"CPRODUCTDESCRIPTION"
                        ,"NDEBITUPTO"
                        ,"NDRNETAVAILABLEMARGIN"
                        ,"NCREDITUPTO"
                        ,"NCRNETAVAILABLEMARGIN"
            });

            // Column Visibility 
            mSearchBox.SetColumnVisible(new string[] {
                        "Y"
                        ,"Y"
                        ,"Y"
                        ,"Y"
                        ,"Y"
                        ,"Y"
            });

            // Column Summary
            mSearchBox.SetColumnSummary(new string[] {
                        "N"
                        ,"N"
                        ,"N"
                        ,"N"
                        ,"N"
                        ,"N"});
        }

        // Excel Button
        void btnBasic_ExcelClick()
        {
            if (_BranchCTCLimitList != null && _BranchCTCLimitList.Count > 0)
            {
                //Diplayed in Grid
                GenerateBrowseWindow();
                // Shares the column setup with Browse through GenerateBrowseWindow, but the export
                // rows are sorted by branch code.
                mSearchBox.GridControl.ItemsSource = _BranchCTCLimitList.OrderBy(x => x.CBRANCHCODE).ToList();
                mSearchBox.Hide();

                // The box is opened and hidden again right away. The row count check and the
                // export below both read its grid.
                mSearchBox.Open();
                //If No records popup will hide
                mSearchBox.Hide();
                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("Master - H.O. Branch Master", "Branch CTCL Limit - Excel Click", 1846);

                    this.Cursor = Cursors.Wait;
                    // The header text ends with a pipe. Field names and colours are pipe-separated
                    // lists, here two field names paired with two colours.
                    sRepHdr = "Branch Limit Details For the Financial Year: " + CurrentCompany.FinancialYear + "|";
                    lcFieldname = "CBRANCHCODE|CPRODUCTDESCRIPTION";
                    lcColorStyle = "Yellow|Cyan|";
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "Branch Limit Details", "Branch Limit Details", sRepHdr, CurrentCompany.Telnofen, lcFieldname,
                        lcColorStyle, AppResources.XLVersion, 0, null);
                    // A non-empty result string from the export is shown in a message; an empty or
                    // blank one shows nothing.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Excel");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
                //If records exists PopUp will close no matter mouse on Excel 
                mSearchBox.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        // Save Button
        void btnBasic_SaveClick()
        {
            // Junk
            ntxtDebitUpTo.GotFocus -= ntxtDebitUpTo_GotFocus;
            // The duplicate-check focus handlers are detached before validation, so moving focus
            // to a rejected field does not start an "Ins" reload.
            ntxtCreditUpTo.GotFocus -= ntxtCreditUpTo_GotFocus;
            //Search Box
            ccboProductdescription.PopupClosed -= ccboProductdescription_SelectedIndexChanged;
            //Error Handling
            if (ntxtDebitUpTo.Value <= 0)
            {
                // The checks run in a fixed order: debit up-to, debit margin, credit up-to, credit
                // margin. The first value at or below zero cancels the toolbar transaction and
                // reports against that field; debit up-to 500 with debit margin 0, for example,
                // stops at the second check.
                btnBasic.CancelTransaction();
                MessageHelper.Show("Debit UpTo cannot be Less than or Equal to Zero", "Debit UpTo Problem", ntxtDebitUpTo);
                return;
            }
            if (ntxtDebitMargin.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Debit Net Available Margin cannot be Less than or Equal to Zero", "Debit Net Available Margin Problem", ntxtDebitMargin);
                return;
            }
            if (ntxtCreditUpTo.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Credit UpTo cannot be Less than or Equal to Zero", "Credit UpTo Problem", ntxtCreditUpTo);
                return;
            }
            if (ntxtCreditMargin.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Credit Net Available Margin cannot be Less than or Equal to Zero", "Credit Net Available Margin Problem", ntxtCreditMargin);
                return;
            }
            // Once all four amounts are positive, the form goes to the procedure with
            // CurrCRUDState as the operation, "Inserted" or "Updated".
            mClient = ServiceFactory.CreateMasterClient();
            mClient.ExProcBranchCTCLimitCompleted += mProc_ExProcBranchCTCLimitCompleted;
            mClient.ExProcBranchCTCLimitAsync(Assign(), CurrCRUDState);
            IsLoading = true;
            
        }

        // Pager
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // Pager pages are 1-based and list indexes 0-based, so page 1 shows
            // _BranchCTCLimitList[0].
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        // Search Popup
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // A double-click in the browse grid cannot overwrite a form that is being added or
            // edited.
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
                return;
            }
            else
            {
                // Switches back to the first tab, where the form is.
                TabControl.SelectedIndex = 0;
                if (SelectedRecordNo > -1)
                {
                    // The row comes from the grid's focused row rather than from SelectedRecordNo.
                    // GetListIndexByRowHandle maps it back to the source list index, so sorting or
                    // filtering the browse grid still picks the right record.
                    Int32 lnCurRow = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    ln_RecNo = lnCurRow;
                    FetchingRecord(lnCurRow);
                    // Keeps the pager in step with the chosen record; its text box shows the
                    // 1-based number, so list index 4 shows 5.
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }

        void ccboBranchCtcl_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Rebinds the product combo to the limit rows of the newly selected branch. An index
            // of -1, meaning no selection, is ignored.
            if (ccboBranchCtcl.SelectedIndex != -1)
            {
                ccboProductdescription.Clear();
                List<GetBranchCTCLimitList> lstBranchLimit = _BranchCTCLimitList.Where(x => x.CBRANCHCODE == ccboBranchCtcl.Text).ToList();
                //Bind Search Box
                ccboProductdescription.ItemsSource = lstBranchLimit.ToList();
                ccboProductdescription.ValueMember = "CPRODUCTDESCRIPTION";
                ccboProductdescription.DisplayMember = "CPRODUCTDESCRIPTION";
                ccboProductdescription.SelectedIndex = 0;
            }
        }
        // Search Popup
        private void ccboProductdescription_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            mObj = new GetBranchCTCLimitList();
            // Finds the limit row that matches both the branch text and the product text; if
            // several match, only the first is used.
            mObj = _BranchCTCLimitList.Where(x => x.CBRANCHCODE == ccboBranchCtcl.Text && x.CPRODUCTDESCRIPTION == ccboProductdescription.Text).FirstOrDefault();
            if (mObj != null)
            {
                ntxtDebitUpTo.Value = Convert.ToInt64(mObj.NDEBITUPTO);
                ntxtDebitMargin.Value = Convert.ToDecimal(mObj.NDRNETAVAILABLEMARGIN);
                ntxtCreditUpTo.Value = Convert.ToInt64(mObj.NCREDITUPTO);
                ntxtCreditMargin.Value = Convert.ToDecimal(mObj.NCRNETAVAILABLEMARGIN);
                // On a match, the form returns to the view layout: ccboBranch shows the branch as
                // read-only text and both combos are locked.
                ccboBranchCtcl.Visibility = Visibility.Collapsed;
                ccboBranch.Visibility = Visibility.Visible;
                ccboBranch.Text = ccboBranchCtcl.Text;
                ccboBranch.IsReadOnly = true;
                ccboProductdescription.IsReadOnly = true;
                ln_RecNo = 1;
            }
            else
            {
                ccboBranchCtcl.Visibility = Visibility.Collapsed;
                ccboBranch.Visibility = Visibility.Visible;
                ccboBranch.IsReadOnly = true;
                ccboProductdescription.IsReadOnly = true;
                // With no match, everything is reloaded with "All", which resets the form to view
                // mode, and a no-data message is shown.
                MasterProxy.MasterServiceClient mClient = ServiceFactory.CreateMasterClient();
                mClient.getBranchCTCLimitCompleted += mClient_getBranchCTCLimitCompleted;
                mClient.getBranchCTCLimitAsync("All");
                IsLoading = true;
                MessageHelper.Show("No data found", "Data Problem");
            }
        }

        // For Limit Calculation (Limit Available Trigger ntxtCreditMargin Got Focus)
        private void ntxtCreditUpTo_GotFocus(object sender, RoutedEventArgs e)
        {
            // For Bulk calculation
            if (AddEditCur == 1 && ntxtDebitUpTo.Value <= 0)
            {
                // In add/edit mode, debit up-to at or below zero is reported against that field
                // before any credit entry.
                MessageHelper.Show("Debit UpTo Cannot be Less than Zero", "Debit UpTo Problem", ntxtDebitUpTo);
                return;
            }
            // Otherwise an "Ins" reload starts. Its completion handler compares the current
            // branch/product pair with the reloaded rows and locks and zeroes the amounts if the
            // pair exists.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getBranchCTCLimitCompleted += mClient_getBranchCTCLimitCompleted;
            mClient.getBranchCTCLimitAsync("Ins");
            IsLoading = true;
        }

        // For Limit Calculation (Limit Available ntxtCreditMargin Got Focus)
        private void ntxtCreditMargin_GotFocus(object sender, RoutedEventArgs e)
        {
            // For Bulk calculation
            if (AddEditCur == 1 && ntxtDebitUpTo.Value <= 0)
            {
                // In add/edit mode, a margin field reports a missing up-to value first: debit
                // up-to is checked, then credit up-to.
                MessageHelper.Show("Debit UpTo Cannot be Less than Zero", "Debit UpTo Problem", ntxtDebitUpTo);
                return;
            }

            if (AddEditCur == 1 && ntxtCreditUpTo.Value <= 0)
            {
                MessageHelper.Show("Credit UpTo Cannot be Less than Zero", "Debit UpTo Problem", ntxtCreditUpTo);
                return;
            }
        }

        // For Limit Calculation (Limit Available Trigger ntxtDebitUpTo Got Focus)
        private void ntxtDebitUpTo_GotFocus(object sender, RoutedEventArgs e)
        {
            // For Bulk calculation
            if (AddEditCur == 1)
            {
                // Entering debit up-to while adding starts the "Ins" duplicate check for the pair
                // currently shown in ccboBranch and ccboProductdescription.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getBranchCTCLimitCompleted += mClient_getBranchCTCLimitCompleted;
                mClient.getBranchCTCLimitAsync("Ins");
                IsLoading = true;
            }
        }

        // For Limit Calculation (Limit Available ntxtDebitMargin Got Focus)
        private void ntxtDebitMargin_GotFocus(object sender, RoutedEventArgs e)
        {
            // For Bulk calculation
            if (AddEditCur == 1 && ntxtDebitUpTo.Value <= 0)
            {
                // Applies the debit up-to check again when the debit margin field receives focus
                // in add/edit mode.
                MessageHelper.Show("Debit UpTo Cannot be Less than Zero", "Debit UpTo Problem", ntxtDebitUpTo);
                return;
            }
        }

        // To Show Popup When Pressing Space Bar In ccboBranchCtcl
        private void ccboBranchCtcl_PopupOpened(Object sender, RoutedEventArgs e)
        {
            // Closes any popup that opens on a read-only combo, so the list cannot be opened in
            // view mode.
            if (ccboBranchCtcl.IsReadOnly)
            {
                ccboBranchCtcl.IsPopupOpen = false;
            }
            else
            {
                ccboBranchCtcl.IsPopupOpen = true;
            }
        }

        // To Show Popup When Pressing Space Bar In ccboProductdescription
        private void ccboProductdescription_PopupOpened(Object sender, RoutedEventArgs e)
        {
            if (ccboProductdescription.IsReadOnly)
            {
                ccboProductdescription.IsPopupOpen = false;
            }
            else
            {
                ccboProductdescription.IsPopupOpen = true;
            }
        }

        // ccboBranchCtcl KeyDown
        private void ccboBranchCtcl_KeyDown(Object sender, KeyEventArgs e)
        {
            // Space toggles the popup, closing it when open and opening it otherwise; on a
            // read-only combo, the PopupOpened handler closes it again.
            if (e.Key == Key.Space)
            {
                if (ccboBranchCtcl.IsPopupOpen)
                {
                    ccboBranchCtcl.ClosePopup();
                }
                else
                {
                    ccboBranchCtcl.ShowPopup();
                }
            }
        }

        // ccboBranch KeyDown
        private void ccboBranch_KeyDown(Object sender, KeyEventArgs e)
        {
            // Same space-bar toggle as the other combos, applied to the branch master combo used
            // by Add.
            if (e.Key == Key.Space)
            {
                if (ccboBranch.IsPopupOpen)
                {
                    ccboBranch.ClosePopup();
                }
                else
                {
                    ccboBranch.ShowPopup();
                }
            }
        }

        // ccboProductdescription KeyDown
        private void ccboProductdescription_KeyDown(Object sender, KeyEventArgs e)
        {
            // Same space-bar toggle for the product combo, which Add binds to products and Search
            // binds to limit rows.
            if (e.Key == Key.Space)
            {
                if (ccboProductdescription.IsPopupOpen)
                {
                    ccboProductdescription.ClosePopup();
                }
                else
                {
                    ccboProductdescription.ShowPopup();
                }
            }
        }

        // ccboBranch Open Popup
        private void ccboBranch_PopupOpened(Object sender, System.Windows.RoutedEventArgs e)
        {
            // Same read-only guard for ccboBranch, which is read-only everywhere except in Add.
            if (ccboBranch.IsReadOnly)
            {
                ccboBranch.IsPopupOpen = false;
            }
            else
            {
                ccboBranch.IsPopupOpen = true;
            }
        }
        #endregion CrudCalling

        #region EventHandle

        // Common Option History
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // The handler only detaches itself from mOptionHistory; the result of the logging call
            // is not read.
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        // BranchCTCL Get Data Completed Event (ln_Type "All")
        void mClient_getBranchCTCLimitCompleted(object sender, MasterProxy.getBranchCTCLimitCompletedEventArgs e)
        {
            try
            {
                // Every reload except an "Ins" check makes the pager usable again, after Add, Edit
                // or Delete disabled it.
                if (Convert.ToString(e.UserState) != "Ins")
                    myPager.IsEnabled = true;
                // Cleared before any results are read, so a failed or rejected load does not leave
                // the screen busy.
                IsLoading = false;
                // The handler detaches from mClient before reading results, so it runs once per
                // request made through that client.
                mClient.getBranchCTCLimitCompleted -= mClient_getBranchCTCLimitCompleted;
                mContainer = null;
                // The lists are replaced only when ErrorHandle accepts e.Error and the container
                // decompresses. Otherwise only the pager and IsLoading above change.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    // Enables or disables the toolbar buttons according to the role data returned
                    // with the result.
                    Helper.RoleButton(btnBasic, e.RoleButton);

                    // Initialising the ListProperty
                    _BranchCTCLimitList = DeCompressor.Execute<List<GetBranchCTCLimitList>>(mContainer[0].ListItem);
                    _BranchList = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[1].ListItem);
                    _ProductList = DeCompressor.Execute<List<GetProductMaster>>(mContainer[2].ListItem);

                    //Maximum Record Number
                    ln_MaxRecNo = _BranchCTCLimitList.Count;
                    // An "Ins" reload leaves the pager and record position alone, so the add or
                    // edit in progress keeps its state.
                    if (Convert.ToString(e.UserState) != "Ins")
                    {
                        myPager.InitializePager(ln_MaxRecNo);
                        ln_RecNo = 1;
                    }
                    //Edit When Only "All" Job
                    if (Convert.ToString(e.UserState) == "All")
                    {
                        // A full reload ends every mode: the up-to focus handlers and the search
                        // popup handler are detached and all six inputs are locked.
                        ntxtDebitUpTo.GotFocus -= ntxtDebitUpTo_GotFocus;
                        ntxtCreditUpTo.GotFocus -= ntxtCreditUpTo_GotFocus;
                        ccboProductdescription.PopupClosed -= ccboProductdescription_SelectedIndexChanged;

                        ccboBranchCtcl.Visibility = Visibility.Visible;
                        ccboBranch.Visibility = Visibility.Collapsed;
                        // Chained assignment makes both combos and all four amounts read-only.
                        ccboBranchCtcl.IsReadOnly = ccboProductdescription.IsReadOnly = ntxtDebitUpTo.IsReadOnly =
                        ntxtDebitMargin.IsReadOnly = ntxtCreditUpTo.IsReadOnly = ntxtCreditMargin.IsReadOnly = true;
                        //If No Outlet in Table
                        if (_BranchCTCLimitList.Count > 0 && _BranchCTCLimitList != null)
                        {
                            //Branch Limit Limit
                            ccboBranchCtcl.Clear();
                            ccboProductdescription.Clear();

                            //Search Box Binding For Branch Description and Product Description
                            ccboProductdescription.ItemsSource = null;
                            ccboProductdescription.ValueMember = null;
                            ccboProductdescription.DisplayMember = null;
                
                            // After a full reload, the form shows the first limit row.
                            ccboBranchCtcl.Text = _BranchCTCLimitList.FirstOrDefault().CBRANCHCODE;
                            ccboProductdescription.Text = _BranchCTCLimitList.FirstOrDefault().CPRODUCTDESCRIPTION;
                            ntxtDebitUpTo.Value = Convert.ToInt64(_BranchCTCLimitList.FirstOrDefault().NDEBITUPTO);
                            ntxtDebitMargin.Value = Convert.ToDecimal(_BranchCTCLimitList.FirstOrDefault().NDRNETAVAILABLEMARGIN);
                            ntxtCreditUpTo.Value = Convert.ToInt64(_BranchCTCLimitList.FirstOrDefault().NCREDITUPTO);
                            ntxtCreditMargin.Value = Convert.ToDecimal(_BranchCTCLimitList.FirstOrDefault().NCRNETAVAILABLEMARGIN);
                        }
                        else
                        {
                            // With no limit rows, the form is blanked and the method returns. Add
                            // stays usable because it depends on the branch list, not on limit
                            // rows.
                            ccboBranchCtcl.Text = String.Empty;
                            ccboProductdescription.Text = string.Empty;
                            ntxtDebitUpTo.Value = Convert.ToInt64(0);
                            ntxtDebitMargin.Value = Convert.ToDecimal(0.00);
                            ntxtCreditUpTo.Value = Convert.ToInt64(0);
                            ntxtCreditMargin.Value = Convert.ToDecimal(0.00);
                            MessageHelper.Show("No Data Found", "No Data");
                            return;
                        }
                    }
                    //AddEdit Only When Branch select
                    if (Convert.ToString(e.UserState) == "Ins")
                    {
                        // Compares the pair now in ccboBranch and ccboProductdescription with the
                        // freshly loaded rows. If branch B1 already has a row for product P1, for
                        // example, choosing B1 and P1 clears and locks all four amounts.
                        List<GetBranchCTCLimitList> lstBrPr = _BranchCTCLimitList.Where(listBrPr => listBrPr.CBRANCHCODE == ccboBranch.Text && listBrPr.CPRODUCTDESCRIPTION == ccboProductdescription.Text).ToList();
                        if (lstBrPr.Count > 0)
                        {
                            ntxtDebitUpTo.IsReadOnly = ntxtDebitMargin.IsReadOnly = ntxtCreditUpTo.IsReadOnly = ntxtCreditMargin.IsReadOnly = true;
                            //Clear Debit & Credit Details
                            ntxtDebitUpTo.Value = 0;
                            ntxtDebitMargin.Value = 0;
                            ntxtCreditUpTo.Value = 0;
                            ntxtCreditMargin.Value = 0;
                            MessageHelper.Show("Branch/Product Details Already Exist", "Branch/Product Problem", ccboBranch);
                            return;
                        }
                        //Bulk Calculation
                        ntxtDebitUpTo.IsReadOnly = ntxtDebitMargin.IsReadOnly = ntxtCreditUpTo.IsReadOnly = ntxtCreditMargin.IsReadOnly = false;
                    }
                }
            }
            catch (Exception ex)
            {
                // The busy flag is also cleared on an exception, and the error is logged rather
                // than shown.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        // Branch CTCL Limit Job Calling Second Stage Event
        void mProc_ExProcBranchCTCLimitCompleted(object sender, MasterProxy.ExProcBranchCTCLimitCompletedEventArgs e)
        {
            try
            {
                // Cleared first, so the screen stops showing busy whatever the outcome.
                IsLoading = false;
                mClient.ExProcBranchCTCLimitCompleted -= mProc_ExProcBranchCTCLimitCompleted;
                // Success depends only on ErrorHandle accepting e.Error; e.Result is not read.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    //Hint Message Display On 
                    MessageHelper.Show(CurrCRUDState + " Successfully.", "Branch CTCL Master", ccboBranch);
                    //Inserted To Refresh the Grid
                    if (Convert.ToString(CurrCRUDState) != "Inserted") 
                    {
                        // Update and Delete reload the whole list, commit the toolbar transaction
                        // and leave the mode.
                        FillDataView();
                        btnBasic.CommitTransaction();
                        CurrCRUDState = string.Empty;
                    }
                    else
                    {
                        //For Continues Add or Cancel
                        AddBtnFunction();
                        // After an insert, AddBtnFunction resets the form for the next entry while
                        // CurrCRUDState stays "Inserted", and the toolbar transaction is cancelled
                        // rather than committed. The limit list is not reloaded here; the next
                        // "Ins" focus check reloads it.
                        btnBasic.CancelTransaction();
                    }
                }
                else
                {
                    // On a service error the toolbar transaction is cancelled, and the form keeps
                    // its values and mode so the entry can be corrected.
                    btnBasic.CancelTransaction();
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion EventHandle

        #region Default

        // Tab Title
        public string GetTitle()
        {
            // Text shown on the screen's tab.
            return "Branch CTCL Limit";
        }

        // Focus
        public Control DefaultFocusableControl { get { return null; } }

        // Dispose
        public void Dispose()
        {
            #region UnInitialize

            // Client Clearing
            if (mClient != null)
            {
                // Aborting first stops any pending call on this client; its handlers are then
                // detached and the field cleared.
                mClient.Abort();
                mClient.getBranchCTCLimitCompleted -= mClient_getBranchCTCLimitCompleted;
                mClient.ExProcBranchCTCLimitCompleted -= mProc_ExProcBranchCTCLimitCompleted;
                mClient = null;
            }

            //Option History Client Clearing
            if (mOptionHistory != null)
            {
                // The addon client is aborted and released the same way.
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }
            // Searchbox
            if (mSearchBox != null)
            {
                // Only the double-click handler is detached from the search box before it is
                // released.
                mSearchBox.GridDoubleClickHandler -= mSearchBox_GridDoubleClickHandler;
                mSearchBox = null;
            }
            // My Pager
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            // Branch Ctcl Limit
            ntxtDebitMargin.GotFocus -= ntxtDebitMargin_GotFocus;
            // Removes the margin focus handlers attached in the constructor, then every handler
            // attached by the XAML or by the mode methods.
            ntxtCreditMargin.GotFocus -= ntxtCreditMargin_GotFocus;
            ccboProductdescription.PopupClosed -= ccboProductdescription_SelectedIndexChanged;
            ccboBranch.KeyDown -= ccboBranch_KeyDown;
            ccboBranch.PopupOpened -= ccboBranch_PopupOpened;
            ccboBranchCtcl.KeyDown -= ccboBranchCtcl_KeyDown;
            ccboBranchCtcl.PopupOpened -= ccboBranchCtcl_PopupOpened;
            ccboProductdescription.KeyDown -= ccboProductdescription_KeyDown;
            ccboProductdescription.PopupOpened -= ccboProductdescription_PopupOpened;
            ccboProductdescription.SelectedIndexChanged -= ccboProductdescription_SelectedIndexChanged;
            ntxtCreditUpTo.GotFocus -= ntxtCreditUpTo_GotFocus;
            ntxtDebitUpTo.GotFocus -= ntxtDebitUpTo_GotFocus;
            ccboBranchCtcl.SelectedIndexChanged -= ccboBranchCtcl_SelectedIndexChanged;
            //List
            _BranchCTCLimitList = null;
            _BranchList = null;
            _ProductList = null;
            lstShortcutInfo = null;
            // Param
            BranchCTCLParam = null;
            mObj = null;
            // Container
            mContainer = null;
            // Other Variables
            CurrCRUDState = null;
            // CRUD Control
            _CurrCRUDControl = null;
            // The pager is released after its handler was detached above; after Dispose, the
            // lists, pager and CRUD control references are all null.
            myPager = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;

            #endregion UnInitialize
        }

        #endregion
    }
}
