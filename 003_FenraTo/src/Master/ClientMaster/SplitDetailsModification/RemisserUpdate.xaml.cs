/*
 * Backs a WPF screen with two DevExpress grids: one of per-exchange business rows and one of
 * sub-broker rate rows. The constructor builds the layout, disables the cash, futures and option
 * check buttons, hooks the search window, and wires the crud bar's edit, search, save, cancel and
 * info actions to handlers on this control. Edit and cancel record the action in CurrCRUDState,
 * which save later sends to the master service. Save flattens both grids into tilde- and
 * pipe-delimited strings held in public fields, then starts an asynchronous GetSubBrokVariation
 * call. Text_Validate warns when a percentage above 100 is entered.
 */
#pragma warning disable 1591

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    using AppControls;
    using DevExpress.Xpf.Charts;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.LayoutControl;
    using TalteTra;
    using FenraTo.AddonProxy;
    using FenraTo.ClientMaster.Helper;
    using FenraTo.LDErrorWriter;
    using FenraTo.MasterProxy;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Reflection;
    using System.ServiceModel;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Interactivity;
    using System.Windows.Markup;
    using System.Windows.Resources;
    using System.Windows.Threading;

    /// <summary>
    /// Interaction logic for RemisserUpdate.xaml
    /// </summary>
    public partial class RemisserUpdate : AppControls.BaseControl, IBaseControl
    {
        /// <summary>
        /// Gets or sets DataContext for Client Basic Details.
        /// </summary>
        public RemissierDetail1SC RemissierDetail1Context
        {
            // Direct cast of the layout root's context, so a context of any other type throws
            // InvalidCastException; a null context returns null.
            get { return (RemissierDetail1SC)this.LayoutRoot.DataContext; }
            // Replacing the context rebinds every editor under LayoutRoot to the new object.
            set { this.LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// Custom event handlers for RemiExchZoom1.
        /// </summary>
        public event EventHandler RemiExchZoom1;

        /// <summary>
        /// Custom event handlers for RemiExchZoom.
        /// </summary>
        public event EventHandler RemiExchZoom;

        /// <summary>
        /// Gets or sets context for the sub broker grid.
        /// </summary>
        public List<RemissierDetailSC> RemissierDetailContext
        {
            get
            {
                // Returns whatever list the sub-broker grid is bound to, or null before anything
                // is assigned.
                return (List<RemissierDetailSC>)this.grdSubBrok.ItemsSource;
            }

            set
            {
                // Setting this replaces the grid's rows; btnSave_Click reads the grid afterwards,
                // so the list assigned here decides what a save sends.
                this.grdSubBrok.ItemsSource = value;
            }
        }

        /// <summary>
        /// Gets or sets context for the remisser exchange grid.
        /// </summary>
        public List<RemissierExchDetailSC> RemissierExchDetailContext
        {
            get
            {
                // Returns the exchange grid's bound list; btnSave_Click uses its Count to bound
                // the exchange loop.
                return (List<RemissierExchDetailSC>)this.grdRemiexch.ItemsSource;
            }

            set
            {
                // Assigning null makes the exchange part of a save an empty string, because the
                // save loop checks this property for null.
                this.grdRemiexch.ItemsSource = value;
            }
        }

        #region Variable Declaration

        private List<ClientDetailSC> _GetSubBrok1 = new List<ClientDetailSC>();
        private List<ClientDetailSC> _GetSubBrok3 = new List<ClientDetailSC>();

        ComboBoxEditSettings locmbflag = new ComboBoxEditSettings();
        /// <summary>
        /// Rebuilt by each btnSave_Click from the sub-broker grid and kept public, so it can be
        /// read after the save starts.
        /// </summary>
        public string lcSubBrokString = "";
        /// <summary>
        /// Rebuilt by each btnSave_Click from the exchange grid, one pipe-terminated segment per
        /// source row.
        /// </summary>
        public string lcExchBrokString = "";

        public bool llOkClick = false;
        /// <summary>
        /// Starts true; Text_Validate clears it after showing the over-100 message and sets it
        /// again once an in-range value arrives. This lets the message appear once per run of
        /// invalid entries.
        /// </summary>
        private bool validstring = true;

        /// <summary>
        /// Default Generic is string.Empty.
        /// </summary>
        private string lcOptionType = string.Empty;

        /// <summary>
        /// Current Record Number Bind to cRecNo.
        /// </summary>
        private int? ln_RecNo = 1;

        /// <summary>
        /// Default MaxRecNo.
        /// </summary>
        private int ln_MaxRecNo = 0;

        /// <summary>
        /// Declaration of LDSearchWindow.
        /// </summary>
        private LDSearchWindow gcSearch = new LDSearchWindow();

        /// <summary>
        /// Default Generic is string.Empty.
        /// </summary>
        private string CurrCRUDState = string.Empty;

        /// <summary>
        /// Default Generic is string.Empty.
        /// </summary>
        private string lo_MsgStr = string.Empty;

        /// <summary>
        /// Default bool.
        /// </summary>
        private bool lb_ReturnValue = false;

        /// <summary>
        /// Default int.
        /// </summary>
        private int MaxRecordNumber = 0;

        /// <summary>
        /// Declaration of MasterServiceClient .
        /// </summary>
        private MasterServiceClient loWebSrv = null;

        /// <summary>
        /// Declaration of MasterServiceClient .
        /// </summary>
        private MasterServiceClient _MasterProxy = null;

        /// <summary>
        /// Default bool.
        /// </summary>
        private bool loClientCodeCheck = false;

        /// <summary>
        ///  Set Pageload state.
        /// </summary>
        private bool Pageload = false;

        /// <summary>
        /// Declaration of StaticCollection.
        /// </summary>
        private StaticCollection _static = new StaticCollection();

        /// <summary>
        /// FATCA category list.
        /// </summary>
        private List<ClientUccCategoryMasterSC> _fatcaCategory = new List<ClientUccCategoryMasterSC>();

        /// <summary>
        /// Gets or sets registration information for City.
        /// </summary>
        private List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();

        /// <summary>
        /// Gets or sets mailing information for City.
        /// </summary>
        private List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();

        /// <summary>
        /// Default string.
        /// </summary>
        private string _loFatherSpouseCode = string.Empty;

        /// <summary>
        /// Default string.
        /// </summary>
        private string _loPrefixCode = string.Empty;

        /// <summary>
        /// Default sting.
        /// </summary>
        private string _loIdProofCode = string.Empty;

        /// <summary>
        /// Default sting.
        /// </summary>
        private string _loOccupationCode = string.Empty;

        /// <summary>
        /// Default list.
        /// </summary>
        private List<OccupationDetailsSC> _lstOccupation = null;
        private SearchBox grdColumnGenerate = null;

        /// <summary>
        /// Declaration of AddonServiceClient .
        /// </summary>
        private AddonServiceClient mOptionHistory = null;

        #endregion Variable Declaration
        /// <summary>
        /// The optional option type is kept in lcOptionType; an omitted argument leaves it empty.
        /// </summary>
        public RemisserUpdate(string tcOptionType = "")
        {
            try
            {
                /* To block opening of multiple instance of the client */
                base.AllowMultipleInstance = false;

                // Must run before any named element is touched, because the buttons, grids and
                // crud bar below are created by it.
                this.InitializeComponent();
                ConnectLayoutEvents();
                this.lcOptionType = tcOptionType;

                // The three check buttons start disabled whatever the option type is.
                this.btnCashCheck.IsEnabled = false;
                this.btnFutCheck.IsEnabled = false;
                this.btnOptCheck.IsEnabled = false;

                // The search window is created once with the control, so this subscription lasts
                // as long as the control does.
                this.gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(this.gcSearch_SearchDone); ;

                this.ShortCutBind();
                // Wiring the crud delegates last means every control they touch already exists.
                this.CrudNavigation();
            }
            catch (Exception LoExce)
            {
                // Any failure during construction is logged and swallowed, so the control can be
                // returned only partly initialised.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(LoExce.Message, LoExce.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Points the base class at this crud bar and gives it one delegate per action. Each
        /// delegate returns true whatever its handler does.
        /// </summary>
        private void CrudNavigation()
        {
            this._CurrCRUDControl = this.crud;

            this.crud.EditFunc = delegate
            {
                // Recorded before the edit handler runs, so a later save sends "Updated" to the
                // service.
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
                return true;
            };

            this.crud.SearchFunc = delegate
                {
                    btnBasic_SearchClick(null, null);
                    return true;
                };

            this.crud.SaveFunc = delegate
            {

                btnSave_Click(null, null);
                return true;
            };


            this.crud.CancelFunc = delegate
            {
                this.IsLoading = false;
                // Sets the state that a later save would send, and makes the client code editable
                // again so a new record can be chosen.
                CurrCRUDState = "Cancel";

                this.IsLoading = false;
                this.txtClientcode.IsReadOnly = false;
                this.navCrudOK.IsEnabled = true;
                // Focus requests are queued on the dispatcher, so they run after this delegate and
                // the FetchingRecord call have returned.
                this.Dispatcher.BeginInvoke(() => this.txtClientcode.Focus());
                // Reloads the record with a null key in "Normal" mode, discarding unsaved grid
                // edits shown on screen.
                this.FetchingRecord(null, "Normal");
                this.Dispatcher.BeginInvoke(() => this.txtClientcode.Focus());
                return true;
            };

            this.crud.InfoFunc = delegate
                {
                    InfoClick();
                    return true;
                };
        }


        private void btnSave_Click(object sender, AppControls.BasicButtonArgs e)
        {

            // Cleared first so each save builds the string anew instead of appending to the
            // previous save's rows.
            lcExchBrokString = "";
            // Every row of the grid's source list is serialised, whatever filter or grouping
            // the grid currently shows.
            for (int a = 0; this.RemissierExchDetailContext != null && a < this.RemissierExchDetailContext.Count; a++)
            {
                string Exchcode = Convert.ToString(this.grdRemiexch.GetCellValueByListIndex(a, "Exchcode"));
                string Ccashsegmentbusiness = Convert.ToString(this.grdRemiexch.GetCellValueByListIndex(a, "Ccashsegmentbusiness"));
                string Futuresbusiness = Convert.ToString(this.grdRemiexch.GetCellValueByListIndex(a, "Futuresbusiness"));
                string Optionbusiness = Convert.ToString(this.grdRemiexch.GetCellValueByListIndex(a, "Optionbusiness"));
                string Niftybaseorfloor = Convert.ToString(this.grdRemiexch.GetCellValueByListIndex(a, "csdoNiftybaseorfloor"));
                string Bankbaseorfloor = Convert.ToString(this.grdRemiexch.GetCellValueByListIndex(a, "csdoBankbaseorfloor"));
                string StockBaseorfloor = Convert.ToString(this.grdRemiexch.GetCellValueByListIndex(a, "csdoStockBaseorfloor"));
                // Seven fields, each followed by a tilde, then a pipe ends the row; exchange E
                // with values v1 to v6 yields "E~v1~v2~v3~v4~v5~v6~|". Null cells give empty
                // fields because Convert.ToString of null returns an empty string.
                lcExchBrokString = lcExchBrokString + string.Format("{0}~{1}~{2}~{3}~{4}~{5}~{6}~|", Exchcode, Ccashsegmentbusiness, Futuresbusiness, Optionbusiness, Niftybaseorfloor, Bankbaseorfloor, StockBaseorfloor);
            }

            // Cleared for the same reason as the exchange string above.
            lcSubBrokString = "";
            // Unlike the exchange loop, this reads row handles 0 to VisibleRowCount - 1 with
            // GetCellValue, so it follows the rows as the grid currently shows them.
            for (int a = 0; a <= this.grdSubBrok.VisibleRowCount - 1; a++)
            {
                // The valid-up-to date comes from one editor and is repeated unchanged in every
                // row. An empty editor leaves it null, which string.Format writes as an empty
                // field.
                string valuedate = null;
                if (!string.IsNullOrEmpty(this.dtvaliduptodate.Text))
                    valuedate = dtvaliduptodate.DateTime.ToString("dd/MM/yyyy");

                // Every cell is read as text, so rates travel in whatever string form their values
                // give.
                string Exchcode = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Exchcode"));

                string Csubrok1 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Csubrok1"));
                string Jobbingrate1 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Jobbingrate1"));
                string Jobbingtype1 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Jobbingtype1"));
                string Deliveryrate1 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Deliveryrate1"));
                string Deltype1 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Deltype1"));
                string Futuresrate1 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Futuresrate1"));
                string Futtype1 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Futtype1"));
                string Optionrate1 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Optionrate1"));
                string Opttype1 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Opttype1"));
                string cvolbrok1 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "cvolbrok1"));

                string Csubrok2 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Csubrok2"));
                string Jobbingrate2 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Jobbingrate2"));
                string Jobbingtype2 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Jobbingtype2"));
                string Deliveryrate2 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Deliveryrate2"));
                string Deltype2 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Deltype2"));
                string Futuresrate2 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Futuresrate2"));
                string Futtype2 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Futtype2"));
                string Optionrate2 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Optionrate2"));
                string Opttype2 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Opttype2"));
                string cvolbrok2 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "cvolbrok2"));

                string Subrok3 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Subrok3"));
                string Jobbingrate3 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Jobbingrate3"));
                string Jobbingtype3 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Jobbingtype3"));
                string Deliveryrate3 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Deliveryrate3"));
                string Deltype3 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Deltype3"));
                string Futuresrate3= Convert.ToString(this.grdSubBrok.GetCellValue(a, "Futuresrate3"));
                string Futtype3 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Futtype3"));
                string Optionrate3 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Optionrate3"));
                string Opttype3 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Opttype3"));
                string cvolbrok3 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "cvolbrok3"));


                string Subrok4 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Subrok4"));
                string Jobbingrate4 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Jobbingrate4"));
                string Jobbingtype4 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Jobbingtype4"));
                string Deliveryrate4 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Deliveryrate4"));
                string Deltype4 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Deltype4"));
                string Futuresrate4 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Futuresrate4"));
                string Futtype4 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Futtype4"));
                string Optionrate4 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Optionrate4"));
                string Opttype4 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "Opttype4"));
                string cvolbrok4 = Convert.ToString(this.grdSubBrok.GetCellValue(a, "cvolbrok4"));

                // Each row has 42 tilde-terminated fields and a closing pipe. Field 0 is the
                // exchange code. Fields 1–9, 10–18, 19–27 and 28–36 hold sub-brokers one to four,
                // each as name, jobbing rate and type, delivery rate and type, futures rate and
                // type, option rate and type. Field 37 is the date, and 38–41 are the four
                // cvolbrok values, which sit after all groups rather than beside them.
                lcSubBrokString = lcSubBrokString + string.Format("{0}~{1}~{2}~{3}~{4}~{5}~{6}~{7}~{8}~{9}~{10}~{11}~{12}~{13}~{14}~{15}~{16}~{17}~{18}~{19}~{20}~{21}~{22}~{23}~{24}~{25}~{26}~{27}~{28}~{29}~{30}~{31}~{32}~{33}~{34}~{35}~{36}~{37}~{38}~{39}~{40}~{41}~|"
                    , Exchcode, Csubrok1, Jobbingrate1, Jobbingtype1, Deliveryrate1, Deltype1, Futuresrate1, Futtype1, Optionrate1, Opttype1, Csubrok2, Jobbingrate2, Jobbingtype2, Deliveryrate2, Deltype2, Futuresrate2, Futtype2, Optionrate2, Opttype2
                    , Subrok3, Jobbingrate3, Jobbingtype3, Deliveryrate3, Deltype3, Futuresrate3, Futtype3, Optionrate3, Opttype3
                    , Subrok4, Jobbingrate4, Jobbingtype4, Deliveryrate4, Deltype4, Futuresrate4, Futtype4, Optionrate4, Opttype4
                    , valuedate, cvolbrok1, cvolbrok2, cvolbrok3, cvolbrok4);
            }

            // Raised before the asynchronous call; nothing in this method clears it, so it stays
            // set until other code resets it.
            this.IsLoading = true;
            // A new proxy is created on every save, and the completion handler is attached only to
            // that instance.
            this._MasterProxy = ServiceFactory.CreateMasterClient();
            this._MasterProxy.GetSubBrokVariationCompleted += new EventHandler<GetSubBrokVariationCompletedEventArgs>(this._MasterProxy_GetSubBrokVariationCompleted);
            // The two delimited strings are not arguments here; the call sends Assign()'s result
            // and the CRUD state, which is "Updated" after edit, "Cancel" after cancel, or empty
            // if neither has run.
            this._MasterProxy.GetSubBrokVariationAsync(this.Assign(), Convert.ToString(this.CurrCRUDState));
        }

        private void Text_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Direct casts: the handler expects a DevExpress TextEdit as sender, and any other
            // control throws InvalidCastException. The editor becomes the message box's owner.
            Control c = (Control)sender;
            DevExpress.Xpf.Editors.TextEdit test = (DevExpress.Xpf.Editors.TextEdit)c;

            // Null, empty or whitespace input skips the check and leaves validstring unchanged.
            if (e.Value != null)
            {
                if (!string.IsNullOrWhiteSpace(e.Value.ToString()))
                {
                    double val = Convert.ToDouble(e.Value);
                    // Strictly greater than 100, so 100 itself passes and 100.01 triggers the
                    // message.
                    if (val > 100)
                    {
                        // Entering 150 shows the message and clears the flag; 120 next shows
                        // nothing; 50 restores the flag, so a later 130 shows it again.
                        if (validstring)
                        {
                            AppControls.MessageHelper.Show("Sub Brokerage cannot bt Greater than 100%", "Message Box", test);

                            validstring = false;
                        }
                    }
                    else validstring = true;
                }
            }
        }

        /// <summary>
        /// Fixed caption, independent of the option type or loaded record.
        /// </summary>
        public string GetTitle()
        {
            return "Remissier Update";
        }

        public Control DefaultFocusableControl
        {
            // No control is offered for initial focus.
            get { return null; }
        }
    }
}

#pragma warning restore 1591
