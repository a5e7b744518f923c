/*
 * Shows and edits beneficiary account master records one at a time in a form, with a pager, a
 * search dialog, a browse tab and an Excel export. Each server call follows the same pattern: a
 * new master service client is created and stored in mClient, a Completed handler is attached, and
 * the async call starts. That handler detaches itself from mClient when it runs and then updates
 * the form. The crud toolbar delegates set CurrCRUDState before running Add, Edit or Delete, and
 * the later steps (Assign, the details callback and the save callback) branch on that string.
 * loBenMaster holds the last list fetched and feeds the form, the browse grid and the export
 * alike.
 */
#pragma warning disable 1591

namespace FenraTo.Master.GeneralMaster
{
    using AppControls;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.LayoutControl;
    using TalteTra;
    using FenraTo.AddonProxy;
    using FenraTo.CustomControl;
    using FenraTo.MasterProxy;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Reflection;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using System.Windows.Threading;

    public partial class BenMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Replaced by a fresh client on every request, so callbacks detach themselves from
        /// whichever client is stored here at the time they run.
        /// </summary>
        private MasterServiceClient mClient = null;
        /// <summary>
        /// Replaced with a new instance each time Browse runs; its double-click handler is attached
        /// only there.
        /// </summary>
        private SearchBox mBrowseBox = new SearchBox();
        private SearchBox mExcelBox = new SearchBox();
        /// <summary>
        /// Last result of GetBeneficiaryMaster; FillRecords reuses it for Browse or Excel when it
        /// holds more than one row, and btnExcel_Click exports it as it stands.
        /// </summary>
        public List<GetBeneficiaryMaster> loBenMaster;
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        private AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Current pager record number; Cancel and a successful delete reset it to 1.
        /// </summary>
        private Int32? ln_RecNo = 1;
        /// <summary>
        /// Total record count reported by the server, used to size the pager on "Normal" loads.
        /// </summary>
        private Int32 ln_MaxRecNo = 0;
        string lcFirmumber = string.Empty;
        string lcFinancialYear = string.Empty;
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted" once a CRUD action starts; Save reuses whatever
        /// value the last Add, Edit or Delete left here.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        string lcbendpcode = string.Empty;
        string lcbendpid = string.Empty;
        string lcdescription = string.Empty;
        string lcmarginaccount = string.Empty;
        string lcsegment = string.Empty;
        string lcmarginexchangecode = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty, lcColorStyle = string.Empty;
        string lcStr = string.Empty;

        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;

        string lo_MsgStr = string.Empty;
        string lcSql = string.Empty;
        string lcBendpid = string.Empty;
        string lcBendcode = string.Empty;

        /// <summary>
        /// Role button list returned with each master fetch and reapplied to the crud toolbar.
        /// </summary>
        private List<string> RolesDet = new List<string>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        List<GetProductMaster> loSelectedProd = null;
        GetProductMaster loLocate = null;

        List<ListContainer> mListContainer = null;
        List<GetBeneficiaryMaster> ListSearchComp = null;
        List<getExchangemaster> ListExchangeMst = null;
        List<GetProductMaster> ListProductMst = null;
        /// <summary>
        /// Items for the segment combo, rebuilt each time the details callback runs.
        /// </summary>
        List<BenSegmentSelection> loSegment = new List<BenSegmentSelection>();

        public BenMaster()
        {
            // The constructor wires the handlers, resets the form and then starts the first async
            // load. CrudAction runs last, so the toolbar delegates are attached while that load is
            // still pending.
            AllowMultipleInstance = false;
            InitializeComponent();
            mExcelBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mExcelBox_GridDoubleClickHandler);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            ClearControls();
            ShortCutBind();
            // Loads the first record asynchronously; the form fills in when
            // mClient_GetBeneficiaryMasterCompleted runs.
            FillRecords("Normal");
            CrudAction();
        }

        #region "CRUD"
        /// <summary>
        /// Connects the shared crud toolbar to this form. Add, Edit and Delete record the action in
        /// CurrCRUDState before calling the matching handler, because Assign and both completion
        /// callbacks choose their branch from that string. Every delegate returns true, so the
        /// toolbar's own flow goes on whatever the handler does; only ValidateFunc can report
        /// false.
        /// </summary>
        private void CrudAction()
        {
            this._CurrCRUDControl = crud;
            // The DP ID box is the control the crud toolbar is bound to.
            crud.control = ctxtBeneficiaryDPID;
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                this.btnAdd_Click(null, null);
                return (true);
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                this.btnEdit_Click(null, null);
                return (true);
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                this.btnDelete_Click(null, null);
                return (true);
            };
            // Save does not set CurrCRUDState; it sends whichever action Add, Edit or Delete chose
            // last.
            crud.SaveFunc = () =>
            {
                this.btnSave_Click();
                return (true);
            };
            crud.ValidateFunc = () =>
            {
                return (Validate());
            };
            crud.ExcelFunc = () =>
            {
                this.btnExcel_Click(null, null);
                return (true);
            };
            crud.SearchFunc = () =>
            {
                this.btnFind_Click(null, null);
                return (true);
            };
            crud.BrowseFunc = () =>
            {
                this.btnBrws_Click(null, null);
                return (true);
            };
            crud.InfoFunc = () =>
            {
                this.InfoClick();
                return (true);
            };
            // Cancel discards edits by making the fields read-only, clearing them and reloading
            // the first record, then re-enables the pager that Add and Edit disable.
            crud.CancelFunc = () =>
                {
                    EnableDisableControls(true);
                    ClearControls();
                    FillRecords("Normal");
                    ln_RecNo = 1;
                    myPager._CurrRec = 1;
                    myPager.IsEnabled = true;
                    // Focus is deferred through the dispatcher so it runs after the reload and the
                    // enable changes have been processed.
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                    {
                        ctxtBeneficiaryDPID.Focus();
                    });
                    return (true);
                };
        }
        #endregion

        #region "ClosingControls"

        /// <summary>
        /// Handles a double-click in the browse tab: reads that row's NRECORDNO, moves the pager to
        /// it and fetches it by number. A record number of 0 or less skips the fetch. The tab
        /// switch back to the form is queued on the dispatcher so it runs after the current input
        /// event completes.
        /// </summary>
        private void mBrowseBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            Int32 lnRecordNo = Convert.ToInt32(mBrowseBox.GridControl.GetCellValue(SelectedRecordNo, "NRECORDNO"));
            ln_RecNo = lnRecordNo;
            myPager.TxtTop.Text = Convert.ToString(lnRecordNo);
            myPager._CurrRec = lnRecordNo;
            if (lnRecordNo > 0) FetchingRecord(lnRecordNo, false, string.Empty, string.Empty);
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
                SelectedTabIndex = 0;
            }));
        }

        /// <summary>
        /// Opens the double-clicked export row in the form. It removes one subscription of itself
        /// first, so each subscription added in btnExcel_Click answers at most once.
        /// </summary>
        private void mExcelBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            mExcelBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mExcelBox_GridDoubleClickHandler);
            Int32 lnRecordNo = Convert.ToInt32(mExcelBox.GridControl.GetCellValue(SelectedRecordNo, "NRECORDNO"));
            ln_RecNo = lnRecordNo;
            FetchingRecord(lnRecordNo, false, string.Empty, string.Empty);
        }

        /// <summary>
        /// Keeps the segment popup shut while the form is read-only and lets it open otherwise;
        /// cbProductCategory and cbMarginExchange use the same rule below.
        /// </summary>
        private void cbSegmentSelection_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbSegmentSelection.IsReadOnly)
            {
                cbSegmentSelection.IsPopupOpen = false;
            }
            else
            {
                cbSegmentSelection.IsPopupOpen = true;
            }
        }

        private void cbProductCategory_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbProductCategory.IsReadOnly)
            {
                cbProductCategory.IsPopupOpen = false;
            }
            else
            {
                cbProductCategory.IsPopupOpen = true;
            }
        }

        private void cbMarginExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbMarginExchange.IsReadOnly)
            {
                cbMarginExchange.IsPopupOpen = false;
            }
            else
            {
                cbMarginExchange.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Pager navigation fetches by record number with SearchRecord false and no key values, so
        /// the server finds the row by its position.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo, false, string.Empty, string.Empty);
        }

        /// <summary>
        /// Space opens the segment popup; unlike the product combo below, it does not close an open
        /// popup.
        /// </summary>
        private void cbSegmentSelection_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cbSegmentSelection.ShowPopup();
            }
        }

        /// <summary>
        /// Space toggles the product popup: it closes it if open and opens it otherwise.
        /// </summary>
        private void cbProductCategory_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (cbProductCategory.IsPopupOpen)
                {
                    cbProductCategory.ClosePopup();
                }
                else
                {
                    cbProductCategory.ShowPopup();
                }
            }
        }

        private void cbMarginExchange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cbMarginExchange.ShowPopup();
            }
        }

        /// <summary>
        /// Disabling ComboBoxEdit Popups Opening when IsReadOnly.
        /// </summary>
        private void ComboPopupOpening(object sender, DevExpress.Xpf.Editors.OpenPopupEventArgs e)
        {
            // The exact type is compared, so a subclass of ComboBoxEdit will not match and its
            // popup will not be cancelled here.
            if (typeof(ComboBoxEdit) == sender.GetType())
            {
                if (((ComboBoxEdit)sender).IsReadOnly == true)
                {
                    ((ComboBoxEdit)sender).CancelPopup();
                }
            }
        }

        /// <summary>
        /// Removing the handler before adding it leaves exactly one subscription, because removing
        /// a delegate that is not attached has no effect.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        /// <summary>
        /// Runs when the search dialog finishes. On completion with a real row focused (list index
        /// 0 or more) it loads that beneficiary by its DP ID and DP code. The dialog is hidden and
        /// its DataContext cleared on every path, cancelled or not.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork == true)
            {
                Int32 lRowHandle = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.TableView.FocusedRowHandle));
                if (lRowHandle >= 0)
                {
                    GetBeneficiaryMaster loBenSearch = mSearchBox.GridControl.SelectedItem as GetBeneficiaryMaster;
                    // The pager is set to the chosen row's stored record number; the actual fetch
                    // uses the keys.
                    ln_RecNo = Convert.ToInt32(mSearchBox.GridControl.GetCellValue(mSearchBox.TableView.FocusedRowHandle, "NRECORDNO"));
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                    myPager._CurrRec = ln_RecNo.Value;
                    string lcBendpid = loBenSearch.CBENDPID.Trim();
                    string lcBendpcode = loBenSearch.CBENDPCODE.Trim();
                    // Record number 0 with SearchRecord true tells GetBeneficiaryMasterAsync to
                    // find the record by the trimmed key pair and not by position.
                    FetchingRecord(0, true, lcBendpid, lcBendpcode);
                }
            }
            mSearchBox.Hide();
            mSearchBox.DataContext = null;
            completedWork = false;
        }

        /// <summary>
        /// Builds the filter for the letter bar in the search dialog from the radio button's
        /// caption, then starts an async search. The fragment begins with "And", so it is appended
        /// to a condition built by the service. "Refresh" and "Confirm" set no filter and start no
        /// request.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            string lcWhere = string.Empty;
            SearchColumnGenerator();

            string IndexChar = ((RadioButton)sender).Content.ToString();
            switch (IndexChar)
            {
                case "Refresh":
                case "Confirm":
                    break;
                case "All":
                    lcWhere = string.Empty;
                    break;
                case "0-9":
                    // ASCII 65 to 90 is 'A' to 'Z', so this picks descriptions whose first
                    // character is outside the upper-case letters: "1st Account" (49) matches and
                    // "Apex" (65) does not. Lower-case and punctuation starts land here too.
                    lcWhere = "And (ascii(Substr(tblBenmaster.cDescription, 1, 1)) < 65 or ascii(Substr(tblBenmaster.cDescription, 1, 1)) > 90) Order By tblBenmaster.cDescription ";
                    break;
                default:
                    // Any other caption becomes a prefix LIKE, with single quotes doubled so a
                    // quote in the caption stays inside the SQL literal; "B" gives cDescription
                    // like 'B%'.
                    lcWhere = "And tblBenmaster.cDescription like '" + IndexChar.Replace("'", "''") + "%' Order By tblBenmaster.cDescription ";
                    break;
            }

            if (IndexChar != "Refresh" && IndexChar != "Confirm")
            {
                mClient.SearchBeneficiaryMasterCompleted += new EventHandler<SearchBeneficiaryMasterCompletedEventArgs>(mClient_SearchBeneficiaryMasterCompleted);
                mClient.SearchBeneficiaryMasterAsync(string.Empty, lcWhere, "Button");
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
        }
        #endregion

        #region "Grid Column Clicks"
        /// <summary>
        /// Company values are read on Loaded, so Assign run before the control is loaded would send
        /// empty firm and year strings.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }
        #endregion

        #region "Top Menu Clicks"

        /// <summary>
        /// Turns the required-field marker on or off for the six key inputs; Add turns it on, and
        /// an empty fetch result turns it off.
        /// </summary>
        private void IsRequiredControls(bool IsReq)
        {
            MyControlManager.SetIsRequired(ctxtBeneficiaryDPID, IsReq);
            MyControlManager.SetIsRequired(ctxtBeneficiaryCode, IsReq);
            MyControlManager.SetIsRequired(ctxtAccountDescription, IsReq);
            MyControlManager.SetIsRequired(cbMarginExchange, IsReq);
            MyControlManager.SetIsRequired(cbProductCategory, IsReq);
            MyControlManager.SetIsRequired(cbSegmentSelection, IsReq);
        }

        /// <summary>
        /// Add and Edit both request the exchange and product lists first; the form is opened for
        /// editing in mBenDetails_BeneficiaryMasterDetailsCompleted once those lists arrive.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            IsRequiredControls(true);
            cbProductCategory.IsEnabled = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.BeneficiaryMasterDetailsCompleted += new EventHandler<BeneficiaryMasterDetailsCompletedEventArgs>(mBenDetails_BeneficiaryMasterDetailsCompleted);
            mClient.BeneficiaryMasterDetailsAsync(null);
        }

        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            // A null DataContext means no record has been loaded into the form. The crud
            // transaction is committed so the toolbar leaves the action it had started.
            if (LayoutRoot.DataContext == null)
            {
                MessageHelper.Show("No Detail Found for Edit", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBeneficiaryCode.Focus();
            }
            else
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.BeneficiaryMasterDetailsCompleted += new EventHandler<BeneficiaryMasterDetailsCompletedEventArgs>(mBenDetails_BeneficiaryMasterDetailsCompleted);
                mClient.BeneficiaryMasterDetailsAsync(null);
            }
        }

        /// <summary>
        /// Delete sends the fields shown in the form, through Assign, with state "Deleted". Unlike
        /// Add and Edit, it does not first request the combo lists.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBeneficiaryCode.Focus();
            }
            else
            {
                EnableDisableControls(true);
                ctxtBeneficiaryCode.IsEnabled = true;
                ctxtBeneficiaryDPID.IsEnabled = true;
                lcbendpcode = ctxtBeneficiaryCode.Text;
                lcbendpid = ctxtBeneficiaryDPID.Text;

                // A blank description is sent as a single space, never as an empty string.
                lcdescription = ((ctxtAccountDescription.Text.Trim() == string.Empty) ? " " : ctxtAccountDescription.Text);
                lcmarginaccount = ((chkMarginAccount.IsChecked == true) ? "Y" : "N");
                lcsegment = cbSegmentSelection.Text;

                double inproductCode = 0;
                double regulat = (chkNBFCApproved.IsChecked == true ? 1 : 0);
                double nPledgeAC = (chkPledgeAC.IsChecked == true ? 1 : 0);
                // The account type is sent as the combo's SelectedIndex, so the first item is 0
                // and no selection is -1.
                double CMAC = cbAcType.SelectedIndex;

                lcmarginexchangecode = cbMarginExchange.DisplayText;

                var loClass = new Model.BeneficiaryMasterParam
                {
                    icfirmnumber = lcFirmumber,
                    icfinancialyear = lcFinancialYear,
                    icbendpcode = lcbendpcode,
                    icbendpid = lcbendpid,
                    icdescription = lcdescription,
                    icmarginaccount = lcmarginaccount,
                    icsegment = lcsegment,
                    inproductcode = inproductCode,
                    innbfcapprovedscrips = regulat,
                    icmarginexchangecode = lcmarginexchangecode,
                    inpledgeaccount = nPledgeAC,
                    incmaccount = CMAC,
                };

                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBeneficiaryDetailsCompleted += new EventHandler<GetBeneficiaryDetailsCompletedEventArgs>(mClient_GetBeneficiaryDetailsCompleted);
                // The result is handled by mClient_GetBeneficiaryDetailsCompleted, which shows the
                // outcome and, after a delete, reloads the first record.
                mClient.GetBeneficiaryDetailsAsync(Assign(), CurrCRUDState, null);
            }
        }

        /// <summary>
        /// Opens the modal search dialog. The RadioButtonChecked handler is removed and re-added so
        /// that repeated opens keep a single subscription.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBeneficiaryCode.Focus();
            }
            else
            {
                mSearchBox.Title = "Account Search";
                SearchColumnGenerator();
                mSearchBox.RadioButtonChecked -= new EventHandler(this.mSearchBox_RadioButtonChecked);
                mSearchBox.RadioButtonChecked += new EventHandler(this.mSearchBox_RadioButtonChecked);
                mSearchBox.ShowDialog();
            }
        }

        /// <summary>
        /// Builds a fresh browse grid, opens it and then fills it, either from the cached list or
        /// from a server call. The grid is only added as a tab when data arrives.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBeneficiaryCode.Focus();
            }
            else
            {
                IsLoading = true;
                mBrowseBox = new SearchBox();

                mBrowseBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mBrowseBox_GridDoubleClickHandler);
                GenerateBrowseWindow();
                mBrowseBox.Open(true);

                // Indexes 3, 6 and 8 are NMARGINACCOUNT, NNBFCAPPROVEDSCRIPS and NPLEDGEACCOUNT,
                // the "K" columns in GenerateBrowseWindow. Reordering the fields there changes
                // which columns these lines lock.
                mBrowseBox.GridControl.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                mBrowseBox.GridControl.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                mBrowseBox.GridControl.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                mBrowseBox.GridControl.ShowLoadingPanel = true;
                FillRecords("Browse");
            }
        }

        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Normal");
        }

        /// <summary>
        /// Collects the form values and sends them with the current CurrCRUDState; Validate has
        /// already run through crud.ValidateFunc. The callback decides what the form shows next
        /// from the same state.
        /// </summary>
        private void btnSave_Click()
        {
            lcbendpcode = ctxtBeneficiaryCode.Text;
            lcbendpid = ctxtBeneficiaryDPID.Text;

            lcdescription = ((ctxtAccountDescription.Text.Trim() == string.Empty) ? " " : ctxtAccountDescription.Text);
            lcmarginaccount = ((chkMarginAccount.IsChecked == true) ? "Y" : "N");
            lcsegment = cbSegmentSelection.Text;

            double inproductCode = 0;
            double regulat = (chkNBFCApproved.IsChecked == true ? 1 : 0);
            double nPledgeAC = (chkPledgeAC.IsChecked == true ? 1 : 0);
            double CMAC = cbAcType.SelectedIndex;

            lcmarginexchangecode = cbMarginExchange.DisplayText;

            var loClass = new Model.BeneficiaryMasterParam
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icbendpcode = lcbendpcode,
                icbendpid = lcbendpid,
                icdescription = lcdescription,
                icmarginaccount = lcmarginaccount,
                icsegment = lcsegment,
                inproductcode = inproductCode,
                innbfcapprovedscrips = regulat,
                icmarginexchangecode = lcmarginexchangecode,
                incmaccount = CMAC,
            };
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetBeneficiaryDetailsCompleted += new EventHandler<GetBeneficiaryDetailsCompletedEventArgs>(mClient_GetBeneficiaryDetailsCompleted);
            // The parameters sent come from Assign, which also resolves the product code from the
            // product combo.
            mClient.GetBeneficiaryDetailsAsync(Assign(), Convert.ToString(CurrCRUDState), null);
        }

        /// <summary>
        /// Exports loBenMaster through a temporary grid built with the text-valued columns of
        /// GenerateExcelWindow. The grid is closed once the export ends. Any exception is shown as
        /// a message, and the cursor reset inside the try is then skipped.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                if (loBenMaster != null && loBenMaster.Count > 0)
                {
                    mExcelBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mExcelBox_GridDoubleClickHandler);
                    GenerateExcelWindow();
                    mExcelBox.Open(true);
                    mExcelBox.GridControl.ItemsSource = loBenMaster;
                    if (mExcelBox.GridControl.VisibleRowCount > 0)
                    {
                        this.Cursor = Cursors.Wait;
                        // The report header takes the financial year from CurrentCompany at export
                        // time, not from the value cached in lcFinancialYear.
                        sRepHdr = "Beneficiary Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                        // Field names and colours are pipe-separated lists matched by position:
                        // CDESCRIPTION is drawn Cyan and CPRODUCTDESCRIPTION Yellow.
                        lcFieldname = "CDESCRIPTION|CPRODUCTDESCRIPTION|";
                        lcColorStyle = "Cyan|Yellow|";
                        lcStr = ExportToExcel.ExportDataGrid(mExcelBox.GridControl, "BeneficiaryAccounts", "BeneficiaryAccounts", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                        // A non-blank return string from ExportDataGrid is shown to the user as it
                        // stands.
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
                    mExcelBox.Close();
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel", "Excel");
                    return;
                }
            }
            catch (Exception dError)
            {
                MessageHelper.Show(dError.Message);
            }

        }

        /// <summary>
        /// Loads one record into the form: by position when SearchRecord is false, or by the DP ID
        /// and DP code pair when it is true. The user state "Fetching" routes the result to the
        /// form branch of mClient_GetBeneficiaryMasterCompleted. Fields are made read-only before
        /// the call goes out.
        /// </summary>
        public void FetchingRecord(Int32? nRecordNo, bool SearchRecord, string lcBendpid, string lcBendpcode)
        {
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBeneficiaryMasterCompleted += new EventHandler<GetBeneficiaryMasterCompletedEventArgs>(this.mClient_GetBeneficiaryMasterCompleted);
                mClient.GetBeneficiaryMasterAsync(nRecordNo, false, SearchRecord, lcBendpid, lcBendpcode, "View", "Fetching");
            }
            catch (Exception dError)
            {
                MessageHelper.Show("01~Error Description : " + dError.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Checks every validation rule under the whole control; on failure the errors are shown
        /// and false tells the crud toolbar to stop the save.
        /// </summary>
        private bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, new FrameworkElement[] { this }))
            {
                this.ShowValidationError();
                return false;
            }
            return true;
        }
        #endregion

        #region "Generation"
        /// <summary>
        /// Defines the browse grid's columns as parallel arrays that must stay the same length and
        /// order. The three flag columns hold numeric values and use type "K".
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mBrowseBox.SetTitle("Browse Beneficiary Master");
            mBrowseBox.SetFieldHeader(new string[] { "DP Id", "DP Code", "Beneficiary A/c Description", "Margin A/c", "Segment Selection", "Product Category", "NBFC Approved", "Margin Exchange", "Pledge A/c", "Account Type" });
            mBrowseBox.SetColumnWidth(new string[] { "90", "90", "250", "90", "90", "250", "120", "120", "90", "90" });
            mBrowseBox.SetFieldName(new string[] { "CBENDPID", "CBENDPCODE", "CDESCRIPTION", "NMARGINACCOUNT", "CSEGMENT", "CPRODUCTDESCRIPTION", "NNBFCAPPROVEDSCRIPS", "CODE", "NPLEDGEACCOUNT", "NCMACCOUNT" });
            mBrowseBox.SetDataType(new string[] { "C", "C", "C", "K", "C", "C", "K", "C", "K", "C" });
            mBrowseBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
        }

        /// <summary>
        /// The export grid uses the text versions of the flag fields (CMARGINACCOUNT,
        /// CNBFCAPPROVEDSCRIPS, CPLEDGEACCOUNT, CCMACCOUNT), and every column has type "C".
        /// </summary>
        private void GenerateExcelWindow()
        {
            mExcelBox.SetTitle("Browse Beneficiary Master");
            mExcelBox.SetFieldHeader(new string[] { "DP Id", "DP Code", "Beneficiary A/c Description", "Margin A/c", "Segment Selection", "Product Category", "NBFC Approved", "Margin Exchange", "Pledge A/c", "CM A/c" });
            mExcelBox.SetColumnWidth(new string[] { "90", "90", "250", "90", "90", "250", "90", "90", "90", "90" });
            mExcelBox.SetFieldName(new string[] { "CBENDPID", "CBENDPCODE", "CDESCRIPTION", "CMARGINACCOUNT", "CSEGMENT", "CPRODUCTDESCRIPTION", "CNBFCAPPROVEDSCRIPS", "CODE", "CPLEDGEACCOUNT", "CCMACCOUNT" });
            mExcelBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "C", "C", "C", "C" });
            mExcelBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
        }

        /// <summary>
        /// Rebuilds the search dialog's five columns from pipe-separated lists that must have
        /// matching counts. The Generate call on mBrowseBox takes mSearchBox's grid as its target,
        /// so mBrowseBox must not be null when this runs.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                FieldHeader = "DP ID|DP Code|Beneficiary A/c Description|Pledge A/c|Account Type";
                FieldName = "CBENDPID|CBENDPCODE|CDESCRIPTION|CPLEDGEACCOUNT|NCMACCOUNT";
                ColumnVisible = "Y|Y|Y|Y|Y";
                ColumnWidth = "90|90|250|90|90";
                DataType = "C|C|C|C|C";
                ColumnSummary = "C|C|C|C|C";
                mBrowseBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception dError)
            {
                MessageHelper.Show(dError.Message);
            }
        }
        #endregion

        #region "Helping Functions"

        /// <summary>
        /// True makes every input read-only and false makes them editable; despite the name, this
        /// controls IsReadOnly and not IsEnabled.
        /// </summary>
        public void EnableDisableControls(bool cStatus)
        {
            try
            {
                this.ctxtBeneficiaryDPID.IsReadOnly = cStatus;
                this.ctxtBeneficiaryCode.IsReadOnly = cStatus;
                this.ctxtAccountDescription.IsReadOnly = cStatus;
                this.ctxtAccountDescription.IsReadOnly = cStatus;
                this.chkMarginAccount.IsReadOnly = cStatus;
                this.cbSegmentSelection.IsReadOnly = cStatus;
                this.cbProductCategory.IsReadOnly = cStatus;
                this.cbMarginExchange.IsReadOnly = cStatus;
                this.chkNBFCApproved.IsReadOnly = cStatus;
                this.chkPledgeAC.IsReadOnly = cStatus;
                this.cbAcType.IsReadOnly = cStatus;
            }
            catch (Exception dError)
            {
                MessageHelper.Show("01~Error Description : " + dError.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Resets text boxes and check boxes and moves each combo to its first item; when a combo
        /// has no items yet, index 0 has nothing to select.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                this.ctxtBeneficiaryDPID.Text = string.Empty;
                this.ctxtBeneficiaryCode.Text = string.Empty;
                this.ctxtAccountDescription.Text = string.Empty;
                this.ctxtAccountDescription.Text = string.Empty;
                this.chkMarginAccount.IsChecked = false;
                this.cbSegmentSelection.SelectedIndex = 0;
                this.cbProductCategory.SelectedIndex = 0;
                this.chkNBFCApproved.IsChecked = false;
                this.cbMarginExchange.SelectedIndex = 0;
                this.chkPledgeAC.IsChecked = false;
                this.cbAcType.SelectedIndex = 0;
            }
            catch (Exception dError)
            {
                MessageHelper.Show("01~Error Description : " + dError.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds one message listing the empty key fields and cancels the crud transaction if any
        /// are empty. The DP ID check rejects whitespace, but the code check only rejects null or
        /// "", so a code of "  " passes.
        /// </summary>
        public bool ValidateControls()
        {
            bool nflag = false;
            lo_MsgStr = string.Empty;
            nflag = true;
            if (string.IsNullOrWhiteSpace(ctxtBeneficiaryDPID.Text))
            {
                lo_MsgStr = "Beneficiary DP ID cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtBeneficiaryCode.Text == null || ctxtBeneficiaryCode.Text == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Beneficiary DP Code cannot be Left Empty" + Environment.NewLine;
            }
            if (lo_MsgStr != string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show(lo_MsgStr);
                nflag = false;
            }
            else
            {
                nflag = true;
            }
            return nflag;
        }

        /// <summary>
        /// Reads the form into the service parameter object and refreshes the lc* fields as it
        /// goes. Flags become "Y"/"N" or 1/0, and the product code is found by matching the combo's
        /// display text against its item list. The firm number and year come from
        /// UserControl_Loaded.
        /// </summary>
        private BeneficiaryMasterParam Assign()
        {
            lcbendpcode = ctxtBeneficiaryCode.Text;
            lcbendpid = ctxtBeneficiaryDPID.Text;

            lcdescription = ((ctxtAccountDescription.Text.Trim() == string.Empty) ? " " : ctxtAccountDescription.Text);
            lcmarginaccount = ((chkMarginAccount.IsChecked == true) ? "Y" : "N");
            lcsegment = cbSegmentSelection.Text;

            double regulat = (chkNBFCApproved.IsChecked == true ? 1 : 0);
            lcmarginexchangecode = cbMarginExchange.DisplayText;
            double nPledgeAC = (chkPledgeAC.IsChecked == true ? 1 : 0);
            double CMAC = cbAcType.SelectedIndex;

            double inproductCode = 0;
            // Delete skips the product lookup and sends code 0, since the delete path never
            // requests the product list. The cast below needs ItemsSource to hold the
            // List<GetProductMaster> set by the details callback.
            if (CurrCRUDState != "Deleted")
            {
                loSelectedProd = (List<GetProductMaster>)cbProductCategory.ItemsSource;
                // Match is by trimmed description; when nothing matches, loLocate is null and the
                // code stays 0.
                loLocate = loSelectedProd.Where(i => i.CPRODUCTDESCRIPTION.Trim() == cbProductCategory.DisplayText.Trim()).FirstOrDefault();
                inproductCode = 0;
                if (loLocate != null)
                    inproductCode = loLocate.NPRODUCTCODE;
            }

            var loClass_Det = new BeneficiaryMasterParam
                {
                    icfirmnumber = lcFirmumber,
                    icfinancialyear = lcFinancialYear,
                    icbendpcode = lcbendpcode,
                    icbendpid = lcbendpid,
                    icdescription = lcdescription,
                    icmarginaccount = lcmarginaccount,
                    icsegment = lcsegment,
                    inproductcode = inproductCode,
                    innbfcapprovedscrips = regulat,
                    icmarginexchangecode = lcmarginexchangecode,
                    inpledgeaccount = nPledgeAC,
                    incmaccount = CMAC,
                };
            return loClass_Det;
        }
        #endregion

        #region "Other Functions"

        /// <summary>
        /// Loads records for the mode given as cCalledFor. For "Browse" and "Excel", a cached
        /// loBenMaster with more than one row is bound to the grid straight away with no server
        /// call; otherwise the server is queried. cCalledFor is also passed as the call's user
        /// state, which tells the completion handler where the rows go. Any exception, including
        /// one from a null cache, is shown as a message.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Every call first records an option-history entry naming the mode, for example
                // "Beneficiary A/c Master - Browse Click".
                mOptionHistory.OptionHistoryAsync("Master - General Master I", "Beneficiary A/c Master - " + cCalledFor + " Click", 51, null);

                lcSql = string.Empty;
                bool Condition = false;
                bool cStatus = false;
                lcBendpid = string.Empty;
                lcBendcode = string.Empty;

                IsLoading = true;
                EnableDisableControls(true);
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // The cache is reused only when it holds at least two rows. A list of one row
                    // or none, such as the form's own fetch may leave, triggers a new request with
                    // Condition set to true.
                    if (loBenMaster.Count > 1)
                    {
                        IsLoading = false;
                        if (cCalledFor == "Browse")
                        {
                            IsLoading = false;
                            mBrowseBox.GridControl.ShowLoadingPanel = false;
                            mBrowseBox.GridControl.ItemsSource = loBenMaster;
                            mBrowseBox.GridView.ReportCode = "382";
                            if (!this.ContainsTab(string.Format("{0}-Browse Window", this.TitleHint)))
                                this.AddTabItem(mBrowseBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                        }
                        else if (cCalledFor == "Excel")
                        {
                            mExcelBox.GridControl.ShowLoadingPanel = false;
                            mExcelBox.GridControl.ItemsSource = loBenMaster;
                        }
                        return;
                    }
                    else
                    {
                        if (cCalledFor == "Browse")
                        {
                            mBrowseBox.GridControl.ShowLoadingPanel = true;
                        }
                        else if (cCalledFor == "Excel")
                        {
                            mExcelBox.GridControl.ShowLoadingPanel = true;
                        }
                        Condition = true;
                    }
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    Condition = true;
                }

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBeneficiaryMasterCompleted += new EventHandler<GetBeneficiaryMasterCompletedEventArgs>(this.mClient_GetBeneficiaryMasterCompleted);
                // No record number and no key values: the service is asked for the list selected
                // by Condition and the mode.
                mClient.GetBeneficiaryMasterAsync(default(int?), Condition, cStatus, lcBendpid, lcBendcode, cCalledFor, cCalledFor);

            }
            catch (Exception dError)
            {
                MessageHelper.Show("01~Error Description : " + dError.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the shortcut help grid that InfoClick shows. Only the Add, Edit and Delete rows
        /// carry a fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "BENMASTERADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "BENMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "BENMASTERDEL" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        #endregion

        #region "Call Back Events"

        /// <summary>
        /// Handles the result of an insert, update or delete. An error re-enables the pager and
        /// cancels the crud transaction. On success, the message and caption are built from
        /// CurrCRUDState, for example "Record Updated Successfully" with caption "Update".
        /// </summary>
        private void mClient_GetBeneficiaryDetailsCompleted(object sender, GetBeneficiaryDetailsCompletedEventArgs e)
        {
            mClient.GetBeneficiaryDetailsCompleted -= new EventHandler<GetBeneficiaryDetailsCompletedEventArgs>(mClient_GetBeneficiaryDetailsCompleted);
            if (e.Error != null)
            {
                IsLoading = false;
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
            }
            else
            {
                IsLoading = false;
                ErrorWindow.Result Result = (MessageHelper.Show("Record " + CurrCRUDState + " Successfully", CurrCRUDState == "Updated" ? "Update" : CurrCRUDState == "Inserted" ? "Insert" : "Delete", MsgBoxBtnType.Ok));
                if (Result == ErrorWindow.Result.Btn1 && CurrCRUDState == "Inserted")
                {
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                    {
                        ctxtBeneficiaryDPID.Focus();
                    });
                }
                EnableDisableControls(true);
                ctxtBeneficiaryCode.IsEnabled = true;
                ctxtBeneficiaryDPID.IsEnabled = true;
                myPager.IsEnabled = true;
                // After an insert the form is cleared and made editable again, with exchange and
                // product at index 0 and segment "A", ready for the next entry. An update falls
                // through with the fields read-only and the pager enabled.
                if (CurrCRUDState == "Inserted")
                {
                    ClearControls();
                    myPager.IsEnabled = false;
                    crud.CancelTransaction();
                    EnableDisableControls(false);
                    cbMarginExchange.SelectedIndex = 0;
                    cbProductCategory.SelectedIndex = 0;
                    ctxtBeneficiaryCode.IsEnabled = true;
                    ctxtBeneficiaryDPID.IsEnabled = true;
                    cbSegmentSelection.Text = "A";
                    ctxtBeneficiaryDPID.Focus();
                }
                else if (CurrCRUDState == "Deleted")
                {
                    crud.CancelTransaction();
                    ClearControls();
                    ln_RecNo = 1;
                    FillRecords("Normal");
                    EnableDisableControls(true);
                    ctxtBeneficiaryCode.IsEnabled = true;
                    ctxtBeneficiaryDPID.IsEnabled = true;
                    crud.CancelTransaction();
                    Helper.RoleButton(crud, RolesDet);
                }
            }
        }

        /// <summary>
        /// Fills the search dialog with the first list in the decompressed container. The loading
        /// panel is hidden only when decompression succeeds, and an empty list clears the grid and
        /// shows "No Data Found".
        /// </summary>
        private void mClient_SearchBeneficiaryMasterCompleted(object sender, SearchBeneficiaryMasterCompletedEventArgs e)
        {
            mClient.SearchBeneficiaryMasterCompleted -= new EventHandler<SearchBeneficiaryMasterCompletedEventArgs>(this.mClient_SearchBeneficiaryMasterCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out mListContainer, true, string.Empty))
            {
                ListSearchComp = DeCompressor.Execute<List<GetBeneficiaryMaster>>(mListContainer[0].ListItem, "");
                mSearchBox.Columns.Clear();
                SearchColumnGenerator();
                if (ListSearchComp.Count > 0)
                {
                    mSearchBox.ItemsSource = ListSearchComp;
                }
                else
                {
                    mSearchBox.ItemsSource = null;
                    MessageHelper.Show("No Data Found", "Data");
                }
                mSearchBox.GridControl.ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// Runs after Add or Edit requested the combo lists: container 0 holds exchanges and
        /// container 1 holds products. It binds the combos, builds the segment list (C, D, A) and
        /// then opens the form for editing according to CurrCRUDState.
        /// </summary>
        private void mBenDetails_BeneficiaryMasterDetailsCompleted(object sender, BeneficiaryMasterDetailsCompletedEventArgs e)
        {

            mClient.BeneficiaryMasterDetailsCompleted -= new EventHandler<BeneficiaryMasterDetailsCompletedEventArgs>(mBenDetails_BeneficiaryMasterDetailsCompleted);
            try
            {
                if (e.Error != null)
                {
                    MessageHelper.Show(e.Error);
                    myPager.IsEnabled = true;
                    crud.CancelTransaction();
                }
                else
                {
                    int i = 0;
                    mListContainer = null;
                    if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out mListContainer, true, string.Empty))
                    {
                        ListExchangeMst = DeCompressor.Execute<List<getExchangemaster>>(mListContainer[0].ListItem, "");
                        cbMarginExchange.ItemsSource = ListExchangeMst;
                        ListProductMst = DeCompressor.Execute<List<GetProductMaster>>(mListContainer[1].ListItem, "");
                        cbProductCategory.ItemsSource = ListProductMst;
                        // The default product is the first whose description, padded to 11
                        // characters and cut to 11, equals "DEFAULT PRO". "DEFAULT PRODUCT"
                        // matches, while "DEF" becomes "DEF" followed by eight spaces and does
                        // not. With no match, IndexOf(null) returns -1 and the insert leaves the
                        // product combo unselected.
                        loLocate = ListProductMst.Where(i1 => i1.CPRODUCTDESCRIPTION.PadRight(11).Substring(0, 11) == "DEFAULT PRO").FirstOrDefault();
                        i = ListProductMst.IndexOf(loLocate);
                    }
                    cbMarginExchange.ValueMember = "CODE";
                    cbMarginExchange.DisplayMember = "CODE";

                    cbProductCategory.ValueMember = "CPRODUCTDESCRIPTION";
                    cbProductCategory.DisplayMember = "CPRODUCTDESCRIPTION";

                    loSegment = new List<BenSegmentSelection>();
                    loSegment.Add(new BenSegmentSelection { CSEGMENT = "C" });
                    loSegment.Add(new BenSegmentSelection { CSEGMENT = "D" });
                    loSegment.Add(new BenSegmentSelection { CSEGMENT = "A" });

                    cbSegmentSelection.ItemsSource = loSegment;
                    cbSegmentSelection.ValueMember = "CSEGMENT";
                    cbSegmentSelection.DisplayMember = "CSEGMENT";

                    // Insert clears the form, selects the default product and segment "A", and
                    // keeps the pager off until the save or cancel completes.
                    if (CurrCRUDState == "Inserted")
                    {
                        ClearControls();
                        myPager.IsEnabled = false;
                        EnableDisableControls(false);
                        cbMarginExchange.SelectedIndex = 0;
                        cbProductCategory.SelectedIndex = i;
                        ctxtBeneficiaryCode.IsEnabled = true;
                        ctxtBeneficiaryDPID.IsEnabled = true;
                        cbSegmentSelection.Text = "A";
                        ctxtBeneficiaryDPID.Focus();
                    }
                    else if (CurrCRUDState == "Updated")
                    {
                        myPager.IsEnabled = false;
                        EnableDisableControls(false);
                        ctxtBeneficiaryCode.IsEnabled = false;
                        ctxtBeneficiaryDPID.IsEnabled = false;
                        cbProductCategory.IsEnabled = false;
                        ctxtAccountDescription.Focus();
                    }
                }
            }
            catch (Exception dError)
            {
                MessageHelper.Show(dError.Message);
            }
        }

        /// <summary>
        /// Handles every master fetch, routed by the user state: "Browse" and "Excel" fill their
        /// grids, and any other state loads the first row into the form. The row count overwrites
        /// ln_MaxRecNo only when rows come back, and the pager is rebuilt only for "Normal".
        /// Whatever the outcome, loading ends, and either the browse or the export grid's loading
        /// panel is hidden.
        /// </summary>
        private void mClient_GetBeneficiaryMasterCompleted(object sender, GetBeneficiaryMasterCompletedEventArgs e)
        {
            mClient.GetBeneficiaryMasterCompleted -= new EventHandler<GetBeneficiaryMasterCompletedEventArgs>(mClient_GetBeneficiaryMasterCompleted);

            string lcCalledFor = e.UserState.ToString();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out loBenMaster, true, string.Empty))
            {
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);
                if (loBenMaster.Count > 0) ln_MaxRecNo = e.vCount;
                if (lcCalledFor == "Normal") myPager.InitializePager(ln_MaxRecNo);
                if (e.UserState.Equals("Browse"))
                {
                    if (loBenMaster.Count > 0)
                    {
                        IsLoading = false;
                        mBrowseBox.GridControl.ItemsSource = loBenMaster;
                        mBrowseBox.GridView.ReportCode = "382";
                        if (!this.ContainsTab(string.Format("{0}-Browse Window", this.TitleHint)))
                            this.AddTabItem(mBrowseBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                    }
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mExcelBox.GridControl.ItemsSource = loBenMaster;
                }
                else
                {
                    if (loBenMaster.Count() > 0)
                    {
                        LayoutRoot.DataContext = loBenMaster[0];
                        // Numeric flags map to check boxes by the value 1, and the margin flag by
                        // "Y"; any other value leaves the box unchecked.
                        chkNBFCApproved.IsChecked = loBenMaster[0].NNBFCAPPROVEDSCRIPS == 1 ? true : false;
                        chkMarginAccount.IsChecked = loBenMaster[0].CMARGINACCOUNT == "Y" ? true : false;
                        chkPledgeAC.IsChecked = loBenMaster[0].NPLEDGEACCOUNT == 1 ? true : false;
                        cbAcType.Text = Convert.ToString(loBenMaster[0].NCMACCOUNT);
                    }
                    else
                    {
                        // An empty result leaves DataContext as it was, so Edit, Delete, Find and
                        // Browse still see whatever record was loaded before.
                        IsRequiredControls(false);
                        cbSegmentSelection.Text = string.Empty;
                    }
                }
            }
            IsLoading = false;
            if (e.UserState.Equals("Browse"))
                mBrowseBox.GridControl.ShowLoadingPanel = false;
            else
                mExcelBox.GridControl.ShowLoadingPanel = false;
        }
        #endregion

        #region "IBaseControl"

        public string GetTitle()
        {
            return "Beneficiary A/c Master";
        }

        public Control DefaultFocusableControl
        {
            get { return ctxtBeneficiaryDPID; }
        }

        /// <summary>
        /// Aborts any pending call, detaches every handler this file attached and drops all
        /// references, including the named controls, so the instance cannot be used after this
        /// runs.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.BeneficiaryMasterDetailsCompleted -= new EventHandler<BeneficiaryMasterDetailsCompletedEventArgs>(mBenDetails_BeneficiaryMasterDetailsCompleted);
                mClient.SearchBeneficiaryMasterCompleted -= new EventHandler<SearchBeneficiaryMasterCompletedEventArgs>(mClient_SearchBeneficiaryMasterCompleted);
                mClient.GetBeneficiaryDetailsCompleted -= new EventHandler<GetBeneficiaryDetailsCompletedEventArgs>(mClient_GetBeneficiaryDetailsCompleted);
                mClient.GetBeneficiaryMasterCompleted -= new EventHandler<GetBeneficiaryMasterCompletedEventArgs>(mClient_GetBeneficiaryMasterCompleted);
                mClient = null;
            }
            if (mExcelBox != null)
            {
                mExcelBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mExcelBox_GridDoubleClickHandler);
                mExcelBox = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.RadioButtonChecked -= new EventHandler(this.mSearchBox_RadioButtonChecked);
                mSearchBox = null;
            }

            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            cbSegmentSelection.PopupOpened -= cbSegmentSelection_PopupOpened;
            cbProductCategory.PopupOpening -= ComboPopupOpening;
            cbProductCategory.KeyDown -= cbProductCategory_KeyDown;
            cbProductCategory.PopupOpened -= cbProductCategory_PopupOpened;
            cbMarginExchange.PopupOpening -= ComboPopupOpening;
            cbMarginExchange.PopupOpened -= cbMarginExchange_PopupOpened;
            this.Loaded -= UserControl_Loaded;

            loBenMaster = null;
            RolesDet = null;
            lstShortcutInfo = null;
            loSelectedProd = null;
            loLocate = null;
            mListContainer = null;
            ListSearchComp = null;
            ListExchangeMst = null;
            ListProductMst = null;
            loSegment = null;

            ln_MaxRecNo = 0;
            ln_RecNo = 0;
            lcFirmumber = lcFinancialYear = null;
            CurrCRUDState = null;
            lcbendpcode = lcbendpid = lcdescription = null;
            lcmarginaccount = lcsegment = lcmarginexchangecode = null;
            sRepHdr = lcFieldname = lcColorStyle = lcStr = null;
            FieldHeader = FieldName = ColumnVisible = ColumnWidth = DataType = ColumnSummary = null;
            lo_MsgStr = lcSql = lcBendpid = lcBendcode = null;

            mBrowseBox = null;
            _CurrCRUDControl = null;
            // Resetting _contentLoaded lets InitializeComponent load the XAML again if it is
            // called on this instance.
            _contentLoaded = false;

            cbMarginExchange = null;
            cbProductCategory = null;
            cbSegmentSelection = null;
            chkMarginAccount = null;
            chkNBFCApproved = null;
            chkPledgeAC = null;
            cbAcType = null;
            crud = null;
            ctxtAccountDescription = null;
            ctxtBeneficiaryCode = null;
            ctxtBeneficiaryDPID = null;
            GroupBox1 = null;
            LayoutRoot = null;
            lytBtns = null;
            myPager = null;
        }

        #endregion

        /// <summary>
        /// Item type for the segment combo; CSEGMENT serves as both its value member and its
        /// display member.
        /// </summary>
        public class BenSegmentSelection
        {
            public string CSEGMENT { get; set; }
        }
    }
}

#pragma warning restore 1591
