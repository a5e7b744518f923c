/*
 * Holds the instance state of the MTFStockMovement control, declared as one part of a partial
 * class deriving from BaseControl. The fields are service clients, windows, dialogs, lookup lists,
 * check editors, strings and numeric or boolean flags. Many collections are created empty on
 * construction, while the service clients, windows and several lists have no initializer and stay
 * null until assigned. Value-type fields start at their language defaults: 0 for int, false for
 * bool and DateTime.MinValue for DateTime.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Threading;
using System.Xml.Serialization;


using AppControls;

using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraRichEdit.Model;

using ICSharpCode.SharpZipLib.Core;
using ICSharpCode.SharpZipLib.Zip;

using TalteTra;



using SolvoRa;

using FenraTo.AddonProxy;
using FenraTo.CustomControl;
using FenraTo.DayToDayProxy;
using FenraTo.MainReportProxy;
using FenraTo.MasterProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.UtilityServiceProxy;

using ListContainer = Model.ListContainer;

namespace FenraTo.MainReport
{
    public partial class MTFStockMovement : BaseControl, IBaseControl
    {
        #region Fields



        /// <summary>
        /// dxBillPrint and dxWindow are typed as BaseDXWindow, while dxZoom below is a plain
        /// DXWindow; all three start null.
        /// </summary>
        BaseDXWindow dxBillPrint;
        BillPrintOption usrPrintOption;
        List<Model.CLDetMasterSC> molist = new List<Model.CLDetMasterSC>();
        List<Model.ReoprtOutputType> _listReoprtOutputType = new List<Model.ReoprtOutputType>();
        List<Model.CLDetMasterSC> _listPoanonpoaclient = new List<Model.CLDetMasterSC>();


        /// <summary>
        /// Starts as an empty string rather than null, unlike most string fields here, so string
        /// members can be called on it before any assignment.
        /// </summary>
        string lcPrintOptSelected = string.Empty;
        List<Model.ListContainer> _listContainer = new List<Model.ListContainer>();
        List<Model.EmailLogGrid> lstEmailLogGrid = new List<Model.EmailLogGrid>();
        string tcpoaflag;
        List<string> lopoaflag = new List<string>();
        bool blfocus;
        /// <summary>
        /// The only public field here; every other member without a modifier is private by default.
        /// </summary>
        public DuplexExportStatus DuplexExpStatus;
        SaveFileDialog fileDialog;
        /// <summary>
        /// Has no initializer, so calling Add or reading Count before it is assigned throws
        /// NullReferenceException.
        /// </summary>
        List<Model.ReportStatus> _ReportStatus;
        SystemSupportServiceClient _mClient;
        DispatcherTimer _Timer;
        /// <summary>
        /// A private auto-property with no initializer, so it reads false until set.
        /// </summary>
        bool IsRangeFromSelected { get; set; }
        DayToDayServiceClient mClient;
        UtilityServiceClient lodata;
        MyServiceClient _ProxyReport;
        MainReportsServiceClient mClient1;
        MasterServiceClient _master;
        Model.dealerranking vparam;
        List<AppControls.tbllds> list;
        List<Model.getClientlisttable> mlistClient;
        BillPrintOption usrBillPrintOption;
        DXWindow dxZoom;
        string tcClientCode;
        string lcNseTranferfile;
        List<Model.getSettlementMaster> _listSettlementEntity = new List<Model.getSettlementMaster>();
        /// <summary>
        /// An auto-property with no initializer, so it is null until assigned, unlike
        /// lstEmailLogGrid above, which starts as an empty list.
        /// </summary>
        List<Model.EmailLogGrid> mlist55 { get; set; }
        BaseDXWindow dxWindow;
        /// <summary>
        /// Created eagerly, so its members can be set without a null check.
        /// </summary>
        Model.getSettlementMaster selectstring = new Model.getSettlementMaster();

        Model.PrintOptionsSC _PrintOptionsSC = new Model.PrintOptionsSC();
        List<Model.PledgeeDetails> _listPledgeeDetails = new List<Model.PledgeeDetails>();
        List<Model.DPDetailsSC> _listDPCOde = new List<Model.DPDetailsSC>();

        List<Model.poanonpoaflag> listpoa = new List<Model.poanonpoaflag>();
        AddonServiceClient loaddonpro;
        MainReportsServiceClient _mainobj;
        QuanevoDataServiceClient loqwry;
        List<Model.mtfstockmovement> _mtfList = new List<Model.mtfstockmovement>();
        List<AppControls.tbllds> lstShortcutInfo = new List<AppControls.tbllds>();
        List<Model.candp> listcandp = new List<Model.candp>();
        List<Model.ProductDet> listProductDet = new List<Model.ProductDet>();
        List<Model.canclient> listcanclient = new List<Model.canclient>();
        List<Model.canclibank> listcanclibank = new List<Model.canclibank>();
        List<Model.livestatic> liststat1 = new List<Model.livestatic>();
        List<Model.livestatic> liststat4 = new List<Model.livestatic>();
        List<Model.livestatic> liststat2 = new List<Model.livestatic>();
        List<Model.livestatic> liststat3 = new List<Model.livestatic>();
        List<Model.ListContainer> mlist = new List<Model.ListContainer>();
        List<Model.getClientlisttable> _listClient = new List<Model.getClientlisttable>();
        List<Model.poanonpoaflag> _listfinalPoaNonpoa = new List<Model.poanonpoaflag>();
        /// <summary>
        /// A single instance separate from the _mtfList collection above; changing it does not
        /// affect that list.
        /// </summary>
        Model.mtfstockmovement mtfstock = new Model.mtfstockmovement();
        string CurrCRUDState;

        string CsvFileName;
        private CheckEdit chkEntireClients;
        private CheckEdit chkdate;
        /// <summary>
        /// These int selection fields all start at 0 until set.
        /// </summary>
        private int tnEntireClient;
        private int tnchkdate;
        private int nchkEntBranch;
        private int nchkEntExch;
        private int nchkEntProd;
        private int nchkEntNarr;
        private int nchkEntZon;

        private int tentirefirm;
        private CheckEdit chkentirebranch;
        private CheckEdit chkentirezone;
        private CheckEdit chkentireRegion;
        /// <summary>
        /// The region, zone and branch lists have no initializer and remain null until assigned.
        /// </summary>
        private List<Model.GetRegionMaster> _Regioncode;
        private List<Model.GetZonalMaster> _ZoneMaster;
        private List<Model.GetBranchMaster> _Branchcode;
        private Model.rmschildcat rmschild = new Model.rmschildcat();
        private Model.rmscatlookup objrmslookup = new Model.rmscatlookup();
        private int nchkEntRegion;
        /// <summary>
        /// Set to 0, the same value an int field gets without an initializer.
        /// </summary>
        private int lnPoaNonpoaclinetcount = 0;
        private bool refclick = false;
        private bool searchclick = false;

        bool lbFileImport = false;

        Model.modSMSDetailReportparam vmodSMSDetailReportparam;
        string tcOpt;
        /// <summary>
        /// Maps each GridControl to a DXTabItem; it is null until created, and Dictionary keys must
        /// be unique.
        /// </summary>
        Dictionary<GridControl, DXTabItem> tabDict;
        SearchBox msearchBox;
        DownloadEngine DownloadEngine;
        string _Title;
        Model.clsZipFile lczipfilename = new Model.clsZipFile();
        RadioButton ctrl;
        RadioButton ctrl1;
        List<Model.dealerpsw> lstdealer;

        /// <summary>
        /// Differs from _listClient only in letter case; C# treats them as two separate lists, so
        /// code must name the intended one.
        /// </summary>
        List<Model.getClientlisttable> _listclient = new List<Model.getClientlisttable>();
        #endregion
        LDSearchWindow search;

        /// <summary>
        /// Constructed with the control, while fileDialog starts null and is only usable after
        /// assignment.
        /// </summary>
        Microsoft.Win32.OpenFileDialog objDialog = new Microsoft.Win32.OpenFileDialog();
        string tcStartclientcode;
        string tcEndclientcode;
        string lcfilter;
        string tcfilename;
        string tcClientfilter;
        Uploader oUpload;

        /// <summary>
        /// Created eagerly, unlike the fileDialog field, which is also a SaveFileDialog.
        /// </summary>
        SaveFileDialog objSFD = new SaveFileDialog();
        /// <summary>
        /// Declares three string fields in one statement; each starts null.
        /// </summary>
        string tcCanClientFile, tcCanBnkFile, tcCanDpFile;

        /// <summary>
        /// Starts empty rather than null, so it can be concatenated or compared before any
        /// assignment.
        /// </summary>
        string FileExt = string.Empty;
        bool fromclient;
        bool toclient;
        bool loptionselect;
        bool chkProdFlag;
        bool Export = false;
        string tcoptionname;
        /// <summary>
        /// With no initializer this holds DateTime.MinValue until a date is assigned.
        /// </summary>
        DateTime tdTransactiondate;
        int tnAngleselection;
        int lnCancount;
        /// <summary>
        /// Has no initializer, so it stays null until a client is assigned.
        /// </summary>
        ReportProgressServiceClient mDuplex;
    }
}
