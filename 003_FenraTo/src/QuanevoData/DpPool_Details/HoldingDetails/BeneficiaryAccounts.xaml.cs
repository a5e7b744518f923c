/*
 * Holds the state of a partial control class that derives from BaseControl and implements
 * IBaseControl: service client proxies, lists of model records, helper windows and controls, a
 * save dialog, flags, counters and many string settings. Three MyTileClass values are kept in
 * private fields and exposed through public properties.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Forms;
using System.Collections.ObjectModel;
using System.ServiceModel;
using Microsoft.Win32;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using Model;
using AppControls;
using FenraTo.QueryDataProxy;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.ReportProgressDuplexProxy;
using System.Data.OleDb;
using FenraTo;
using System.Collections.Generic;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Docking;
using System.Windows.Controls;

namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails
{
    /// <summary>
    /// Interaction logic for BeneficiaryAccounts.xaml
    /// </summary>
    public partial class BeneficiaryAccounts : BaseControl, IBaseControl
    {
        /// <summary>
        /// The six service client fields have no initializer, so each is null until code assigns
        /// it; calls through them must come after that.
        /// </summary>
        QuanevoDataServiceClient loData;
        MyServiceClient loWebSrv;
        DayToDayServiceClient proxyday;
        AddonServiceClient mOptionHistory;
        MasterServiceClient mClient;
        ReportProgressServiceClient _ReportProgressDuplexProxy;

        /// <summary>
        /// Both hold the same element type; the ObservableCollection raises change notifications
        /// that bound WPF controls react to, while the List does not.
        /// </summary>
        List<BeneficiaryholdingSC> _Mainlist;
        ObservableCollection<BeneficiaryholdingSC> _MainCllist;
        List<GetBenMaster> _Benid;
        List<GetBranchMaster> _Branch;
        List<modZonalMaster> _Zone;
        List<GetRegionMaster> _Region;
        List<ExchwithFirm> _Exchange;
        /// <summary>
        /// Seven lists of the same element type, each null until assigned.
        /// </summary>
        List<benaccount> benlist;
        List<benaccount> benlist2;
        List<benaccount> benlist3;
        List<benaccount> benlist4;
        List<benaccount> benlist5;
        List<benaccount> benlist6;
        List<benaccount> benlist7;

        List<PledgeDetails> listPledgeDetails;
        List<GetBenMaster> _GetBranchMaster;
        List<modZonalMaster> _ZoneSelected;
        List<GetRegionMaster> _RegionSelected;
        List<GetBranchMaster> _BranchSelected;
        List<BeneficiaryholdingSC> mList;
        List<clsZipFile> mContainer;
        List<getExchangemaster> lstExchange;
        List<tbllds> lstShortcutInfo;
        List<ListContainer> mListContainer;
        List<PledgeDetailsSC> mPledgeList;

        SearchBox generateCol;
        SearchBox grdColumnGenerate;
        BillPrintOption usrBillPrintOption;
        PrintOptionsSC _PrintOptionsSC;
        LDSearchWindow mSearchBox;
        BaseDXWindow dxZoom;
        /// <summary>
        /// The uploader is created for each upload; the save dialog is created with the control and
        /// made anew before each export.
        /// </summary>
        Uploader oUpload;
        SaveFileDialog objSFD = new SaveFileDialog();

        private MyTileClass _controlPendingContext = default;
        private MyTileClass _controlSuccessContext = default;
        private MyTileClass _controlFailedContext = default;

        /// <summary>
        /// Without an initializer this date is DateTime.MinValue until it is set.
        /// </summary>
        DateTime tdMarketdate;
        /// <summary>
        /// The flags start false and the counter starts at zero; lnMenuUniqueID below also starts
        /// at zero as a field default.
        /// </summary>
        bool refclick = false;
        bool SortingFlag = false;

        int lnCount = 0;
        int lnMenuUniqueID;

        /// <summary>
        /// Only this string starts as string.Empty; every other string field here starts null, so
        /// code that reads one before assigning it must allow for null.
        /// </summary>
        string tcxmlfilename = string.Empty;
        string OptionName;
        /// <summary>
        /// Public field, so other code can read and overwrite it directly.
        /// </summary>
        public string CurrentCtrlName;
        string OptionCalledFor;
        string tcBeneficiaryfilter;
        string lcFieldHeader;
        string lcFieldName;
        string lcColumnWidth;
        string lcDataType;
        string lcColumnVisible;
        string lcColumnSummary;
        string lcBendpdet;
        string strFrom;
        string strTo;
        string strAccountFrom;
        string strAccountTo;
        string sRepHdr;
        string lcColorField;
        string lcColor;
        string lcStr;
        string lcMainMenu;
        string lcMenuName;
        string selectionCriteria;
        string selectedRegion;
        string SelectedZone;
        string selectedBranch;
        string SelectedBen;
        string OrCond;
        string tcMainstring;
        string mOrderBy;
        string lcFilter;
        string tcFilepath;
        string lcScrip;
        string lcClcode;
        string lcFileName;

        /// <summary>
        /// Each property reads and writes its backing field above directly, with no check, so a
        /// null or any other value passes through unchanged.
        /// </summary>
        public MyTileClass controlPendingContext { get => _controlPendingContext; set => _controlPendingContext = value; }
        public MyTileClass controlSuccessContext { get => _controlSuccessContext; set => _controlSuccessContext = value; }
        public MyTileClass controlFailedContext { get => _controlFailedContext; set => _controlFailedContext = value; }
    }
}
