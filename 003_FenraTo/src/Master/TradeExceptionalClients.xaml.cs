/*
 * Sets up one master-maintenance screen that takes on several forms, chosen by the menu name
 * passed to the constructor. Each branch picks which layout items are shown, sets the tab and
 * group headers, binds a record object to LayoutRoot and starts loading through FillData and the
 * combo fills. Service clients come from ServiceFactory and return through Completed events, so
 * lookups and grids fill after the constructor has returned. Options that are not one of the four
 * dedicated names all share a TerminalEntity-bound path at the end of the constructor.
 */
using AppControls;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.ClientMaster.Helper;
using FenraTo.CustomControl;
using FenraTo.MasterProxy;
using FenraTo.MISReportProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.UtilityServiceProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Interop;

namespace FenraTo.Master
{
    public partial class TradeExceptionalClients : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds the menu name given to the constructor; every mode decision in the constructor is
        /// a string comparison against it.
        /// </summary>
        private string tcOptionname = string.Empty;
        System.Collections.Generic.List<Booktype> _listBooktype;
        private System.Collections.Generic.List<LoginMessageMaster> _listloginmessage = new System.Collections.Generic.List<LoginMessageMaster>();
        MasterServiceClient mClient = null;
        MISReportsServiceClient loWebSrv = null;

        AddonServiceClient _AddonProxy = null;
        AddonServiceClient mOptionHistory = null;
        string CurrCRUDState = string.Empty;
        StaticCollection _static = new StaticCollection();

        public filedirectory _filed = null;
        private generalsplitmodify splitmodify = null;
        List<ProductMaster> _listProduct = null;

        List<string> RolesDet = null;

        List<ClientUccCategoryMasterSC> ucclist = null;

        rmscatlookup objrmslookup = null;
        rmschildcat rmschild = null;

        /// <summary>
        /// Bound as the data context for every option outside the four dedicated branches (File
        /// Directory, RMS lookup, RMS child, Login Message).
        /// </summary>
        TerminalEntity TEC = new TerminalEntity();

        LoginMessageMaster _LoginMessageMaster = new LoginMessageMaster();

        private System.Collections.Generic.List<filedirectory> filedirec = null;
        private filedirectory _filedirect = null;


        private List<DpMasterSC> _DPID = new List<DpMasterSC>();
        private SearchBox lo_BrwsGrid = new SearchBox();
        private SystemSupportServiceClient _sysclient = null;
        private UtilityServiceClient mUtilClient = null;
        private List<ListContainer> mList = null;
        private List<rmscatlookup> listrmscat = null;
        private List<ListContainer> mList1 = null;
        /// <summary>
        /// Its Closed and SearchDone events are hooked only in the File Directory branch and in the
        /// shared terminal-based branch.
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        List<getExchangemaster> lstExchange = null;
        private System.Collections.Generic.List<BankRecoImportSC> loSelect = null;
        private List<TerminalEntity> _List = null;
        private List<Model.tblld> lstFileType = new List<Model.tblld>();
        private List<Model.tblld> lstFileType1 = new List<Model.tblld>();
        private List<BankrecolookupSC> _bankcode = null;

        private App app = (App)Application.Current;
        private int? ln_RecNo = 1;
        private string lcBooktypecode = string.Empty;
        private string lcproduct = string.Empty;
        private int ln_MaxRecNo = 0;
        private string xcelhead = string.Empty;
        private string lcstr = string.Empty;
        private string ExchConditionPara = string.Empty;
        private string p_Error = string.Empty;
        private string tcExchange = string.Empty;
        private string tcBookType = string.Empty;
        private string lcCallingfrom = string.Empty;
        private string lccall = string.Empty;
        private int Flagserach = 0;



        private bool brwdata = false;

        /// <summary>
        /// Configures visibility, headers and data binding for the selected menu option, then
        /// starts the first page load with FillData("Normal", 0).
        /// </summary>
        public TradeExceptionalClients(string MenuName)
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            tcOptionname = MenuName;
            // Marks the control as loading during setup; it is set back to false at the end of the
            // File Directory branch and of the shared terminal-based branch.
            IsLoading = true;
            if (tcOptionname == "brGeneralMas2702")
            {
                // _filedirect has not been assigned yet, so the layout starts with a null data
                // context in this mode.
                LayoutRoot.DataContext=_filedirect;
                CrudCall();
                ShortCutBind();
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "File Directory";
                LayoutGroup.Header = "File Directory";
                // File Directory mode hides the terminal and client fields and shows the exchange,
                // book type, file and bank fields instead.
                lyterminalcode.Visibility = lyclientname.Visibility=lyclientcode.Visibility = Visibility.Hidden;
                exchange.Visibility = booktype.Visibility = lyfiletype.Visibility = lyfiledirectory.Visibility = lyfilename.Visibility = lybankcode.Visibility = lyfileformat.Visibility = Visibility.Visible;
                FillFileType();

                this.crud.ShowExport = false;
                this.crud.ShowImport = false;
                // Both lists are created empty before FillData and FillExch run, so they are
                // non-null from the start.
                lstExchange=new List<getExchangemaster>();
                _listBooktype = new List<Booktype> { };
                FillData("Normal", 0);
                FillExch();
                FillBankCode();
                crud.ShowRefresh = crud.ShowSearch = false;
                // The handlers are attached after the data fills start; they only matter once the
                // search window is opened.
                this.mSearchBox.Closed += this.mSearchBox_Closed;
                this.mSearchBox.SearchDone += this.mSearchBox_SearchDone;
                IsLoading = false;
            }

            else if (tcOptionname == "brPersonalAd2754")
            {
                // The lookup record is created only if it is missing, and it is tagged with the
                // menu name before it is bound.
                if (this.objrmslookup == null) this.objrmslookup = new rmscatlookup { };
                LayoutRoot.DataContext = objrmslookup; objrmslookup.tcoptname = tcOptionname;
                CrudCall();
                ShortCutBind();
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "RMS Category Lookup";
                LayoutGroup.Header = "RMS Category Lookup";

                // RMS Category Lookup hides all file and terminal fields and shows the category,
                // product, UCC and limit fields.
                lyterminalcode.Visibility = lyclientname.Visibility = lyclientcode.Visibility = Visibility.Hidden;
                exchange.Visibility = booktype.Visibility = lyfiletype.Visibility = lyfiledirectory.Visibility = lyfilename.Visibility = lybankcode.Visibility = lyfileformat.Visibility = Visibility.Hidden;
                lyalllevelcat.Visibility = lyproductcode.Visibility = lyuserlevelcat.Visibility = lyucccat.Visibility = lyexposurelimit.Visibility = lyturnoverlimit.Visibility = lytgrossexlimit.Visibility = lytcombinedlimit.Visibility = Visibility.Visible;

                // The role check runs before the combos and data are requested here, while the
                // child-category branch runs it after FillData.
                CheckRole();

                FillCombo();
                FillData("Normal", 0);
            }
            else if (tcOptionname == "brPersonalAd2755")
            {
                // The child-category branch assigns no DataContext of its own and is excluded from
                // the shared branch below.
                LayoutGroup.Header = "RMS Child Category";
                CrudCall();
                ShortCutBind();
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "RMS Child Category";
                lyterminalcode.Visibility = lyclientname.Visibility = lyclientcode.Visibility = Visibility.Hidden;
                exchange.Visibility = booktype.Visibility = lyfiletype.Visibility = lyfiledirectory.Visibility = lyfilename.Visibility = lybankcode.Visibility = lyfileformat.Visibility = lyuserlevelcat.Visibility = Visibility.Hidden;
                // Unlike the lookup mode, this mode hides the user-level category and shows the
                // child-level category and segment label.
                lyalllevelcat.Visibility = lyproductcode.Visibility = lyucccat.Visibility = lyexposurelimit.Visibility = lyturnoverlimit.Visibility = lytgrossexlimit.Visibility = lytcombinedlimit.Visibility = lychildlevelcat.Visibility = lblSegment.Visibility = Visibility.Visible;
                FillCombo();
                FillData("Normal", 0);
                CheckRole();

            }
            else if (tcOptionname == "brGeneralMas2913")
            {
                LayoutGroup.Header = "Login Message";
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Login Message";

                CrudCall();
                // Login messages are shown without the pager.
                lyterminalcode.Visibility = myPager.Visibility = Visibility.Hidden;
                crud.ShowExcel = false;
                crud.ShowEdit = true;
                lyclientcode.Visibility = lyclientname.Visibility = Visibility.Hidden;
                lbldtStart.Visibility = lbldtEnd.Visibility = lblCircularFor.Visibility = layoutmessage.Visibility = Visibility.Visible;
                // Both date pickers start at today's date, at a fixed width of 110.
                dtStart.Width = dtEnd.Width = 110;
                dtStart.EditValue = dtEnd.EditValue = DateTime.Today;
                // The message text is marked required, so a save is expected to demand it.
                MyControlManager.SetIsRequired(ctxtMessage, true);
                ShortCutBind();
                crud.ShowExcel = true;
                CboCircularFor.SelectedIndex = 0;
                // Keeps the message tooltip readable even while the editor is disabled.
                ToolTipService.SetShowOnDisabled(ctxtMessage, true);

                FillData("Normal", 0);
                CheckRole();

            }
            else if (tcOptionname == "brGeneralMas2841" || tcOptionname == "brGeneralMas2872" || tcOptionname=="brGeneralMas2881")
            {
                lyterminalcode.Visibility = Visibility.Hidden;
                if (tcOptionname == "brGeneralMas2872")
                {
                    exchange.Visibility = Visibility.Visible;
                    // In Option Exceptional mode the exchange combo is reused to list operators,
                    // with the CUSERNAME column as both display and value.
                    cboExchange.DisplayMember = cboExchange.ValueMember = "CUSERNAME";
                    lyclientcode.Visibility = lyclientname.Visibility = Visibility.Hidden;
                    LayoutGroup.Header = "Option Exceptional";
                    exchange.Label = "Select Operator";
                    // Detaching the handler stops an operator choice from running the
                    // exchange-change logic.
                    this.cboExchange.SelectedIndexChanged -= cboExchange_SelectedIndexChanged;
                }
                else if (tcOptionname == "brGeneralMas2881")
                {
                    lyclientcode.Visibility = lyterminalcode.Visibility = Visibility.Hidden;
                    lyurl.Visibility = lybankurl.Visibility = lyclientSecret.Visibility = lybankresponceurl.Visibility = lycancelurl.Visibility = Visibility.Visible;
                    // The client name box is relabelled to take a client secret, allowing up to
                    // 100 characters.
                    ctxtClientName.MaxLength = 100;
                    lyclientname.Label= "Client Secret";
                    LayoutGroup.Header= "Client Secret";
                }
                else
                {
                    LayoutGroup.Header = "Risk Exceptional Clients";
                }
                CheckRole();
            }

            // Catch-all branch: any name other than the four dedicated options lands here,
            // including unknown names, which get the "Trade Exceptional Client " header.
            if (tcOptionname != "brGeneralMas2702" && tcOptionname != "brPersonalAd2754" && tcOptionname != "brPersonalAd2755" && tcOptionname != "brGeneralMas2913")
            {
                LayoutRoot.DataContext = TEC;
                CrudCall();
                if (tcOptionname == "brGeneralMas2841")
                    (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Risk Exceptional Clients";
                else if(tcOptionname == "brGeneralMas2872")
                    (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Option Exceptional";
                else if (tcOptionname == "brGeneralMas2913")
                    (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Login Message";
                else if (tcOptionname == "brGeneralMas2881")
                    (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Client Secret";
                else 
                  (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header="Trade Exceptional Client ";

                FillData("Normal", 0);
                ShortCutBind();
                this.mSearchBox.Closed += this.mSearchBox_Closed;
                this.mSearchBox.SearchDone += this.mSearchBox_SearchDone;
                // Edit is hidden for every terminal-based option except Client Secret, which keeps
                // the toolbar's existing setting.
                if (tcOptionname != "brGeneralMas2881")
                {
                    crud.ShowEdit =false;
                    crud.ShowExcel = true;
                }
                IsLoading = false;

            }
            

        }
        /// <summary>
        /// Issues two independent async requests on one new master client; each handler is attached
        /// before its call so that no completion is missed, and the results arrive in whichever
        /// order the service finishes.
        /// </summary>
        private void FillCombo()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getProductMasterCompleted += mClient_getProductMasterCompleted;
            mClient.getProductMasterAsync("", null);
            mClient.getMasterDetailsCompleted += new EventHandler<MasterProxy.getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
            // The numeric argument picks which master table is returned; the result is handled in
            // mClient_getMasterDetailsCompleted.
            mClient.getMasterDetailsAsync(32, string.Empty);
        }
        /// <summary>
        /// Requests the bank list asynchronously; the reply is handled in
        /// _sysclient_getBankrecoimportDetailCompleted.
        /// </summary>
        private void FillBankCode()
        {
            this._sysclient = ServiceFactory.CreateSystemSupportClient();
            this._sysclient.getBankrecoimportDetailCompleted += this._sysclient_getBankrecoimportDetailCompleted;
            this._sysclient.getBankrecoimportDetailAsync(string.Empty, null);
        }
    }
}
