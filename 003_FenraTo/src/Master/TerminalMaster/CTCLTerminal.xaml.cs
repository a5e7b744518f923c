/*
 * Maintains CTCL terminal activation records in a single-record form. The constructor requests
 * every record from the master service; the load callback stores them in _CTCLActive and shows the
 * first one, and the pager or a double-click in the browse grid moves to other records by list
 * index. Add, Edit and Delete each set CurrCRUDState before they run. Save and Delete then send
 * the form through Assign with the first letter of that state, so they have to follow one of those
 * actions. Lookup lists built in the constructor feed the combo boxes, while Assign and the record
 * loaders convert between display text and stored codes. Print opens a dialog whose output choice
 * decides which service builds the report, and Browse and Excel both use the same SearchBox column
 * setup.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Threading;
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using Model;
using FenraTo.CustomControl;
using FenraTo.Web.Reports;

//LD-INFO:Namespace|LDMain.Master.TerminalMaster

namespace FenraTo.Master.TerminalMaster
{
    public partial class CTCLTerminal : BaseControl, IBaseControl, IComponentConnector
    {
        /// <summary>
        /// Row type for the output-device list built in btnBasic_PrintClick. oTypes is the text
        /// shown, and the print code branches on the row's position in the list, not on this text.
        /// </summary>
        public class Outputype
        {
            public string oTypes { get; set; }
        }

        /// <summary>
        /// Lookup row for the market segment combo: MktSeg is shown and MktSegVal is bound as
        /// ValueMember. Assign and the record loaders do not read this list; they map "Capital" to
        /// "C" and any other text to "F" themselves.
        /// </summary>
        public class MarketSegment
        {
            public string MktSeg { get; set; }
            public string MktSegVal { get; set; }
        }

        /// <summary>
        /// Lookup row for connectivity mode. The shown text is also the value, and Assign sends the
        /// combo text as it stands.
        /// </summary>
        public class ConnectionMode
        {
            public string CCONNECTIVITYMODE { get; set; }
        }

        /// <summary>
        /// Lookup row pairing a trading-member relation name with its two-digit code, e.g.
        /// "APPROVED USER" with "41". Assign, FetchingRecord and the load callback repeat this
        /// pairing in their own conditional chains, so a new relation has to be added there as well
        /// as in the constructor.
        /// </summary>
        public class Relationship
        {
            public string CTRADINGMEMBERRELATION { get; set; }
            public string RelationCode { get; set; }
        }
        /// <summary>
        /// Lookup row for CTCL ID status, pairing "ACTIVE" with "A" and "DISABLED" with "D".
        /// </summary>
        public class Status
        {
            public string CCTCLIDSTATUS { get; set; }
            public string SatusCode { get; set; }
        }

        /// <summary>
        /// Lookup row for CTCL ID purpose; the code itself is the shown text.
        /// </summary>
        public class Purpose
        {
            public string CCTCLIDPURPOSE { get; set; }
        }

        /// <summary>
        /// Records from the last successful load, in the order the server returned them. The pager,
        /// the browse grid and FetchingRecord all index into this list, so its order defines record
        /// numbers. Dispose sets it to null, which is why callers test for null as well as for
        /// Count.
        /// </summary>
        private List<CTCLterminalActiveSC> _CTCLActive = new List<CTCLterminalActiveSC>();
        /// <summary>
        /// Fixed lookup lists, filled once in the constructor and bound as ItemsSource by
        /// AddFunction and EditFunction.
        /// </summary>
        private List<MarketSegment> _OutMktSeg = new List<MarketSegment>();
        private List<Relationship> _OutRelation = new List<Relationship>();
        private List<Status> _OutStatus = new List<Status>();
        private List<Purpose> _Outpurpose = new List<Purpose>();
        private List<ConnectionMode> _OutCMode = new List<ConnectionMode>();
        /// <summary>
        /// Search grid shared by Browse and Excel. Browse replaces it with a new instance each
        /// time, while Excel uses whichever instance is current. Dispose detaches the double-click
        /// handler only from the latest instance.
        /// </summary>
        private SearchBox mSearchBox = new SearchBox();

        /// <summary>
        /// Modal print dialog created by btnBasic_PrintClick. BasicButtons_OkClick closes it after
        /// starting the report request, so the OK handler relies on Print having run first.
        /// </summary>
        private BaseDXWindow printFile = null;
        /// <summary>
        /// Master service client. FillViewData, Save, Delete and the non-window print path each
        /// replace it with a new instance, and the completion callbacks detach themselves through
        /// this field.
        /// </summary>
        private MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Output choices for the print dialog. Their order (Print, File, Window Preview, Dos
        /// Preview) gives the SelectedIndex values 0 to 3 that the print code tests.
        /// </summary>
        private List<Outputype> OutTypes = new List<Outputype>();

        /// <summary>
        /// Index of the shown record and the record count. FetchingRecord shows only indexes below
        /// ln_MaxRecNo, and the pager callback converts its 1-based page number into this 0-based
        /// index.
        /// </summary>
        private int ln_RecNo = 1, ln_MaxRecNo = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. Its first letter is the action code
        /// sent on save and delete, and the whole word goes into the success message, e.g. "Record
        /// Updated Successfully.". Substring(0, 1) throws on an empty value, so Save and Delete
        /// need one of the CRUD actions to have set it first.
        /// </summary>
        private string CurrCRUDState = string.Empty;

        /// <summary>
        /// Addon client used only to log Browse and Excel actions; a new one is created on each
        /// use.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;


        /// <summary>
        /// InitializeComponent has to run before any control is touched. The lookup lists are
        /// filled after FillViewData starts its request; the load callback does not read those
        /// lists.
        /// </summary>
        public CTCLTerminal()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrActionControl = btnbasicp;
            _CurrCRUDControl = btnBasic;
            CrudNavigation();
            ShortCutBind();
            FillViewData();

            _OutMktSeg.Add(new MarketSegment { MktSeg = "Capital", MktSegVal = "C" });
            _OutMktSeg.Add(new MarketSegment { MktSeg = "Futures and Options", MktSegVal = "F" });

            // These codes must match the conditional chains in Assign, FetchingRecord and the load
            // callback.
            _OutRelation.Add(new Relationship { CTRADINGMEMBERRELATION = "EMPLOYEE", RelationCode = "11" });
            _OutRelation.Add(new Relationship { CTRADINGMEMBERRELATION = "REGISTERED SUB-BROKER", RelationCode = "21" });
            _OutRelation.Add(new Relationship { CTRADINGMEMBERRELATION = "AUTHORISED PERSON", RelationCode = "31" });
            _OutRelation.Add(new Relationship { CTRADINGMEMBERRELATION = "APPROVED USER", RelationCode = "41" });
            _OutRelation.Add(new Relationship { CTRADINGMEMBERRELATION = "EMPLOYEE OF REGISTERED SUB-BROKER", RelationCode = "51" });
            _OutRelation.Add(new Relationship { CTRADINGMEMBERRELATION = "EMPLOYEE OF AUTHORISED PERSON", RelationCode = "61" });
            
            _OutStatus.Add(new Status { CCTCLIDSTATUS = "ACTIVE", SatusCode = "A" });
            _OutStatus.Add(new Status { CCTCLIDSTATUS = "DISABLED", SatusCode = "D" });

            _Outpurpose.Add(new Purpose { CCTCLIDPURPOSE = "TRD" });
            _Outpurpose.Add(new Purpose { CCTCLIDPURPOSE = "TST" });
            _Outpurpose.Add(new Purpose { CCTCLIDPURPOSE = "ADM" });
            _Outpurpose.Add(new Purpose { CCTCLIDPURPOSE = "VEW" });

            _OutCMode.Add(new ConnectionMode { CCONNECTIVITYMODE = "VSAT" });
            _OutCMode.Add(new ConnectionMode { CCONNECTIVITYMODE = "DIAL-UP" });
            _OutCMode.Add(new ConnectionMode { CCONNECTIVITYMODE = "LEASED LINE" });
            _OutCMode.Add(new ConnectionMode { CCONNECTIVITYMODE = "INTERNET" });
            _OutCMode.Add(new ConnectionMode { CCONNECTIVITYMODE = "LAN" });
        }

        /// <summary>
        /// Creates a fresh client, subscribes the load callback and requests all records; the
        /// callback detaches itself when it runs. Cancel and successful updates or deletes call
        /// this again to reload.
        /// </summary>
        void FillViewData()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getCTCLterminalDetailsCompleted += new EventHandler<getCTCLterminalDetailsCompletedEventArgs>(mClient_getCTCLterminalDetailsCompleted);
            // The null argument goes straight to the async call. IsLoading is set after the
            // request starts and is cleared by the callback.
            mClient.getCTCLterminalDetailsAsync(null);
            IsLoading = true;
        }

        #region "LD Coding

        void CrudNavigation()
        {
            // Each handler records the CRUD word before it runs so that a following Save or Delete
            // can take its first letter. Print and Cancel clear the word. Every lambda here
            // returns true.
            btnBasic.AddFunc = () => { CurrCRUDState = "Inserted"; btnBasic_AddClick(); return true; };
            btnBasic.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(); return true; };
            btnBasic.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(); return true; };
            btnBasic.SaveFunc = () => { btnBasic_SaveClick(); return true; };
            btnBasic.ExcelFunc = () => { btnBasic_ExcelClick(); return true; };
            btnBasic.BrowseFunc = () => { btnBasic_BrowseClick(); return true; };
            btnBasic.PrintFunc = () => { CurrCRUDState = string.Empty; btnBasic_PrintClick(); return true; };
            btnBasic.CancelFunc = () => { CurrCRUDState = string.Empty; FillViewData(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
            // Validate's result goes to the CRUD bar, and unlike the lambdas above it can return
            // false.
            btnBasic.ValidateFunc = Validate;
        }

        Boolean Validate()
        {
            // Validates the whole control as one element. On failure the errors are shown and
            // false is returned so the bar can stop the action.
            if (!MyValidationHelper.IsValid(this, new FrameworkElement[] { this }))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }
        /// <summary>
        /// Info Click Event
        /// </summary>
        void InfoClick()
        {
            // Only raises a flag on the base control; ShortcutKeyInfo was already filled by
            // ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        void ShortCutBind()
        {
            // Each row holds action, key and description. Only Add, Edit and Delete also carry an
            // upper-case key in STr4; the other five rows leave it unset.
            List<tbllds> AddRows = new List<tbllds>();
            AddRows.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CTCLTERMINALADD" });
            AddRows.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CTCLTERMINALEDIT" });
            AddRows.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CTCLTERMINALDELETE" });
            AddRows.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            AddRows.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            AddRows.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            AddRows.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            AddRows.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(AddRows);
        }

        /// <summary>
        /// Builds the save/delete request from the form. Optional texts become a single space when
        /// empty. The three pincodes go through Convert.ToInt64, so an empty or non-numeric pincode
        /// throws FormatException before any request is sent. Dates are formatted dd/MMM/yyyy, e.g.
        /// 5 March 2020 gives "05/Mar/2020" under an English culture. The relation chain maps names
        /// to codes, e.g. "AUTHORISED PERSON" to "31", and any text it does not match, including
        /// empty, gives "61". Status is "A" only for "ACTIVE" and "D" otherwise. The exchange is
        /// fixed to NSE.
        /// </summary>
        CTCLterminalParam Assign()
        {
            return new CTCLterminalParam
            {
                icfirmnumber = CurrentCompany.Firmnumber,
                icuseraction = CurrCRUDState.Substring(0,1),
                icexchcode = "NSE",
                icmarketsegment = ccboMarketseg.Text == "Capital" ? "C" : "F",
                icvsatleasedlineid = ctxtVSATid.Text,
                icuserid = ctxtUserid.Text,
                icctcladdress1 = ctxtCTCLadd1.Text,
                icctcladdress2 = ctxtCTCLadd2.Text == string.Empty ? " " : ctxtCTCLadd2.Text,
                icctcladdress3 = ctxtCTCLadd3.Text == string.Empty ? " " : ctxtCTCLadd3.Text,
                icctclcity = ctxtCTCLcity.Text == string.Empty ? " " : ctxtCTCLcity.Text,
                inctclpincode = Convert.ToInt64(ctxtCTCLpincode.Text),
                icstate = ctxtCTCLstate.Text,
                ictelephoneno1 = ctxtCTCLtel1.Text,
                icfaxnumber = ctxtCTCLfax1.Text == string.Empty ? " " : ctxtCTCLfax1.Text,
                icemailid = ctxtCTCLemail.Text == string.Empty ? " " : ctxtCTCLemail.Text,
                iccontactperson = ctxtCTCLcontperosn.Text,
                icdesignation = ctxtCTCLdesig.Text == string.Empty ? " " : ctxtCTCLdesig.Text,
                icconnectivitymode = ccboCTCLconnmode.Text,
                icapprovedpersonusingctcl = ctxtAppruPersonname.Text,
                icfathername = ctxtAppruFathername.Text,
                iddateofbirth = dtxtAppruBirth.DateTime.ToString("dd/MMM/yyyy"),
                icresidentialaddress1 = ctxtAppruResadd1.Text,
                icresidentialaddress2 = ctxtAppruResadd2.Text == string.Empty ? " " : ctxtAppruResadd2.Text,
                icresidentialaddress3 = ctxtAppruResadd3.Text == string.Empty ? " " : ctxtAppruResadd3.Text,
                icresidentialaddress4 = ctxtAppruRescity.Text == string.Empty ? " " : ctxtAppruRescity.Text,
                inresidentialpincode = Convert.ToInt64(ctxtAppruRespincode.Text),
                icpermanentaddress1 = ctxtAppruParmadd1.Text,
                icpermanentaddress2 = ctxtAppruParmadd2.Text == string.Empty ? " " : ctxtAppruParmadd2.Text,
                icpermanentaddress3 = ctxtAppruParmadd3.Text == string.Empty ? " " : ctxtAppruParmadd3.Text,
                icpermanentaddress4 = ctxtAppruParmcity.Text == string.Empty ? " " : ctxtAppruParmcity.Text,
                inpermanentpincode = Convert.ToInt64(ctxtAppruParmpincode.Text),
                ictradingmemberrelation = ccboOtheRlation.Text == "EMPLOYEE" ? "11" : ccboOtheRlation.Text == "REGISTERED SUB-BROKER" ? "21" : ccboOtheRlation.Text == "AUTHORISED PERSON" ? "31" : ccboOtheRlation.Text == "APPROVED USER" ? "41" : ccboOtheRlation.Text == "EMPLOYEE OF REGISTERED SUB-BROKER" ? "51" : "61",
                icctclidnoalloted = ctxtOtherCTCLno.Text,
                idctclidallotementdate = dtxtOtherAllodate.DateTime.ToString("dd/MMM/yyyy"),
                idctcliddisabledate = dtxtOtherdisabdate.DateTime.ToString("dd/MMM/yyyy"),
                icnatureofpayment = ctxtOtherpaym.Text == string.Empty ? " " : ctxtOtherpaym.Text,
                icctclidstatus = ccboOtherstatus.Text == "ACTIVE" ? "A" : "D",
                icncfmregistration = ctxtOtherNCFMreg.Text == string.Empty ? " " : ctxtOtherNCFMreg.Text,
                idncfmvalidupto = dtxtOthervalidupdate.DateTime.ToString("dd/MMM/yyyy"),
                icctclidpurpose = ccboOtherpurpus.Text, 
                icnameofsubbroker = ctxtOthersubbroker.Text == string.Empty ? " " : ctxtOthersubbroker.Text,
                icsubbrokersebiregno = ctxtOthersubbrokregno.Text == string.Empty ? " " : ctxtOthersubbrokregno.Text,
                icauthorisedpersonname = ctxtOtherauthoperson.Text == string.Empty ? " " : ctxtOtherauthoperson.Text,
                icmapindetails = ctxtOthermapdetail.Text == string.Empty ? " " : ctxtOthermapdetail.Text,
            };
        }

        /// <summary>
        /// Prepares the form for a new record. It locks the pager, unlocks every editor and empties
        /// all fields. It then rebinds the combos and selects the first entry of each, so a new
        /// record starts as "Capital" and "VSAT". Also called after a successful insert so the next
        /// record can be entered at once.
        /// </summary>
        void AddFunction()
        {
            // The pager stays locked during the add so navigation cannot replace the form's new
            // input; the next load callback unlocks it.
            myPager.IsEnabled = false;
            IsReadTextFalse();
            chkSameAs.IsReadOnly = false;

            ccboMarketseg.IsTextEditable = true;
            ccboCTCLconnmode.IsTextEditable = true;
            ccboOtheRlation.IsTextEditable = true;
            ccboOtherstatus.IsTextEditable = true;

            ctxtVSATid.Text = string.Empty;
            ctxtUserid.Text = string.Empty;;
            ctxtCTCLadd1.Text = string.Empty;
            ctxtCTCLadd2.Text = string.Empty;
            ctxtCTCLadd3.Text = string.Empty;
            ctxtCTCLcity.Text = string.Empty;
            ctxtCTCLpincode.Text = string.Empty;
            ctxtCTCLstate.Text = string.Empty;
            ctxtCTCLtel1.Text = string.Empty;
            ctxtCTCLfax1.Text = string.Empty;
            ctxtCTCLemail.Text = string.Empty;
            ctxtCTCLcontperosn.Text = string.Empty;
            ctxtCTCLdesig.Text = string.Empty;
            ccboCTCLconnmode.Text = string.Empty;
            ctxtAppruPersonname.Text = string.Empty;
            ctxtAppruFathername.Text = string.Empty;
            dtxtAppruBirth.Text = string.Empty;
            ctxtAppruResadd1.Text = string.Empty;
            ctxtAppruResadd2.Text = string.Empty;
            ctxtAppruResadd3.Text = string.Empty;
            ctxtAppruRescity.Text = string.Empty;
            ctxtAppruRespincode.Text = string.Empty;
            ctxtAppruParmadd1.Text = string.Empty;
            ctxtAppruParmadd2.Text = string.Empty;
            ctxtAppruParmadd3.Text = string.Empty;
            ctxtAppruParmcity.Text = string.Empty;
            ctxtAppruParmpincode.Text = string.Empty;
            ccboOtheRlation.Text = string.Empty;
            ctxtOtherCTCLno.Text = string.Empty;
            dtxtOtherAllodate.Text = string.Empty;
            ccboOtherstatus.Text = string.Empty;
            dtxtOtherdisabdate.Text = string.Empty;
            ctxtOtherpaym.Text = string.Empty;
            ctxtOtherNCFMreg.Text = string.Empty;
            dtxtOthervalidupdate.Text = string.Empty;
            ccboOtherpurpus.Text = string.Empty;
            ctxtOthersubbroker.Text = string.Empty;
            ctxtOthersubbrokregno.Text = string.Empty;
            ctxtOtherauthoperson.Text = string.Empty;
            ctxtOthermapdetail.Text = string.Empty;
            chkOthersuccess.IsChecked = false;

            MyExtendedMethods.BeginInvoke(Dispatcher, () => ccboMarketseg.Focus());

            // Clearing before rebinding drops any text or selection left over from the record that
            // was shown.
            ccboMarketseg.Clear();
            ccboCTCLconnmode.Clear();
            ccboOtheRlation.Clear();
            ccboOtherpurpus.Clear();
            ccboOtherstatus.Clear();

            ccboMarketseg.ItemsSource = _OutMktSeg;
            ccboMarketseg.DisplayMember = "MktSeg";
            ccboMarketseg.ValueMember = "MktSegVal";
            ccboMarketseg.SelectedIndex = 0;

            ccboCTCLconnmode.ItemsSource = _OutCMode;
            ccboCTCLconnmode.DisplayMember = "CCONNECTIVITYMODE";
            ccboCTCLconnmode.ValueMember = "CCONNECTIVITYMODE";
            ccboCTCLconnmode.SelectedIndex = 0;

            ccboOtheRlation.ItemsSource = _OutRelation;
            ccboOtheRlation.DisplayMember = "CTRADINGMEMBERRELATION";
            ccboOtheRlation.ValueMember = "RelationCode";
            ccboOtheRlation.SelectedIndex = 0;

            ccboOtherstatus.ItemsSource = _OutStatus;
            ccboOtherstatus.DisplayMember = "CCTCLIDSTATUS";
            ccboOtherstatus.ValueMember = "SatusCode";
            ccboOtherstatus.SelectedIndex = 0;

            // No ValueMember is set for purpose here, unlike in EditFunction; Assign reads the
            // combo's Text in either case.
            ccboOtherpurpus.ItemsSource = _Outpurpose;
            ccboOtherpurpus.DisplayMember = "CCTCLIDPURPOSE";
            ccboOtherpurpus.SelectedIndex = 0;

            Tabctcldetails.Focus();
        }

        private void btnBasic_AddClick()
        {
            AddFunction();
        }

        /// <summary>
        /// Edit works on the record already in the fields. It unlocks editing but locks market
        /// segment, VSAT line ID and user ID again. It rebinds the combos without setting
        /// SelectedIndex, so their current text stays. With no loaded records it only shows a
        /// message.
        /// </summary>
        void EditFunction()
        {
            if (_CTCLActive != null && _CTCLActive.Count > 0)
            {
                myPager.IsEnabled = false;
                IsReadTextFalse();
                chkSameAs.IsReadOnly = false;

                ccboMarketseg.IsEnabled = false;
                // These three stay fixed during an edit, and Assign still sends their current
                // text.
                ctxtVSATid.IsReadOnly = true;
                ctxtUserid.IsReadOnly = true;

                ccboMarketseg.IsTextEditable = false;
                ccboCTCLconnmode.IsTextEditable = true;
                ccboOtheRlation.IsTextEditable = true;
                ccboOtherstatus.IsTextEditable = true;

                MyExtendedMethods.BeginInvoke(Dispatcher, delegate
                {
                    ctxtCTCLadd1.Focus();
                });

                ccboCTCLconnmode.ItemsSource = _OutCMode;
                ccboCTCLconnmode.DisplayMember = "CCONNECTIVITYMODE";
                ccboCTCLconnmode.ValueMember = "CCONNECTIVITYMODE";

                ccboOtheRlation.ItemsSource = _OutRelation;
                ccboOtheRlation.DisplayMember = "CTRADINGMEMBERRELATION";
                ccboOtheRlation.ValueMember = "RelationCode";

                ccboOtherstatus.ItemsSource = _OutStatus;
                ccboOtherstatus.DisplayMember = "CCTCLIDSTATUS";
                ccboOtherstatus.ValueMember = "SatusCode";

                ccboOtherpurpus.ItemsSource = _Outpurpose;
                ccboOtherpurpus.DisplayMember = "CCTCLIDPURPOSE";
                ccboOtherpurpus.ValueMember = "CCTCLIDPURPOSE";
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
        /// Copies record nRecordNo of _CTCLActive into the form and turns stored codes back into
        /// display text. Segment "C" gives "Capital" and any other value "Futures and Options".
        /// Relation "41" gives "APPROVED USER", and any unmatched code gives "EMPLOYEE OF
        /// AUTHORISED PERSON". Status "A" gives "ACTIVE", anything else "DISABLED". An index at or
        /// above ln_MaxRecNo leaves the form unchanged.
        /// </summary>
        void FetchingRecord(int nRecordNo)
        {
            if (nRecordNo < ln_MaxRecNo)
            {
                ccboMarketseg.Text = _CTCLActive[nRecordNo].CMARKETSEGMENT == "C" ? "Capital" : "Futures and Options";
                ctxtVSATid.Text = _CTCLActive[nRecordNo].CVSATLEASEDLINEID;
                ctxtUserid.Text = _CTCLActive[nRecordNo].CUSERID;
                ctxtCTCLadd1.Text = _CTCLActive[nRecordNo].CCTCLADDRESS1;
                ctxtCTCLadd2.Text = _CTCLActive[nRecordNo].CCTCLADDRESS2;
                ctxtCTCLadd3.Text = _CTCLActive[nRecordNo].CCTCLADDRESS3;
                ctxtCTCLcity.Text = _CTCLActive[nRecordNo].CCTCLCITY;
                ctxtCTCLpincode.Text = _CTCLActive[nRecordNo].NCTCLPINCODE.ToString();
                ctxtCTCLstate.Text = _CTCLActive[nRecordNo].CSTATE;
                ctxtCTCLtel1.Text = _CTCLActive[nRecordNo].CTELEPHONENO1;
                ctxtCTCLfax1.Text = _CTCLActive[nRecordNo].CFAXNUMBER;
                ctxtCTCLemail.Text = _CTCLActive[nRecordNo].CEMAILID;
                ctxtCTCLcontperosn.Text = _CTCLActive[nRecordNo].CCONTACTPERSON;
                ctxtCTCLdesig.Text = _CTCLActive[nRecordNo].CDESIGNATION;
                ccboCTCLconnmode.Text = _CTCLActive[nRecordNo].CCONNECTIVITYMODE;
                ctxtAppruPersonname.Text = _CTCLActive[nRecordNo].CAPPROVEDPERSONUSINGCTCL;
                ctxtAppruFathername.Text = _CTCLActive[nRecordNo].CFATHERNAME;
                // Dates are passed to the editors here as dd/MM/yyyy strings, whereas the load
                // callback passes the date values themselves.
                dtxtAppruBirth.EditValue = _CTCLActive[nRecordNo].DDATEOFBIRTH.ToString("dd/MM/yyyy");
                ctxtAppruResadd1.Text = _CTCLActive[nRecordNo].CRESIDENTIALADDRESS1;
                ctxtAppruResadd2.Text = _CTCLActive[nRecordNo].CRESIDENTIALADDRESS2;
                ctxtAppruResadd3.Text = _CTCLActive[nRecordNo].CRESIDENTIALADDRESS3;
                ctxtAppruRescity.Text = _CTCLActive[nRecordNo].CRESIDENTIALADDRESS4;
                ctxtAppruRespincode.Text = _CTCLActive[nRecordNo].NRESIDENTIALPINCODE.ToString();
                ctxtAppruParmadd1.Text = _CTCLActive[nRecordNo].CPERMANENTADDRESS1;
                ctxtAppruParmadd2.Text = _CTCLActive[nRecordNo].CPERMANENTADDRESS2;
                ctxtAppruParmadd3.Text = _CTCLActive[nRecordNo].CPERMANENTADDRESS3;
                ctxtAppruParmcity.Text = _CTCLActive[nRecordNo].CPERMANENTADDRESS4;
                ctxtAppruParmpincode.Text = _CTCLActive[nRecordNo].NPERMANENTPINCODE.ToString();
                ccboOtheRlation.Text = _CTCLActive[nRecordNo].CTRADINGMEMBERRELATION == "11" ? "EMPLOYEE" : _CTCLActive[nRecordNo].CTRADINGMEMBERRELATION == "21" ? "REGISTERED SUB-BROKER" : _CTCLActive[nRecordNo].CTRADINGMEMBERRELATION == "31" ? "AUTHORISED PERSON" : _CTCLActive[nRecordNo].CTRADINGMEMBERRELATION == "41" ? "APPROVED USER" : _CTCLActive[nRecordNo].CTRADINGMEMBERRELATION == "51" ? "EMPLOYEE OF REGISTERED SUB-BROKER" : "EMPLOYEE OF AUTHORISED PERSON";
                ctxtOtherCTCLno.Text = _CTCLActive[nRecordNo].CCTCLIDNOALLOTED;
                dtxtOtherAllodate.EditValue = _CTCLActive[nRecordNo].DCTCLIDALLOTEMENTDATE.ToString("dd/MM/yyyy");
                ccboOtherstatus.Text = _CTCLActive[nRecordNo].CCTCLIDSTATUS == "A" ? "ACTIVE" : "DISABLED";
                dtxtOtherdisabdate.EditValue = _CTCLActive[nRecordNo].DCTCLIDDISABLEDATE.ToString("dd/MM/yyyy");
                ctxtOtherpaym.Text = _CTCLActive[nRecordNo].CNATUREOFPAYMENT;
                ctxtOtherNCFMreg.Text = _CTCLActive[nRecordNo].CNCFMREGISTRATION;
                dtxtOthervalidupdate.EditValue = _CTCLActive[nRecordNo].DNCFMVALIDUPTO.ToString("dd/MM/yyyy");
                ccboOtherpurpus.Text = _CTCLActive[nRecordNo].CCTCLIDPURPOSE;
                ctxtOthersubbroker.Text = _CTCLActive[nRecordNo].CNAMEOFSUBBROKER;
                ctxtOthersubbrokregno.Text = _CTCLActive[nRecordNo].CSUBBROKERSEBIREGNO;
                ctxtOtherauthoperson.Text = _CTCLActive[nRecordNo].CAUTHORISEDPERSONNAME;
                ctxtOthermapdetail.Text = _CTCLActive[nRecordNo].CMAPINDETAILS;
                // The success box is cleared only for "N"; any other value, including null, ticks
                // it.
                chkOthersuccess.IsChecked = _CTCLActive[nRecordNo].CSUCCESSFLAG == "N" ? false : true;
            }
        }

        /// <summary>
        /// Sets up the grid columns from parallel arrays. Each array has 41 entries, one per field
        /// name and in the same order, so adding or removing a column means changing every array.
        /// The three pincodes are typed "N" and the four dates "DT". The filter is cleared and the
        /// group panel hidden on every call.
        /// </summary>
        void GenerateBrowseWindow()
        {
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse CTCL Activation Details");
            mSearchBox.SetFieldHeader(new string[] { "Market Segment", "VSAT Leased Line ID", "User ID", "CTCL Address", "CTCL Address", "CTCL Address", "CTCL City", "CTCL Pincode", "CTCL State", "Telephone No.", "Fax No.", "E-Mail ID", "Contact Person", "Designation", "Connection Mode", "Approved Person", "Father Name", "Date Of Birth", "Residential Address 1", "Residential Address 2", "Residential Address 3", "City", "Pincode", "Permanent Address 1", "Permanent Address 2", "Permanent Address 3", "City", "Pincode", "Relation", "CTCL ID No.", "CTCL Allotment Date", "ID Status", "Disable Date", "Nature Of Payment", "NCFM Regn.", "Valid Upto", "Purpose", "Name Of Sub-Broker", "Sebi. Regn#", "Authorised Person", "Map In Details" });
            mSearchBox.SetFieldName(new string[] { "CMARKETSEGMENT", "CVSATLEASEDLINEID", "CUSERID", "CCTCLADDRESS1", "CCTCLADDRESS2", "CCTCLADDRESS3", "CCTCLCITY", "NCTCLPINCODE", "CSTATE", "CTELEPHONENO1", "CFAXNUMBER", "CEMAILID", "CCONTACTPERSON", "CDESIGNATION", "CCONNECTIVITYMODE", "CAPPROVEDPERSONUSINGCTCL", "CFATHERNAME", "DDATEOFBIRTH", "CRESIDENTIALADDRESS1", "CRESIDENTIALADDRESS2", "CRESIDENTIALADDRESS3", "CRESIDENTIALADDRESS4", "NRESIDENTIALPINCODE", "CPERMANENTADDRESS1", "CPERMANENTADDRESS2", "CPERMANENTADDRESS3", "CPERMANENTADDRESS4", "NPERMANENTPINCODE", "CTRADINGMEMBERRELATION", "CCTCLIDNOALLOTED", "DCTCLIDALLOTEMENTDATE", "CCTCLIDSTATUS", "DCTCLIDDISABLEDATE", "CNATUREOFPAYMENT", "CNCFMREGISTRATION", "DNCFMVALIDUPTO", "CCTCLIDPURPOSE", "CNAMEOFSUBBROKER", "CSUBBROKERSEBIREGNO", "CAUTHORISEDPERSONNAME", "CMAPINDETAILS" });
            mSearchBox.SetColumnWidth(new string[] { "100", "180", "80", "150", "150", "150", "100", "100", "120", "100", "100", "150", "150", "120", "120", "120", "100", "100", "150", "150", "150", "100", "100", "150", "150", "150", "100", "100", "100", "100", "120", "100", "100", "120", "100", "120", "80", "120", "80", "120", "100" });
            mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "C", "N", "C", "C", "C", "C", "C", "C", "C", "C", "C", "DT", "C", "C", "C", "C", "N", "C", "C", "C", "C", "N", "C", "C", "DT", "C", "DT", "C", "C", "DT", "C", "C", "C", "C", "C" });
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }

        /// <summary>
        /// Logs the action through the addon service, then opens a new search grid over the live
        /// _CTCLActive list and shows it in a tab titled from TitleHint. Double-clicking a row
        /// calls mSearchBox_GridDoubleClickHandler.
        /// </summary>
        void btnBasic_BrowseClick()
        {
            if (_CTCLActive != null && _CTCLActive.Count > 0)
            {
                // The audit call runs alongside the browse, and its completion only detaches the
                // handler.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master - Terminal Master", "CTCL Terminal - Browse Click", 1220, null);
                IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _CTCLActive;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }

        /// <summary>
        /// Exports through the current search grid. The grid is configured and opened, filled with
        /// a copy of the records, exported grouped by market segment with a cyan group colour, and
        /// closed again. The audit call and the wait cursor happen only when the grid reports
        /// visible rows. A non-empty string returned by ExportDataGrid is shown to the user as it
        /// stands.
        /// </summary>
        void btnBasic_ExcelClick()
        {
            if (_CTCLActive != null && _CTCLActive.Count > 0)
            {
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _CTCLActive.ToList();

                // VisibleRowCount is checked after binding, so a grid with no rows leads to the
                // message below instead of an export.
                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Master - Terminal Master", "CTCL Terminal - Excel Click", 1220, null);
                    this.Cursor = Cursors.Wait;
                    string ReportName = "CTCL Terminal Details For F.Y." + CurrentCompany.FinancialYear;
                    string vgp = "CMARKETSEGMENT";
                    string vclr = "Cyan";
                    string vst = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "CTCLTerminal", "CTCLTerminal", ReportName, CurrentCompany.Telnofen, vgp, vclr, AppResources.XLVersion);

                    if (!string.IsNullOrWhiteSpace(vst))
                    {
                        MessageHelper.Show(vst, "Excel");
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
        /// Only detaches itself, and the audit result is ignored. Browse and Excel create a new
        /// client for each request, so this runs once per request.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Sends the form with the first letter of CurrCRUDState, e.g. "U" after Edit. Validation
        /// is not called here; the CRUD bar holds Validate separately.
        /// </summary>
        void btnBasic_SaveClick()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.ExProcCTCLterminalCompleted += new EventHandler<ExProcCTCLterminalCompletedEventArgs>(mProcMaster_ExProcCTCLterminalCompleted);
            // Assign runs inside the argument list, so a FormatException from a bad pincode stops
            // the call before IsLoading is set.
            mClient.ExProcCTCLterminalAsync(Assign(), CurrCRUDState.Substring(0, 1));
            IsLoading = true;
        }
        /// <summary>
        /// Delete BAsic
        /// </summary>
        void btnBasic_DeleteClick()
        {
            // Delete also goes through Assign, so it sends the whole form as currently shown, and
            // the pincode fields must still parse. The pager stays disabled until a successful
            // delete triggers the reload that enables it again.
            if (_CTCLActive != null && _CTCLActive.Count > 0)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcCTCLterminalCompleted += new EventHandler<ExProcCTCLterminalCompletedEventArgs>(mProcMaster_ExProcCTCLterminalCompleted);
                mClient.ExProcCTCLterminalAsync(Assign(), CurrCRUDState.Substring(0, 1));
                IsLoading = true;
                myPager.IsEnabled = false;
            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }

        void ButtonNavigation()
        {
            // Wires the OK button of the action bar shared with the dialog through
            // printFile._CurrActionControl. Print calls this each time it opens the dialog.
            btnbasicp.OkFunc = () => { BasicButtons_OkClick(); return true; };
        }
        /// <summary>
        /// Output device selection changed
        /// </summary>
        private void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Index meaning follows OutTypes: 0 Print, 1 File, 2 Window Preview, 3 Dos Preview.
            // Only File enables the file name, and only Print and File enable the copy count,
            // which matches what BasicButtons_OkClick reads.
            if (ccboOutputdevice.SelectedIndex == 0)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 1)
            {
                ctxtFilename.IsEnabled = true;
                nspnTotcopies.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 2)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
            }
            if (ccboOutputdevice.SelectedIndex == 3)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
            }
        }
        /// <summary>
        /// After the file name checks, the choice decides the route. Window Preview (index 2) asks
        /// the report service for data to show in a report window. Every other choice asks the
        /// master service, and mdosPrint_GetDosCTCLTerminalCompleted handles the reply. The copy
        /// count is used only for Print and File; otherwise 1 is sent, e.g. Dos Preview with the
        /// spinner at 3 still sends 1. The dialog closes as soon as the request starts.
        /// </summary>
        void BasicButtons_OkClick()
        {
            // A file name is required for File, index 1. Print and the preview choices do not
            // check it.
            if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrWhiteSpace(ctxtFilename.Text))
            {
                MessageHelper.Show("Insert file name", "Empty File Name", ctxtFilename);
            }
            else if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) && ctxtFilename.Text == ".")
            {
                MessageHelper.Show(". and extension should not be given", "File Name Problem", ctxtFilename);
            }
            else
            {
                int nNoOfCopies = (ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) ? Convert.ToInt32(nspnTotcopies.Value) : 1;

                if (ccboOutputdevice.SelectedIndex != 2)
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetDosCTCLTerminalCompleted += new EventHandler<MasterProxy.GetDosCTCLTerminalCompletedEventArgs>(mdosPrint_GetDosCTCLTerminalCompleted);
                    mClient.GetDosCTCLTerminalAsync(ctxtFilename.Text, nNoOfCopies, ccboOutputdevice.SelectedIndex, CurrentCompany.Telnofen);
                    IsLoading = true;
                    printFile.Close();
                }
                else
                {
                    // A separate reports client, held only in this local variable, handles the
                    // window preview.
                    MyServiceClient mWindow = ServiceFactory.CreateMyReportsClient();
                    mWindow.GetDosCTCLTerminalCompleted += new EventHandler<ReportDataProxy.GetDosCTCLTerminalCompletedEventArgs>(mWindow_GetDosCTCLTerminalCompleted);
                    mWindow.GetDosCTCLTerminalAsync(ctxtFilename.Text, nNoOfCopies, ccboOutputdevice.SelectedIndex, CurrentCompany.Telnofen);
                    IsLoading = true;
                    printFile.Close();
                }
            }
        }

        /// <summary>
        /// Unzips the returned package and opens CTCLTerminalActiveReport over it. The XML
        /// parameter is the zip name with ".zip" removed, e.g. "ctcl.zip" becomes "ctcl". The other
        /// parameters carry company data and are hidden from the user. Exceptions are written to
        /// the error log, not shown.
        /// </summary>
        void mWindow_GetDosCTCLTerminalCompleted(object sender, ReportDataProxy.GetDosCTCLTerminalCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // The report is built only when ErrorHandle returns true and a result arrived;
                // otherwise this callback shows nothing.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result != null)
                    {
                        DeCompressor.UnZipFile(e.Result);
                        CTCLTerminalActiveReport mvarWindow = new CTCLTerminalActiveReport();
                        mvarWindow.Parameters["CTCLXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                        mvarWindow.Parameters["CTCLXMLFile"].Visible = false;
                        mvarWindow.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        mvarWindow.Parameters["pcTelnoFen"].Visible = false;
                        mvarWindow.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        mvarWindow.Parameters["lcFinancialYear"].Visible = false;
                        mvarWindow.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        mvarWindow.Parameters["pcAddress"].Visible = false;
                        // ReportModel is constructed only for its effect, and the instance is not
                        // kept.
                        new ReportModel(mvarWindow, this);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Handles Print, File and Dos Preview. The dialog index becomes PrintFactory's mode: 0
        /// gives 1, 1 gives 2 and 3 gives 4. Index 2 has no branch because window preview goes to
        /// the other service. ccboOutputdevice is read when the reply arrives, so the value used is
        /// whatever the combo holds at that moment.
        /// </summary>
        void mdosPrint_GetDosCTCLTerminalCompleted(object sender, MasterProxy.GetDosCTCLTerminalCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.GetDosCTCLTerminalCompleted -= new EventHandler<MasterProxy.GetDosCTCLTerminalCompletedEventArgs>(mdosPrint_GetDosCTCLTerminalCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result != null)
                    {
                        if (ccboOutputdevice.SelectedIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, ccboOutputdevice, true);
                        }
                        else if (ccboOutputdevice.SelectedIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, ccboOutputdevice, true);
                        }
                        else if (ccboOutputdevice.SelectedIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, ccboOutputdevice, true);
                        }
                    }
                }
                else
                {
                    // Shown when ErrorHandle returns false. A successful call with a null result
                    // shows nothing.
                    MessageHelper.Show("No Data Exit", "No Data", ccboOutputdevice);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the output dialog. It creates a fresh OutTypes list with Window Preview
        /// preselected, wires OK through ButtonNavigation and uses layoutGroupp1 as content, then
        /// shows the dialog with ShowDialog. BasicButtons_OkClick closes the dialog after starting
        /// a request.
        /// </summary>
        void btnBasic_PrintClick()
        {
            if (_CTCLActive != null && _CTCLActive.Count > 0)
            {
                printFile = new BaseDXWindow();
                printFile.Opened += new EventHandler(PrintWindow_Opened);
                printFile._CurrActionControl = btnbasicp;
                OutTypes = new List<Outputype>();
                OutTypes.Add(new Outputype() { oTypes = "Print" });
                OutTypes.Add(new Outputype() { oTypes = "File" });
                OutTypes.Add(new Outputype() { oTypes = "Window Preview" });
                OutTypes.Add(new Outputype() { oTypes = "Dos Preview" });
                ccboOutputdevice.ItemsSource = OutTypes;
                ccboOutputdevice.DisplayMember = "oTypes";
                ccboOutputdevice.SelectedIndex = 2;
                ButtonNavigation();
                printFile.Title = "CTCL Terminal";
                printFile.Content = layoutGroupp1;
                printFile.ShowDialog();
            }
            else
            {
                MessageHelper.Show("No records found for Print", "Print");
            }
        }

        void PrintWindow_Opened(object sender, EventArgs e)
        {
            // Focus is requested through DelayedExecute rather than set directly inside the Opened
            // handler.
            DelayedExecutionExtension.DelayedExecute(this, (() => { ccboOutputdevice.Focus(); }));
        }

        /// <summary>
        /// Puts the form in view mode. Text and date editors become read-only and combos are
        /// disabled. The success check box is locked as well.
        /// </summary>
        void IsReadTextTrue()
        {
            ccboMarketseg.IsEnabled = false;
            ctxtVSATid.IsReadOnly = true;
            ctxtUserid.IsReadOnly = true;
            ctxtCTCLadd1.IsReadOnly = true;
            ctxtCTCLadd2.IsReadOnly = true;
            ctxtCTCLadd3.IsReadOnly = true;
            ctxtCTCLcity.IsReadOnly = true;
            ctxtCTCLpincode.IsReadOnly = true;
            ctxtCTCLstate.IsReadOnly = true;
            ctxtCTCLtel1.IsReadOnly = true;
            ctxtCTCLfax1.IsReadOnly = true;
            ctxtCTCLemail.IsReadOnly = true;
            ctxtCTCLcontperosn.IsReadOnly = true;
            ctxtCTCLdesig.IsReadOnly = true;
            ccboCTCLconnmode.IsEnabled = false;
            ctxtAppruPersonname.IsReadOnly = true;
            ctxtAppruFathername.IsReadOnly = true;
            dtxtAppruBirth.IsReadOnly = true;
            ctxtAppruResadd1.IsReadOnly = true;
            ctxtAppruResadd2.IsReadOnly = true;
            ctxtAppruResadd3.IsReadOnly = true;
            ctxtAppruRescity.IsReadOnly = true;
            ctxtAppruRespincode.IsReadOnly = true;
            ctxtAppruParmadd1.IsReadOnly = true;
            ctxtAppruParmadd2.IsReadOnly = true;
            ctxtAppruParmadd3.IsReadOnly = true;
            ctxtAppruParmcity.IsReadOnly = true;
            ctxtAppruParmpincode.IsReadOnly = true;
            ccboOtheRlation.IsEnabled = false;
            ctxtOtherCTCLno.IsReadOnly = true;
            dtxtOtherAllodate.IsReadOnly = true;
            ccboOtherstatus.IsEnabled = false;
            dtxtOtherdisabdate.IsReadOnly = true;
            ctxtOtherpaym.IsReadOnly = true;
            ctxtOtherNCFMreg.IsReadOnly = true;
            dtxtOthervalidupdate.IsReadOnly = true;
            ccboOtherpurpus.IsEnabled = false;
            ctxtOthersubbroker.IsReadOnly = true;
            ctxtOthersubbrokregno.IsReadOnly = true;
            ctxtOtherauthoperson.IsReadOnly = true;
            ctxtOthermapdetail.IsReadOnly = true;
            chkOthersuccess.IsReadOnly = true;
        }
        /// <summary>
        /// Reverses IsReadTextTrue for every editor except chkOthersuccess, which stays read-only
        /// once IsReadTextTrue has run. Add and Edit call this, and Edit then locks market segment,
        /// VSAT line ID and user ID again.
        /// </summary>
        void IsReadTextFalse()
        {
            ccboMarketseg.IsEnabled = true;
            ctxtVSATid.IsReadOnly = false;
            ctxtUserid.IsReadOnly = false;
            ctxtCTCLadd1.IsReadOnly = false;
            ctxtCTCLadd2.IsReadOnly = false;
            ctxtCTCLadd3.IsReadOnly = false;
            ctxtCTCLcity.IsReadOnly = false;
            ctxtCTCLpincode.IsReadOnly = false;
            ctxtCTCLstate.IsReadOnly = false;
            ctxtCTCLtel1.IsReadOnly = false;
            ctxtCTCLfax1.IsReadOnly = false;
            ctxtCTCLemail.IsReadOnly = false;
            ctxtCTCLcontperosn.IsReadOnly = false;
            ctxtCTCLdesig.IsReadOnly = false;
            ccboCTCLconnmode.IsEnabled = true;
            ctxtAppruPersonname.IsReadOnly = false;
            ctxtAppruFathername.IsReadOnly = false;
            dtxtAppruBirth.IsReadOnly = false;
            ctxtAppruResadd1.IsReadOnly = false;
            ctxtAppruResadd2.IsReadOnly = false;
            ctxtAppruResadd3.IsReadOnly = false;
            ctxtAppruRescity.IsReadOnly = false;
            ctxtAppruRespincode.IsReadOnly = false;
            ctxtAppruParmadd1.IsReadOnly = false;
            ctxtAppruParmadd2.IsReadOnly = false;
            ctxtAppruParmadd3.IsReadOnly = false;
            ctxtAppruParmcity.IsReadOnly = false;
            ctxtAppruParmpincode.IsReadOnly = false;
            ccboOtheRlation.IsEnabled = true;
            ctxtOtherCTCLno.IsReadOnly = false;
            dtxtOtherAllodate.IsReadOnly = false;
            ccboOtherstatus.IsEnabled = true;
            dtxtOtherdisabdate.IsReadOnly = false;
            ctxtOtherpaym.IsReadOnly = false;
            ctxtOtherNCFMreg.IsReadOnly = false;
            dtxtOthervalidupdate.IsReadOnly = false;
            ccboOtherpurpus.IsEnabled = true;
            ctxtOthersubbroker.IsReadOnly = false;
            ctxtOthersubbrokregno.IsReadOnly = false;
            ctxtOtherauthoperson.IsReadOnly = false;
            ctxtOthermapdetail.IsReadOnly = false;
        }

        /// <summary>
        /// The pager counts from 1 and the list from 0, so page 3 shows _CTCLActive[2].
        /// </summary>
        void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)       // MyPager RunTime Execution
        {
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        /// <summary>
        /// While adding or editing it only shows a message, so the form's input is not overwritten;
        /// "Deleted" and empty states are not blocked. Otherwise it switches to the first tab and
        /// loads the focused row. The row handle is converted to a list index because sorting or
        /// filtering the grid changes row order. The pager is then set to that index and its text
        /// to the 1-based number, e.g. list index 4 shows "5".
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)      // BrowseWindow Selection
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

                if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle))
                {
                    int nListIndex = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(nListIndex);
                    ln_RecNo = nListIndex;
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }

        /// <summary>
        /// Copies the residential address, city and pincode into the permanent fields when ticked.
        /// Later edits to the residential fields are not copied over.
        /// </summary>
        void chkSameAs_Checked(object sender, RoutedEventArgs e)
        {
            if (chkSameAs.IsChecked == true)
            {
                ctxtAppruParmadd1.Text = ctxtAppruResadd1.Text;
                ctxtAppruParmadd2.Text = ctxtAppruResadd2.Text;
                ctxtAppruParmadd3.Text = ctxtAppruResadd3.Text;
                ctxtAppruParmcity.Text = ctxtAppruRescity.Text;
                ctxtAppruParmpincode.Text = ctxtAppruRespincode.Text;
            }
        }

        /// <summary>
        /// Clears the permanent fields but leaves the pincode as "0" rather than empty.
        /// Convert.ToInt64 in Assign parses "0" but throws on an empty string.
        /// </summary>
        void chkSameAs_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkSameAs.IsChecked == false)
            {
                ctxtAppruParmadd1.Text = string.Empty;
                ctxtAppruParmadd2.Text = string.Empty;
                ctxtAppruParmadd3.Text = string.Empty;
                ctxtAppruParmcity.Text = string.Empty;
                ctxtAppruParmpincode.Text = "0";
            }
        }

        /// <summary>
        /// Load callback. It first puts the form into view mode and detaches itself, then unpacks
        /// the first list container into _CTCLActive. With records it sets up the pager for the
        /// count and shows the first record; with none it empties the form and says so. When
        /// ErrorHandle or Execute fails, only the steps before the test take effect. Exceptions are
        /// logged.
        /// </summary>
        void mClient_getCTCLterminalDetailsCompleted(object sender, getCTCLterminalDetailsCompletedEventArgs e)
        {
            try
            {
                myPager.IsEnabled = true;
                IsLoading = false;
                IsReadTextTrue();
                chkSameAs.IsReadOnly = true;
                List<ListContainer> mResultList = null;
                mClient.getCTCLterminalDetailsCompleted -= new EventHandler<getCTCLterminalDetailsCompletedEventArgs>(mClient_getCTCLterminalDetailsCompleted);
                // Execute fills mResultList. Only its first container is read, and that
                // container's ListItem is unpacked again into the record list.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mResultList))
                {
                    // Applies e.RoleButton to the CRUD bar before any record is shown.
                    Helper.RoleButton(btnBasic, e.RoleButton);
                    _CTCLActive = DeCompressor.Execute<List<CTCLterminalActiveSC>>(mResultList[0].ListItem);
                    if (_CTCLActive != null && _CTCLActive.Count > 0)
                    {
                        LayoutRoot.DataContext = null;
                        ln_RecNo = 1;
                        // ln_MaxRecNo bounds FetchingRecord, so it has to equal the list count
                        // before any navigation.
                        ln_MaxRecNo = _CTCLActive.Count;
                        myPager.InitializePager(ln_MaxRecNo);
                        ccboMarketseg.Clear();
                        // The Count test above ensures there is a first element for each
                        // FirstOrDefault call below.
                        ccboMarketseg.Text = _CTCLActive.FirstOrDefault().CMARKETSEGMENT == "C" ? "Capital" : "Futures and Options";
                        ctxtVSATid.Text = _CTCLActive.FirstOrDefault().CVSATLEASEDLINEID;
                        ctxtUserid.Text = _CTCLActive.FirstOrDefault().CUSERID;
                        ctxtCTCLadd1.Text = _CTCLActive.FirstOrDefault().CCTCLADDRESS1;
                        ctxtCTCLadd2.Text = _CTCLActive.FirstOrDefault().CCTCLADDRESS2;
                        ctxtCTCLadd3.Text = _CTCLActive.FirstOrDefault().CCTCLADDRESS3;
                        ctxtCTCLcity.Text = _CTCLActive.FirstOrDefault().CCTCLCITY;
                        ctxtCTCLpincode.Text = _CTCLActive.FirstOrDefault().NCTCLPINCODE.ToString();
                        ctxtCTCLstate.Text = _CTCLActive.FirstOrDefault().CSTATE;
                        ctxtCTCLtel1.Text = _CTCLActive.FirstOrDefault().CTELEPHONENO1;
                        ctxtCTCLfax1.Text = _CTCLActive.FirstOrDefault().CFAXNUMBER;
                        ctxtCTCLemail.Text = _CTCLActive.FirstOrDefault().CEMAILID;
                        ctxtCTCLcontperosn.Text = _CTCLActive.FirstOrDefault().CCONTACTPERSON;
                        ctxtCTCLdesig.Text = _CTCLActive.FirstOrDefault().CDESIGNATION;
                        ccboCTCLconnmode.Text = _CTCLActive.FirstOrDefault().CCONNECTIVITYMODE;
                        ctxtAppruPersonname.Text = _CTCLActive.FirstOrDefault().CAPPROVEDPERSONUSINGCTCL;
                        ctxtAppruFathername.Text = _CTCLActive.FirstOrDefault().CFATHERNAME;
                        // Dates are assigned here as values, unlike the formatted strings in
                        // FetchingRecord.
                        dtxtAppruBirth.EditValue = _CTCLActive.FirstOrDefault().DDATEOFBIRTH;
                        ctxtAppruResadd1.Text = _CTCLActive.FirstOrDefault().CRESIDENTIALADDRESS1;
                        ctxtAppruResadd2.Text = _CTCLActive.FirstOrDefault().CRESIDENTIALADDRESS2;
                        ctxtAppruResadd3.Text = _CTCLActive.FirstOrDefault().CRESIDENTIALADDRESS3;
                        ctxtAppruRescity.Text = _CTCLActive.FirstOrDefault().CRESIDENTIALADDRESS4;
                        ctxtAppruRespincode.Text = _CTCLActive.FirstOrDefault().NRESIDENTIALPINCODE.ToString();
                        ctxtAppruParmadd1.Text = _CTCLActive.FirstOrDefault().CPERMANENTADDRESS1;
                        ctxtAppruParmadd2.Text = _CTCLActive.FirstOrDefault().CPERMANENTADDRESS2;
                        ctxtAppruParmadd3.Text = _CTCLActive.FirstOrDefault().CPERMANENTADDRESS3;
                        ctxtAppruParmcity.Text = _CTCLActive.FirstOrDefault().CPERMANENTADDRESS4;
                        ctxtAppruParmpincode.Text = _CTCLActive.FirstOrDefault().NPERMANENTPINCODE.ToString();
                        // Same relation decoding as FetchingRecord; an unmatched code shows
                        // "EMPLOYEE OF AUTHORISED PERSON".
                        ccboOtheRlation.Text = _CTCLActive.FirstOrDefault().CTRADINGMEMBERRELATION == "11" ? "EMPLOYEE" : _CTCLActive.FirstOrDefault().CTRADINGMEMBERRELATION == "21" ? "REGISTERED SUB-BROKER" : _CTCLActive.FirstOrDefault().CTRADINGMEMBERRELATION == "31" ? "AUTHORISED PERSON" : _CTCLActive.FirstOrDefault().CTRADINGMEMBERRELATION == "41" ? "APPROVED USER" : _CTCLActive.FirstOrDefault().CTRADINGMEMBERRELATION == "51" ? "EMPLOYEE OF REGISTERED SUB-BROKER" : "EMPLOYEE OF AUTHORISED PERSON";
                        ctxtOtherCTCLno.EditValue = _CTCLActive.FirstOrDefault().CCTCLIDNOALLOTED;
                        dtxtOtherAllodate.EditValue = _CTCLActive.FirstOrDefault().DCTCLIDALLOTEMENTDATE;
                        ccboOtherstatus.Text = _CTCLActive.FirstOrDefault().CCTCLIDSTATUS == "A" ? "ACTIVE" : "DISABLED";
                        dtxtOtherdisabdate.EditValue = _CTCLActive.FirstOrDefault().DCTCLIDDISABLEDATE;
                        ctxtOtherpaym.Text = _CTCLActive.FirstOrDefault().CNATUREOFPAYMENT;
                        ctxtOtherNCFMreg.Text = _CTCLActive.FirstOrDefault().CNCFMREGISTRATION;
                        dtxtOthervalidupdate.EditValue = _CTCLActive.FirstOrDefault().DNCFMVALIDUPTO;
                        ccboOtherpurpus.Text = _CTCLActive.FirstOrDefault().CCTCLIDPURPOSE;
                        ctxtOthersubbroker.Text = _CTCLActive.FirstOrDefault().CNAMEOFSUBBROKER;
                        ctxtOthersubbrokregno.Text = _CTCLActive.FirstOrDefault().CSUBBROKERSEBIREGNO;
                        ctxtOtherauthoperson.Text = _CTCLActive.FirstOrDefault().CAUTHORISEDPERSONNAME;
                        ctxtOthermapdetail.Text = _CTCLActive.FirstOrDefault().CMAPINDETAILS;
                        chkOthersuccess.IsChecked = _CTCLActive.FirstOrDefault().CSUCCESSFLAG == "N" ? false : true;
                    }
                    else
                    {
                        ctxtVSATid.Text = string.Empty;
                        ctxtUserid.Text = string.Empty;
                        ctxtCTCLadd1.Text = string.Empty;
                        ctxtCTCLadd2.Text = string.Empty;
                        ctxtCTCLadd3.Text = string.Empty;
                        ctxtCTCLcity.Text = string.Empty;
                        ctxtCTCLpincode.Text = string.Empty;
                        ctxtCTCLstate.Text = string.Empty;
                        ctxtCTCLtel1.Text = string.Empty;
                        ctxtCTCLfax1.Text = string.Empty;
                        ctxtCTCLemail.Text = string.Empty;
                        ctxtCTCLcontperosn.Text = string.Empty;
                        ctxtCTCLdesig.Text = string.Empty;
                        ccboCTCLconnmode.Text = string.Empty;
                        ctxtAppruPersonname.Text = string.Empty;
                        ctxtAppruFathername.Text = string.Empty;
                        dtxtAppruBirth.Text = string.Empty;
                        ctxtAppruResadd1.Text = string.Empty;
                        ctxtAppruResadd2.Text = string.Empty;
                        ctxtAppruResadd3.Text = string.Empty;
                        ctxtAppruRescity.Text = string.Empty;
                        ctxtAppruRespincode.Text = string.Empty;
                        ctxtAppruParmadd1.Text = string.Empty;
                        ctxtAppruParmadd2.Text = string.Empty;
                        ctxtAppruParmadd3.Text = string.Empty;
                        ctxtAppruParmcity.Text = string.Empty;
                        ctxtAppruParmpincode.Text = string.Empty;
                        ccboOtheRlation.Text = string.Empty;
                        ctxtOtherCTCLno.Text = string.Empty;
                        dtxtOtherAllodate.Text = string.Empty;
                        ccboOtherstatus.Text = string.Empty;
                        dtxtOtherdisabdate.Text = string.Empty;
                        ctxtOtherpaym.Text = string.Empty;
                        ctxtOtherNCFMreg.Text = string.Empty;
                        dtxtOthervalidupdate.Text = string.Empty;
                        ccboOtherpurpus.Text = string.Empty;
                        ctxtOthersubbroker.Text = string.Empty;
                        ctxtOthersubbrokregno.Text = string.Empty;
                        ctxtOtherauthoperson.Text = string.Empty;
                        ctxtOthermapdetail.Text = string.Empty;
                        chkOthersuccess.IsChecked = false;
                        MessageHelper.Show("No Data Found", "No Data");
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Save and delete callback. On success it reports the action word, then handles updates
        /// and deletes differently from inserts. For an update or delete it reloads, commits the
        /// CRUD bar and clears the state. For an insert it resets the form with AddFunction and
        /// cancels the bar's transaction, keeping "Inserted" so the next Save inserts again.
        /// Exceptions are logged.
        /// </summary>
        void mProcMaster_ExProcCTCLterminalCompleted(object sender, ExProcCTCLterminalCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.ExProcCTCLterminalCompleted -= new EventHandler<ExProcCTCLterminalCompletedEventArgs>(mProcMaster_ExProcCTCLterminalCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "CTCL Activation", ccboMarketseg);

                    // Only the first letter is tested, so "Updated" and "Deleted" share this
                    // branch.
                    if (CurrCRUDState.Substring(0, 1) != "I")
                    {
                        FillViewData();
                        btnBasic.CommitTransaction();
                        CurrCRUDState = string.Empty;
                    }
                    else
                    {
                        // After an insert the form is reset instead of reloaded, so the new record
                        // does not appear in _CTCLActive until a later reload, e.g. through
                        // Cancel.
                        AddFunction();
                        btnBasic.CancelTransaction();
                    }
                }
                else
                {
                    btnBasic.CancelTransaction();
                    // CurrCRUDState is left unchanged, so pressing Save again repeats the same
                    // action.
                    MyExtendedMethods.BeginInvoke(Dispatcher, () => { ccboMarketseg.Focus(); });
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Fixed title for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "CTCL Terminal Activation Details";
        }
        /// <summary>
        /// To specify the control that default focus is meant to be put upon when this user control is loaded
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                // The CRUD bar receives focus first when the control loads.
                return btnBasic;
            }
        }

        /// <summary>
        /// To Destory Variables from memory when this control is un-referenced..!!
        /// </summary>
        public void Dispose()
        {
            // Detaches the three master-service callbacks from the current client, aborts it and
            // drops the reference. The addon client gets the same treatment below.
            if (mClient != null)
            {
                mClient.getCTCLterminalDetailsCompleted -= new EventHandler<getCTCLterminalDetailsCompletedEventArgs>(mClient_getCTCLterminalDetailsCompleted);
                mClient.ExProcCTCLterminalCompleted -= new EventHandler<ExProcCTCLterminalCompletedEventArgs>(mProcMaster_ExProcCTCLterminalCompleted);
                mClient.GetDosCTCLTerminalCompleted -= new EventHandler<MasterProxy.GetDosCTCLTerminalCompletedEventArgs>(mdosPrint_GetDosCTCLTerminalCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            // Detaches the UI handlers and nulls the lists. After this, methods that test
            // _CTCLActive for null treat the control as having no records.
            mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            chkSameAs.Checked -= new RoutedEventHandler(chkSameAs_Checked);
            chkSameAs.Unchecked -= new RoutedEventHandler(chkSameAs_Unchecked);
            ccboOutputdevice.SelectedIndexChanged -= new RoutedEventHandler(ccboOutputdevice_SelectedIndexChanged);
            _CTCLActive = null;
            _OutCMode = null;
            _OutMktSeg = null;
            _Outpurpose = null;
            _OutRelation = null;
            _OutStatus = null;
            myPager = null;
            PrintWindow = null;
            OutTypes = null;
            DataContext = null;
        }

        #endregion
    }
}
