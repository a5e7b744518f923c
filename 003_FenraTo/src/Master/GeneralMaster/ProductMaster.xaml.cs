/*
 * Drives a WPF maintenance screen for product records: a CRUD toolbar calls the button handlers,
 * which read and write the form fields and talk to a master service through asynchronous calls.
 * Every load goes through FillData, which passes a state string ("Normal", "GetRecord", "Search",
 * "Browse" or "Excel") as the call's user state. mClient_GetFullProductMasterCompleted uses that
 * string to decide whether the result feeds the form and pager, the search lookup, or the browse
 * and Excel grid. Saves and deletes go through SetProductMasterAsync, and
 * mClient_SetProductMasterCompleted picks its follow-up from CurrCRUDState, which each toolbar
 * action sets before calling its handler. A separate roles call enables toolbar buttons, and
 * Dispose aborts both service clients and detaches their handlers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using TalteTra;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;

namespace FenraTo.Master.GeneralMaster
{
    public partial class ProductMaster : BaseControl, IBaseControl
    {

        #region DEFINED

        /// <summary>
        /// Row number of the record shown, kept in step with the pager; for Search and Browse
        /// results it also picks the row to preselect (see SelectedVal in the fetch completion).
        /// </summary>
        private int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count reported by the last "Normal" load; btnExcel_Click refuses to export
        /// while it is zero or less.
        /// </summary>
        private int MaxRecordNumber = 0;
        /// <summary>
        /// Last toolbar action ("Inserted", "Updated", "Deleted", "Excel", "Search" or "Browse").
        /// Save builds USERACTION from its first letter, IsReadOnlyControls locks key fields on
        /// "Updated", and the save completion handler branches on it. It stays empty until the
        /// first toolbar action sets it.
        /// </summary>
        private String CurrCRUDState = String.Empty;

        private String lcSql = String.Empty;

        /// <summary>
        /// Fixed option lists bound to the segment and product-type combo boxes; rows loaded from
        /// the service are matched to them by their Str1 text.
        /// </summary>
        List<tblld> listPrdctSeg = new List<tblld>();
        List<tblld> listPrdctType = new List<tblld>();

        /// <summary>
        /// Browse and export window; a new instance replaces it on every Browse or Excel action.
        /// </summary>
        SearchBox lo_BrwsGrid = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        /// <summary>
        /// vProductParam holds the record last sent for saving; Temp holds the row picked in the
        /// browse grid and becomes the form's DataContext.
        /// </summary>
        GetProductMaster vProductParam = null;
        GetProductMaster Temp = null;

        /// <summary>
        /// FillData, btnSave_Click and btnDelete_Click each replace mClient with a new client, and
        /// the completion handlers detach from whichever instance the field holds when they run.
        /// </summary>
        MasterServiceClient mClient = null;
        AddonServiceClient _ProxyAddon = null;

        #endregion

        #region CONSTRUCTOR

        public ProductMaster()
        {
            // Only one instance of this screen is allowed. InitializeComponent must run before the
            // role and CRUD setup because both touch named controls.
            this.AllowMultipleInstance = false;
            this.InitializeComponent();
            RolesFlipInitalized();
            CrudCall();
        }

        /// <summary>
        /// Connects each toolbar action to its handler, setting CurrCRUDState first so the handler
        /// and the later completion know which action is in progress, then fills the combo lists
        /// and starts the first load.
        /// </summary>
        void CrudCall()
        {
            this._CurrCRUDControl = this.crud;
            this.crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted"; btnAdd_Click(null, null);
                return true;
            };
            this.crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated"; btnEdit_Click(null, null);
                return true;
            };
            this.crud.DeleteFunc = () =>
             {
                 CurrCRUDState = "Deleted";
                 btnDelete_Click(null, null);
                 return true;
             };
            this.crud.ExcelFunc = () =>
            {
                CurrCRUDState = "Excel";
                btnExcel_Click(null, null);
                return true;
            };
            this.crud.SearchFunc = () =>
            {
                CurrCRUDState = "Search";
                btnFind_Click(null, null);
                return true;
            };
            this.crud.BrowseFunc = () =>
            {
                CurrCRUDState = "Browse";
                btnBrws_Click(null, null);
                return true;
            };
            // Save leaves CurrCRUDState as the Add or Edit that preceded it, so the completion
            // handler can tell an insert from an update.
            this.crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };
            this.crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel discards edits by clearing the form and reloading in "Normal" mode, which
            // also refreshes the record count and pager.
            this.crud.CancelFunc = () =>
            {
                ClearControls();
                FillData(null, false, "", "Normal", true);
                return true;
            };


            // IsLoading is cleared again by mClient_GetFullProductMasterCompleted. FillProduct
            // runs before FillData so the combos already have items when the record arrives.
            this.IsLoading = true;
            FillProduct();
            FillData(null, false, "", "Normal", true);
        }
        /// <summary>
        /// Asks the addon service which of the add, edit and delete permissions the user holds. The
        /// three codes match the STr4 values in ShortCutBind, and the completion handler applies
        /// the answer to the toolbar buttons.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
            this.IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += _ProxyAddon_CommonRolesDetailsCompleted;
            _ProxyAddon.CommonRolesDetailsAsync("PRODUCTMASTERADD", "PRODUCTMASTEREDIT", "PRODUCTMASTERDEL", null);
        }
        /// <summary>
        /// Builds the rows of the shortcut help grid shown by InfoClick; only the Add, Edit and
        /// Delete rows carry a permission code.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "PRODUCTMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "PRODUCTMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "PRODUCTMASTERDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        /// <summary>
        /// Appends three options to each combo list and selects the first. It appends rather than
        /// replaces, so calling it a second time would duplicate every entry.
        /// </summary>
        void FillProduct()
        {
            listPrdctSeg.Add(new tblld { Str1 = "CASH SEGMENT" });
            listPrdctSeg.Add(new tblld { Str1 = "DERIVATIVES SEGMENT" });
            listPrdctSeg.Add(new tblld { Str1 = "BOTH SEGMENT" });
            cboPrdctApcbl.ItemsSource = listPrdctSeg;
            cboPrdctApcbl.SelectedIndex = 0;

            listPrdctType.Add(new tblld { Str1 = "NORMAL" });
            listPrdctType.Add(new tblld { Str1 = "SEBI MTF" });
            listPrdctType.Add(new tblld { Str1 = "T+5" });
            cboPrdctType.ItemsSource = listPrdctType;
            cboPrdctType.SelectedIndex = 0;
        }

        #endregion

        #region Get Details Functions

        /// <summary>
        /// Starts an asynchronous fetch of product records. cRecordNumber picks a single row and
        /// cAllRecords asks for every row. cUserState is sent both as a parameter and as the call's
        /// user state, so the completion handler can route the result. In "Search" mode the product
        /// code text box is swapped for the lookup; in every other mode the text box is shown. The
        /// fields are locked read-only until the user chooses Add or Edit again.
        /// </summary>
        void FillData(int? cRecordNumber, Boolean cAllRecords, String cFamilyCode, String cUserState, bool IsLoadCountry = false)
        {
            if (cUserState == "Search")
            {
                txtPrdctCode.Visibility = Visibility.Hidden;
                lkpPrdctCode.Visibility = Visibility.Visible;
            }
            else
            {
                txtPrdctCode.Visibility = Visibility.Visible;
                lkpPrdctCode.Visibility = Visibility.Hidden;
            }

            lcSql = String.Empty;
            this.IsLoading = true;
            IsReadOnlyControls(true);

            // A fresh client is made for each call, and its completion handler unsubscribes itself
            // when the result arrives.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetFullProductMasterCompleted += new EventHandler<GetFullProductMasterCompletedEventArgs>(mClient_GetFullProductMasterCompleted);
            mClient.GetFullProductMasterAsync(cRecordNumber, cAllRecords, cFamilyCode, cUserState, cUserState);
        }

        #endregion

        #region Validate Before Insert

        /// <summary>
        /// Returns false and shows the validation message when any required control fails, for
        /// example an empty code or description after Add or Edit has marked them required.
        /// </summary>
        Boolean Validate()
        {
            if (!MyValidationHelper.IsValid(this, this))
            {
                base.ShowValidationError();
                return false;
            }
            return true;
        }

        #endregion

        #region Button Events

        /// <summary>
        /// Only sets ShowShortcutKeyInfo; the grid it reveals was filled by ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Marks the code and description as required so Validate rejects a save that leaves either
        /// one empty.
        /// </summary>
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            MyControlManager.SetIsRequired(txtPrdctCode, true);
            MyControlManager.SetIsRequired(txtDesc, true);
            btnClick();
        }
        /// <summary>
        /// Resets the form to a blank, editable new record. The numeric fields start at "0" so the
        /// conversions in btnSave_Click get a number. Focus is queued through the Dispatcher so it
        /// runs after the current input handling finishes. The insert completion also calls this to
        /// prepare the next entry.
        /// </summary>
        private void btnClick()
        {
            ClearControls();
            IsReadOnlyControls(false);
            txtFTPrdctCd.Text = "0";
            txtTrdSffx.Text = "0";
            txtvalteTo.Text = "0";
            txtAsanPrfl.Text = "0";
            txtAsanCodeSffx.Text = "0";
            chkAsanDrBal.IsChecked = false;
            Dispatcher.BeginInvoke(new Action(() => { txtPrdctCode.Focus(); }));
        }
        /// <summary>
        /// Editing needs a loaded record, judged by a non-blank product code. An open search popup
        /// is closed first. Focus goes to the description because IsReadOnlyControls keeps the code
        /// locked in "Updated" state.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (String.IsNullOrWhiteSpace(txtPrdctCode.Text))
            {
                MessageHelper.Show("No Record To Edit .", "Edit Record", MsgBoxBtnType.Ok);
            }
            else
            {
                MyControlManager.SetIsRequired(txtPrdctCode, true);
                MyControlManager.SetIsRequired(txtDesc, true);
                if (lkpPrdctCode.IsPopupOpen)
                {
                    lkpPrdctCode.ClosePopup();
                }
                IsReadOnlyControls(false);
                Dispatcher.BeginInvoke(new Action(() => { txtDesc.Focus(); }));
            }
        }
        /// <summary>
        /// Deletes by firm, financial year and product code only. The service gets "Delete" as its
        /// last argument, while CurrCRUDState still reads "Deleted" for the completion handler.
        /// </summary>
        void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (String.IsNullOrWhiteSpace(txtPrdctCode.Text))
            {
                MessageHelper.Show("Product Master Does Not Contain Any Records For Deletion.", "Delete Record", MsgBoxBtnType.Ok);
            }
            else
            {
                GetProductMaster DeleteParam = new GetProductMaster
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CFINANCIALYEAR = CurrentCompany.FinancialYear,
                    NPRODUCTCODE = Convert.ToInt32(txtPrdctCode.Text)
                };
                mClient = ServiceFactory.CreateMasterClient();
                this.IsLoading = true;
                mClient.SetProductMasterAsync(DeleteParam, CurrCRUDState, "Delete");
                mClient.SetProductMasterCompleted += new EventHandler<SetProductMasterCompletedEventArgs>(mClient_SetProductMasterCompleted);
            }
        }
        /// <summary>
        /// Pager navigation loads just the row at the new index in "GetRecord" mode. The completion
        /// handler then only fills the form and leaves the pager count as it is.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            FillData(CurrentRecordNumber, false, "", "GetRecord");
        }
        /// <summary>
        /// Search drops the required flags so blank fields do not block it, then asks for all
        /// records. The lookup's ItemsSource is cleared now and refilled with the rows when the
        /// asynchronous result arrives.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            MyControlManager.SetIsRequired(txtPrdctCode, false);
            MyControlManager.SetIsRequired(txtDesc, false);
            FillData(null, true, "", "Search");
            lkpPrdctCode.ItemsSource = null;
            Dispatcher.BeginInvoke(new Action(() => { lkpPrdctCode.Focus(); }));
        }
        /// <summary>
        /// The browse window opens with its loading panel showing; the "Browse" completion fills
        /// the grid, hides the panel and adds it as a tab. The double-click handler is attached
        /// before the window opens, so picking a row loads that record into the form.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            lo_BrwsGrid = new SearchBox();
            lo_BrwsGrid.GridDoubleClickHandler += new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
            GenerateBrowseWindow();
            lo_BrwsGrid.Open(true);
            lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
            FillData(null, true, "", "Browse");
        }
        /// <summary>
        /// Reloads in "Normal" mode, which also refreshes the record count and pager.
        /// </summary>
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillData(null, false, "", "Normal");
        }
        /// <summary>
        /// Validates the form, then requires a numeric product code; on either failure the toolbar
        /// transaction is cancelled so the toolbar leaves save mode.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            Int32 lnPrdctCode;
            if (!Validate()) { this.crud.CancelTransaction(); return; }
            if (!Int32.TryParse(txtPrdctCode.Text, out lnPrdctCode))
            {
                MessageHelper.Show("Product Code must be numeric.", "Product Code", MsgBoxBtnType.Ok);
                this.crud.CancelTransaction();
                return;
            }
            // Blank numeric boxes are sent as 0 and a blank FT code as a single space. The
            // checkbox becomes 1 when checked and 0 otherwise. USERACTION is the first letter of
            // CurrCRUDState, so "Inserted" gives "I" and "Updated" gives "U".
            vProductParam = new GetProductMaster
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CFINANCIALYEAR = CurrentCompany.FinancialYear,
                    NPRODUCTCODE = lnPrdctCode,
                    CSEGMENT = cboPrdctApcbl.Text,
                    CPRODUCTDESCRIPTION = txtDesc.Text,
                    CPRODTYPE = cboPrdctType.Text,
                    CFTFRONTENDPRODCODE = String.IsNullOrWhiteSpace(txtFTPrdctCd.Text) ? " " : txtFTPrdctCd.Text,
                    CASIANPROFILE = txtAsanPrfl.Text,
                    NASIANSUFFIX = Convert.ToInt32(String.IsNullOrWhiteSpace(txtAsanCodeSffx.Text) ? "0" : txtAsanCodeSffx.Text),
                    NASIANDRBALANCE = Convert.ToInt32(chkAsanDrBal.IsChecked == true ? "1" : "0"),
                    CTRADESUFFIX = txtTrdSffx.Text,
                    NEQUATEFRONTENDCODE = Convert.ToInt32(String.IsNullOrWhiteSpace(txtvalteTo.Text) ? "0" : txtvalteTo.Text),
                    USERACTION = CurrCRUDState.Substring(0, 1)
                };
            this.IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.SetProductMasterCompleted += new EventHandler<SetProductMasterCompletedEventArgs>(mClient_SetProductMasterCompleted);
            // CurrCRUDState is passed both as the operation and as the call's user state.
            mClient.SetProductMasterAsync(vProductParam, CurrCRUDState, CurrCRUDState);
        }

        /// <summary>
        /// Export needs at least one record counted by the last "Normal" load. When the new window
        /// has no column widths yet, it is configured, opened and filled with all rows in "Excel"
        /// mode, and the completion handler then calls GenerateExcelFile. Otherwise the grid is
        /// exported directly with a wait cursor shown.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            if (MaxRecordNumber <= 0)
            {
                MessageHelper.Show("No records found for Export to Excel");
                return;
            }
            String vHint = "Product Master" + " For Financial Year : " + CurrentCompany.FinancialYear;
            lo_BrwsGrid = new SearchBox();
            if (lo_BrwsGrid.ColumnWidth == null)
            {
                GenerateBrowseWindow();
                lo_BrwsGrid.Open(true);
                FillData(null, true, "", "Excel");
            }
            else
            {
                this.Cursor = Cursors.Wait;
                String lcResponse = ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "ProductMaster", "ProductMaster", vHint, CurrentCompany.Telnofen, "CPRODUCTDESCRIPTION", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcResponse))
                {
                    MessageHelper.Show(lcResponse, "Export Done", "");
                }
                this.Cursor = Cursors.Arrow;
            }
        }
        #endregion

        #region Other Functions

        /// <summary>
        /// Same reset as btnClick, except that the numeric fields stay empty instead of starting at
        /// "0".
        /// </summary>
        public void AddRecord()
        {
            ClearControls();
            IsReadOnlyControls(false);
            Dispatcher.BeginInvoke(new Action(() => { txtPrdctCode.Focus(); }));
        }

        /// <summary>
        /// Configures the browse grid through six parallel arrays of ten entries each. Entry i of
        /// every array describes column i, so a new column has to be added at the same position in
        /// all six. The field names are the GetProductMaster properties the columns read.
        /// </summary>
        void GenerateBrowseWindow()
        {
            lo_BrwsGrid.SetReportCode("494");
            lo_BrwsGrid.SearchTitle = "Browse Product Master ";
            lo_BrwsGrid.GridView.ShowGroupPanel = false;
            lo_BrwsGrid.SetFieldHeader(new String[]{"Product Code",
                                                     "Product Description",
                                                     "Segment",
                                                     "Product Type",
                                                     "FT Code",
                                                     "Asian Profile",
                                                     "Asian Code Suffix",
                                                     "Asian Dr Balance",
                                                     "Trade Suffix",
                                                     "Equate Code"
                                                     });


            lo_BrwsGrid.SetColumnWidth(new String[]{"70",//"Product Code"
                                                    "250", //"Product Description",
                                                    "120",//"Segment",
                                                    "90", //"Product Type", 
                                                    "70",//"FT Code", 
                                                    "200",//"Asian Profile",
                                                    "120",//"Asian Code Suffix",
                                                    "90",//"Asian Dr Balance",
                                                    "90",//"Trade Suffix",
                                                    "90"//"Equate Code"
                                                    });


            // This column reads CASIANDRBALANCE, the same text flag the lookup reads, while saves
            // send NASIANDRBALANCE.
            lo_BrwsGrid.SetFieldName(new String[]{"NPRODUCTCODE",
                                                      "CPRODUCTDESCRIPTION",
                                                      "CSEGMENT",
                                                      "CPRODTYPE",
                                                      "CFTFRONTENDPRODCODE",
                                                      "CASIANPROFILE",
                                                      "NASIANSUFFIX",
                                                      "CASIANDRBALANCE",
                                                      "CTRADESUFFIX",    
                                                      "NEQUATEFRONTENDCODE"                                  
                                                      });


            lo_BrwsGrid.SetColumnVisible(new String[]{"Y",
                                                          "Y",
                                                          "Y",
                                                          "Y",
                                                          "Y",
                                                          "Y",
                                                          "Y",
                                                          "Y",
                                                          "Y",
                                                          "Y"
                                                          });


            // No column gets a summary, and all ten columns are typed "C", including the numeric
            // code columns.
            lo_BrwsGrid.SetColumnSummary(new String[]{
                                                         "N",
                                                         "N",
                                                         "N",
                                                         "N",
                                                         "N",
                                                         "N",
                                                         "N",
                                                         "N",
                                                         "N",
                                                         "N"
                                                        });


            lo_BrwsGrid.SetDataType(new String[]{"C",
                                                  "C",
                                                  "C",
                                                  "C",
                                                  "C",
                                                  "C",
                                                  "C",
                                                  "C",
                                                  "C",
                                                  "C"
                                                 });

        }

        /// <summary>
        /// Called from the "Excel" completion once the grid has been given its rows. It exports
        /// only when rows are visible and shows a wait cursor during the export.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (lo_BrwsGrid.GridControl.VisibleRowCount > 0)
            {
                this.Cursor = Cursors.Wait;
                string vHint = "Product Master" + " For Financial Year : " + CurrentCompany.FinancialYear;
                string lcResponse = ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "ProductMaster", "ProductMaster", vHint, CurrentCompany.Telnofen, "CPRODUCTDESCRIPTION", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcResponse))
                {
                    MessageHelper.Show(lcResponse, "Export to Excel", MsgBoxBtnType.Ok);
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
            }
        }

        /// <summary>
        /// Handles a double-clicked browse row and unsubscribes itself first, so one browse window
        /// loads at most one record. When the row has a product code, the focused row becomes the
        /// form's DataContext. The combos are then set to the list entries whose text equals the
        /// row's segment and type; SingleOrDefault gives null when nothing matches. Finally the
        /// column filters are cleared for the next time the grid is shown.
        /// </summary>
        private void lo_BrwsGrid_GridDoubleClickHandler(int SelectedRecordNo)
        {
            lo_BrwsGrid.GridDoubleClickHandler -= lo_BrwsGrid_GridDoubleClickHandler;
            if (lo_BrwsGrid.GridControl.ItemsSource != null && !String.IsNullOrWhiteSpace(Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "NPRODUCTCODE"))))
            {
                this.TabControl.SelectedIndex = 0;
                Temp = (GetProductMaster)lo_BrwsGrid.GridControl.GetFocusedRow();
                LayoutRoot.DataContext = Temp;
                if (!String.IsNullOrWhiteSpace((String)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CSEGMENT")))
                    cboPrdctApcbl.SelectedItem = (cboPrdctApcbl.ItemsSource as IList<tblld>).SingleOrDefault(item => item.Str1 == (String)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CSEGMENT"));
                if (!String.IsNullOrWhiteSpace((String)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CPRODTYPE")))
                    cboPrdctType.SelectedItem = (cboPrdctType.ItemsSource as IList<tblld>).SingleOrDefault(item => item.Str1 == (String)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CPRODTYPE"));

                // NROWNUMBER moves both CurrentRecordNumber and the pager to the picked record, so
                // later paging continues from there.
                CurrentRecordNumber = Temp.NROWNUMBER;
                myPager._CurrRec = CurrentRecordNumber.Value;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
            }
            foreach (GridColumn VARIABLE in lo_BrwsGrid.GridControl.Columns)
            {
                lo_BrwsGrid.GridControl.ClearColumnFilter(VARIABLE.FieldName.ToString());
            }
            Dispatcher.BeginInvoke(new Action(() => { txtPrdctCode.Focus(); }));
        }

        /// <summary>
        /// Copies the chosen lookup row into the form field by field, syncs the pager to its
        /// NROWNUMBER, then swaps the lookup back for the text box. CSEGMENT and CPRODTYPE are
        /// trimmed before they are matched to the combo text, and a CASIANDRBALANCE of "Y" checks
        /// the box. Any exception is written to the error log instead of being raised, so a failure
        /// leaves the form partly filled.
        /// </summary>
        private void lkpPrdctCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (lkpPrdctCode.ItemsSource != null && lkpPrdctCode.SelectedItem != null)
                {
                    txtPrdctCode.Text = Convert.ToString((lkpPrdctCode.SelectedItem as GetProductMaster).NPRODUCTCODE);
                    if (!String.IsNullOrWhiteSpace((lkpPrdctCode.SelectedItem as GetProductMaster).CSEGMENT.Trim()))
                        cboPrdctApcbl.SelectedItem = (cboPrdctApcbl.ItemsSource as IList<tblld>).SingleOrDefault(item => item.Str1 == (lkpPrdctCode.SelectedItem as GetProductMaster).CSEGMENT.Trim());
                    if (!String.IsNullOrWhiteSpace((lkpPrdctCode.SelectedItem as GetProductMaster).CPRODTYPE.Trim()))
                        cboPrdctType.SelectedItem = (cboPrdctType.ItemsSource as IList<tblld>).SingleOrDefault(item => item.Str1 == (lkpPrdctCode.SelectedItem as GetProductMaster).CPRODTYPE.Trim());

                    txtDesc.Text = (lkpPrdctCode.SelectedItem as GetProductMaster).CPRODUCTDESCRIPTION;
                    txtFTPrdctCd.Text = (lkpPrdctCode.SelectedItem as GetProductMaster).CFTFRONTENDPRODCODE;
                    txtAsanPrfl.Text = (lkpPrdctCode.SelectedItem as GetProductMaster).CASIANPROFILE;
                    txtAsanCodeSffx.Text = Convert.ToString((lkpPrdctCode.SelectedItem as GetProductMaster).NASIANSUFFIX);
                    chkAsanDrBal.IsChecked = (lkpPrdctCode.SelectedItem as GetProductMaster).CASIANDRBALANCE == "Y" ? true:false;
                    txtTrdSffx.Text = (lkpPrdctCode.SelectedItem as GetProductMaster).CTRADESUFFIX;
                    txtvalteTo.Text = Convert.ToString((lkpPrdctCode.SelectedItem as GetProductMaster).NEQUATEFRONTENDCODE);
                    myPager.TxtTop.Text = Convert.ToString(((GetProductMaster)lkpPrdctCode.SelectedItemValue).NROWNUMBER.ToString());
                    CurrentRecordNumber = Convert.ToInt32((lkpPrdctCode.SelectedItem as GetProductMaster).NROWNUMBER);
                }
                txtPrdctCode.Visibility = Visibility.Visible;
                lkpPrdctCode.Visibility = Visibility.Hidden;
                Dispatcher.BeginInvoke(new Action(() => { txtPrdctCode.Focus(); }));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// True locks every field and enables the pager; false unlocks the fields and disables the
        /// pager, which keeps paging off while a record is being edited. In "Updated" state the
        /// code and segment stay locked and out of the tab order, whatever cStatus is.
        /// </summary>
        public void IsReadOnlyControls(Boolean cStatus, String vControlName = "MyControl")
        {
            try
            {
                txtPrdctCode.IsReadOnly = cStatus;
                cboPrdctApcbl.IsEnabled = !cStatus;
                txtDesc.IsReadOnly = cStatus;
                cboPrdctType.IsEnabled = !cStatus;
                txtFTPrdctCd.IsReadOnly = cStatus;
                txtAsanPrfl.IsReadOnly = cStatus;
                txtAsanCodeSffx.IsReadOnly = cStatus;
                chkAsanDrBal.IsEnabled = !cStatus;
                txtvalteTo.IsReadOnly = cStatus;
                txtTrdSffx.IsReadOnly = cStatus;
                myPager.IsEnabled = cStatus;
                if (CurrCRUDState == "Updated")
                {
                    this.txtPrdctCode.IsReadOnly = true;
                    this.cboPrdctApcbl.IsEnabled = false;
                    this.txtPrdctCode.IsTabStop = false;
                    this.cboPrdctApcbl.IsTabStop = false;
                }
                else
                {
                    this.txtPrdctCode.IsTabStop = true;
                    this.cboPrdctApcbl.IsTabStop = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Blanks the form and resets both combos to their first option. It changes neither the
        /// read-only state nor CurrCRUDState.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                lkpPrdctCode.SelectedIndex = -1;
                txtPrdctCode.Text = String.Empty;
                cboPrdctApcbl.SelectedIndex = 0;
                txtDesc.Text = String.Empty;
                cboPrdctType.SelectedIndex = 0;
                txtFTPrdctCd.Text = String.Empty;
                txtAsanPrfl.Text = String.Empty;
                txtAsanCodeSffx.Text = String.Empty;
                chkAsanDrBal.IsChecked = false;
                txtTrdSffx.Text = String.Empty;
                txtvalteTo.Text = String.Empty;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Applies the permission answer to the toolbar buttons and ends the loading state started
        /// in RolesFlipInitalized.
        /// </summary>
        void _ProxyAddon_CommonRolesDetailsCompleted(object sender, CommonRolesDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            _ProxyAddon.CommonRolesDetailsCompleted -= _ProxyAddon_CommonRolesDetailsCompleted;
            Helper.RoleButton(crud, e.RoleButton);
        }
        /// <summary>
        /// Runs after an insert, update or delete. It drops the required flags and detaches from
        /// the current client. When DeCompressor.ErrorHandle accepts e.Error, the server message is
        /// shown. Then an insert cancels the toolbar transaction and resets the form for the next
        /// entry, an update commits and relocks the form, and a delete clears the form, sets the
        /// record number to 0 and reloads in "Normal" mode. Otherwise the form is reloaded in
        /// "Normal" mode and the transaction is committed.
        /// </summary>
        void mClient_SetProductMasterCompleted(object sender, SetProductMasterCompletedEventArgs e)
        {

            MyControlManager.SetIsRequired(txtPrdctCode, false);
            MyControlManager.SetIsRequired(txtDesc, false);
            this.IsLoading = false;
            mClient.SetProductMasterCompleted -= new EventHandler<SetProductMasterCompletedEventArgs>(mClient_SetProductMasterCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ErrorWindow.Result i = MessageHelper.Show(e.Result, CurrCRUDState == "Updated" ? "Update" : "Insert", MsgBoxBtnType.Ok);
                if (i == ErrorWindow.Result.Ok && CurrCRUDState == "Inserted") { Dispatcher.BeginInvoke(new Action(() => { txtPrdctCode.Focus(); })); }
                if (CurrCRUDState == "Inserted")
                {
                    this.crud.CancelTransaction();
                    btnClick();
                }
                else if (CurrCRUDState == "Updated")
                {
                    this.crud.CommitTransaction();
                    IsReadOnlyControls(true);
                }
                else if (CurrCRUDState == "Deleted")
                {
                    ClearControls();
                    CurrentRecordNumber = 0;
                    FillData(null, false, "", "Normal", true);
                    this.crud.CommitTransaction();
                }
            }
            else
            {
                FillData(null, false, "", "Normal", true);
                this.crud.CommitTransaction();
            }
        }


        /// <summary>
        /// Routes a fetch result by the state string passed to FillData. When there are rows, the
        /// first row always becomes the form's DataContext. "Normal" also stores e.vCount and
        /// resizes the pager, "Search" fills the lookup, and "Browse" and "Excel" fill the grid and
        /// then either add a tab or export. When there are no rows, the lookup is swapped back for
        /// the text box and a browse window is hidden.
        /// </summary>
        void mClient_GetFullProductMasterCompleted(object sender, GetFullProductMasterCompletedEventArgs e)
        {
            Int32 SelectedVal;
            this.IsLoading = false;
            mClient.GetFullProductMasterCompleted -= new EventHandler<GetFullProductMasterCompletedEventArgs>(mClient_GetFullProductMasterCompleted);
            List<GetProductMaster> Output = null;

            // Both checks return silently; IsLoading was already cleared above, so a failed call
            // still ends the busy state.
            if (!DeCompressor.ErrorHandle(e.Error)) { return; }
            if (!DeCompressor.Execute(e.Result, out Output)) { return; }

            if (Output.Count > 0)
            {
                // Row to preselect: for Search and Browse it is the 0-based index of
                // CurrentRecordNumber, so record 5 gives 4 and 0 stays 0; all other modes use 0.
                if (e.UserState != null && (e.UserState.Equals("Search") || e.UserState.Equals("Browse"))) SelectedVal = CurrentRecordNumber.Value == 0 ? 0 : CurrentRecordNumber.Value - 1; else SelectedVal = 0;
                var Data = Output;
                LayoutRoot.DataContext = Output[0];
                Dispatcher.BeginInvoke(new Action(() => { txtPrdctCode.Focus(); }));
                if (e.UserState != null && e.UserState.Equals("Normal"))
                {
                    MaxRecordNumber = e.vCount;
                    myPager.InitializePager(MaxRecordNumber);
                }
                else if (e.UserState != null && e.UserState.Equals("Search"))
                {
                    lkpPrdctCode.IsReadOnly = false;
                    lkpPrdctCode.ItemsSource = Output;
                    lkpPrdctCode.SelectedIndex = SelectedVal;
                    Dispatcher.BeginInvoke(new Action(() => { lkpPrdctCode.Focus(); }));
                }
                else if (e.UserState != null && e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                {
                    lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                    lo_BrwsGrid.GridControl.ItemsSource = Data;
                    lo_BrwsGrid.GridControl.View.FocusedRowHandle = SelectedVal;
                    Dispatcher.BeginInvoke(new Action(() => { lo_BrwsGrid.GridControl.Focus(); }));
                    if (e.UserState.Equals("Excel")) GenerateExcelFile();
                    else this.AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0}-Browse Window", TitleHint));
                }
            }
            else
            {
                MessageHelper.Show("No data found for selected criteria");
                txtPrdctCode.Visibility = Visibility.Visible;
                lkpPrdctCode.Visibility = Visibility.Hidden;
                if (e.UserState != null && e.UserState.Equals("Browse"))
                    lo_BrwsGrid.Hide();
            }
        }




        #endregion

        #region Close Event


        public string GetTitle()
        {
            return "Product Master";
        }


        /// <summary>
        /// Returns the product code box as this screen's default focus target.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.txtPrdctCode; }
        }

        /// <summary>
        /// Aborts both service clients and detaches their handlers so no late callback runs here.
        /// It then detaches the pager and lookup handlers and drops references to the lists,
        /// controls and state. Nothing may call into the screen afterwards, since its control
        /// fields are null.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.SetProductMasterCompleted -= new EventHandler<SetProductMasterCompletedEventArgs>(mClient_SetProductMasterCompleted);
                mClient.GetFullProductMasterCompleted -= new EventHandler<GetFullProductMasterCompletedEventArgs>(mClient_GetFullProductMasterCompleted);
                mClient = null;
            }
            if (_ProxyAddon != null)
            {
                _ProxyAddon.Abort();
                _ProxyAddon.CommonRolesDetailsCompleted -= _ProxyAddon_CommonRolesDetailsCompleted;
                _ProxyAddon = null;
            }

            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            lkpPrdctCode.PopupClosed -= lkpPrdctCode_PopupClosed;

            listPrdctSeg = null;
            listPrdctType = null;
            lo_BrwsGrid = null;
            txtAsanCodeSffx = null;
            txtDesc = null;
            txtAsanPrfl = null;
            txtFTPrdctCd = null;
            txtvalteTo = null;
            txtPrdctCode = null;
            txtTrdSffx = null;
            lkpPrdctCode = null;
            cboPrdctApcbl = null;
            cboPrdctType = null;
            crud = null;
            lytBtns = null;
            LayoutRoot = null;
            myPager = null;

            CurrentRecordNumber = null;
            CurrCRUDState = null;
            this._CurrCRUDControl = null;
        }

        #endregion

    }
}
