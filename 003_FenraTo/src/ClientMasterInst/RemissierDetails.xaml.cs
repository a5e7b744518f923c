/*
 * A WPF control that shows and edits remissier details for a client in two DevExpress grids: a
 * detail grid (grdSubBrok) and an exchange grid (grdRemiexch). getRecord loads saved data from the
 * master service. AddClick either prepares an insert by requesting exchange master data and
 * seeding one default row per exchange, or unlocks both grids for an update. Both paths call the
 * service asynchronously through the shared _MasterProxy field, and the completion handlers fill
 * the grids and set which parts can be edited. Dispose aborts the current client and detaches its
 * handlers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Grid;
using FenraTo.ClientMaster.Helper;
using Model;
using AppControls;

namespace FenraTo.ClientMasterInst
{
    /// <summary> 
    /// Interaction logic for RemissierDetails.xaml
    /// </summary>
    public partial class RemissierDetails : BaseControl
    {
        App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Holds the most recent service client. getRecord and AddClick each replace it with a new
        /// instance, and Dispose aborts and releases the one stored here.
        /// </summary>
        MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Each load replaces this with a new instance for every combo column, so no two columns
        /// share one settings object.
        /// </summary>
        DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings locmbflag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
        DevExpress.Xpf.Grid.LookUp.LookUpEditSettings _SubCode = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
        /// <summary>
        /// Supplies RsPer, the item list for the combo editors built after a load.
        /// </summary>
        StaticCollection _static = new StaticCollection();

        public RemissierDetails()
        {
            InitializeComponent();
            RemissierDetailContext = new List<RemissierDetailSC>();
            RemissierExchDetailContext = new List<RemissierExchDetailSC>();
        }

        public event EventHandler RemiExchZoom;

        /// <summary>
        /// The getter casts ItemsSource, so the grid's source must be a
        /// List&lt;RemissierDetailSC&gt; or null. The constructor and the load handlers keep it
        /// that way.
        /// </summary>
        public List<RemissierDetailSC> RemissierDetailContext
        {
            get { return (List<RemissierDetailSC>)grdSubBrok.ItemsSource; }
            set { grdSubBrok.ItemsSource = value; }
        }

        /// <summary>
        /// Same rule as the detail context. The seeding path calls ToList after sorting so that
        /// this cast still holds.
        /// </summary>
        public List<RemissierExchDetailSC> RemissierExchDetailContext
        {
            get { return (List<RemissierExchDetailSC>)grdRemiexch.ItemsSource; }
            set { grdRemiexch.ItemsSource = value; }
        }

        /// <summary>
        /// Locks both grids before the request is made. The loading indicator is shown only while
        /// the owning tab is inactive. The completion handler clears IsLoading and may unlock the
        /// grids again.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            grvwRemiExch.AllowEditing = false;
            grvwSubbrok.AllowEditing = false;

            if (_TabContainer.TabActive == false) IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getRemissierDetailsAsync(RecordNo, Clientcode, null);
            _MasterProxy.getRemissierDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getRemissierDetailsCompletedEventArgs>(_MasterProxy_getRemissierDetailsCompleted);

        }

        /// <summary>
        /// The first character of UserAction picks the mode: "I" prepares an insert and "U" only
        /// unlocks both grids. UserAction must be non-empty, because Substring(0, 1) throws on an
        /// empty string.
        /// </summary>
        public void AddClick(string UserAction)
        {
            if (UserAction.Substring(0, 1) == "I")
            {
                // Insert preparation runs only while the owning tab is inactive. Both contexts are
                // made non-null before the request is sent.
                if (_TabContainer.TabActive == false)
                {
                    if (RemissierDetailContext == null) RemissierDetailContext = new List<RemissierDetailSC>();
                    if (RemissierExchDetailContext == null) RemissierExchDetailContext = new List<RemissierExchDetailSC>();
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getMasterDetailsAsync(28, "");
                    _MasterProxy.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                }
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                grvwRemiExch.AllowEditing = true;
                grvwSubbrok.AllowEditing = true;
            }
        }

        /// <summary>
        /// Handles the master-data reply for an insert. It clears the loading flag before checking
        /// for errors, so the indicator goes away even when the call fails.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> container = null;

            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out container, false,"",""))
                {
                    grvwSubbrok.AllowEditing = true;
                    grvwRemiExch.AllowEditing = true;
                    List<RemissierDetailSC> lstRecord = new List<RemissierDetailSC>();
                    List<RemissierExchDetailSC> lstRecord1 = new List<RemissierExchDetailSC>();
                    // Defaults are seeded only when both grids are empty. If either grid already
                    // shows rows, they are kept and only the editing flags change.
                    if (grdSubBrok.VisibleRowCount == 0 && grdRemiexch.VisibleRowCount == 0)
                    {
                        // New rows are valid until 31/12/2999. This column shows that text when
                        // empty and is locked, so users cannot change the date.
                        lcNewDate1.NullText = "31/12/2999";
                        grdSubBrok.Columns["Dtvalidupto"].EditSettings = lcNewDate1;
                        grdSubBrok.Columns["Dtvalidupto"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        // The exchange list comes from the third container of the reply. Each
                        // exchange adds one detail row and one matching exchange row.
                        List<ExchMasterDetailSC> lstExchanges = DeCompressor.Execute<List<ExchMasterDetailSC>>(container[2].ListItem, "");
                        foreach (ExchMasterDetailSC item in lstExchanges)
                        {
                            // Every one of the sixteen numbered type fields starts as "%". This is
                            // the same field group that gets the RsPer combo editors when saved
                            // data is loaded.
                            lstRecord.Add(new RemissierDetailSC
                            {
                                Exchcode = item.Exchcode,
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
                                Dtvalidupto = Convert.ToDateTime("31/12/2999")
                            });
                            lstRecord1.Add(new RemissierExchDetailSC
                            {
                                Exchcode = item.Exchcode

                            });


                        }

                        grdSubBrok.ItemsSource = lstRecord;
                        // The exchange grid is sorted by Exchcode. The detail grid keeps the order
                        // in which the service returned the exchanges.
                        grdRemiexch.ItemsSource = lstRecord1.OrderBy(i => i.Exchcode).ToList();
                    }
                   // Runs whether or not rows were seeded, so the first exchange column is always
                   // editable after a successful insert load.
                   grdRemiexch.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
        }

        /// <summary>
        /// Handles the reply for saved data. Both grids are cleared first, so an error or a failed
        /// decompression leaves them empty instead of showing an older record.
        /// </summary>
        void _MasterProxy_getRemissierDetailsCompleted(object sender, FenraTo.MasterProxy.getRemissierDetailsCompletedEventArgs e)
        {
            List<ListContainer> container = null;

            RemissierDetailContext = null;
            RemissierExchDetailContext = null;
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out container, false,"", ""))
                {
                    // Container 0 fills the detail grid and container 1 fills the exchange grid.
                    RemissierDetailContext = DeCompressor.Execute<List<RemissierDetailSC>>(container[0].ListItem, "");
                    RemissierExchDetailContext = DeCompressor.Execute<List<RemissierExchDetailSC>>(container[1].ListItem, "");

                    // Gives sixteen detail columns a combo editor: four groups of four (3, 5, 7,
                    // 9, then 12, 14, 16, 18, and so on). Each group starts nine columns after the
                    // previous one, and columns within a group are two apart.
                    for (int j = 1; j <= 36; j++)
                    {
                        if (j == 3 || j == 5 || j == 7 || j == 9 || j == 12 || j == 14 || j == 16 || j == 18 || j == 21 || j == 23 || j == 25 || j == 27 || j == 30 || j == 32 || j == 34 || j == 36)
                        {
                            locmbflag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                            locmbflag.ItemsSource = _static.RsPer;
                            locmbflag.DisplayMember = "DisplayMember";
                            // The value member and the display member are the same, so the cell
                            // stores the text that is shown.
                            locmbflag.ValueMember = "DisplayMember";
                            locmbflag.ImmediatePopup = true;
                            locmbflag.AutoComplete = true;
                            grdSubBrok.Columns[j].EditSettings = locmbflag;

                        }
                    }
                    // When the current action is an update, the grids that getRecord locked are
                    // unlocked again once the data arrives.
                    if (UserAction.CrudState == "Updated")
                    {
                        grvwRemiExch.AllowEditing = true;
                        grvwSubbrok.AllowEditing = true;
                        grdRemiexch.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                }
            }     
        }


        void _MasterProxy_getBrokerageIIIDetailsCompleted(object sender, FenraTo.MasterProxy.getBrokerageIIIDetailsCompletedEventArgs e)
        {

        }

        public void IsReadOnly()
        {
            grvwRemiExch.AllowEditing = false;
            grvwSubbrok.AllowEditing = false;
        }

        public string GetTitle()
        {
            return "Remissier Details1";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Aborts any request still in flight and detaches both completion handlers, so a late
        /// reply cannot update the grids after disposal.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();

                _MasterProxy.getRemissierDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getRemissierDetailsCompletedEventArgs>(_MasterProxy_getRemissierDetailsCompleted);
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy = null;

            }
            locmbflag = null;
            _SubCode = null;
            _static = null;
        }

        /// <summary>
        /// A double click raises RemiExchZoom only on the cash-segment, futures or option business
        /// columns, and only when the focused cell shows non-blank text. Any other column leaves
        /// btnClick empty, so nothing is raised. Exceptions are written to the error log instead of
        /// being thrown.
        /// </summary>
        private void grvwRemiExch_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
                if (grdRemiexch.GetFocusedRow() != null)
                {
                    string btnClick = string.Empty;
                    switch (grdRemiexch.CurrentColumn.FieldName)
                    {
                        case "Ccashsegmentbusiness": btnClick = grdRemiexch.GetFocusedRowCellDisplayText("Ccashsegmentbusiness").ToString(); break;
                        case "Futuresbusiness": btnClick = grdRemiexch.GetFocusedRowCellDisplayText("Futuresbusiness").ToString(); break;
                        case "Optionbusiness": btnClick = grdRemiexch.GetFocusedRowCellDisplayText("Optionbusiness").ToString(); break;
                    }
                    if (!string.IsNullOrWhiteSpace(btnClick))
                    {
                        RemiExchZoom(this, new EventArgs());
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
     
    }
}
