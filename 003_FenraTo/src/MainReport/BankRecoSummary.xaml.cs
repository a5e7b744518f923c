using AppControls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.PdfViewer;
using DevExpress.XtraPrinting;
using Model;
using System.Windows;
using System.Windows.Controls;


namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for BankRecoSummary.xaml
    /// </summary>
    public partial class BankRecoSummary : BaseControl
    {
        #region Global variable
        /// <summary>
        /// Field default applies, so lnCommodity reads 0 until something assigns it. Code that
        /// treats it as a count or flag must accept 0 as the starting state.
        /// </summary>
        int lnCommodity;
        /// <summary>
        /// All three are strings, not DateTime, and start as null. Anything that parses or compares
        /// them must handle null first, and text comparison orders by character, not by date.
        /// </summary>
        string PreFinancialYear, DfinancialStartdate, DfinancialEnddate;
        #endregion

        #region Controls
        /// <summary>
        /// These control references are internal, so any code in the same assembly can read or
        /// replace them. Renaming or retyping one affects callers outside this class too.
        /// </summary>
        internal LayoutControl LayoutRoot;
        internal LayoutGroup SelectCriteriaTop;
        internal LayoutItem layoutItem1;
        internal DateEdit dtxtRecon;
        internal LayoutItem lblExchOpApi;
        internal ComboBoxEdit ccboExchOpApi;
        internal LayoutItem layEndDt;
        internal DateEdit dtxtEnd;
        internal LayoutItem layoutItemfinyear;
        internal ComboBoxEdit cboFinyear;
        internal LayoutItem layusevaluedate;
        /// <summary>
        /// chkUseValueDate and chkUsevaluedate, declared further down, differ only in letter case.
        /// C# is case-sensitive, so they are two separate CheckEdit fields and must not be swapped.
        /// </summary>
        internal CheckEdit chkUseValueDate;
        internal LayoutGroup lyCashColl;
        internal LayoutItem lytcCode;
        internal ComboBoxEdit ccboCode;
        internal LayoutItem lySeg;
        internal ComboBoxEdit ccboSegment;
        internal LayoutItem lyFin;
        internal TextEdit ntxtFundAmt;
        internal LayoutItem layEPIDt;
        internal DateEdit dtxtEPI;
        internal LayoutItem layAddMAr;
        internal TextEdit ntxtAddMar;
        internal LayoutItem lyInclMar;
        /// <summary>
        /// chkCashinclMarg and chkinclMarg, declared further down, are distinct CheckEdit fields
        /// with near-identical names. Check which one a setting belongs to before reading it.
        /// </summary>
        internal CheckEdit chkCashinclMarg;
        internal LayoutItem lyUseAgrNo;
        internal CheckEdit chkUseAgrNo;
        internal LayoutItem lyIgSubBrok;
        internal CheckEdit chkIgSubbrok;
        internal LayoutItem lyCorpVal;
        internal CheckEdit chkCorpVal;
        internal LayoutItem lyInclMTFColl;
        internal CheckEdit chkInclMTFColl;
        internal LayoutItem lyBODAllo;
        internal CheckEdit chkBodallocation;
        internal LayoutItem lyViewOnlyAlloc;
        internal CheckEdit chkViewOnlyAlloc;
        internal LayoutItem lyAutopropAlloc;
        internal CheckEdit chkAutoPropFundAlloc;
        internal LayoutGroup lytGrpChk;
        internal LayoutItem lytExch;
        /// <summary>
        /// cboExch, cboExchangeChk, cboExchange, cbcExchange and ccboExchOpApi are five separate
        /// ComboBoxEdit fields. Similar names do not mean they share a value.
        /// </summary>
        internal ComboBoxEdit cboExch;
        internal LayoutItem lytExchCodeChk;
        internal ComboBoxEdit cboExchangeChk;
        internal LayoutItem lytExchCode;
        internal ComboBoxEdit cboExchange;
        internal LayoutItem lytChkIncMarg;
        internal CheckEdit chkinclMarg;
        internal LayoutItem lytChkRecoBal;
        internal CheckEdit chkRecoBal;
        internal LayoutItem lytChkIncBen;
        internal CheckEdit chkInclBen;
        internal LayoutItem lytChkIncExAs;
        internal CheckEdit chkInclExAs;
        internal LayoutItem lytChkExclCUST;
        internal CheckEdit chkExclCUST;
        internal LayoutItem lytChkExclPro;
        internal CheckEdit chkExclPro;
        internal LayoutItem lytmg13var;
        internal CheckEdit chkmg13var;
        internal LayoutItem lyGrossDrCr;
        internal CheckEdit chkGossDrCr;
        internal LayoutItem lyCCRePldStk;
        internal CheckEdit chkCCRePldStk;
        internal LayoutItem lyUsevaluedate;
        internal CheckEdit chkUsevaluedate;
        internal LayoutItem lytselect;
        internal ComboBoxEdit cboselect;
        internal LayoutItem layMktDt;
        internal DateEdit dtxtMkt;
        internal LayoutItem layEpnDt;
        internal DateEdit dtxtEPNdt;
        internal LayoutGroup lytGrpPrious;
        internal LayoutItem layStartDt;
        internal DateEdit dtxtStart;
        internal LayoutItem layTranDt;
        internal DateEdit dtxtTrans;
        internal LayoutItem layRevDt;
        internal DateEdit dtxtRev;
        internal LayoutItem lytEntFirm;
        internal CheckEdit chkFirm;
        internal LayoutItem lytFirm;
        internal ComboBoxEdit cbcFirm;
        internal LayoutItem layExch;
        internal ComboBoxEdit cbcExchange;
        internal LayoutItem layOther;
        internal MyLookUp leOtherChrg;
        internal LayoutItem layClear;
        internal MyLookUp leClearChrg;
        internal LayoutItem layTurn;
        internal MyLookUp leTurnChrg;
        internal LayoutItem lytOpPrim;
        internal CheckEdit chkOpPrm;
        internal LayoutItem lytReport;
        internal ComboBoxEdit cboRepoTyp;
        internal LayoutItem layoutItem6;
        internal ActionControl BtnBasic;
        internal LayoutItem lyCroc_9;
        internal MyCrocine ctxtCroc_9;
        internal LayoutItem layoutItem2;
        internal MyCrocine ctxtDebitTot;
        internal LayoutItem layoutItemDRCR;
        internal MyCrocine ctxtDRCR;
        internal LayoutItem layoutItem3;
        /// <summary>
        /// Despite the txt prefix, txtNet is a MyCrocine like the ctxt fields around it, not a
        /// TextEdit. Code using it must go through MyCrocine's members.
        /// </summary>
        internal MyCrocine txtNet;
        internal LayoutGroup lyColl1;
        internal LayoutItem layIssu;
        internal DateEdit dtxtIssueDt;
        internal LayoutItem layExpDt;
        internal DateEdit dtxtExpDt;
        internal LayoutItem lyInst;
        internal ComboBoxEdit ccboInst;
        internal LayoutItem lyInstNo;
        internal TextEdit ntxtInstNo;
        internal LayoutItem lyIssueBk;
        internal TextEdit ntxtIssuBk;
        internal LayoutItem lyRemark;
        internal TextEdit ntxtRemarks;
        internal LayoutGroup lyCrocine1;
        internal LayoutItem lyCroc_1;
        internal MyCrocine ctxtCroc_1;
        internal LayoutItem lyCroc_2;
        internal MyCrocine ctxtCroc_2;
        internal LayoutItem lyCroc_3;
        internal MyCrocine ctxtCroc_3;
        internal LayoutItem lyCroc_4;
        internal MyCrocine ctxtCroc_4;
        internal LayoutGroup lyCrocine2;
        internal LayoutItem lyCroc_5;
        internal MyCrocine ctxtCroc_5;
        internal LayoutItem lyCroc_6;
        internal MyCrocine ctxtCroc_6;
        internal LayoutItem lyCroc_7;
        internal MyCrocine ctxtCroc_7;
        internal LayoutItem lyCroc_8;
        internal MyCrocine ctxtCroc_8;
        internal LayoutGroup GrpBento;
        internal LayoutItem lytDaytodaypled;
        internal CheckEdit chkDaytodayPled;
        internal LayoutItem lytCashColl;
        internal CheckEdit chkIncCash;
        internal LayoutItem lytInstClin;
        internal CheckEdit chkIncClin;
        internal LayoutItem lytBentopool;
        internal CheckEdit chkBentoPooldt;
        internal LayoutItem lytOnlyUccReg;
        internal CheckEdit chkOnlyUccReg;
        internal LayoutItem lytBenDtFrom;
        internal DateEdit dtFrom;
        internal LayoutItem lytBenDtTo;
        internal DateEdit dtEnd;
        internal LayoutGroup GrpgrdBankSumm;
        /// <summary>
        /// The grid columns are known only by number here. Look each one up by field name rather
        /// than assuming gridColumn1 to gridColumn17 follow display order.
        /// </summary>
        internal GridControl grdBankRecoSum;
        internal GridColumn gridColumn1;
        internal GridColumn gridColumn2;
        internal GridColumn gridColumn3;
        internal GridColumn gridColumn4;
        internal GridColumn gridColumn5;
        internal GridColumn gridColumn6;
        internal GridColumn gridColumn7;
        internal GridColumn gridColumn8;
        internal GridColumn gridColumn9;
        internal GridColumn gridColumn10;
        internal GridColumn gridColumn11;
        internal GridColumn gridColumn12;
        internal GridColumn gridColumn13;
        internal GridColumn gridColumn14;
        internal GridColumn gridColumn15;
        internal GridColumn gridColumn16;
        internal GridColumn gridColumn17;
        internal EvraNex tblBankRecoSum;
        internal LayoutGroup GrpGripDynamic;
        internal GridControl grdDynamic;
        internal EvraNex tblDynamic;
        internal LayoutGroup GrpGridCollZoom;
        internal GridControl grdCollZoom;
        internal EvraNex tblCollZoom;
        internal LayoutGroup GrpFundForPropPur;
        internal GridControl grdFundForPropPur;
        internal EvraNex tblFundForPropPur;
        internal LayoutGroup GrpBseFund;
        internal LayoutGroup GrpH;
        internal GridControl grdBseFund;
        /// <summary>
        /// Bands and columns are separate fields. Some bands, such as GRBandEndDay, GRBPlg and
        /// GRBSetDate, have no column field declared beside them here.
        /// </summary>
        internal GridControlBand GCBandMail;
        internal GridColumn gcEmail;
        internal GridControlBand GCBandMobile;
        internal GridColumn gcMobile;
        internal GridControlBand GRBandFundBal;
        internal GridColumn grFundBSE;
        internal GridControlBand GRBandEndDay;
        internal GridControlBand GRBPlg;
        internal GridControlBand GCBandPage;
        internal GridColumn GCTotComm;
        internal GridColumn GCTotCommPlg;
        internal GridColumn GCTotCommRais;
        internal GridControlBand GRBSetDate;
        internal EvraNex tblBseFund;
        internal LayoutGroup GrpOwnPurp;
        internal GridControl grdOwenPurp;
        internal EvraNex tblOwenPurp;
        internal LayoutGroup GrpMargPurp;
        internal GridControl grdMatgPurp;
        internal EvraNex tblMargPurp;
        internal LayoutGroup GrpUniqClient;
        internal DXTabControl tbCntlUnqClient;
        internal DXTabItem tabItmDay;
        /// <summary>
        /// The day and month tabs each have a pair of grids and table views, and the second of each
        /// pair carries a 2 suffix. Keep the pairs matched when changing one side.
        /// </summary>
        internal GridControl grdDateWise;
        internal EvraNex tblDayeWise;
        internal GridControl grdDateWise2;
        internal EvraNex tblDayeWise2;
        internal DXTabItem tabItmMonth;
        internal GridControl grdMonthWise;
        internal EvraNex tblMonthWise;
        internal GridControl grdMonthWise2;
        internal EvraNex tblMonthWise2;
        internal LayoutGroup GrpSTPI;
        internal GridControl grdSTPI;
        internal GridColumn ColCliCod;
        internal GridColumn ColCliName;
        internal GridColumn ColTranDt;
        internal EvraNex tblSTPI;
        internal LayoutGroup GrpDailyAnyl;
        internal GridControl grdDailyAny;
        internal GridColumn ColDailyExch;
        internal GridColumn ColSeg;
        internal GridColumn ColZonCod;
        internal GridColumn ColZonName;
        internal GridColumn ColRegCod;
        internal GridColumn ColRegName;
        internal GridColumn ColBrCod;
        internal GridColumn ColBrName;
        internal EvraNex tblDailyAny;
        internal BaseDXWindowControl wndPrintBankSt;
        internal LayoutControl biPrintPropertiesView;
        internal LayoutItem lytRepSlctn;
        internal ComboSelectOutput cboSlctOtput;
        internal LayoutItem lytNosCopy;
        internal SpinNoOfCopies spnNosCopy;
        internal ActionControl BasicButtons;
        internal LayoutGroup GrpgrdBankBal;
        internal GridControl grdBankAccBal;
        /// <summary>
        /// gridColumnc6, gridColumcn4 and gridColumncc6 are three distinct fields whose names
        /// differ by one or two letters. Misspelling one compiles against the wrong column rather
        /// than failing.
        /// </summary>
        internal GridColumn gridColumnc1;
        internal GridColumn gridColumnc2;
        internal GridColumn gridColumnc3;
        internal GridColumn gridColumnc6;
        internal GridColumn gridColumcn4;
        internal GridColumn gridColumnc5;
        internal GridColumn gridColumncc6;
        internal GridColumn gridColumnc7;
        internal GridColumn gridColumnc8;
        internal GridColumn gridColumnc9;
        internal GridColumn gridColumnc10;
        internal GridColumn gridColumnc11;
        internal GridColumn gridColumnc12;
        internal EvraNex tblBankAccBal;
        internal DXTabControl myTabControl;
        /// <summary>
        /// The tabDefault suffixes run 7 down to 1, then 11 to 13, in declaration order. The number
        /// is not a tab index, so look items up by field name.
        /// </summary>
        internal DXTabItem tabDefault7;
        internal GridControl gridexcoll;
        internal EvraNex dgvexcoll;
        internal DXTabItem tabDefault6;
        internal GridControl gridclientsegactivate;
        internal EvraNex dgvcomseg6;
        internal DXTabItem tabDefault5;
        internal GridControl gridclientfundavl;
        internal EvraNex dgvcomseg5;
        internal DXTabItem tabDefault4;
        internal GridControl gridclfundreq;
        internal EvraNex dgvcomseg4;
        internal DXTabItem tabDefault3;
        internal GridControl gridtotalcashandFDBG;
        internal EvraNex dgvcomseg3;
        internal DXTabItem tabDefault2;
        internal GridControl gridclfundretained;
        internal EvraNex dgvcomseg2;
        internal DXTabItem tabDefault1;
        internal GridControl gridcollexport;
        internal EvraNex dgvcomseg1;
        internal DXTabItem tabDefault11;
        internal GridControl gridFinall;
        internal EvraNex dgvFinall;
        internal DXTabItem tabDefault12;
        internal GridControl gridFinallDash;
        internal EvraNex dgvFinallDash;
        internal DXTabItem tabDefault13;
        internal GridControl gridDeallocation;
        internal EvraNex dgvDeallocation;
        #endregion
    }
}
