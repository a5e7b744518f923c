/*
 * Edits a list of receipt description records, each with a code, a description and two reprocess
 * flags, fetched from the master service and shown one at a time through a pager or a browse grid.
 * Construction starts the asynchronous load, and its completion handler fills _ReciptExsiting,
 * resets the pager and binds the first record. The toolbar delegates set CurrCRUDState and then
 * run the click methods; save and delete both send InsertUpdateReceiptAsync with the first letter
 * of that state, and its completion either reloads the list or starts a fresh add. Browse and
 * Excel first make an option-history call, and that call's completion builds the grid or exports
 * it. Dispose aborts the service clients, detaches handlers and clears fields.
 */
using AppControls;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Utils;

namespace FenraTo.Master.General_Master
{
    public partial class ReciptExsiting : BaseControl, IBaseControl
    {
        /// <summary>
        /// Replaced by a new instance each time the browse call completes, and only that instance
        /// gets the double-click handler.
        /// </summary>
        private SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// ln_RecNo is the zero-based index of the shown record, while the pager displays it
        /// one-based; ln_MaxRecNo is the record count from the last load.
        /// </summary>
        private int ln_RecNo = 0, ln_MaxRecNo = 0;

        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty; its first letter (I, U or D) is the
        /// mode sent to the service, and the full word appears in the success message.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Working values for the Excel export, set only in the export completion handler.
        /// </summary>
        private string sRepHdr = string.Empty, lcFieldname = string.Empty, lcColorStyle = string.Empty, lcStr = string.Empty;

        /// <summary>
        /// Each call creates a new client here; the field keeps the latest one so its completion
        /// handler can detach itself and Dispose can abort it.
        /// </summary>
        private MasterServiceClient mClient = null;
        private AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Stays null until the first load completes, which is why the delete, Excel and browse
        /// paths check for null.
        /// </summary>
        private List<Model.ReciptExsitingSC> _ReciptExsiting = null;

        List<tbllds> lstShortcutInfo = null;
        List<ListContainer> mContainer = null;

        /// <summary>
        /// InitializeComponent must run first so the named controls exist; FillViewData only starts
        /// the load, so the list is still null when the constructor returns.
        /// </summary>
        public ReciptExsiting()
        {
            InitializeComponent();

            _CurrCRUDControl = btnBasic;

            FillViewData();

            CrudNavigation();

            ShortCutBind();
        }

        /// <summary>
        /// Refuses to change the record while an add or edit is in progress, so unsaved input is
        /// not replaced by another record.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                // The tab switch is queued on the dispatcher, so it runs after this handler
                // returns.
                Dispatcher.BeginInvoke(new Action(() =>
                {
                    TabControl.SelectedIndex = 0;

                }));
                if (SelectedRecordNo > -1)
                {
                    // The focused row handle is mapped back to its list index, so a sorted or
                    // filtered grid still picks the right record: if the focused row is list item
                    // 5, record 5 is bound and the pager shows 6.
                    int ln_RecNo = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(ln_RecNo);

                    this.ln_RecNo = ln_RecNo;

                    myPager._CurrRec = this.ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(this.ln_RecNo + 1);
                }
            }
        }

        void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // Pager pages are one-based, so page 3 maps to list index 2.
            ln_RecNo = (e.NewValue - 1);
            FetchingRecord(this.ln_RecNo);
        }

        #region Crud Region
        /// <summary>
        /// Each toolbar delegate returns true so the toolbar goes on with its action, except
        /// Validate, which returns the validation result. Cancel reloads the whole list from the
        /// service, which also clears CurrCRUDState.
        /// </summary>
        private void CrudNavigation()
        {
            #region Add
            btnBasic.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick();
                return true;
            };
            #endregion

            #region Edit
            btnBasic.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick();
                return true;
            };
            #endregion

            #region Delete
            btnBasic.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick();
                return true;
            };
            #endregion

            #region Save
            btnBasic.SaveFunc = () =>
            {
                btnBasic_SaveClick();
                return true;
            };
            #endregion

            #region Excel
            btnBasic.ExcelFunc = () =>
            {
                btnBasic_ExcelClick();
                return true;
            };
            #endregion

            #region Browse
            btnBasic.BrowseFunc = () =>
            {
                btnBasic_BrowseClick();
                return true;
            };
            #endregion

            #region Cancel
            btnBasic.CancelFunc = () =>
            {
                FillViewData();
                return true;
            };
            #endregion

            #region Info
            btnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            #endregion

            #region Validate
            btnBasic.ValidateFunc = () =>
            {
                return Validate();
            };
            #endregion
        }

        /// <summary>
        /// Checks every validation rule on the whole control and shows the errors when any check
        /// fails.
        /// </summary>
        private bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, new FrameworkElement[] { this }))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }
        #endregion Crud Region

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with action, key and description; STr4 is set only for Add,
        /// Edit and Delete.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "Receiptremarklookupadd" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "Receiptremarklookupedit" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "Receiptremarklookupdel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Locks or unlocks all four editors together; the load completion locks them, and add and
        /// edit unlock them.
        /// </summary>
        private void Readonly(bool TrFls)
        {
            ctxtDescCode.IsReadOnly = ctxtDescname.IsReadOnly = chkReProcess.IsReadOnly = chkHOReProcess.IsReadOnly = TrFls;
        }

        #region CrudOperations
        private void btnBasic_AddClick()
        {
            Readonly(false);
            // The pager is disabled so paging cannot rebind a record during the add; a successful
            // reload enables it again.
            myPager.IsEnabled = false;
            // The shown record is unbound before the fields are cleared, so typed values do not
            // flow into that record.
            LayoutRoot.DataContext = null;
            ctxtDescCode.Text = ctxtDescname.Text = string.Empty;
            chkReProcess.IsChecked = chkHOReProcess.IsChecked = false;
            ctxtDescCode.Focus();
        }

        /// <summary>
        /// Unlocks the editors but locks the code again, so the code sent with the U mode is the
        /// one from the bound record.
        /// </summary>
        private void btnBasic_EditClick()
        {
            Readonly(false);
            myPager.IsEnabled = false;
            ctxtDescCode.IsReadOnly = true;
            ctxtDescname.Focus();
        }

        private void btnBasic_DeleteClick()
        {
            // A list not yet filled by the initial load counts as empty.
            if (_ReciptExsiting != null && _ReciptExsiting.Count > 0)
            {
                myPager.IsEnabled = false;
                // With an empty code nothing is sent to the service; the toolbar transaction is
                // cancelled and focus moves to the code box.
                if (string.IsNullOrWhiteSpace(ctxtDescCode.Text))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Description Code cannot left empty", "Deascription Code", ctxtDescCode);
                }
                else
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.InsertUpdateReceiptCompleted += new EventHandler<FenraTo.MasterProxy.InsertUpdateReceiptCompletedEventArgs>(mClient_InsertUpdateReceiptCompleted);
                    // A checked box is sent as 1, and an unchecked or null box as 0; CurrCRUDState
                    // is "Deleted" here, so the mode sent is "D".
                    mClient.InsertUpdateReceiptAsync(ctxtDescCode.Text, ctxtDescname.Text, chkReProcess.IsChecked.GetValueOrDefault() == true ? 1 : 0, chkHOReProcess.IsChecked.GetValueOrDefault() == true ? 1 : 0, CurrCRUDState.Substring(0, 1), null);
                    IsLoading = true;
                }
            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }

        /// <summary>
        /// Sends the current editor values without checking them here; the mode is "I" after Add
        /// and "U" after Edit, taken from CurrCRUDState.
        /// </summary>
        private void btnBasic_SaveClick()
        {
            myPager.IsEnabled = false;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.InsertUpdateReceiptCompleted += new EventHandler<FenraTo.MasterProxy.InsertUpdateReceiptCompletedEventArgs>(mClient_InsertUpdateReceiptCompleted);
            mClient.InsertUpdateReceiptAsync(ctxtDescCode.Text, ctxtDescname.Text, chkReProcess.IsChecked.GetValueOrDefault() == true ? 1 : 0, chkHOReProcess.IsChecked.GetValueOrDefault() == true ? 1 : 0, CurrCRUDState.Substring(0, 1), null);
            IsLoading = true;
        }

        /// <summary>
        /// Fills the search grid with a copy of the list and makes the option-history call only
        /// when the grid shows rows; the export itself runs in the completion handler.
        /// </summary>
        private void btnBasic_ExcelClick()
        {
            if (_ReciptExsiting != null && _ReciptExsiting.Count > 0)
            {
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _ReciptExsiting.ToList();

                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_2OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Receipt Image Rejection Master - Excel Click", 2291, null);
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
        #endregion

        #region Common Methods
        /// <summary>
        /// Clears the CRUD state, then starts the load on a new client; IsLoading stays true until
        /// the completion handler clears it.
        /// </summary>
        private void FillViewData()
        {
            CurrCRUDState = string.Empty;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getReciptExsitingDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getReciptExsitingDetailsCompletedEventArgs>(mClient_getReciptExsitingDetailsCompleted);
            mClient.getReciptExsitingDetailsAsync(null);
            IsLoading = true;
        }

        /// <summary>
        /// Only the upper bound is checked, so an index at or past the count shows a message and
        /// leaves the current record bound.
        /// </summary>
        private void FetchingRecord(int nRecordNo)
        {
            if (nRecordNo < _ReciptExsiting.Count)
            {
                LayoutRoot.DataContext = _ReciptExsiting[nRecordNo];
                // The checkboxes are set from the numeric flags: 1 checks the box and any other
                // value unchecks it.
                chkReProcess.IsChecked = _ReciptExsiting[nRecordNo].NREPROCESS == 1 ? true : false;
                chkHOReProcess.IsChecked = _ReciptExsiting[nRecordNo].NHOREPROCESS == 1 ? true : false;
            }
            else
            {
                MessageHelper.Show("You are at last record pointer", "Record Navigation");
            }
        }
        #endregion

        #region SearchBox
        /// <summary>
        /// The six arrays match by position, so column 0 is "Description Code", 150 wide, type "C",
        /// field CDESCCODE; all four columns are visible and none has a summary.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            IsLoading = false;

            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse Receipt Existing");
            mSearchBox.SetFieldHeader(new string[] { "Description Code", "Description", "Reprocess", "HO Reprocess" });
            mSearchBox.SetColumnWidth(new string[] { "150", "250", "90", "90" });
            mSearchBox.SetDataType(new string[] { "C", "C", "K", "K" });
            mSearchBox.SetFieldName(new string[] { "CDESCCODE", "CDESCRIPTION", "NREPROCESS", "NHOREPROCESS" });
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N" });
        }

        /// <summary>
        /// Makes the option-history call first; the browse tab is built only in
        /// mOptionHistory_OptionHistoryCompleted.
        /// </summary>
        private void btnBasic_BrowseClick()
        {
            if (_ReciptExsiting != null && _ReciptExsiting.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Receipt Image Rejection Master - Browse Click", 2291, null);
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }

        /// <summary>
        /// Detaches itself first so a later call on the same client does not run it again; each
        /// browse opens a new SearchBox in its own tab, bound to the live list.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
            IsLoading = true;

            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);

            AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));

            GenerateBrowseWindow();
            mSearchBox.Open(true);
            mSearchBox.GridControl.ItemsSource = _ReciptExsiting;
            // The two flag columns cannot be edited in the grid, so the flags change only through
            // the editors and a save.
            mSearchBox.GridControl.Columns["NREPROCESS"].AllowEditing = DefaultBoolean.False;
            mSearchBox.GridControl.Columns["NHOREPROCESS"].AllowEditing = DefaultBoolean.False;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Exports the search grid with a header that includes the financial year; the wait cursor
        /// covers the export, and any non-blank text returned is shown to the user.
        /// </summary>
        void mOptionHistory_2OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_2OptionHistoryCompleted;
            Cursor = Cursors.Wait;
            sRepHdr = "Receipt Exsiting Master Details For F.Y." + CurrentCompany.FinancialYear;
            lcFieldname = "CDESCCODE";
            lcColorStyle = "Cyan";
            lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "ReceiptExsiting", "Receipt Exsiting", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
            if (!string.IsNullOrWhiteSpace(lcStr))
            {
                MessageHelper.Show(lcStr, "Excel");
            }
            Cursor = Cursors.Arrow;
        }
        #endregion SearchBox

        /// <summary>
        /// Detaches itself before anything else so a later call on a reused client does not run it
        /// twice. On success, an update or delete reloads the list and commits the toolbar
        /// transaction. An insert instead cancels the transaction and clears the editors for the
        /// next entry, and CurrCRUDState stays "Inserted". On a service error the transaction is
        /// cancelled and focus returns to the code box; any exception is only logged.
        /// </summary>
        void mClient_InsertUpdateReceiptCompleted(object sender, FenraTo.MasterProxy.InsertUpdateReceiptCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.InsertUpdateReceiptCompleted -= new EventHandler<FenraTo.MasterProxy.InsertUpdateReceiptCompletedEventArgs>(mClient_InsertUpdateReceiptCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Instrument Master", ctxtDescCode);
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        FillViewData();
                        btnBasic.CommitTransaction();
                    }
                    else
                    {
                        btnBasic.CancelTransaction();
                        btnBasic_AddClick();
                    }
                }
                else
                {
                    btnBasic.CancelTransaction();
                    Dispatcher.BeginInvoke(() =>
                    {
                        ctxtDescCode.Focus();
                    });
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// mContainer is reset first, so data from a failed decompress is never read; both the
        /// error check and the decompress must succeed before the list is replaced.
        /// </summary>
        void mClient_getReciptExsitingDetailsCompleted(object sender, FenraTo.MasterProxy.getReciptExsitingDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mContainer, true, "", ""))
                {
                    Readonly(true);
                    myPager.IsEnabled = true;
                    // Only the first container's ListItem is decompressed into the record list.
                    this._ReciptExsiting = DeCompressor.Execute<List<Model.ReciptExsitingSC>>(mContainer[0].ListItem, "");

                    // Enables or disables the toolbar buttons by the role returned with the load.
                    Helper.RoleButton(btnBasic, e.RoleButton);

                    ln_MaxRecNo = this._ReciptExsiting.Count;
                    ln_RecNo = 0;
                    // The pager is sized to the new count and the position goes back to record 0.
                    myPager.InitializePager(ln_MaxRecNo);

                    if (_ReciptExsiting != null && _ReciptExsiting.Count > 0)
                    {
                        LayoutRoot.DataContext = this._ReciptExsiting.FirstOrDefault();
                        chkReProcess.IsChecked = _ReciptExsiting[0].NREPROCESS == 1 ? true : false;
                        chkHOReProcess.IsChecked = _ReciptExsiting[0].NHOREPROCESS == 1 ? true : false;
                    }
                    else
                    {
                        // An empty list leaves nothing bound and both boxes unchecked.
                        LayoutRoot.DataContext = null;
                        chkReProcess.IsChecked = chkHOReProcess.IsChecked = false;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Title of this screen, returned through IBaseControl.
        /// </summary>
        public string GetTitle()
        {
            return "Receipt Image Rejection Master";
        }

        /// <summary>
        /// Returns null, so this screen names no control to focus first.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }
        #region IDisposable Members
        /// <summary>
        /// Declared with new, so it hides the base Dispose and runs only when called through a
        /// ReciptExsiting reference. Each client is aborted before its handlers are removed, so no
        /// completion runs on the cleared fields.
        /// </summary>
        public new void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getReciptExsitingDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getReciptExsitingDetailsCompletedEventArgs>(mClient_getReciptExsitingDetailsCompleted);
                mClient.InsertUpdateReceiptCompleted -= new EventHandler<FenraTo.MasterProxy.InsertUpdateReceiptCompletedEventArgs>(mClient_InsertUpdateReceiptCompleted);
                mClient = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_2OptionHistoryCompleted);
                mOptionHistory = null;
            }

            // Detached before mSearchBox and myPager are set to null, which the two unsubscribes
            // need.
            mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);

            mSearchBox = null;
            _ReciptExsiting = null;
            lstShortcutInfo = null;
            mContainer = null;
            CurrCRUDState = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            btnBasic = null;
            myPager = null;
            // LayoutRoot is cleared while still referenced, so the bound record is released along
            // with the list.
            LayoutRoot.DataContext = null;
            chkHOReProcess = null;
            chkReProcess = null;
            ctxtDescCode = null;
            ctxtDescname = null;
            _CurrCRUDControl = null;
            this.DataContext = null;
        }
        #endregion
    }
}
