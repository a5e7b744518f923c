/*
 * Runs a filter-and-report screen in one of two modes: SMS log rows by default, or an email log
 * register in a second grid when built with the option "brclistats2683". Filter values live in a
 * modSMSDetailReportparam held as LayoutRoot's DataContext. The lookups and their "entire" check
 * boxes write selections and 0/1 flags into it, and every service request sends that object.
 * Startup fetches the master lists in one asynchronous call whose callback fills the lookups.
 * Refresh and the print dialog's OK validate first, then call a service whose handler unsubscribes
 * itself, clears IsLoading and binds, prints or builds a report.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Linq;

using System.Windows;
using System.Windows.Data;
using System.Windows.Input;
using AppControls;
using Model;
using TalteTra;
using DevExpress.Xpf.Grid;

#endregion Using Directives

namespace FenraTo.MainReport
{
    public partial class SMSDetailReport : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Variable Declaration
        // Output codes PrintFactory.PrintData takes: 1 prints, 2 saves the file, 4 shows the DOS preview.
        private static class PrintMode { internal const int Print = 1, File = 2, DosPrint = 4; }
        /// <summary>
        /// References to the "entire" check boxes, captured from each box's Loaded event rather
        /// than by name, so Dispose can later detach their EditValueChanged handlers.
        /// </summary>
        private DevExpress.Xpf.Editors.CheckEdit chkentirebranch, chkEntireClients, chkentiremsg, chkentireZone, chkentireRegion, chkentireFirm;
        /// <summary>
        /// Dispose sets OkClickEvent to null along with the other screen state.
        /// </summary>
        public event EventHandler UDSClickEvent,OkClickEvent;
        /// <summary>
        /// Main reports client, replaced by a new instance for the master-list fetch, the
        /// client-list fetch and the DOS SMS print. Only the most recent instance is kept, unhooked
        /// and aborted in Dispose.
        /// </summary>
        private MainReportProxy.MainReportsServiceClient _Proxy = null;
        /// <summary>
        /// Separate main reports client used only for the SMS grid query, so that request does not
        /// share an instance with the master-list or client-list calls.
        /// </summary>
        private MainReportProxy.MainReportsServiceClient _ProxyDetails = null;
        /// <summary>
        /// Report data client, created only when the print dialog returns output index 2, for
        /// either the SMS report or the email report.
        /// </summary>
        private ReportDataProxy.MyServiceClient _ProxyReport = null;
        /// <summary>
        /// MIS reports client, used in email-register mode both for the grid query and for the
        /// DOS-style print of the email log.
        /// </summary>
        private MISReportProxy.MISReportsServiceClient _MISProxy = null;
        /// <summary>
        /// Client used only to send OptionHistoryAsync entries on Excel and Print clicks; no
        /// completion handler is attached, so its result is never read here.
        /// </summary>
        private AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// The modal window hosting the print options control; it is set while the dialog is built
        /// and shown, and the Closed handler sets it back to null.
        /// </summary>
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Print settings replaced by the sender of the print dialog's OK event; the DOS completion
        /// handlers read its OutputIndex later to choose how PrintFactory outputs the zip.
        /// </summary>
        private PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Master lists unpacked from the single branch-code call, one per container section; the
        /// lookups are bound to ToList copies, so clearing these in Dispose leaves the lookups' own
        /// lists intact.
        /// </summary>
        private List<GetBranchMaster> _Branchcode;
        private List<GetZonalMaster> _listZone = null;
        private List<GetRegionMaster> _listRegion = null;
        private List<GetFirmMaster> _listFirm = null;
        private List<modMSgFill> _MsgGrid;
        private List<modSMSDetailReport> _listSMSDetails;
        /// <summary>
        /// Starts as an empty list so the first unchecking of "entire clients" sees Count 0 and
        /// fetches the clients. If the service returns no clients the list stays empty and the next
        /// uncheck fetches again.
        /// </summary>
        private List<getClientlisttable> _listClient = new List<getClientlisttable>();
        BillPrintOption usrBillPrintOption = null;
        /// <summary>
        /// Scratch string for building the comma-separated message code list before it is trimmed
        /// and stored in cMSgCode.
        /// </summary>
        string msgcode = string.Empty;
        /// <summary>
        /// Rows returned by the SMS detail query and set as gridSMSDetails' ItemsSource.
        /// </summary>
        private List<modSMSDetailReport> _modSMSDetailReport = new List<modSMSDetailReport>();
        /// <summary>
        /// Decompressed service containers: mContainer holds five sections from the branch-code
        /// call, mContainer2 holds the client list in section 0.
        /// </summary>
        List<ListContainer> mContainer = null, mContainer2 = null;
        private List<modgetEmailLog> _modgetEmailLog = new List<modgetEmailLog>();
        /// <summary>
        /// Mode switch set by the second constructor. The value "brclistats2683" selects
        /// email-register mode in the constructor, column generation, Refresh, Excel, Print, the OK
        /// handler, GetTitle and Dispose; an empty string means SMS mode.
        /// </summary>
        private string lcoption = string.Empty;
        /// <summary>
        /// Column builder for gcEmailLog, created in GridColumnGenerator; Dispose clears its grid's
        /// ItemsSource and DataContext.
        /// </summary>
        private SearchBox grdColumnGenerator = null;
        #endregion Variable Declaration
        #region Constructor
        /// <summary>
        /// SMS-mode constructor: shows the SMS grid, defaults both dates to now, wires the toolbar
        /// and shortcut list, then starts the master-list fetch.
        /// </summary>
        public SMSDetailReport()
        {
            InitializeComponent();
            // The parameter object must be in place before any lookup or check box handler runs,
            // because those handlers dereference it without a null check. Both dates default to
            // DateTime.Now, so a first Refresh covers a single day.
            this.vmodSMSDetailReportparam = new modSMSDetailReportparam()
            {
                FromDate = DateTime.Now,
                ToDate = DateTime.Now
                
            };
            _CurrActionControl = btnbasic;
            // In SMS mode the email log grid is collapsed; the second constructor does the
            // reverse.
            gcEmailLog.Visibility = Visibility.Collapsed;
            CrudNavigation();
            ShortCutBind();
            // Started last so the form is fully wired when the asynchronous callback fills the
            // lookups.
            getBranchCode();
        }
        /// <summary>
        /// Mode-selecting constructor. Only "brclistats2683" gets any setup; with any other string
        /// only InitializeComponent runs and the option is stored.
        /// </summary>
        public SMSDetailReport(string tcoption)
        {
            InitializeComponent();
            lcoption = tcoption;
            _CurrActionControl = btnbasic;
            if (lcoption == "brclistats2683")
            {
                // The message filter does not apply to the email register, so its group is
                // collapsed and the date group is shown with Start/End labels.
                lygEntireMsg.Visibility = Visibility.Collapsed;
                lygdate.Visibility = Visibility.Visible;
                this.vmodSMSDetailReportparam = new modSMSDetailReportparam()
                {
                    FromDate = DateTime.Now,
                    ToDate = DateTime.Now

                };
                lygEntireMsg.Visibility = Visibility.Collapsed;
                lyfrom.Label = "Start Date";
                lyto.Label = "End Date";
                // Refresh, Excel export and Print buttons are switched on explicitly in this mode.
                btnbasic.ShowRefresh = true;
                btnbasic.ShowExportToExcel = true;
                btnbasic.ShowPrint = true;
                CrudNavigation();
                ShortCutBind();
                // Swaps the visible grid: the email log grid replaces the SMS grid, and its
                // columns are built next from the pipe-delimited definitions in
                // GridColumnGenerator.
                gridSMSDetails.Visibility = Visibility.Collapsed;
                gcEmailLog.Visibility = Visibility.Visible;
                // Must follow the assignment of lcoption, because GridColumnGenerator does nothing
                // unless the option is "brclistats2683".
                GridColumnGenerator();
                getBranchCode();
            }
        }
              
        #endregion Constructor
        #region Properties
        /// <summary>
        /// Filter model shared by the whole screen; reading it returns null when LayoutRoot's
        /// DataContext is unset or of another type, and Dispose sets it to null.
        /// </summary>
        private modSMSDetailReportparam vmodSMSDetailReportparam
        {
            get { return LayoutRoot.DataContext as modSMSDetailReportparam; }
            set { LayoutRoot.DataContext = value; }
        }

        #endregion Properties       
        #region Methods
        #region Check All 
        /// <summary>
        /// Rebuilds the branch lookup's text from the ticked rows: the BRANCHCODE of every item
        /// with NSelect true, comma-joined. With branches A, B, C and A and C ticked the text
        /// becomes "A,C"; ErrorPopupFunction and the Excel header both read this text.
        /// </summary>
        private void leBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (leBranch.ItemsSource == null) return;                                      
                var check = leBranch.ItemsSource as List<GetBranchMaster>;                
                string strSelected = string.Join(",", check.Where(x => x.NSelect == true).Select(y => y.BRANCHCODE));
                leBranch.Text = strSelected;                                    
        }       

        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                MyLookUp look = new MyLookUp();
                if (look.IsPopupOpen) look.ClosePopup(); else look.ShowPopup();
            }
        }
        /// <summary>
        /// Captures the branch check box, attaches its value handler, then detaches this Loaded
        /// handler so a later Loaded cannot attach the value handler a second time. The other
        /// "entire" boxes follow the same pattern.
        /// </summary>
        private void chkEntireBrch_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirebranch = sender as DevExpress.Xpf.Editors.CheckEdit;
            chkentirebranch.EditValueChanged += chkentirebranch_EditValueChanged;
            chkentirebranch.Loaded -= chkEntireBrch_Loaded;
        }

        /// <summary>
        /// Unchecked sets nEntireBranch to 0 and enables and focuses the lookup so a branch can be
        /// picked; checked sets it to 1 and disables the lookup. ErrorPopupFunction only requires
        /// branch text when the flag is 0.
        /// </summary>
        private void chkentirebranch_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                leBranch.IsEnabled = true;
                leBranch.Focus();
                vmodSMSDetailReportparam.nEntireBranch = 0;
            }
            else
            {
                vmodSMSDetailReportparam.nEntireBranch = 1;
                leBranch.IsEnabled = false;
            }
        }

        /// <summary>
        /// Same capture-and-detach pattern as the branch box, for the clients check box.
        /// </summary>
        private void chkEntrClints_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireClients = sender as DevExpress.Xpf.Editors.CheckEdit;
            chkEntireClients.EditValueChanged += chkEntireClients_EditValueChanged;
            chkEntireClients.Loaded -= chkEntrClints_Loaded;
        }

        /// <summary>
        /// Like the branch box, but unchecking also loads the client list on demand. The fetch runs
        /// only while _listClient is non-null and empty, so a loaded list is not requested again.
        /// </summary>
        private void chkEntireClients_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                leClient.IsEnabled = true;
                leClient.Focus();
                vmodSMSDetailReportparam.nEntireClient = 0;
                if ( _listClient != null && _listClient.Count <= 0)
                {
                    IsLoading = true;
                    // A new client instance replaces _Proxy; the completion handler detaches
                    // itself from _Proxy when the result arrives.
                    _Proxy = ServiceFactory.CreateMainReportsClient();
                    _Proxy.getclientlistMainReportCompleted += new EventHandler<MainReportProxy.getclientlistMainReportCompletedEventArgs>(_Proxy_getclientlistMainReportCompleted);
                    _Proxy.getclientlistMainReportAsync(null);
                }
            }
            else
            {
                vmodSMSDetailReportparam.nEntireClient = 1;
                leClient.IsEnabled = false;
            }
        }

        /// <summary>
        /// Same capture-and-detach pattern, for the messages check box.
        /// </summary>
        private void chkEntireMsgs_Loaded(object sender, RoutedEventArgs e)
        {
            chkentiremsg = sender as DevExpress.Xpf.Editors.CheckEdit;
            chkentiremsg.EditValueChanged += chkentiremsg_EditValueChanged;
            chkentiremsg.Loaded -= chkEntireMsgs_Loaded;
        }

        /// <summary>
        /// Unchecking also rebuilds cMSgCode from CountMSgCode. For ["S1","S4"] the loop gives
        /// "S1,S4," and TrimEnd yields "S1,S4"; an empty list gives an empty string. Checking only
        /// sets the flag, leaving the last cMSgCode value on the model.
        /// </summary>
        private void chkentiremsg_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                leMsg.IsEnabled = true;
                leMsg.Focus();
                msgcode = String.Empty;
                vmodSMSDetailReportparam.nEntireMsg = 0;
                for (int i = 0; i < vmodSMSDetailReportparam.CountMSgCode.Count; i++)
                    msgcode = msgcode + vmodSMSDetailReportparam.CountMSgCode[i] + ",";
                vmodSMSDetailReportparam.cMSgCode = msgcode.TrimEnd(',');
            }
            else
            {

                vmodSMSDetailReportparam.nEntireMsg = 1;
                leMsg.IsEnabled = false;
            }
        }

        private void leClient_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                MyLookUp look = new MyLookUp();
                if (look.IsPopupOpen) look.ClosePopup(); else look.ShowPopup();
            }
        }

        /// <summary>
        /// Writes the comma-joined OOWNCODE of every ticked client row into the lookup text, which
        /// ErrorPopupFunction tests when nEntireClient is 0.
        /// </summary>
        private void leClient_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (leClient.ItemsSource == null) return;

            var check = leClient.ItemsSource as List<getClientlisttable>;
            string strSelected = string.Join(",", check.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
            leClient.Text = strSelected;
        }

        /// <summary>
        /// Same capture-and-detach pattern, for the zone check box.
        /// </summary>
        private void chkEntireZone_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireZone = sender as DevExpress.Xpf.Editors.CheckEdit;
            chkentireZone.EditValueChanged += chkentireZone_EditValueChanged;
            chkentireZone.Loaded -= chkEntireZone_Loaded;
        }

        /// <summary>
        /// Flag 0 enables the zone lookup; flag 1 disables it. Validation also accepts a blank zone
        /// when cZone already holds a value.
        /// </summary>
        private void chkentireZone_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                leZone.IsEnabled = true;
                leZone.Focus();
                vmodSMSDetailReportparam.nEntirezone = 0;
            }
            else
            {
                vmodSMSDetailReportparam.nEntirezone = 1;
                leZone.IsEnabled = false;
            }

        }

        /// <summary>
        /// Region counterpart of the zone handler: 0 enables and focuses the lookup, 1 disables it.
        /// </summary>
        private void chkentireRegion_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                leRegion.IsEnabled = true;
                leRegion.Focus();
                vmodSMSDetailReportparam.nEntireregion = 0;
            }
            else
            {
                leRegion.IsEnabled = false;
                vmodSMSDetailReportparam.nEntireregion = 1;
            }

        }
        private void chkEntireRegion_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireRegion = sender as DevExpress.Xpf.Editors.CheckEdit;
            chkentireRegion.EditValueChanged += chkentireRegion_EditValueChanged;
            chkentireRegion.Loaded -= chkEntireRegion_Loaded;
        }

        /// <summary>
        /// Same capture-and-detach pattern, for the firm check box.
        /// </summary>
        private void chkEntireFirm_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireFirm = sender as DevExpress.Xpf.Editors.CheckEdit;
            chkentireFirm.EditValueChanged += chkentireFirm_EditValueChanged;
            chkentireFirm.Loaded -= chkEntireFirm_Loaded;
        }
        /// <summary>
        /// Firm also rewrites cFirm. Unchecked, it resets to the current company's firm number
        /// alone. Checked, it becomes every CUSERFIRMCODE in the lookup, comma-joined: firms F1 and
        /// F2 give "F1,F2". If the lookup's source is not a List&lt;GetFirmMaster&gt;, cFirm
        /// becomes an empty string.
        /// </summary>
        private void chkentireFirm_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                vmodSMSDetailReportparam.cFirm = CurrentCompany.Firmnumber;
                vmodSMSDetailReportparam.nEntireFirm = 0;
                leFirm.IsEnabled = true;
                leFirm.Focus();

            }
            else
            {
                leFirm.IsEnabled = false;
                List<GetFirmMaster> a
                  = leFirm.ItemsSource as List<GetFirmMaster>;
                string strvalues
                  = a == null ? string.Empty : string.Join(",", a.Select(y => y.CUSERFIRMCODE));
                vmodSMSDetailReportparam.cFirm = strvalues;

                vmodSMSDetailReportparam.nEntireFirm = 1;
            }
        }
        private void leRegion_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                MyLookUp look = new MyLookUp();
                if (look.IsPopupOpen) look.ClosePopup(); else look.ShowPopup();
            }
        }

        /// <summary>
        /// Writes the comma-joined CROCODE of every ticked region row into the region lookup text.
        /// </summary>
        private void leRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (leRegion.ItemsSource == null) return;
            var check = leRegion.ItemsSource as List<GetRegionMaster>;
            string strSelected = string.Join(",", check.Where(x => x.NSelect == true).Select(y => y.CROCODE));
            leRegion.Text = strSelected;
        }

        /// <summary>
        /// Recomputes cMSgCode from CountMSgCode each time the message popup closes, using the same
        /// join-and-trim as unchecking "entire messages", so the model follows the latest
        /// selection.
        /// </summary>
        private void leMsg_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            msgcode = String.Empty;
            for (int i = 0; i < vmodSMSDetailReportparam.CountMSgCode.Count; i++)
                msgcode = msgcode + vmodSMSDetailReportparam.CountMSgCode[i] + ",";
            vmodSMSDetailReportparam.cMSgCode = msgcode.TrimEnd(',');
        }

        #endregion Check All

        /// <summary>
        /// Defines the email log grid's columns as six pipe-delimited strings read in parallel.
        /// Entry i of each string describes the same column, so a column is added by appending one
        /// entry to all six in the same position. For example, the first entry of each gives Mailer
        /// Date, field dMailerdate, width 80, type D.
        /// </summary>
        private void GridColumnGenerator()
        {
            
            try
            {
                if (lcoption == "brclistats2683")
                {
                    gcEmailLog.ShowLoadingPanel = true;
                    grdColumnGenerator = new SearchBox();
                    // 46 entries in each string; the two date fields carry type D and every other
                    // field carries C.
                    string ColumnHeader = "Mailer Date|Client Code|Client Name|Report Code|Report Name|Sender|Transaction Date|File Name|Category|TermCode|BrCode|Family|SubCode|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|SubFamily Name|Dealer Name|TeamLeader Name|Introducer Name|Relationship Name|National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name|Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster HeadCode|Cluster HeadName|Team ManagerCode|Team ManagerName|Email|Email CC|Email BCC";
                    string FieldName = "dMailerdate|cClientcode|cClientname|cReportcode|cReportname|cSender|dTransactiondate|cFilename|cCategory|cTermcode|cBrcode|cFamily|cSubcode|cSubFamily|cDealercode|cTeamleader|cIntroducercode|cRelationshipcode|cRegioncode|cRegionname|cZonalcode|cZonalname|cBranchname|cFamilyname|cSubFamilyname|cDealername|cTeamleadername|cIntroducername|cRelationshipname|cNationalheadcode|cNationalheadname|cRegionalheadcode|cRegionalheadname|cRegionalmanagercode|cRegionalmanagername|cAreamanagercode|cAreamanagername|cBranchmanagercode|cBranchmanagername|cClusterheadcode|cClusterheadname|cTeammanagercode|cTeammanagername|CEMAIL|CEMAILCC|CEMAILBCC";
                    string ColumnWidth = "80|70|180|80|180|100|80|115|110|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    string ColumnType = "D|C|C|C|C|C|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    string IfColumnHide = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N";
                    string IfSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    grdColumnGenerator.Generate(ColumnHeader, FieldName, IfColumnHide, ColumnWidth, ColumnType, IfSummary, gcEmailLog);
                    gcEmailLog.ShowLoadingPanel = false;
                }
            }
            catch (Exception ex)
            {
                // Any failure while generating columns is only written to the error log; the
                // screen stays open with whatever columns were created.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region CRUD Operations - Navigation
        /// <summary>
        /// Routes the toolbar's Refresh, Excel, Print and Info actions to this control's methods;
        /// each function returns true regardless of what the method did.
        /// </summary>
        private void CrudNavigation()
        {
            btnbasic.RefreshFunc = () => { BtnBasic_RefreshClick(); return true; };
            btnbasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            btnbasic.PrintFunc = () => { BtnBasic_PrintClick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
        }
        /// <summary>
        /// One request fetches the branch, message, zone, region and firm lists together; the
        /// "SMSLOG" argument is sent as is, and the callback unpacks container sections 0 to 4 in
        /// that order.
        /// </summary>
        private void getBranchCode()
        {
            IsLoading = true;
            _Proxy = ServiceFactory.CreateMainReportsClient();
            _Proxy.getBranchCodeCompleted += new EventHandler<MainReportProxy.getBranchCodeCompletedEventArgs>(_Proxy_getBranchCodeCompleted);
            _Proxy.getBranchCodeAsync("SMSLOG", null);
        }
        /// <summary>
        /// Sends the whole filter model to the SMS details service; the result is bound to
        /// gridSMSDetails in the completion handler, which also clears IsLoading.
        /// </summary>
        private void getSMSDetials()
        {
            IsLoading = true;
            _ProxyDetails = ServiceFactory.CreateMainReportsClient();
            _ProxyDetails.getSMSDetailsCompleted += new EventHandler<MainReportProxy.getSMSDetailsCompletedEventArgs>(_ProxyDetails_getSMSDetailsCompleted);
            _ProxyDetails.getSMSDetailsAsync(this.vmodSMSDetailReportparam, null);
        }
        /// <summary>
        /// In email-register mode the firm lookup text must be non-blank even after validation,
        /// whatever the "entire firm" flag says. Otherwise the filter model goes to the MIS email
        /// register service.
        /// </summary>
        private void getEmailregister()
        {
            if (lcoption == "brclistats2683" && string.IsNullOrWhiteSpace(leFirm.Text))
            {
                MessageHelper.Show("Select Atleast One Firm");
            }
            else
            {
                IsLoading = true;
                _MISProxy = ServiceFactory.CreateMISReportsClient();
                _MISProxy.getEmailregisterCompleted += new EventHandler<MISReportProxy.getEmailregisterCompletedEventArgs>(_MISProxy_getEmailregisterCompleted);
                _MISProxy.getEmailregisterAsync(this.vmodSMSDetailReportparam, null);
            }
        }
        /// <summary>
        /// Sets the base control's ShowShortcutKeyInfo flag so the panel filled by ShortCutBind is
        /// displayed.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;

        }

        /// <summary>
        /// Builds the rows of the shortcut help panel: each tbllds carries an action name, its key
        /// combination and a description, handed to ShortcutKeyInfo.FillGrid.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> shortcut = new List<tbllds>();
            shortcut.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            shortcut.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            shortcut.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            shortcut.Add(new tbllds() { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            shortcut.Add(new tbllds() { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            shortcut.Add(new tbllds() { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(shortcut);
        }

        #endregion CRUD Operations - Navigation

        /// <summary>
        /// Function to check Error Popup for Fromdate and Todate
        /// </summary>
        private bool ErrorPopupFunction()
        {
            // Checks run in a fixed order and stop at the first failure, which shows a message and
            // focuses the offending control. For example, a start of the 10th and an end of the
            // 9th fails here before any lookup is examined.
            if (dtToDate.DateTime < dtFromDate.DateTime)
            {
                MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtToDate);
                return false;
            }
            else
                if (dtFromDate.DateTime > dtToDate.DateTime)
                {
                    MessageHelper.Show("From Date cannot be greater than Start Date", "End Date Problem", dtFromDate);
                    return false;
                }
            // A blank zone lookup is accepted when "entire zone" is set or when the model already
            // carries a cZone value.
            if (string.IsNullOrWhiteSpace(leZone.Text) && vmodSMSDetailReportparam.nEntirezone == 0 && string.IsNullOrWhiteSpace(vmodSMSDetailReportparam.cZone))
            {
                MessageHelper.Show("Please Select Zone", "Zone Selection", leZone);
                return false;
            }

            // Region, branch, message, client and firm each fail only when the lookup text is
            // blank and its matching nEntire flag is 0.
            if (string.IsNullOrWhiteSpace(leRegion.Text) && vmodSMSDetailReportparam.nEntireregion == 0)
            {
                MessageHelper.Show("Please Select Region", "Region Selection", leRegion);
                return false;
            }
            if (string.IsNullOrWhiteSpace(leBranch.Text) && vmodSMSDetailReportparam.nEntireBranch == 0)
            {
                MessageHelper.Show("Please Select Branch", "Branch Selection", leBranch);
                return false;
            }

            if (string.IsNullOrWhiteSpace(leMsg.Text) && vmodSMSDetailReportparam.nEntireMsg == 0)
            {
                MessageHelper.Show("Please Select Message", "Message Selection", leMsg);
                return false;
            }

            if (string.IsNullOrWhiteSpace(leClient.Text) && vmodSMSDetailReportparam.nEntireClient == 0)
            {
                MessageHelper.Show("Please Select Client", "Client Selection", leClient);
                return false;
            }
            if (string.IsNullOrWhiteSpace(leFirm.Text) && vmodSMSDetailReportparam.nEntireFirm == 0)
            {
                MessageHelper.Show("Please Select Firm", "Firm Selection", leFirm);
                return false;
            }

            return true;
        }

        #region CRUD Operations - Performing Function
        /// <summary>
        /// Validates the filters, then queries the email register in email mode or the SMS details
        /// otherwise.
        /// </summary>
        private void BtnBasic_RefreshClick()
        {
            if (ErrorPopupFunction())
            {
                if (lcoption == "brclistats2683")
                    getEmailregister();
                else
                    getSMSDetials();
            }
        }
        /// <summary>
        /// An option-history entry for the SMS log Excel click is sent before anything else, in
        /// either mode.
        /// </summary>
        private void BtnBasic_ExcelClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Main Report", "Main Report-SMS Log Register-Excel Click", 1644);
            // The SMS grid is exported whenever it has a source. Otherwise, in email mode, the
            // email grid is tried, and a second history entry is sent for it.
            if (gridSMSDetails.ItemsSource != null)
            {
                this.Cursor = Cursors.Wait;
                var ExportObj = gridSMSDetails;
                // The header is pipe-separated. The branch part reads "All Branches" when
                // nEntireBranch is 1, otherwise the branch lookup text, e.g. "A,C".
                string Header = "SMS Send Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Branch Code :" + (Convert.ToInt16(vmodSMSDetailReportparam.nEntireBranch) == 1 ? "All Branches" : leBranch.Text) + "|From Date :" + dtFromDate.DisplayText + " To:" + dtToDate.DisplayText;
                string cBoldString = "CCLIENTCODE|CCLIENTNAME|CMESSAGEDESC";
                string cBackgndColor = "Cyan|Yellow|Peach";
                // ExportDataGrid returns the saved file name; the name is shown only when it is
                // non-blank, and the wait cursor is restored afterwards.
                string fileName = ExportToExcel.ExportDataGrid(ExportObj, "SMSLogRegister", "SMSLogRegister", Header, CurrentCompany.Telnofen, cBoldString, cBackgndColor, AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(fileName))
                    MessageHelper.Show(fileName, "Excel");
                this.Cursor = Cursors.Arrow;
            }else if (lcoption == "brclistats2683")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Report", "MIS Report- Email Log Register-Excel Click", 2683);
                if (gcEmailLog.ItemsSource != null)
                {
                    this.Cursor = Cursors.Wait;
                    var ExportObj = gcEmailLog;
                    string Header = "Email Log Register for the Financial Year : " + CurrentCompany.FinancialYear + "|Branch Code :" + (Convert.ToInt16(vmodSMSDetailReportparam.nEntireBranch) == 1 ? "All Branches" : leBranch.Text) + "|From Date :" + dtFromDate.DisplayText + " To:" + dtToDate.DisplayText;
                    string cBoldString = "CCLIENTCODE|CCLIENTNAME|CMESSAGEDESC";
                    string cBackgndColor = "Cyan|Yellow|Peach";
                    string fileName = ExportToExcel.ExportDataGrid(ExportObj, "EmailLogRegister", "EmailLogRegister", Header, CurrentCompany.Telnofen, cBoldString, cBackgndColor, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(fileName))
                        MessageHelper.Show(fileName, "Excel");
                    this.Cursor = Cursors.Arrow;
                }
            }
            else
            {
                // Shown when the SMS grid has no source outside email mode; in email mode an empty
                // email grid ends the method without a message.
                MessageHelper.Show("No Record to Export", "No Record Found");
            }
        }
        /// <summary>
        /// Opens the print options dialog modally. The two branches differ only in the history
        /// entry sent and the default file name: "EmailLogRegister" in email mode, "SMSDETAIL"
        /// otherwise.
        /// </summary>
        private void BtnBasic_PrintClick()
        {
            if (lcoption == "brclistats2683")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Report", "MIS Report-Email Log Register-Print Click", 2683);
                usrBillPrintOption = new BillPrintOption(" ");
                // Replaces the output combo's items when the control loads, taking the
                // PrintOutputSC entries from its ComboFill resource minus ExportToPDF and Email.
                usrBillPrintOption.Loaded += (Src, ex) =>
                {
                    usrBillPrintOption.ccboOutput.ItemsSource = (usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
                };
                // Only the number-of-copies group stays visible; the client, company, sub-client,
                // brokerage and report-output groups are collapsed.
                this.usrBillPrintOption.lytNoofCopies.Visibility = System.Windows.Visibility.Visible;
                this.usrBillPrintOption.lytGrpClient.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytItemEntAcc.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytitmBrokageA.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytitmBrokageB.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytGrpSubClient.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytGrpReportOutput.Visibility = System.Windows.Visibility.Collapsed;


                this.usrBillPrintOption.ctxtFilename.Text = "EmailLogRegister";
                // The OK handler closes this dialog and starts the print request.
                usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);
                this.usrBillPrintOption.ccboOutput.Focus();
                dxWindow = new BaseDXWindow()
                {
                    _CurrActionControl = usrBillPrintOption.navPrintOk,
                    Top = 0,
                    Left = 0,
                    KeepPosition = false,
                    AnimationType = WindowAnimationType.ZoomFromTop,
                    Title = this.Title,
                    Content = usrBillPrintOption
                };
                // ShowDialog blocks until the window closes; the Closed handler then sets dxWindow
                // to null.
                dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
                dxWindow.ShowDialog();
            }
            else
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Report", "Main Report-SMS Log Register-Print Click", 1644);
                // SMS-mode copy of the dialog set-up above, using the Main Report history entry.
                usrBillPrintOption = new BillPrintOption(" ");
                usrBillPrintOption.Loaded += (Src, ex) =>
                {
                    usrBillPrintOption.ccboOutput.ItemsSource = (usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
                };
                this.usrBillPrintOption.lytNoofCopies.Visibility = System.Windows.Visibility.Visible;
                this.usrBillPrintOption.lytGrpClient.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytItemEntAcc.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytitmBrokageA.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytitmBrokageB.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytGrpSubClient.Visibility = System.Windows.Visibility.Collapsed;
                this.usrBillPrintOption.lytGrpReportOutput.Visibility = System.Windows.Visibility.Collapsed;

                this.usrBillPrintOption.ctxtFilename.Text = "SMSDETAIL";
                usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);
                this.usrBillPrintOption.ccboOutput.Focus();
                dxWindow = new BaseDXWindow()
                {
                    _CurrActionControl = usrBillPrintOption.navPrintOk,
                    Top = 0,
                    Left = 0,
                    KeepPosition = false,
                    AnimationType = WindowAnimationType.ZoomFromTop,
                    Title = this.Title,
                    Content = usrBillPrintOption
                };
                dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
                dxWindow.ShowDialog();
            }
        }


        /// <summary>
        /// Receives the chosen settings as the sender, closes the dialog and drops the option
        /// control. It copies OutputIndex and the file name onto the filter model, validates, then
        /// picks a service. Output index 2 builds a formatted report; every other index requests a
        /// zipped DOS-style output for PrintFactory.
        /// </summary>
        void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            dxWindow.Content = null;
            dxWindow.Close();
            usrBillPrintOption = null;
            // Maps OutputIndex to a display name through the PrintOutputSC values, falling back to
            // an empty string when none matches.
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == (int)PrintOutputSC.Printer ? "Printer" : _PrintOptionsSC.OutputIndex == (int)PrintOutputSC.File ? "File" : _PrintOptionsSC.OutputIndex == (int)PrintOutputSC.WindowPreview ? "Window Preview" : _PrintOptionsSC.OutputIndex == (int)PrintOutputSC.DosPreview ? "Dos Preview" : "";
            this.vmodSMSDetailReportparam.OptOption = _PrintOptionsSC.OutputIndex;
            this.vmodSMSDetailReportparam.cFileName = _PrintOptionsSC.cFileName;

            // Validation runs after the dialog has closed, so a failed check shows its message and
            // the user must open Print again.
            if (ErrorPopupFunction())
            {
                if (this._PrintOptionsSC.PrintOption != null)
                {
                    IsLoading = true;
                    if (lcoption == "brclistats2683")
                    {
                        // Email mode: any index but 2 goes to the MIS DOS email log call, and
                        // index 2 to the report data email report.
                        if (this._PrintOptionsSC.OutputIndex != 2)
                        {
                            this._MISProxy = FenraTo.ServiceFactory.CreateMISReportsClient();
                            this._MISProxy.dosEmailLogRegCompleted += new EventHandler<MISReportProxy.dosEmailLogRegCompletedEventArgs>(_MISProxy_dosEmailLogRegCompleted);
                            this._MISProxy.dosEmailLogRegAsync(this.vmodSMSDetailReportparam);
                        }
                        else if (this._PrintOptionsSC.OutputIndex == 2)
                        {
                            this._ProxyReport = ServiceFactory.CreateMyReportsClient();
                            this._ProxyReport.getEmailReportCompleted += new EventHandler<ReportDataProxy.getEmailReportCompletedEventArgs>(_ProxyReport_getEmailReportCompleted);
                            this._ProxyReport.getEmailReportAsync(this.vmodSMSDetailReportparam);
                        }
                    }
                    else
                    {
                        // SMS mode: any index but 2 goes to the main reports DOS SMS call, and
                        // index 2 to the report data SMS report.
                        if (this._PrintOptionsSC.OutputIndex != 2)
                        {

                            this._Proxy = FenraTo.ServiceFactory.CreateMainReportsClient();
                            this._Proxy.DosSMSDetailsCompleted += new EventHandler<MainReportProxy.DosSMSDetailsCompletedEventArgs>(_Proxy_DosSMSDetailsCompleted);
                            this._Proxy.DosSMSDetailsAsync(this.vmodSMSDetailReportparam);
                        }
                        else if (this._PrintOptionsSC.OutputIndex == 2)
                        {
                            this._ProxyReport = ServiceFactory.CreateMyReportsClient();
                            this._ProxyReport.SMSDetailsReportCompleted += new EventHandler<ReportDataProxy.SMSDetailsReportCompletedEventArgs>(_ProxyReport_SMSDetailsReportCompleted);
                            this._ProxyReport.SMSDetailsReportAsync(this.vmodSMSDetailReportparam);
                        }
                        else
                        {
                            MessageHelper.Show("Output Type not Selected");

                        }
                    }
                }
            }
        }
        /// <summary>
        /// Sets dxWindow to null when the dialog closes by any route, so Dispose does not act on a
        /// closed window.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }
        #endregion CRUD Operations - Performing Function

        #endregion Methods

        #region Service Call back
        /// <summary>
        /// Detaches itself first, so each on-demand fetch leaves no handler behind. Container
        /// section 0 holds the clients. An empty list shows a message and leaves the lookup
        /// unfilled, so a later uncheck fetches again.
        /// </summary>
        void _Proxy_getclientlistMainReportCompleted(object sender, MainReportProxy.getclientlistMainReportCompletedEventArgs e)
        {
            IsLoading = false;
            _Proxy.getclientlistMainReportCompleted -= new EventHandler<MainReportProxy.getclientlistMainReportCompletedEventArgs>(_Proxy_getclientlistMainReportCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mContainer2))
                {
                    _listClient = DeCompressor.Execute<List<getClientlisttable>>(mContainer2[0].ListItem);
                    if (_listClient.Count == 0)
                    {
                        MessageHelper.Show("No Client Exist in Client Master", "No Client");return;
                    }
                    // The lookup receives a new List holding the same client objects. Its text
                    // starts at the first client's code, then SelectAllItems ticks every row.
                    leClient.ItemsSource = _listClient.ToList();
                    leClient.Text = _listClient.FirstOrDefault().OOWNCODE;
                    leClient.SelectAllItems();                    
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                // On an exception the lookup loses its source, while _listClient keeps whatever
                // was assigned before the failure.
                leClient.ItemsSource = null;
            }

        }
        void _ProxyDetails_getSMSDetailsCompleted(object sender, MainReportProxy.getSMSDetailsCompletedEventArgs e)
        {
            // The grid is emptied before the result is checked, so a failed call leaves no stale
            // rows from an earlier refresh.
            gridSMSDetails.ItemsSource = null;
            try
            {
                IsLoading = false;
                _ProxyDetails.getSMSDetailsCompleted -= new EventHandler<MainReportProxy.getSMSDetailsCompletedEventArgs>(_ProxyDetails_getSMSDetailsCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out _modSMSDetailReport))
                    gridSMSDetails.ItemsSource = _modSMSDetailReport;
             
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                gridSMSDetails.ItemsSource = null;
            }
        }

        /// <summary>
        /// Unpacks the five master lists and fills the lookups in order: branch, message, zone,
        /// region, firm.
        /// </summary>
        void _Proxy_getBranchCodeCompleted(object sender, MainReportProxy.getBranchCodeCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _Proxy.getBranchCodeCompleted -= new EventHandler<MainReportProxy.getBranchCodeCompletedEventArgs>(_Proxy_getBranchCodeCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[0].ListItem);
                    _MsgGrid = DeCompressor.Execute<List<modMSgFill>>(mContainer[1].ListItem);
                    _listZone = DeCompressor.Execute<List<GetZonalMaster>>(mContainer[2].ListItem);
                    _listRegion = DeCompressor.Execute<List<GetRegionMaster>>(mContainer[3].ListItem);
                    _listFirm = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[4].ListItem);

                    // Each empty-list check returns early, so the lookups after it stay unfilled.
                    // For example, no message codes leaves the zone, region and firm lookups
                    // empty.
                    if (_Branchcode.Count == 0)
                    {
                        MessageHelper.Show("No Branch Exist in Branch Master", "No Branch Code"); return;
                    }
                    // Branch and region lookups start fully ticked through SelectAllItems, after
                    // their text is set to the first row's code.
                    leBranch.ItemsSource = _Branchcode.ToList();
                    leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                    leBranch.SelectAllItems();
                    if (_MsgGrid.Count == 0)
                    {
                        MessageHelper.Show("No Message Code Exist", "No Message Code");return;
                    }
                    // The message and zone lookups start on their first row; the message lookup
                    // shows MsgType and keeps MsgCode as its value.
                    leMsg.ItemsSource = _MsgGrid.ToList();
                    leMsg.DisplayMember = "MsgType";
                    leMsg.ValueMember = "MsgCode";
                    leMsg.SelectedIndex = 0;
                    if (_listZone.Count == 0)
                    {
                        MessageHelper.Show("No Zone Exist in Zone Master", "No Zone Code"); return;
                    }
                    leZone.ItemsSource = _listZone.ToList();
                    // The zone lookup shows CZOCODE and keeps CZONAME as its value.
                    leZone.ValueMember = "CZONAME";
                    leZone.DisplayMember = "CZOCODE";
                    leZone.SelectedIndex = 0;
                    if (_listRegion.Count == 0)
                    {
                        MessageHelper.Show("No Region Exist in Region Master", "No Region Code"); return;
                    }
                    leRegion.ItemsSource = _listRegion.ToList();
                    leRegion.Text = _listRegion.FirstOrDefault().CROCODE;
                    leRegion.SelectAllItems();

                    if (_listFirm.Count == 0)
                    {
                        MessageHelper.Show("No Firm Exist in Firm Master", "No Firm");return;
                    }
                    // The firm lookup shows CUSERFIRMCODE and keeps CFIRMNAME as its value.
                    leFirm.ItemsSource = _listFirm.ToList();
                    leFirm.DisplayMember = "CUSERFIRMCODE";
                    leFirm.ValueMember = "CFIRMNAME";
                    var item = (leFirm.ItemsSource as List<GetFirmMaster>);
                    // Selects the row whose CUSERFIRMCODE equals the current company's firm
                    // number. With several matches the last one wins; with none, nothing is
                    // selected.
                    for (int no = 0; no <= item.Count - 1; no++)
                    {
                        if (item[no].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                            leFirm.SelectedIndex = no;
                    }                    
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #region Print Row Wise
        /// <summary>
        /// Detaches itself, then hands the zipped result to PrintFactory. Output index 0 prints, 1
        /// saves to file and 3 shows the DOS preview; any other index does nothing. A null result
        /// means the filters matched no data.
        /// </summary>
        void _MISProxy_dosEmailLogRegCompleted(object sender, MISReportProxy.dosEmailLogRegCompletedEventArgs e)
        {
            if (this._MISProxy != null)
                this._MISProxy.dosEmailLogRegCompleted -= new EventHandler<MISReportProxy.dosEmailLogRegCompletedEventArgs>(_MISProxy_dosEmailLogRegCompleted);
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null))
                {
                    if (e.Result != null)
                    {
                        if (this._PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode.Print);
                        }
                        else if (this._PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode.File);
                        }
                        else if (this._PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode.DosPrint);
                        }
                       
                    }
                    else
                    {
                        MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                // On an exception the email grid's source is cleared.
                this.gcEmailLog.ItemsSource = null;
            }
        }
        /// <summary>
        /// SMS counterpart of the DOS email handler: same output index mapping to PrintFactory
        /// modes and the same no-data message.
        /// </summary>
        void _Proxy_DosSMSDetailsCompleted(object sender, MainReportProxy.DosSMSDetailsCompletedEventArgs e)
        {
            if (this._Proxy != null)
                this._Proxy.DosSMSDetailsCompleted -= new EventHandler<MainReportProxy.DosSMSDetailsCompletedEventArgs>(_Proxy_DosSMSDetailsCompleted);
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null))
                {
                    if (e.Result != null)
                    {
                        if (this._PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode.Print);
                        }
                        else if (this._PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode.File);
                        }
                        else if (this._PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode.DosPrint);
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                gridSMSDetails.ItemsSource = null;
            }
        }

        #endregion
        #region SMS Report
        /// <summary>
        /// Unzips the returned file, then builds the SMS log report with its inputs as hidden
        /// parameters and passes it with this control to a new ReportModel.
        /// </summary>
        void _ProxyReport_SMSDetailsReportCompleted(object sender, ReportDataProxy.SMSDetailsReportCompletedEventArgs e)
        {
            if (this._ProxyReport != null)
                this._ProxyReport.SMSDetailsReportCompleted -= new EventHandler<ReportDataProxy.SMSDetailsReportCompletedEventArgs>(_ProxyReport_SMSDetailsReportCompleted);
            try
            {
                // The loading flag is cleared on error, in the success branch and on an
                // exception.
                if (e.Error != null)
                {
                    IsLoading = false;
                    MessageHelper.Show(e.Error);
                }
                else
                {
                    IsLoading = false;
                    DeCompressor.UnZipFile(e.Result);
                    FenraTo.Web.Reports.SmsLogRegister xrptSMSLog = new FenraTo.Web.Reports.SmsLogRegister();
                    // The parameter holds the zip name with every ".zip" removed, e.g.
                    // "log123.zip" becomes "log123".
                    xrptSMSLog.Parameters["SMSLogReport"].Value = e.Result.ZipName.Replace(".zip", "");
                    xrptSMSLog.Parameters["SMSLogReport"].Visible = false;
                    xrptSMSLog.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    xrptSMSLog.Parameters["pcTelnoFen"].Visible = false;
                    xrptSMSLog.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    xrptSMSLog.Parameters["pcFinancialYear"].Visible = false;
                    xrptSMSLog.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    xrptSMSLog.Parameters["pcCompanyAdd"].Visible = false;
                    // Dates are written day/month/four-digit-year with two-digit day and month,
                    // taken from the date editors rather than the model.
                    xrptSMSLog.Parameters["StartDate"].Value = dtFromDate.DateTime.ToString("dd/MM/yyyy");
                    xrptSMSLog.Parameters["StartDate"].Visible = false;
                    xrptSMSLog.Parameters["EndDate"].Value = dtToDate.DateTime.ToString("dd/MM/yyyy");
                    xrptSMSLog.Parameters["EndDate"].Visible = false;
                    new ReportModel(xrptSMSLog, this, null);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                gridSMSDetails.ItemsSource = null;
            }
        }
        /// <summary>
        /// Email counterpart of the SMS report handler, building EmailLogRegister with an
        /// EmailLogReport parameter and the same hidden company and date values.
        /// </summary>
        void _ProxyReport_getEmailReportCompleted(object sender, ReportDataProxy.getEmailReportCompletedEventArgs e)
        {
            if (this._ProxyReport != null)
                this._ProxyReport.getEmailReportCompleted -= new EventHandler<ReportDataProxy.getEmailReportCompletedEventArgs>(_ProxyReport_getEmailReportCompleted);
            try
            {
                if (e.Error != null)
                {
                    IsLoading = false;
                    MessageHelper.Show(e.Error);
                }
                else
                {
                    IsLoading = false;
                    DeCompressor.UnZipFile(e.Result);
                    FenraTo.Web.Reports.EmailLogRegister xrptEmailLog = new FenraTo.Web.Reports.EmailLogRegister();
                    xrptEmailLog.Parameters["EmailLogReport"].Value = e.Result.ZipName.Replace(".zip", "");
                    xrptEmailLog.Parameters["EmailLogReport"].Visible = false;
                    xrptEmailLog.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    xrptEmailLog.Parameters["pcTelnoFen"].Visible = false;
                    xrptEmailLog.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    xrptEmailLog.Parameters["pcFinancialYear"].Visible = false;
                    xrptEmailLog.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    xrptEmailLog.Parameters["pcCompanyAdd"].Visible = false;
                    xrptEmailLog.Parameters["StartDate"].Value = dtFromDate.DateTime.ToString("dd/MM/yyyy");
                    xrptEmailLog.Parameters["StartDate"].Visible = false;
                    xrptEmailLog.Parameters["EndDate"].Value = dtToDate.DateTime.ToString("dd/MM/yyyy");
                    xrptEmailLog.Parameters["EndDate"].Visible = false;
                    new ReportModel(xrptEmailLog, this, null);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                gcEmailLog.ItemsSource = null;
            }
        }
        #endregion
        #region Email Register Report
        /// <summary>
        /// Clears IsLoading and detaches itself before decoding; this handler has no try/catch,
        /// unlike the others.
        /// </summary>
        void _MISProxy_getEmailregisterCompleted(object sender, MISReportProxy.getEmailregisterCompletedEventArgs e)
        {
            IsLoading = false;
            this._MISProxy.getEmailregisterCompleted -= new EventHandler<MISReportProxy.getEmailregisterCompletedEventArgs>(_MISProxy_getEmailregisterCompleted);
            // The rows land in this local list, which hides the field of the same name, and the
            // local becomes the email grid's source.
            List<modgetEmailLog> _modgetEmailLog = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out _modgetEmailLog))
                gcEmailLog.ItemsSource = _modgetEmailLog;
        }
        #endregion


        #endregion Service Call backion


        #region IBaseControl Members

        /// <summary>
        /// Returns the tab title for the current mode. In email mode it also renames the first tab
        /// of TabControl, which must be a DXTabItem for the cast to succeed.
        /// </summary>
        public string GetTitle()
        {
            if (lcoption == "brclistats2683")
            {
                _Title = "Email Log Register";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Email Log Register";
            }
            else
                _Title = "SMS Detail Report";
            return _Title;
        }

        #endregion


        private string _Title = string.Empty;
        /// <summary>
        /// Focus starts on the start date editor.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtFromDate; }
        }
        #region Disposing

        /// <summary>
        /// Tears down in dependency order: unhook and abort every service client so late
        /// completions find no handler, and detach lookup and check box events. Then dispose the
        /// print dialog and option control, empty the lists, and clear the grids, lookups, layout
        /// groups and bindings before releasing the model and LayoutRoot.
        /// </summary>
        public void Dispose()
        {
            if (this._Proxy != null)
            {
                this._Proxy.getSMSDetailsCompleted -= new EventHandler<MainReportProxy.getSMSDetailsCompletedEventArgs>(_ProxyDetails_getSMSDetailsCompleted);
                this._Proxy.getBranchCodeCompleted -= new EventHandler<MainReportProxy.getBranchCodeCompletedEventArgs>(this._Proxy_getBranchCodeCompleted);
                this._Proxy.Abort();
                this._Proxy = null;
            }
            if (this._ProxyDetails != null)
            {
                this._ProxyDetails.getSMSDetailsCompleted -= new EventHandler<MainReportProxy.getSMSDetailsCompletedEventArgs>(_ProxyDetails_getSMSDetailsCompleted);
                this._ProxyDetails.Abort();
                this._ProxyDetails = null;
            }
            if (this._ProxyReport != null)
            {
                this._ProxyReport.SMSDetailsReportCompleted -= new EventHandler<ReportDataProxy.SMSDetailsReportCompletedEventArgs>(_ProxyReport_SMSDetailsReportCompleted);
                this._ProxyReport.getEmailReportCompleted -= new EventHandler<ReportDataProxy.getEmailReportCompletedEventArgs>(_ProxyReport_getEmailReportCompleted);
                this._ProxyReport.Abort();
                this._ProxyReport = null;
            }
            if (this._MISProxy != null)
            {
                this._MISProxy.getEmailregisterCompleted -= new EventHandler<MISReportProxy.getEmailregisterCompletedEventArgs>(_MISProxy_getEmailregisterCompleted);
                this._MISProxy.dosEmailLogRegCompleted -= new EventHandler<MISReportProxy.dosEmailLogRegCompletedEventArgs>(_MISProxy_dosEmailLogRegCompleted);
                this._MISProxy.Abort();
                this._MISProxy = null;
            }

            // The option history client is only dropped, never aborted.
            if (mOptionHistory != null)
                mOptionHistory = null;
            #region - Branch Look-Up variables-

            // Detaches the lookup handlers hooked up outside this code; each removal matches a
            // handler defined on this control.
            leBranch.PopupClosed -= leBranch_PopupClosed;
            leBranch.KeyDown -= AllLook_KeyDown;          
            #endregion

            #region - client LookUp -

            leClient.KeyDown -= leClient_KeyDown;
            leClient.PopupClosed -= leClient_PopupClosed;
            #endregion client LookUp -

            #region - Region Look-Up variables-
            leRegion.KeyDown -= leRegion_KeyDown;
            leRegion.PopupClosed -= leRegion_PopupClosed;
            #endregion - Region Look-Up variables-

            leMsg.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leMsg_PopupClosed);

            #region Disposing DXWindow - Bill Print Option
            // Detaches the Closed handler before disposing so disposal does not route back into
            // dxBillPrint_Closed.
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow.Content = null;
                dxWindow.Dispose();
            }          
            dxWindow = null;            
            #endregion Disposing DXWindow - Bill Print Option           
            #region Unsubscribing Events
            // Each check box had its Loaded handler already removed when it loaded; removing it
            // again is harmless, and the value handler is what keeps the control referenced.
            if (chkentirebranch != null)
            {
                chkentirebranch.EditValueChanged -= chkentirebranch_EditValueChanged;
                chkentirebranch.Loaded -= chkEntireBrch_Loaded;
            }
            chkentirebranch = null;
            if (chkEntireClients != null)
            {
                chkEntireClients.EditValueChanged -= chkEntireClients_EditValueChanged;
                chkEntireClients.Loaded -= chkEntrClints_Loaded;
            }
            chkEntireClients = null;
            if (chkentiremsg != null)
            {
                chkentiremsg.EditValueChanged -= chkentiremsg_EditValueChanged;
                chkentiremsg.Loaded -= chkEntireMsgs_Loaded;
            }
            chkentiremsg = null;
            if (chkentireZone != null)
            {
                chkentireZone.EditValueChanged -= chkentireZone_EditValueChanged;
                chkentireZone.Loaded -= chkEntireZone_Loaded;
            }
            chkentireZone = null;
            if (chkentireRegion != null)
            {
                chkentireRegion.EditValueChanged -= chkentireRegion_EditValueChanged;
                chkentireRegion.Loaded -= chkEntireRegion_Loaded;
            }
            chkentireRegion = null;
            if (chkentireFirm != null)
            {
                chkentireFirm.EditValueChanged -= chkentireFirm_EditValueChanged;
                chkentireFirm.Loaded -= chkEntireFirm_Loaded;
            }
            chkentireFirm = null;
            #endregion Unsubscribing Events

            #region Disposing Model
            // The print settings last returned by the dialog, or the initial instance if Print was
            // never confirmed, are disposed here.
            if (_PrintOptionsSC != null)
                _PrintOptionsSC.Dispose();
            _PrintOptionsSC = null;
           
            #endregion

            #region Disposing UserControl
            // Non-null only if the dialog was opened and never confirmed, because the OK handler
            // sets it to null.
            if (usrBillPrintOption != null)
            {
                usrBillPrintOption.OkClickEvent -= new EventHandler(usrBillPrintOption_OkClickEvent);
                usrBillPrintOption.Content = null;
                usrBillPrintOption.Dispose();
            }          
            usrBillPrintOption = null;
            #endregion

            #region List
            // Each list is emptied and then dropped; the lookups were bound to ToList copies,
            // which Clear does not touch.
            if (_Branchcode != null)
                _Branchcode.Clear();
            _Branchcode = null;
            if (this._MsgGrid != null)
                this._MsgGrid.Clear();
            _MsgGrid = null;
            if (_listZone != null)
                _listZone.Clear();
            _listZone = null;
            if (_listRegion != null)
                _listRegion.Clear();
            _listRegion = null;
            if (_listFirm != null)
                _listFirm.Clear();
            _listFirm = null;
            if (_listSMSDetails != null)
                _listSMSDetails.Clear();
            _listSMSDetails = null;
            if (_listClient != null)
                _listClient.Clear();
            _listClient = null;
            if (_modSMSDetailReport != null)
                _modSMSDetailReport.Clear();
            _modSMSDetailReport = null;
            if (this.mContainer != null)
                this.mContainer.Clear();
            mContainer = null;
            if (this.mContainer2 != null)
                this.mContainer2.Clear();
            mContainer2 = null;

            #endregion
            #region Email log variables
            if (_modgetEmailLog != null)
                _modgetEmailLog.Clear();
            _modgetEmailLog = null;
            // Disconnects the column builder from its grid before the email grid itself is emptied
            // and its columns removed.
            if (this.grdColumnGenerator != null)
            {
                grdColumnGenerator.GridControl.ItemsSource = null;
                grdColumnGenerator.DataContext = null;
            }
            grdColumnGenerator = null;
         
            if (this.gcEmailLog != null)
            {
                gcEmailLog.DataContext = null;
                gcEmailLog.TotalSummary.Clear();
                gcEmailLog.GroupSummary.Clear();
                gcEmailLog.ItemsSource = null;
                gcEmailLog.Columns.Clear();
            }
            viewEmailLogReport = null;
            gcEmailLog = null;

            #endregion

            #region Detail Reports Variables
            // Releases the SMS grid's column fields in one chained assignment before the grid's
            // summaries, source and columns are cleared.
            col43 = col42 = col41 = col40 = col39 = col38 = col37 = col36 = col35 = col34 = col33 = col32 = col31 = col30 = col29 = col28 = col27 = col26 = col25 = col24 = col23 = col22 = col21 = col20 = col19 = col18 = col17 = col16 = col15 = col14 = col13 = col12 = col11 = col10 = col9 = col8 = col7 = col6 = col5 = col4 = col3 = col2 = col1 = null;
            if (gridSMSDetails != null)
            {
                gridSMSDetails.DataContext = null;
                gridSMSDetails.TotalSummary.Clear();
                gridSMSDetails.GroupSummary.Clear();
                gridSMSDetails.ItemsSource = null;
                gridSMSDetails.Columns.Clear();
            }
            viewSMSLogRegister = null;
            gridSMSDetails = null;
            if (lytGrpGrid != null)
                lytGrpGrid.Children.Clear();
            lytGrpGrid = null;
            // Layout groups are emptied and their headers cleared before each reference is set to
            // null; the lookups inside them are then stripped of sources, templates and members.
            lytGrpDetails.Children.Clear();
            lytGrpDetails.Header = null;
            lytGrpDetails = null;
            lygEntireMsg.Children.Clear();
            lygEntireMsg.HeaderTemplate = null;
            lygEntireMsg.Header = null;
            lygEntireMsg = null; 
            if (leMsg != null)
            {
                leMsg.ItemTemplate = null;
                leMsg.StyleSettings = null;
                leMsg.DataContext = null;
                leMsg.ItemsSource = null;
                leMsg.DisplayMember = null;
                leMsg.ValueMember = null;
            }
            leMsg = null; 
            lytGrpBranch.Children.Clear();
            lytGrpBranch.HeaderTemplate = null;
            lytGrpBranch.Header = null;
            lytGrpBranch = null; 
            // Grid-based lookups are cleared only when their popup grid exists, since
            // GetGridControl is needed to clear the columns.
            if (leBranch != null && leBranch.GetGridControl() != null)
            {
                leBranch.ItemsSource = null;
                leBranch.PopupContentTemplate = null;
                leBranch.DisplayMember = null;
                leBranch.ValueMember = null;
                leBranch.GetGridControl().Columns.Clear();
            }
           
            leBranch = null;
            lytGrpFirm.Children.Clear();
            lytGrpFirm.HeaderTemplate = null;
            lytGrpFirm.Header = null;
            lytGrpFirm = null;
            if (leFirm != null)
            {
                leFirm.ItemTemplate = null;
                leFirm.StyleSettings = null;
                leFirm.DataContext = null;
                leFirm.ItemsSource = null;
                leFirm.DisplayMember = null;
                leFirm.ValueMember = null;
            }
            leFirm = null;
            lytGrpClient.Children.Clear();
            lytGrpClient.HeaderTemplate = null;
            lytGrpClient.Header = null;
            lytGrpClient = null;
            if (leClient != null && leClient.GetGridControl() != null)
            {
                leClient.ItemsSource = null;
                leClient.PopupContentTemplate = null;
                leClient.DisplayMember = null;
                leClient.ValueMember = null;
                leClient.GetGridControl().Columns.Clear();
            }
            
            leClient = null;
            lygdate.Children.Clear();
            lygdate.Header = null;
            lygdate = null;
            // Removes the EditValue bindings on both date editors before the model they read from
            // is released.
            BindingOperations.ClearBinding(dtFromDate, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            BindingOperations.ClearBinding(dtToDate, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            lytGrp1.Children.Clear();
            lytGrp1.Header = null;
            lytGrp1 = null;
            lytgrp2.Children.Clear();
            lytgrp2.Header = null;
            lytgrp2 = null;
            lytgrp3.Children.Clear();
            lytgrp3.Header = null;
            lytgrp3 = null;
            lytGrpMain.Children.Clear();
            lytGrpMain.Header = null;
            lytGrpMain = null;
            lytGRegion.Children.Clear();
            lytGRegion.HeaderTemplate = null;
            lytGRegion.Header = null;
            lytGRegion = null; 
            if (leRegion != null && leRegion.GetGridControl() != null)
            {
                leRegion.ItemsSource = null;
                leRegion.PopupContentTemplate = null;
                leRegion.DisplayMember = null;
                leRegion.ValueMember = null;
                leRegion.GetGridControl().Columns.Clear();
            }
            leRegion = null;
            lytGZone.Children.Clear();
            lytGZone.HeaderTemplate = null;
            lytGZone.Header = null;
            lytGZone = null; 
            if (leZone != null)
            {
                leZone.ItemTemplate = null;
                leZone.StyleSettings = null;
                leZone.DataContext = null;
                leZone.ItemsSource = null;
                leZone.DisplayMember = null;
                leZone.ValueMember = null;
            }
            leZone = null;          
            btnbasic = null;           
            dtToDate = null;
            dtFromDate = null;
            // Outside email mode the SMS grid's view resources and DataContext are also cleared.
            if (this.lcoption != "brclistats2683")
            {
                if (this.chkentiremsg != null)
                {
                    this.chkentiremsg.Loaded -= chkEntireMsgs_Loaded;
                    this.chkentiremsg.EditValueChanged -= chkentiremsg_EditValueChanged;
                }
                if (this.viewSMSLogRegister != null)
                {
                    this.viewSMSLogRegister.Resources = null;
                    this.viewSMSLogRegister.DataContext = null;
                }
                this.viewSMSLogRegister = null;
            }
            // Clears OkClickEvent subscribers, the mode string and the filter model; setting the
            // model to null also clears LayoutRoot's DataContext.
            OkClickEvent = null;
            lcoption = null;
            this.vmodSMSDetailReportparam = null;

            _Title = null;
           
            
            #endregion

            #region Disposing Screen elements
            // The visual tree goes last, after every named child has been detached above.
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
            #endregion

        }


        #endregion Disposing
    }
}
