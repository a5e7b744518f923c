/*
 * Shows and edits a client's sub-brokerage and per-exchange detail grids, loaded through
 * asynchronous master-service calls whose callbacks fill the grids. getRecord locks both grids and
 * requests the saved details; its callback binds them and attaches percentage combo editors.
 * AddClick with an insert action instead requests master lists and seeds one default row per
 * exchange, while an update action only unlocks the grids. Editing any of the four
 * volume-brokerage columns sends a check to the service; a non-empty reply clears that cell on the
 * row that was edited. Each request replaces the single shared proxy field, which Dispose aborts
 * and unhooks.
 */
using System;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;

using Model;
using FenraTo;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;


using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using System.Collections.Generic;
using DevExpress.Xpf.Grid.LookUp;


namespace FenraTo.ClientMaster
{
    public partial class RemissierDetails : BaseControl, IBaseControl
    {
        App app = (App)App.Current;

        /// <summary>
        /// Shared by every request below; each call creates a fresh client and overwrites this
        /// field, so Dispose can only abort the most recent one.
        /// </summary>
        MasterProxy.MasterServiceClient _MasterProxy = null;

        #region DevExpress Repository controls

        /// <summary>
        /// Replaced with a new instance for each percentage column in the details callback, so
        /// every column gets its own editor settings.
        /// </summary>
        ComboBoxEditSettings locmbflag = new ComboBoxEditSettings();
        LookUpEditSettings _SubCode = new LookUpEditSettings();
        StaticCollection _static = new StaticCollection();
        #endregion
        /// <summary>
        /// Raised from a double-click on a non-blank business cell in the exchange grid; the host
        /// decides what to open.
        /// </summary>
        public event EventHandler RemiExchZoom;
        public RemissierDetails()
        {
            InitializeComponent();
            // Both grids start bound to empty lists so the typed getters below return a list
            // rather than null before any load.
            RemissierDetailContext = new List<RemissierDetailSC>();
            RemissierExchDetailContext = new List<RemissierExchDetailSC>();
        }

        /// <summary>
        /// Typed view of the sub-brokerage grid's ItemsSource; returns null after a failed details
        /// load, because the callback clears it first.
        /// </summary>
        public List<RemissierDetailSC> RemissierDetailContext
        {
            get { return (List<RemissierDetailSC>)grdSubBrok.ItemsSource; }
            set { grdSubBrok.ItemsSource = value; }
        }

        public List<RemissierExchDetailSC> RemissierExchDetailContext
        {
            get { return (List<RemissierExchDetailSC>)grdRemiexch.ItemsSource; }
            set { grdRemiexch.ItemsSource = value; }
        }

        #region Interface Methods

        /// <summary>
        /// Grids are locked before the call, so a record is always shown read-only until AddClick
        /// with an update action unlocks it. An empty client code skips the load and leaves the
        /// previous rows in place.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            grvwRemiExch.AllowEditing = false;
            grvwSubbrok.AllowEditing = false;

            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The busy indicator is only raised when the tab container is not active.
                if (!_TabContainer.TabActive)
                    this.IsLoading = true;

                // Clearing both grids first prevents the previous client's rows from showing while
                // the reply is pending.
                RemissierDetailContext = new List<RemissierDetailSC>();
                RemissierExchDetailContext = new List<RemissierExchDetailSC>();

                this._MasterProxy = ServiceFactory.CreateMasterClient();
                this._MasterProxy.getRemissierDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getRemissierDetailsCompletedEventArgs>(_MasterProxy_getRemissierDetailsCompleted);
                this._MasterProxy.getRemissierDetailsAsync(RecordNo, Clientcode);
            }
        }

        public void AddClick(string UserAction)
        {

            if (UserAction.Substring(0,1) == "I")
            {
                // Seeding is skipped while the tab container is active.
                if (!_TabContainer.TabActive)
                {
                    
                    // Null checks matter because a failed details callback leaves both grids bound
                    // to null.
                    if (RemissierDetailContext == null)
                        RemissierDetailContext = new List<RemissierDetailSC>();

                    if (RemissierExchDetailContext == null)
                        RemissierExchDetailContext = new List<RemissierExchDetailSC>();

                    this._MasterProxy = ServiceFactory.CreateMasterClient();
                    this._MasterProxy.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                    // The reply arrives in _MasterProxy_getMasterDetailsCompleted, which builds
                    // the default rows.
                    this._MasterProxy.getMasterDetailsAsync(28);
                }
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                grvwRemiExch.AllowEditing = true;
                grvwSubbrok.AllowEditing = true;
            }
        }
        
        #endregion

        #region WCF Callback Methods

        //Added get Exch code combo for New Button
        private void _MasterProxy_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> container = null;
            
            this.IsLoading = false;

            // Proceeds only when the service reported no error and the result could be
            // decompressed into the container list.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out container))
            {
                grvwSubbrok.AllowEditing = true;
                grvwRemiExch.AllowEditing = true;

                List<RemissierDetailSC> RemissierDetailContextobj = new List<RemissierDetailSC>();
                List<RemissierExchDetailSC> lstCont = new List<RemissierExchDetailSC>();
                

                // Default rows are generated only when both grids are empty, so rows already shown
                // are never overwritten.
                if (grdSubBrok.VisibleRowCount == 0 && grdRemiexch.VisibleRowCount == 0)
                {
                    // The validity-date column shows a fixed text when empty and is made
                    // read-only, so new rows keep the fixed date assigned below.
                    lcNewDate1.NullText = "31/12/2999";
                    grdSubBrok.Columns["Dtvalidupto"].EditSettings = lcNewDate1;
                    grdSubBrok.Columns["Dtvalidupto"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                
                    // The third list in the reply holds the exchanges; each one yields a matching
                    // pair of rows, one per grid.
                    foreach (ExchMasterDetailSC lcitem in DeCompressor.Execute<List<ExchMasterDetailSC>>(container[2].ListItem, ""))
                    {
                        
                        // Every type field starts as "%" and each volume-brokerage code as a
                        // single space, which is also the value a failed code check writes back.
                        RemissierDetailContextobj.Add(new RemissierDetailSC()
                        {
                            Exchcode = lcitem.Exchcode,
                            Jobbingtype1 = "%",
                            Deltype1 = "%",
                            Futtype1 = "%",
                            Opttype1 = "%",

                            Jobbingtype2 = "%",
                            Deltype2 = "%",
                            Futtype2 = "%",
                            Opttype2 = "%",

                            Jobbingtype3 = "%",
                            Deltype3 = "%",
                            Futtype3 = "%",
                            Opttype3 = "%",

                            Jobbingtype4 = "%",
                            Deltype4 = "%",
                            Futtype4 = "%",
                            Opttype4 = "%",

                            Dtvalidupto =  Convert.ToDateTime("31/12/2999"),
                            cvolbrok1 =" ",
                            cvolbrok2 = " ",
                            cvolbrok3 = " ",
                            cvolbrok4 = " "
                        });

                        lstCont.Add(new RemissierExchDetailSC()
                         {
                             Exchcode = lcitem.Exchcode
                         }
                        );
                    }
                    RemissierDetailContext = RemissierDetailContextobj;
                    // Only the exchange grid is sorted by exchange code; the sub-brokerage grid
                    // keeps the service order.
                    RemissierExchDetailContext = lstCont.OrderBy(i => i.Exchcode).ToList();
                }
                grdRemiexch.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
        }
        private void _MasterProxy_getRemissierDetailsCompleted(object sender, FenraTo.MasterProxy.getRemissierDetailsCompletedEventArgs e)
        {
            List<ListContainer> container = null;

            // Both grids go to null before the result is checked, so an error or undecodable reply
            // leaves them empty rather than stale.
            RemissierDetailContext = null;
            RemissierExchDetailContext = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out container))
            {
               
                // The first list holds the sub-brokerage rows and the second the exchange rows.
                List<RemissierDetailSC> lstCont = DeCompressor.Execute<List<RemissierDetailSC>>(container[0].ListItem);
                RemissierDetailContext = lstCont;
                RemissierExchDetailContext = DeCompressor.Execute<List<RemissierExchDetailSC>>(container[1].ListItem);
               

                
                    // Selects sixteen column indexes whose last digit is 3, 5, 7 or 9 within each
                    // block of ten up to 39; for example 3 and 13 get a combo editor while 11 and
                    // 21 do not.
                    for (int i = 1; i <= 40; i++)
                    {
                        if (i == 3 | i == 5 | i == 7 | i == 9 | i == 13 | i == 15 | i == 17 | i == 19 | i == 23 | i == 25 | i == 27 | i == 29 | i == 33 | i == 35 | i == 37 | i == 39)
                        {
                            locmbflag = new ComboBoxEditSettings();
                            locmbflag.ItemsSource = _static.RsPer;
                            locmbflag.DisplayMember = "DisplayMember";
                            // Display text is also the stored value, so the cell holds the visible
                            // percentage string.
                            locmbflag.ValueMember = "DisplayMember";
                            locmbflag.ImmediatePopup = true;
                            locmbflag.AutoComplete = true;
                            grdSubBrok.Columns[i].EditSettings = locmbflag;
                        }
                    }
                    // When the shared crud state reports an update, the freshly loaded record is
                    // unlocked for editing.
                    if (UserAction.CrudState == "Updated")
                    {
                        grvwRemiExch.AllowEditing = true;
                        grvwSubbrok.AllowEditing = true;
                        grdRemiexch.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
               
            }

        }
        private void _MasterProxy_getBrokerageIIIDetailsCompleted(object sender, FenraTo.MasterProxy.getBrokerageIIIDetailsCompletedEventArgs e)
        {
        }
        
        #endregion

        #region Others

        public void IsReadOnly()
        {
            grvwRemiExch.AllowEditing = false;
            grvwSubbrok.AllowEditing = false;
        }

        public string GetTitle()
        {
            return "Remissier Details1";
        }

        #endregion

        #region IBaseControl Members
        
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Aborts the pending call and detaches the two handlers added in getRecord and AddClick;
        /// nulling the settings fields drops this control's references to them.
        /// </summary>
        public new void Dispose()
        {
            if (_MasterProxy != null)
            {
                this._MasterProxy.Abort();
                this._MasterProxy.getRemissierDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getRemissierDetailsCompletedEventArgs>(_MasterProxy_getRemissierDetailsCompleted);
                this._MasterProxy.getMasterDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy = null;
            }

            locmbflag = null;
            _SubCode = null;
            _static = null;
        }
        #endregion

        private void grvwRemiExch_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (grdRemiexch.GetFocusedRow() != null)
                {
                    string lstrFieldValue = string.Empty;
                    // Only the three business columns are checked; any other focused column leaves
                    // the value empty and no zoom event is raised.
                    if (grdRemiexch.CurrentColumn.FieldName == "Ccashsegmentbusiness")
                        lstrFieldValue = grdRemiexch.GetFocusedRowCellDisplayText("Ccashsegmentbusiness").ToString();
                    else if (grdRemiexch.CurrentColumn.FieldName == "Futuresbusiness")
                        lstrFieldValue = grdRemiexch.GetFocusedRowCellDisplayText("Futuresbusiness").ToString();
                    else if (grdRemiexch.CurrentColumn.FieldName == "Optionbusiness")
                        lstrFieldValue = grdRemiexch.GetFocusedRowCellDisplayText("Optionbusiness").ToString();
 
                    if (!string.IsNullOrWhiteSpace(lstrFieldValue))
                        RemiExchZoom(this, new EventArgs());
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        private void grvwSubbrok_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Committing first pushes the edited value into the bound row before the check runs.
            grvwSubbrok.CommitEditing();
            int rowHandle = grvwSubbrok.FocusedRowHandle;
            RemissierDetailSC completedData = grdSubBrok.CurrentItem as RemissierDetailSC;
            // Only the four volume-brokerage columns trigger a server check; a blank value, such
            // as the single space the seeding uses, skips it.
            if (e.Column == colvolbrok1)
            {
                if (!string.IsNullOrWhiteSpace(e.Value.ToString()))
                {
                    // The column name is passed on and returned as the call's user state, which
                    // tells the callback which cell to reset.
                    CheckVolBrokCode(e.Value.ToString(), e.Column.Name.ToString());
                }
            }
            else
                if (e.Column == colvolbrok2)
                {
                    if (!string.IsNullOrWhiteSpace(e.Value.ToString()))
                    {

                        CheckVolBrokCode(e.Value.ToString(), e.Column.Name.ToString());
                    }
                }
                else
                    if (e.Column == colvolbrok3)
                    {
                        if (!string.IsNullOrWhiteSpace(e.Value.ToString()))
                        {

                            CheckVolBrokCode(e.Value.ToString(), e.Column.Name.ToString());
                        }
                    }
                    else
                        if (e.Column == colvolbrok4)
                        {
                            if (!string.IsNullOrWhiteSpace(e.Value.ToString()))
                            {

                                CheckVolBrokCode(e.Value.ToString(), e.Column.Name.ToString());
                            }
                        }
        }
        #region "Check vol brokcode"
        bool lbchkbrokcode = false;
        /// <summary>
        /// Maps each proxy client to the row focused when its check started, so a late reply resets
        /// the row that was edited even if focus has moved.
        /// </summary>
        private readonly Dictionary<object, int> _volBrokRows = new Dictionary<object, int>();
        private void CheckVolBrokCode(string mValue, string vCheckedFor)
        {

            if (!string.IsNullOrWhiteSpace(mValue) && !string.IsNullOrWhiteSpace(vCheckedFor))
            {
                this.IsLoading = true;
                this._MasterProxy = ServiceFactory.CreateMasterClient();
                _volBrokRows[this._MasterProxy] = grvwSubbrok.FocusedRowHandle;
                this._MasterProxy.CheckVolBrokCodeCompleted += new EventHandler<FenraTo.MasterProxy.CheckVolBrokCodeCompletedEventArgs>(_MasterProxy_CheckVolBrokCodeCompleted);
                // The third argument is the user state for the asynchronous call and comes back as
                // e.UserState in the callback.
                this._MasterProxy.CheckVolBrokCodeAsync(mValue, vCheckedFor, vCheckedFor);
            }
        }
        private void _MasterProxy_CheckVolBrokCodeCompleted(object sender, FenraTo.MasterProxy.CheckVolBrokCodeCompletedEventArgs e)
        {
            this.IsLoading = false;

            lbchkbrokcode = false;
            ((FenraTo.MasterProxy.MasterServiceClient)sender).CheckVolBrokCodeCompleted -= new EventHandler<FenraTo.MasterProxy.CheckVolBrokCodeCompletedEventArgs>(_MasterProxy_CheckVolBrokCodeCompleted);
            int rowHandle;
            // Falls back to the currently focused row if the sender was not recorded, then removes
            // the entry so the map does not grow.
            if (!_volBrokRows.TryGetValue(sender, out rowHandle))
                rowHandle = grvwSubbrok.FocusedRowHandle;
            _volBrokRows.Remove(sender);
            // A non-empty result is the service's rejection message: it is shown, the cell is
            // reset to a single space, and focus is sent back to that column.
            if (e.Error == null && !string.IsNullOrWhiteSpace(e.Result))
            {
                MyMessageHelper.ShowMessage(e.Result);
                if (e.UserState.ToString() == "colvolbrok1")
                {
                    grdSubBrok.SetCellValue(rowHandle, "cvolbrok1", " ");
                    // The column change is queued on the dispatcher so it runs after the current
                    // grid edit finishes.
                    Dispatcher.BeginInvoke(new Action(() => grdSubBrok.CurrentColumn = grdSubBrok.Columns["cvolbrok1"]));
                }
                else
                    if (e.UserState.ToString() == "colvolbrok2")
                    {
                        grdSubBrok.SetCellValue(rowHandle, "cvolbrok2", " ");
                        Dispatcher.BeginInvoke(new Action(() => grdSubBrok.CurrentColumn = grdSubBrok.Columns["cvolbrok2"]));
                    }
                    else
                        if (e.UserState.ToString() == "colvolbrok3")
                        {
                            grdSubBrok.SetCellValue(rowHandle, "cvolbrok3", " ");
                            Dispatcher.BeginInvoke(new Action(() => grdSubBrok.CurrentColumn = grdSubBrok.Columns["cvolbrok3"]));
                        }
                        else
                            if (e.UserState.ToString() == "colvolbrok4")
                            {
                                grdSubBrok.SetCellValue(rowHandle, "cvolbrok4", " ");
                                Dispatcher.BeginInvoke(new Action(() => grdSubBrok.CurrentColumn = grdSubBrok.Columns["cvolbrok4"]));
                            }
            }
            else
                if (e.Error != null)
                    MyMessageHelperEx.ShowServiceError(this, e.Error);
                else
                    lbchkbrokcode = true;
        }
        #endregion
    }
}
