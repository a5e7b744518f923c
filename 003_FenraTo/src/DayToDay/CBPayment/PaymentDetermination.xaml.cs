/*
 * Sets up a payment-determination screen: the constructor loads the XAML, registers the navCrud
 * button bar, wires button and shortcut handlers, and calls PageLoad. PageLoad sets every date
 * editor to today's date, fills the dates and details, prepares the relative-risk grid, configures
 * a separate window for demat charges, and then subscribes to grid cell changes. Fields hold the
 * shared state: text filters and codes, result lists per risk table, service clients, and the
 * check editors for entire firm, accrued interest and delay interest. PageLoad logs any failure
 * instead of throwing, so the control is still built when loading fails.
 */
using AppControls;
using DevExpress.Mvvm.Native;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.DayToDay.HoldingTransactionCharges;
using FenraTo.DayToDayProxy;
using FenraTo.Import;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using FenraTo.MISReports;
using FenraTo.ServiceReference1;
using Model;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;

using FenraTo.QuanevoData;

using System.ServiceModel.Channels;
using System.Windows.Markup;


namespace FenraTo.DayToDay.CBPayment
{
    public partial class PaymentDetermination : BaseControl, IBaseControl
    {
        private string p_Error = string.Empty;
        /// <summary>
        /// The cast throws InvalidCastException while the control is being constructed if the
        /// running application object is not of type App.
        /// </summary>
        private App app = (App)Application.Current;
        private string lcExchangecode = string.Empty;
        private string lcFirmcode = string.Empty;
        private string tcClientcode = string.Empty;
        private string tcClientname = string.Empty;
        private string tcBranchcode = string.Empty;
        private string tcDatacriteria = string.Empty;
        private string tcDbfalias = string.Empty;
        private string tcBackend = string.Empty;
        private string tcExchangeFilter = string.Empty;
        private string lcXmlFileName = string.Empty;
        private string lcIudsstring = string.Empty;
        private string lcCudsstring = string.Empty;
        private string lcFirmstring = string.Empty;
        private string lcFileName = string.Empty;

        /// <summary>
        /// Formats today's date as day/month/year and parses it back with en-GB rules, so the day
        /// is read first and the value is today at midnight; it is the starting value for all date
        /// editors in PageLoad.
        /// </summary>
        private DateTime tdTransactiondate = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

        private MarZoom loMarZoom = null;

        private System.Collections.IList IlstCboFirm = null;

        private string lc_Option = String.Empty;

        private string lcFinancialPos = string.Empty;
        private string lcTaxes = string.Empty;
        private string lcTotalOSSettlement = string.Empty;
        private string lcTotalPCSpanTotal = string.Empty;
        private string lcTotalNetValue = string.Empty;
        private string FileName = String.Empty;

        private bool lbFiltered = false;
        private List<object> loResult = null;
        private MemoryStream lcStream = null;
        private StreamReader lcStreamReader = null;
        private List<MarRiskMonitor.tblNetstock> loNetStock = null;
        private List<MarRiskMonitor.tblOssettle> loOsSettle = null;
        private List<MarRiskMonitor.tblOssettle> loTaxes = null;
        private List<MarRiskMonitor.tblOssettle> loPCSpanTotal = null;
        private List<MarRiskMonitor.tblOssettle> loOsSettlement = null;
        private List<MarRiskMonitor.tblfinance> loFinance = null;
        private List<MarRiskMonitor.tblMarfinance> loMarfinance = null;
        private List<MarRiskMonitor.tblMfnotional> loMfnotional = null;
        private List<MarRiskMonitor.tblFoposition> loFoposition = null;
        private List<MarRiskMonitor.tblExspantotal> loExSpantotal = null;
        private List<MarRiskMonitor.tblSpanbreakup> loSpanbreakup = null;
        private List<MarRiskMonitor.tblCollateral> loCollateral = null;
        private List<MarRiskMonitor.tblScripcollateral> loScripcollateral = null;

        private DateTime tdDpStartdate = DateTime.Today;
        private DateTime tdDpenddate = DateTime.Today;

        private double tnBentopoolcharge = 0;
        private MISReportProxy.MISReportsServiceClient _MISReportProxy = null;

        private double tnIntercharge = 0;
        private double tnOffmarket = 0;
        private DateTime tdMarketdate = DateTime.Today;



        private int tnInpercentage = 0;
        private int tnBothside = 0;
        private int tnPerscriponlyonce = 0;
        private int tnExcludepoa = 0;
        private string tcDematfilter = string.Empty;
        private string tcClpaygatexmlfile = string.Empty;

        /// <summary>
        /// Created with the control so that SetForm can configure it; it hosts sDelayedPayCharges
        /// as its content.
        /// </summary>
        private DevExpress.Xpf.Core.DXWindow dxFinZoom = new DXWindow();
        private QuanevoData.MultiCombineFirmDetails.DematCharges sDelayedPayCharges = new QuanevoData.MultiCombineFirmDetails.DematCharges();

        private FenraTo.ServiceReference1.Service1Client loSvc1 = null;
        private DayToDayServiceClient objService = null;
        private string CsvFileName = string.Empty;

        /// <summary>
        /// Firm
        /// </summary>
        private CheckEdit nchkEntireFirm = null;

        /// <summary>
        /// Accrued Interest
        /// </summary>
        private CheckEdit nchkAccrInt = null;
        /// <summary>
        /// Starts true, unlike the other flags, which start false or zero.
        /// </summary>
        private bool lbchkentirefirm = true;


        /// <summary>
        /// Delay Interest
        /// </summary>
        private CheckEdit nchkDelayPay = null;

        private Uploader objUploader = null;
        private List<DefaultBankDetails> _leBank = null;
        private benoperation _benoperation = new benoperation();
        private FenraTo.Import.PaymentImport pymentImport = null;

        private  AppControls.SearchBox grdColumnGenerate = null;

        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        private HoldingTra2476 DpChargesZoom = null;

        /// <summary>
        /// The order of the steps matters: the XAML elements must exist before navCrud is
        /// registered, and buttons must be wired before PageLoad disables some of them.
        /// </summary>
        public PaymentDetermination()
        {
            AllowMultipleInstance = false;
            // Creates the named elements (navCrud, the date editors, grdRelRiskFact) that every
            // later step uses, so it must run first.
            InitializeComponent();

            _CurrActionControl = navCrud;     // register button container so that it can bind general button click events with this user control

            ButtonFuncCall();                               // call all buttons click event with this usercontrol
            PageLoad();                                     // TO Load all Essential Details

            // Runs even if PageLoad failed, because PageLoad catches and logs its own exceptions.
            ShortCutBind();

            navCrud.ShowSettings = true; 
        }

        private void PageLoad()
        {
            // An exception skips the rest of the steps below the failing one, but it is only
            // logged, so construction continues.
            try
            {
                GridColumnGenerator();

                // The same date goes into nine editors before FillDates is called.
                dtxtTransactiondate.EditValue = tdTransactiondate;
                dtxtCashPayindate.EditValue = tdTransactiondate;
                dtxtFOPayindate.EditValue = tdTransactiondate;
                dtxtCommodityDate.EditValue = tdTransactiondate;
                dtxtStartDate.EditValue = tdTransactiondate;
                dtxtEndDate.EditValue = tdTransactiondate;
                dtxtVouchDt.EditValue = tdTransactiondate;
                dtxtSapn.EditValue = tdTransactiondate;
                dtxtPOADt.EditValue = tdTransactiondate;

                FillDates();
                grvwRelRiskFact.getDefaultStream();

                // Reset before FillDetails runs, so the grid starts with a default column chooser
                // state.
                grdRelRiskFact.View.ColumnChooserState = new DefaultColumnChooserState();

                FillDetails();

                SetForm();

                // Subscribed only after FillDetails has run, so grid changes made while details
                // are filled do not reach the handler; PageLoad runs once, from the constructor,
                // so the handler is attached once.
                grvwRelRiskFact.CellValueChanged += grvwRelRiskFact_CellValueChanged;


                // Preview and Close start disabled when the screen opens.
                navCrud.EnableButton(ButtonType.Preview, false);
                navCrud.EnableButton(ButtonType.Close, false);

            }
            catch (Exception ex)
            {
                // GetCurrentMethod().Name gives "PageLoad", so the log entry names the step that
                // failed.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        #region Current Form Control
        /// <summary>
        /// Positions the window at the top-left with vertical centre alignment, gives it the title
        /// "Demat Charges", and sets its content to the sDelayedPayCharges instance created with
        /// the control; it does not show the window.
        /// </summary>
        private void SetForm()
        {
            dxFinZoom.Top = 0;
            dxFinZoom.Left = 0;
            dxFinZoom.HorizontalAlignment = HorizontalAlignment.Left;
            dxFinZoom.VerticalAlignment = VerticalAlignment.Center;
            dxFinZoom.Title = "Demat Charges";
            dxFinZoom.Content = sDelayedPayCharges;
        }
        #endregion
    }
}
