/*
 * Sets up the screen that prints contract notes. The constructor fills the lists behind its combo
 * boxes, picks their default selections, and wires the print navigator's buttons to handlers.
 * Which selection criteria appear depends on app.lcLicVal, Helper.MyCondition() and
 * CurrentUser.OleClass, but the first fifteen are added unconditionally, so the default selections
 * made by index stay stable. Commodity lookup is asynchronous: getCommodity raises IsLoading and
 * starts the service call, and the completion handler stores the result in lnCommodity. The Ok and
 * WhatsApp buttons share BasicButtons_OkClick and differ only in the WhatsAppCall flag set just
 * before it runs.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media;
using DevExpress.Printing.Core;
using DevExpress.Xpf.Core;
using System.Windows.Media.Effects;
using AppControls;
using Model;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Printing;
using System.Configuration;
using DevExpress.XtraRichEdit;
using DevExpress.Xpf.Grid;
using System.ServiceModel;
using DevExpress.XtraReports.UI;
using FenraTo.CustomControl;
using tblld = Model.tblld;
using TalteTra;
using FenraTo.DuplexProxy;
using FenraTo.DraleVik;
using System.Windows.Forms;
using DevExpress.Utils.Zip;
using DevExpress.XtraRichEdit.Export;
using FenraTo.AddonProxy;
using FenraTo.DraleVik;
using System.Dynamic;
using Microsoft.Win32.SafeHandles;
using System.Windows.Threading;
using Path = System.IO.Path;

using MessageBox = System.Windows.MessageBox;
using CheckBox = DevExpress.Xpf.Editors.CheckEdit;
using UserControl = System.Windows.Controls.UserControl;
using DevExpress.XtraEditors.Filtering;
using Font = System.Drawing.Font;
using Point = System.Drawing.Point;

namespace FenraTo
{
    public partial class ContractPrintout : BaseControl
    {
        private DateTime ldLastDate;
        private Uploader objUploader;
        /// <summary>
        /// Created once for the screen's lifetime; the constructor hooks its Closed and SearchDone
        /// events a single time, so reusing this instance does not stack handlers.
        /// </summary>
        private LDSearchWindow lo_UdsWnd = new LDSearchWindow();

        private bool _IsPageLoaded = false;
        private string _grdString = string.Empty;
        private string _grdCashString = string.Empty;
        private string _grdFutureString = string.Empty;
        private string _grdDigitalString = string.Empty;
        private string _grdNameString = string.Empty;
        private string tcMainstring = "";

        public string OptionName = string.Empty;
        private string OraTableName = "SAUDA";
        /// <summary>
        /// Holds an unbalanced fragment with two open parentheses, so any text appended to it must
        /// close both to form a complete condition.
        /// </summary>
        private string lcFamilyFilter = " And ((";
        private string lcPreviousUDS = string.Empty;
        private string lcCALTATRAExchange = string.Empty;
        private string lcGlobalReportName = string.Empty;
        private List<DuplexStatus> DupStatus = new List<DuplexStatus>();
        private List<DuplexExchangeStatus> DupExchStatus = new List<DuplexExchangeStatus>();
        /// <summary>
        /// The service clients stay null until a method creates them; getCommodity and
        /// CommandSampleFile replace their client with a fresh one on every call.
        /// </summary>
        private FenraTo.ReportDataProxy.MyServiceClient _ReportData = null;
        private FenraTo.DuplexProxy.DuplexServiceClient loWebSrv = null;
       
        private AddonServiceClient _AddonProxy = null;
        private ReportProgressDuplexProxy.ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        private MainReportProxy.MainReportsServiceClient _MainReportProxy = null;
        private UtilityServiceProxy.UtilityServiceClient mUtility = null;
        private MISReportProxy.MISReportsServiceClient _MISReportProxy = null;

        /// <summary>
        /// The cast throws InvalidCastException if the running application is not of type App.
        /// </summary>
        private App app = (App)System.Windows.Application.Current;
        public CustomControl.DuplexExportStatus DuplexExpStatus = new CustomControl.DuplexExportStatus();

        private List<tblld> lstSlctOutput = new List<tblld>();
        private List<tblld> lstCntrctNmg = new List<tblld>();
        private List<tblld> lstPaperType = new List<tblld>();
        private List<tblld> lstOrderBy = new List<tblld>();
        private List<GetMarRiskMonitor> SelCri = null;
        private ListContainerObj lstCntnrRptSrch = new ListContainerObj();

        private ContractEmailStatus wndEmailStatus = new ContractEmailStatus();
        private List<EmailLogGrid> mlist { get; set; }
        private List<EmailCount> listEmailCount { get; set; }

        private string OptionType = string.Empty;

        public ContractPrintout(string pOptionType)
        {          
            base.AllowMultipleInstance = false;

            // _CurrActionControl is assigned after InitializeComponent because navPrintOk only
            // exists once the XAML has been loaded; before that it would be null.
            InitializeComponent();
            _CurrActionControl = navPrintOk;

            OptionType = pOptionType;

            ShortCutBind();

            ctxtFileName.Text = "CONTRACT";
            ntxtPageLength.Text = "72";
            this.chkRangeUDS.SelectedIndexChangedHandler += new CheckboxRangeUDS.RangeUDSChangedEventHandler(chkRangeUDS_SelectedIndexChangedHandler);

            // Both handlers are attached here rather than each time the window opens, so each
            // event fires its handler once.
            lo_UdsWnd.Closed += new EventHandler(lo_UdsWnd_Closed);
            lo_UdsWnd.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);

            // Entries 0 to 14 are always added in this order, and later code selects defaults by
            // position: SelCri[0] is "GST Implementation", SelCri[6] is "Only E-Confirm Flag" and
            // SelCri[11] is "Print Only Failures". Inserting an entry above them would shift those
            // selections.
            SelCri = new List<GetMarRiskMonitor>();
            SelCri.Add(new GetMarRiskMonitor { Criteria = "GST Implementation" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Commodity Merged Contract" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Include B/F" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Original Copy" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Institutional Rate Update" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore E-Confirm Flag" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Only E-Confirm Flag" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore Sub-Broker" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore Family Group" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore Institution" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Print Only Bounced Contracts" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Print Only Failures" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Print Contract Guidelines" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Alternate Colour" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Last Traded Date" });
            // The conditional blocks below only append after index 14, so they never move the
            // fixed entries. Each matching condition adds its own items, and Helper.MyCondition()
            // returning true enables every block that tests it at once.
            if (app.lcLicVal == "WELTEZA-000001" || Helper.MyCondition())
            {
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Print Inland Letter" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "BradeLin Format" });
            }
            if (app.lcLicVal == "CSL-000001" || Helper.MyCondition())
            {
                SelCri.Add(new GetMarRiskMonitor { Criteria = "ObriRia Format (Detailed)" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "ObriRia Format (Summary)" });
                cboSelectionCriteria.SelectedItems.Add(SelCri[11]);
            }
            if (app.lcLicVal == "MCS-000001" || app.lcLicVal == "MAG-000001" || Helper.MyCondition())
            {
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Cumulative Other Levies" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Without Other Levies" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Exchange wise Contract" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Contract Bill Format" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Contract Bill Format - New" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Master Capital New Format" });

            }
            if (app.lcLicVal == "ACM-000001")
            {
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Without Other Levies" });
            }
            // "Print At H.O." is offered only when CurrentUser.OleClass is false.
            if (!CurrentUser.OleClass) SelCri.Add(new GetMarRiskMonitor { Criteria = "Print At H.O." });
            if (app.lcLicVal == "NBS-000001" || app.lcLicVal == "GEPL-00001" || Helper.MyCondition()) SelCri.Add(new GetMarRiskMonitor { Criteria = "Front Back Print Setting" });
            // Because this is added after the conditional blocks, its index depends on how many of
            // them matched, so it cannot be selected by a fixed position.
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Single Page Header" });

           
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Exclude GST Clients" });

            SelCri.Add(new GetMarRiskMonitor { Criteria = "Only QR Code Clients" });

            // Criteria is both the displayed text and the value, so selected values are the label
            // strings themselves.
            this.cboSelectionCriteria.DisplayMember = "Criteria";
            this.cboSelectionCriteria.ValueMember = "Criteria";
            this.cboSelectionCriteria.ItemsSource = SelCri;
            // Default selections refer to the fixed entries 0 and 6.
            cboSelectionCriteria.SelectedItems.Add(SelCri[0]);
            cboSelectionCriteria.SelectedItems.Add(SelCri[6]);
            cboSelectionCriteria.SelectedItems.Add(SelCri[0]);

            // List order sets the indices used below; index 2 is "Preview", which is the default
            // output.
            lstSlctOutput.Add(new tblld { Str1 = "Printer" });
            lstSlctOutput.Add(new tblld { Str1 = "File" });
            lstSlctOutput.Add(new tblld { Str1 = "Preview" });
            lstSlctOutput.Add(new tblld { Str1 = "PDF" });
            lstSlctOutput.Add(new tblld { Str1 = "Entire PDF" });


            lstSlctOutput.Add(new tblld { Str1 = "Digital File" });


            this.ccboSendOutput.ItemsSource = lstSlctOutput;
            this.ccboSendOutput.SelectedIndex = 2;
            this.ccboSendOutput.DisplayMember = "Str1";
            this.ccboSendOutput.ValueMember = "Str1";

            lstCntrctNmg.Add(new tblld { Str1 = "Odyseey" });
            lstCntrctNmg.Add(new tblld { Str1 = "Ft-Terminal" });
            lstCntrctNmg.Add(new tblld { Str1 = "Ft-BO Code" });
            lstCntrctNmg.Add(new tblld { Str1 = "Nseit-Terminal" });
            lstCntrctNmg.Add(new tblld { Str1 = "NseIt" });
            lstCntrctNmg.Add(new tblld { Str1 = "Animon" });
            lstCntrctNmg.Add(new tblld { Str1 = "E-signer" });
            lstCntrctNmg.Add(new tblld { Str1 = "E-signer Terminal" });

            this.ccboContractNaming.DisplayMember = "Str1";
            this.ccboContractNaming.ValueMember = "Str1";
            this.ccboContractNaming.ItemsSource = lstCntrctNmg;
            // Index 6 selects "E-signer" as the default naming.
            this.ccboContractNaming.SelectedIndex = 6;

            lstPaperType.Add(new tblld { Str1 = "Normal Paper" });
            lstPaperType.Add(new tblld { Str1 = "Preprinted Paper" });
            this.ccboPaperType.DisplayMember = "Str1";
            this.ccboPaperType.ValueMember = "Str1";
            this.ccboPaperType.ItemsSource = lstPaperType;
            this.ccboPaperType.SelectedIndex = 0;

            // lstPaperType is reassigned to a new list instead of being cleared, so the list
            // already bound to ccboPaperType keeps its two entries. Clearing it would empty that
            // combo as well.
            lstPaperType = new List<tblld>();
            // The empty first entry, selected by index 0, makes delivery status start blank.
            lstPaperType.Add(new tblld { Str1 = "" });
            lstPaperType.Add(new tblld { Str1 = "Hand Delivery" });
            lstPaperType.Add(new tblld { Str1 = "Postal" });
            lstPaperType.Add(new tblld { Str1 = "Courier" });
            lstPaperType.Add(new tblld { Str1 = "BTD" });
            lstPaperType.Add(new tblld { Str1 = "Reception" });
            this.ccboDelStatus.DisplayMember = "Str1";
            this.ccboDelStatus.ValueMember = "Str1";
            this.ccboDelStatus.ItemsSource = lstPaperType;
            this.ccboDelStatus.SelectedIndex = 0;

            lstPaperType = new List<tblld>();
            // The same reassignment pattern again; ccboSegment defaults to index 0, "Entire
            // Segment".
            lstPaperType.Add(new tblld { Str1 = "Entire Segment" });
            lstPaperType.Add(new tblld { Str1 = "Cash Segment" });
            lstPaperType.Add(new tblld { Str1 = "Currency Segment" });
            lstPaperType.Add(new tblld { Str1 = "Commodity Segment" });

            this.ccboSegment.DisplayMember = "Str1";
            this.ccboSegment.ValueMember = "Str1";
            this.ccboSegment.ItemsSource = lstPaperType;
            this.ccboSegment.SelectedIndex = 0;

            // Only the labels depend on OptionType. The Str2 codes "1" to "7" stand for the same
            // positions in both branches, so code reading the value sees the same codes either
            // way.
            if (OptionType == "FamilyWise363")
            {
                lstOrderBy.Add(new tblld { Str1 = "Family Code", Str2 = "1" });
                lstOrderBy.Add(new tblld { Str1 = "Family Name", Str2 = "2" });
                lstOrderBy.Add(new tblld { Str1 = "Branch Code + Family Code", Str2 = "3" });
                lstOrderBy.Add(new tblld { Str1 = "Branch Code + Family Name", Str2 = "4" });
                lstOrderBy.Add(new tblld { Str1 = "Branch name + Family Code", Str2 = "5" });
                lstOrderBy.Add(new tblld { Str1 = "Branch name + Family Name", Str2 = "6" });
                lstOrderBy.Add(new tblld { Str1 = "Pincode", Str2 = "7" });
            }
            else
            {
                lstOrderBy.Add(new tblld { Str1 = "Client Code", Str2 = "1" });
                lstOrderBy.Add(new tblld { Str1 = "Client name", Str2 = "2" });
                lstOrderBy.Add(new tblld { Str1 = "Branch Code + Client Code", Str2 = "3" });
                lstOrderBy.Add(new tblld { Str1 = "Branch Code + Client name", Str2 = "4" });
                lstOrderBy.Add(new tblld { Str1 = "Branch name + Client code", Str2 = "5" });
                lstOrderBy.Add(new tblld { Str1 = "Branch name + Client name", Str2 = "6" });
                lstOrderBy.Add(new tblld { Str1 = "Pincode", Str2 = "7" });
            }

            this.cboOrdrBy.DisplayMember = "Str1";
            // Str2 is the value member, so the default index 1 yields the value "2" (Family Name
            // or Client name).
            this.cboOrdrBy.ValueMember = "Str2";
            this.cboOrdrBy.ItemsSource = lstOrderBy;
            this.cboOrdrBy.SelectedIndex = 1;

            // ParseExact requires sysDate to match dd/MM/yyyy exactly, with day and month as two
            // digits each. It throws FormatException otherwise and ArgumentNullException on null.
            // .Date drops any time part.
            dtpTranDate.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
            IsReadOnlyControls(true, "Printing");

            this.ccboSendOutput.SelectedIndex = 2;
            // BeginInvoke queues the focus call on the dispatcher, so it runs after the
            // constructor returns and the control is in place, not while it is still being built.
            this.Dispatcher.BeginInvoke(() =>
            {
               this.ccboSendOutput.Focus();
            });

            // The sample-file button is shown only for ContractNo2111, which matches the
            // SampleFileFunc wiring in ButtonNavigation.
            if (this.OptionType == "ContractNo2111")
            {
                this.navPrintOk.ShowSampleFile = true;
            }
            ButtonNavigation();

            if (this.app.lcLicVal == "CSL-000001" || app.lcLicVal == "brMainReport501")
            {
                this.chkMergedContract.IsChecked = true;
            }

            this.chkMergedContract.IsChecked = true;
            chkEnableclearcorp.IsChecked = true;
             // Single quotes in the firm number are doubled for the SQL literal, so A'B becomes
             // A''B, and a null firm number becomes an empty string inside the quotes.
             getCommodity("and tblFirmoper.cfirmnumber = '" + (CurrentCompany.Firmnumber ?? "").Replace("'", "''") + "'");
        }

        /// <summary>
        /// Stays 0 until a commodity lookup completes successfully.
        /// </summary>
        int lnCommodity = 0;
        public void getCommodity(string tcMainString)
        {
            IsLoading = true;

            // Each call creates a new client and attaches the completion handler to it. IsLoading
            // stays true until that handler takes its success branch.
            mUtility = ServiceFactory.CreateUtilityServiceClient();
            mUtility.GetCommodityAsync(tcMainString);
            mUtility.GetCommodityCompleted += new EventHandler<UtilityServiceProxy.GetCommodityCompletedEventArgs>(mUtility_GetCommodityCompleted);
        }
        private void mUtility_GetCommodityCompleted(object sender, UtilityServiceProxy.GetCommodityCompletedEventArgs e)
        {
            // The handler detaches itself, so one subscription is consumed by one completion.
            mUtility.GetCommodityCompleted -= new EventHandler<UtilityServiceProxy.GetCommodityCompletedEventArgs>(mUtility_GetCommodityCompleted);
            // lnCommodity and IsLoading change only when DeCompressor.ErrorHandle returns true;
            // otherwise lnCommodity keeps its previous value and IsLoading stays true.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                IsLoading = false;
                lnCommodity = Convert.ToInt32(e.Result);
            }
        }

        private int _RptTabCntr = 0;
        #region Button Part



        private void ButtonNavigation()
        {
            this.navPrintOk.ShowWhatsApp = true;
            // Every navigator callback returns true after doing its work. Ok and WhatsApp both run
            // BasicButtons_OkClick, so WhatsAppCall must be set before that call for it to see
            // which button was pressed.
            this.navPrintOk.OkFunc = () =>
            {
                WhatsAppCall = false;
                this.BasicButtons_OkClick();
                return true;
            };

            this.navPrintOk.WhatsAppFunc = () =>
            {
                WhatsAppCall = true;
                this.BasicButtons_OkClick();
                return true;
            };

            this.navPrintOk.ImportFunc = () =>
            {
                this.Import();
                return true;
            };
            this.navPrintOk.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            this.navPrintOk.SaveFunc = () =>
            {
                SaveClick();
                return true;
            };

            if (OptionType == "ContractNo2111")
            {
                // Attached only for ContractNo2111; for other option types SampleFileFunc is left
                // unassigned.
                this.navPrintOk.SampleFileFunc = CommandSampleFile;
            }
        }

        /// <summary>
        /// Written by the Ok and WhatsApp callbacks just before BasicButtons_OkClick and not reset
        /// afterwards, so it keeps the last button's value.
        /// </summary>
        bool WhatsAppCall = false;

        /// <summary>
        /// Sends at most two asynchronous requests. For ContractNo2111 it first records an
        /// option-history entry (option 2111), then asks for the sample files; neither call is
        /// awaited.
        /// </summary>
        private bool CommandSampleFile()
        {
            if (this.OptionType == "ContractNo2111")
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                _AddonProxy.OptionHistoryAsync("Main Reports", "Contract Details - Contract Note - Import Click", 2111);
            }
            // The module name depends on the public OptionName field, not OptionType. OptionName
            // starts empty, so "ContractNote" is used only if a caller has set OptionName to
            // "ContractNo2111"; otherwise an empty module name is sent.
            string ModuleName = OptionName == "ContractNo2111" ? "ContractNote" : "";
            string FileType = "Csv File";

            // A fresh client replaces the one used for the history call. Passing this as the user
            // state lets the completion handler identify which screen made the request.
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.getSampleFilesAsync(ModuleName, FileType, this);
            return true;
        }

        #endregion      

        /// <summary>
        /// Starts empty for each screen instance.
        /// </summary>
        private List<string> lstSegment = new List<string>();
    }
}
