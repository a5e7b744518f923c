/*
 * A WPF screen that maintains a list of terminal registration rows, each holding a machine name, a
 * segment and a terminal ID. The constructor starts an asynchronous load from the master service.
 * The completion handler stores the list and shows one row at a time, which the pager or a
 * double-click in the browse grid can change. The toolbar's Add, Edit and Delete actions first
 * record a CRUD state in CurrCRUDState. Save and Delete then send Assign()'s parameter object with
 * that state to ExProcNeatMast, and its completion handler either reloads the list or reopens Add
 * mode. Browse and Excel both show the cached list in a SearchBox grid, and both log the action
 * through the addon service.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Interactivity;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.LayoutControl;
using FenraTo.MasterProxy;
using System.Reflection;
using AppControls;
using System.ServiceModel;
using FenraTo;
using FenraTo.AddonProxy;

namespace FenraTo.Master.GeneralMaster
{
    public partial class NEATtearmreg : BaseControl, IBaseControl
    {

        #region Declaration
        /// <summary>
        /// Records cached from the last load. Positions in this list are the zero-based indexes
        /// used by FetchingRecord, the pager handler and the browse double-click handler.
        /// </summary>
        List<Model.NEATrminalSC> _NEATREGlist = new List<Model.NEATrminalSC>();

        /// <summary>
        /// Fixed choices for the segment combo. It is filled once in the constructor and rebound
        /// each time Add or Edit starts.
        /// </summary>
        List<Segment> SegVal = new List<Segment>();

        /// <summary>
        /// A single parameter object that is reused. Assign overwrites every field on each save or
        /// delete, so no values carry over between calls.
        /// </summary>
        Model.NEATerminalParam NEATParam = new Model.NEATerminalParam();

        List<tbllds> lstShortcutInfo = new List<tbllds>();

        /// <summary>
        /// Holds the decompressed load result; only its first entry is read, as the serialized
        /// record list.
        /// </summary>
        List<Model.ListContainer> mContainer = null;

        /// <summary>
        /// Replaced on every browse. Excel reuses whichever instance exists at that moment.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();

        /// <summary>
        /// Index of the shown record. The pager handler sets it to the page number minus one, and
        /// the browse handler sets it to the selected list index.
        /// </summary>
        int ln_RecNo = 1;

        int ln_MaxRecNo = 0;

        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. It supplies Assign's one-letter action
        /// and the success message text. It also picks the branch taken after a save, and it blocks
        /// browse selection while Add or Edit is active.
        /// </summary>
        string CurrCRUDState = string.Empty;

        /// <summary>
        /// Excel export values: the report header, the pipe-separated field names and matching
        /// colours, and the message returned by the export.
        /// </summary>
        string sRepHdr = string.Empty, lcFieldname = string.Empty, lcColorStyle = string.Empty, lcStr = string.Empty;

        AddonServiceClient mOptionHistory = null;

        MasterServiceClient mClient = null;

        #endregion

        /// <summary>
        /// Only one instance of this screen may be open. CrudNavigation needs btnBasic to be set as
        /// the current CRUD control before its delegates are wired. FillDataView returns at once,
        /// and the list arrives later in mClient_getNEATeminalregCompleted.
        /// </summary>
        public NEATtearmreg()
        {
            AllowMultipleInstance = false;

            InitializeComponent();

            _CurrCRUDControl = btnBasic;

            CrudNavigation();

            ShortCutBind();

            FillDataView();

            // These two values must exist before AddFunction or EditFunction binds them to the
            // combo.
            SegVal.Add(new Segment() { SegmentValues = "Cash Segment" });
            SegVal.Add(new Segment() { SegmentValues = "Derivatives Segment" });


        }

        #region CRUD Operation

        /// <summary>
        /// Add, Edit and Delete store the state before running their handler, so Assign and the
        /// completion handler can read it. Cancel clears the state and reloads from the service,
        /// which throws away any unsaved field edits.
        /// </summary>
        private void CrudNavigation()
        {
            btnBasic.AddFunc = () => { CurrCRUDState = "Inserted"; btnBasic_AddClick(); return true; };
            btnBasic.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(); return true; };
            btnBasic.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(); return true; };
            btnBasic.ExcelFunc = () => { btnBasic_ExcelClick(); return true; };
            btnBasic.BrowseFunc = () => { btnBasic_BrowseClick(); return true; };
            btnBasic.ValidateFunc = Validate;
            btnBasic.SaveFunc = () => { btnBasic_SaveClick(); return true; };
            btnBasic.CancelFunc = () => { CurrCRUDState = string.Empty; FillDataView(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }


        /// <summary>
        /// Returning false stops the toolbar's save after the validation errors are shown.
        /// </summary>
        private bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;

            }
            return true;
        }

        #endregion

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// The list is rebuilt on each call. Only the Add, Edit and Delete rows carry a fourth
        /// value.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "NEATTERMINALADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "NEATTERMINALEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "NEATTERMINALDELETE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
           

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        #region FillData

        /// <summary>
        /// A new client is created for each load. The handler is subscribed here and removed again
        /// in the completion handler, so repeated loads do not stack handlers on one client.
        /// </summary>
        private void FillDataView()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getNEATeminalregCompleted += new EventHandler<getNEATeminalregCompletedEventArgs>(mClient_getNEATeminalregCompleted);
            mClient.getNEATeminalregAsync(null);
            IsLoading = true;
        }

        /// <summary>
        /// Copies the entry fields into NEATParam. The action code is the first letter of
        /// CurrCRUDState, so "Updated" gives "U" and "Deleted" gives "D". The state must be
        /// non-empty, because Substring(0, 1) reads its first character.
        /// </summary>
        Model.NEATerminalParam Assign()
        {
            NEATParam.icfirmnumber = CurrentCompany.Firmnumber;
            NEATParam.iccomputer = Convert.ToString(ctxtNeatmachine.Text);
            NEATParam.iccashderivatives = Convert.ToString(ccboSegment.Text);
            NEATParam.icuserid = Convert.ToString(ctxtTerminalId.Text);
            NEATParam.icuact = Convert.ToString(CurrCRUDState).Substring(0, 1);

            return NEATParam;
        }

        #endregion

        #region Add,Edit,Delete,BrowseClick

        /// <summary>
        /// Clears the fields and unlocks them for a new entry. The pager is disabled so that paging
        /// cannot overwrite the typed values. The combo's source and members are detached before
        /// its items are cleared, then rebound to SegVal. Index 0 preselects "Cash Segment". Focus
        /// is queued on the dispatcher so it runs after these changes have been processed.
        /// </summary>
        void AddFunction()
        {
            myPager.IsEnabled = false;
            ccboSegment.IsTextEditable = true;
            ctxtNeatmachine.IsReadOnly = false;
            ccboSegment.IsReadOnly = false;
            ctxtTerminalId.IsReadOnly = false;
            ctxtNeatmachine.Text = string.Empty;
            ccboSegment.Text = string.Empty;
            ctxtTerminalId.Text = string.Empty;
            ccboSegment.ItemsSource = null;
            ccboSegment.DisplayMember = string.Empty;
            ccboSegment.ValueMember = string.Empty;
            ccboSegment.Items.Clear();
            ccboSegment.ItemsSource = SegVal.ToList();
            ccboSegment.DisplayMember = "SegmentValues";
            ccboSegment.ValueMember = "SegmentValues";
            ccboSegment.SelectedIndex = 0;
            MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
            {
                ctxtNeatmachine.Focus();
            });
        }

        private void btnBasic_AddClick()
        {
            AddFunction();
        }

        /// <summary>
        /// Unlocks the segment and terminal ID fields, but keeps the machine name read-only during
        /// an edit. The shown values stay in place. The combo is rebound the same way as in
        /// AddFunction, but without selecting an index.
        /// </summary>
        void EditFunction()
        {
            if (_NEATREGlist != null && _NEATREGlist.Count > 0)
            {
                
                myPager.IsEnabled = false;
                ccboSegment.IsTextEditable = true;
                ccboSegment.IsReadOnly = false;
                ctxtTerminalId.IsReadOnly = false;
                ctxtNeatmachine.IsReadOnly = true;
                
                ccboSegment.ItemsSource = null;
                ccboSegment.DisplayMember = string.Empty;
                ccboSegment.ValueMember = string.Empty;
                ccboSegment.Items.Clear();
                ccboSegment.ItemsSource = SegVal.ToList();
                ccboSegment.DisplayMember = "SegmentValues";
                ccboSegment.ValueMember = "SegmentValues";
                MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    ccboSegment.Focus();
                });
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

        /// <summary>
        /// Indexes at or beyond the list count are ignored, so the fields keep their current
        /// values.
        /// </summary>
        void FetchingRecord(int nRecordNo)
        {
            if (nRecordNo < _NEATREGlist.Count)
            {
                ctxtNeatmachine.Text = Convert.ToString(_NEATREGlist[nRecordNo].CCOMPUTER);
                ccboSegment.Text = Convert.ToString(_NEATREGlist[nRecordNo].CCASHDERIVATIVES);
                ctxtTerminalId.Text = Convert.ToString(_NEATREGlist[nRecordNo].CUSERID);
            }
        }

        /// <summary>
        /// Logs the browse in option history, opens the search grid in a new tab and binds it to
        /// the cached list. The grid's loading panel, turned on in GenerateBrowseWindow, is
        /// switched off once the data is bound.
        /// </summary>
        private void btnBasic_BrowseClick()
        {
            if (_NEATREGlist != null && _NEATREGlist.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master - General Master I", "NEAT Terminal Registration - Browse Click", 50, null);
                IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                AddTabItem(mSearchBox.GridControl, String.Format("{0}-Browse Window", TitleHint));
                GenerateBrowseWindow();
               


                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _NEATREGlist;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");

            }
        }

        /// <summary>
        /// All the column setters take their arguments in the same order: machine name, segment,
        /// terminal ID. Changing one list without the others misaligns the columns.
        /// </summary>
        private void GenerateBrowseWindow()
        {

            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.Width = 750;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse NEAT Terminal Registration");
            mSearchBox.SetFieldHeader("Terminal Machine Name", "Segment Type", "Terminal ID");
            mSearchBox.SetColumnWidth("250", "150", "250");
            mSearchBox.SetDataType("C", "C", "C");
            mSearchBox.SetFieldName("CCOMPUTER", "CCASHDERIVATIVES", "CUSERID");
            mSearchBox.SetColumnVisible("Y", "Y", "Y");
            mSearchBox.SetColumnSummary("N", "N", "N");
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }

        /// <summary>
        /// Builds the search grid over the cached list only to export it. When the grid shows rows,
        /// the action is logged and the export runs, highlighting the CCOMPUTER and CUSERID columns
        /// in cyan and yellow. A non-blank return from the exporter is shown to the user. The grid
        /// is closed whether or not anything was exported.
        /// </summary>
        private void btnBasic_ExcelClick()
        {
            if (_NEATREGlist != null && _NEATREGlist.Count > 0)
            {

                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _NEATREGlist;

                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {

                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Master - General Master I", "NEAT Terminal Registration - Excel Click", 50, null);
                    this.Cursor = Cursors.Wait;
                    sRepHdr = "NEAT Terminal Registration Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "CCOMPUTER|CUSERID";
                    lcColorStyle = "Cyan|Yellow";
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "NEATTerminalRegi", "NEATTerminalRegi", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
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

                mSearchBox.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");

            }
        }

        /// <summary>
        /// Sends the current field values with the state set by Add or Edit. The outcome is handled
        /// in mClient_ExProcNeatMastCompleted.
        /// </summary>
        private void btnBasic_SaveClick()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.ExProcNeatMastCompleted += new EventHandler<ExProcNeatMastCompletedEventArgs>(mClient_ExProcNeatMastCompleted);
            mClient.ExProcNeatMastAsync(Assign(), Convert.ToString(CurrCRUDState));
            IsLoading = true;
           
        }

        /// <summary>
        /// Deletes whatever record the fields currently show, with no extra confirmation step here.
        /// The pager stays disabled until the next load re-enables it.
        /// </summary>
        private void btnBasic_DeleteClick()
        {
            if (_NEATREGlist.Count > 0 && _NEATREGlist != null)
            {
                myPager.IsEnabled = false;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcNeatMastCompleted += new EventHandler<ExProcNeatMastCompletedEventArgs>(mClient_ExProcNeatMastCompleted);
                mClient.ExProcNeatMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;

            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }

        /// <summary>
        /// Selection is refused while Add or Edit is active, so the entry fields are not
        /// overwritten. The focused row handle is mapped back to its list index, so a sorted or
        /// filtered grid still fetches the right record. For example, list index 4 sets the pager's
        /// text to "5".
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                Dispatcher.BeginInvoke(new Action(() =>
              {
                  TabControl.SelectedIndex = 0;
              }));

                if (SelectedRecordNo > -1)
                {
                    int lnindex = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(lnindex);
                    ln_RecNo = lnindex;
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }
        #endregion

        #region Events

        /// <summary>
        /// Pager pages are one-based. Page 3 shows list index 2.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        /// <summary>
        /// Space toggles the segment drop-down open or closed.
        /// </summary>
        private void ccboSegment_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboSegment.IsPopupOpen)
                {
                    ccboSegment.ClosePopup();
                }
                else
                {
                    ccboSegment.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Forces the popup shut while the combo is read-only, so a value cannot be picked outside
        /// Add or Edit.
        /// </summary>
        private void ccboSegment_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboSegment.IsReadOnly)
            {
                ccboSegment.IsPopupOpen = false;
            }
            else
            {
                ccboSegment.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Only shows a warning. It does not block the loss of focus or the save.
        /// </summary>
        private void ctxtNeatmachine_LostFocus(object sender, RoutedEventArgs e)
        {
            if (string.IsNullOrWhiteSpace(ctxtNeatmachine.Text))
            {
                MessageHelper.Show("Machine Name cannot be Left Empty", "Empty Machine Problem", ctxtNeatmachine);
            }
        }

        #endregion

        #region WCFReturn

        /// <summary>
        /// Only detaches the handler, so the next Browse or Excel click can subscribe on a new
        /// client.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {

            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

        }

        /// <summary>
        /// Relocks all fields and re-enables the pager. If DeCompressor.Execute reports failure,
        /// the list, pager and fields keep their earlier values. On success, RoleButton applies the
        /// returned button permissions, the pager is sized to the record count, and the first
        /// record is shown, or blank fields if the list is empty.
        /// </summary>
        void mClient_getNEATeminalregCompleted(object sender, getNEATeminalregCompletedEventArgs e)
        {
            try
            {
                myPager.IsEnabled = true;
                mClient.getNEATeminalregCompleted -= new EventHandler<getNEATeminalregCompletedEventArgs>(mClient_getNEATeminalregCompleted);
                IsLoading = false;
                ctxtNeatmachine.IsReadOnly = true;
                ccboSegment.IsReadOnly = true;
                ctxtTerminalId.IsReadOnly = true;
                mContainer = null;
                if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
                {

                    Helper.RoleButton(btnBasic, e.RoleButton);
                    _NEATREGlist = DeCompressor.Execute<List<Model.NEATrminalSC>>(mContainer[0].ListItem);

                    ln_MaxRecNo = _NEATREGlist.Count;
                    myPager.InitializePager(ln_MaxRecNo);
                    ln_RecNo = 1;

                    if (_NEATREGlist.Count > 0 && _NEATREGlist != null)
                    {

                        ctxtNeatmachine.Text = _NEATREGlist.FirstOrDefault().CCOMPUTER;
                        ccboSegment.Clear();
                        ccboSegment.Text = _NEATREGlist.FirstOrDefault().CCASHDERIVATIVES;
                        ctxtTerminalId.Text = _NEATREGlist.FirstOrDefault().CUSERID;
                    }
                    else
                    {
                        ctxtNeatmachine.Text = string.Empty;
                        ccboSegment.Text = string.Empty;
                        ctxtTerminalId.Text = string.Empty;
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Exceptions are logged instead of rethrown, so the screen stays open.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs after a save or a delete. After a successful update or delete, the list is
        /// reloaded, the toolbar transaction is committed and the state is cleared. After a
        /// successful insert, the transaction is cancelled and Add mode reopens with cleared
        /// fields, leaving the state as "Inserted" for the next entry. A failed call also cancels
        /// the transaction.
        /// </summary>
        void mClient_ExProcNeatMastCompleted(object sender, ExProcNeatMastCompletedEventArgs e)
        {

            try
            {
                IsLoading = false;
                mClient.ExProcNeatMastCompleted -= new EventHandler<ExProcNeatMastCompletedEventArgs>(mClient_ExProcNeatMastCompleted);

                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "NEAT Terminal Registration Master", ctxtNeatmachine);
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {

                       
                            FillDataView();
                            btnBasic.CommitTransaction();
                            CurrCRUDState = string.Empty;
                  
                    }
                    else
                    {
                        btnBasic.CancelTransaction();
                        AddFunction();

                    }

                }
                else
                {
                   
                    btnBasic.CancelTransaction();
                    
                }
                ctxtNeatmachine.Focus();

            }

            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion

        #region IBaseControl Members

        /// <summary>
        /// The screen's title text.
        /// </summary>
        public string GetTitle()
        {
            return "NEAT Terminal Registration";
        }

        /// <summary>
        /// Hides the base member, so that through this type the toolbar is the control that
        /// receives initial focus.
        /// </summary>
        public new Control DefaultFocusableControl
        {
            get { return btnBasic; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Detaches the service, control and pager handlers, aborts any open clients, and drops
        /// references to the list and controls. The control should not be used after this call.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.getNEATeminalregCompleted -= new EventHandler<getNEATeminalregCompletedEventArgs>(mClient_getNEATeminalregCompleted);
                mClient.ExProcNeatMastCompleted -= new EventHandler<ExProcNeatMastCompletedEventArgs>(mClient_ExProcNeatMastCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            ctxtNeatmachine.LostFocus -= new RoutedEventHandler(ctxtNeatmachine_LostFocus);
            ccboSegment.KeyDown -= new KeyEventHandler(ccboSegment_KeyDown);
            ccboSegment.PopupOpened -= new RoutedEventHandler(ccboSegment_PopupOpened);
            mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);

            _NEATREGlist = null;
            SegVal = null;
            CurrCRUDState = null;
            mSearchBox = null;
            NEATParam = null;
            
            myPager = null;
            btnBasic = null;
            


        }

        #endregion

        #region EntityClass
        /// <summary>
        /// Wraps each segment name in a property, because the combo's DisplayMember and ValueMember
        /// bind to SegmentValues by name.
        /// </summary>
        public class Segment
        {
            public string SegmentValues { get; set; }
        }

        #endregion

    }

}
