/*
 * Shows one of several user, audit and turnover reports in a single WPF control. The option string
 * passed to the constructor decides the grid columns, the visible filters, the titles and which
 * service calls run. Refresh goes through FillData to a SystemSupport call whose completion
 * handler unpacks the returned container and binds the list to grdReport. Excel export reads
 * grdReport directly. Print asks the report service for a zipped XML file and opens a DevExpress
 * report over it, except for brclistats1699, which first shows a BillPrintOption dialog. Each
 * async call attaches its handler just before starting, and the handler detaches itself.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using TalteTra;
using FenraTo.ReportDataProxy;
using FenraTo.SystemSupportProxy;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Core;
using System.Data;
using ICSharpCode.SharpZipLib.Zip;
using Model;
using FenraTo.Web.Reports;


namespace FenraTo.SystemSupport.MenuLevelSecurity
{
    public partial class ReportUserGroupAudit : BaseControl, IBaseControl
    {
        /// <summary>
        /// Client for the SystemSupport service. ExchFill, FillData and the print dialog's OK
        /// handler each create a new one. Each of them attaches only the completion handler its
        /// call needs, and that handler removes itself when it runs. Dispose detaches every
        /// possible handler and aborts the client.
        /// </summary>
        SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Client for the report service, created anew on each btnCrudPrint call and by the OK
        /// handler when output index 2 is chosen. Its completion handlers unzip the returned XML
        /// and open a DevExpress report rather than filling the grid.
        /// </summary>
        MyServiceClient mWinRep = null;

        /// <summary>
        /// Holds the rows of the last user-list or user-audit refresh. Both
        /// mClient_UserReportDeatailsCompleted (brusreport2156) and
        /// mClient_UserAuditRepDeatailsCompleted (brusreport2160) deserialize into this same list
        /// type and overwrite it.
        /// </summary>
        private List<GroupUserDetailSC> _UserList = new List<GroupUserDetailSC>();
        /// <summary>
        /// Holds the unfiltered group rows from the group-profile refresh. Only a filtered copy of
        /// it is bound to the grid.
        /// </summary>
        private List<GroupMasterSC> _GroupList = new List<GroupMasterSC>();
        /// <summary>
        /// Result of the brusreport2161 refresh. Each of the lists below is likewise replaced by
        /// one completion handler, bound to grdReport when non-empty, and set to null in Dispose.
        /// </summary>
        private List<ProfileAuditSC> _ProfileAuditList = new List<ProfileAuditSC>();
        private List<ProfileMasterSC> _ProfileUser = new List<ProfileMasterSC>();
        private List<GroupAuditReportSC> _GroupAuditList = new List<GroupAuditReportSC>();
        private List<UserLoginReportSC> _LogonList = new List<UserLoginReportSC>();
        /// <summary>
        /// Exchange rows loaded once by ExchFill for brclistats1699 and used as the ItemsSource of
        /// ccboExchange.
        /// </summary>
        private List<getExchangemaster> _Exch = new List<getExchangemaster>();
        /// <summary>
        /// Rows of the brclistats1699 turnover refresh. Whether this list has rows also decides
        /// whether the Excel and Print buttons are enabled for that option.
        /// </summary>
        private List<ModIntTradVolSC> _IntTradVol = new List<ModIntTradVolSC>();

        /// <summary>
        /// Rows for the shortcut-key panel, built by ShortCutBind and shown when InfoClick sets
        /// ShowShortcutKeyInfo.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Container list filled by DeCompressor.Execute in every grid-filling handler. Only
        /// element 0's ListItem is read, so a successful Execute is taken to mean at least one
        /// element is present.
        /// </summary>
        private List<ListContainer> mContainer = null;
        #region // variable Declaraion
        /// <summary>
        /// Builds the columns of grdReport from the six pipe-separated spec strings set in
        /// GridColumnGenerator.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// The running application object. Its lcLicVal decides which column set option
        /// brusreport2157 gets.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Copy count sent with the brclistats1699 print request. It is derived from the chosen
        /// output index in usrPrintOption_OkClickEvent.
        /// </summary>
        int lnCopies = 0;
        /// <summary>
        /// Report option key, set once in the constructor. Every branch in the control (columns,
        /// titles, service calls, Excel names, shortcuts) compares against it.
        /// </summary>
        string tcOptionName = string.Empty;
        string SelExchange = string.Empty;
        /// <summary>
        /// The Excel export settings on this and the next four lines are filled per option in
        /// btnCrudExcel just before ExportDataGrid is called.
        /// </summary>
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        string lcExcelFileName = string.Empty;
        string lcExcelSheetName = string.Empty;
        /// <summary>
        /// The six column-spec strings, from here down to lcColumnSummary, line up by position. For
        /// brusreport2164 the fifth entry of each is Status, STATUS, 150, C, Y and N.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Filled only by GetTitle. The brclistats1699 print dialog uses it in its window title.
        /// </summary>
        string _Title = string.Empty;
        /// <summary>
        /// Set to "Refresh" by the navigation refresh callback.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Modal window hosting usrPrintOption for brclistats1699. It is set to null again by
        /// dxBillPrint_Closed.
        /// </summary>
        BaseDXWindow dxBillPrint = null;
        BillPrintOption usrPrintOption = null;
        /// <summary>
        /// Options captured when the print dialog's OK is pressed. It must stay set until
        /// mClient_getDosInternetTradingvolumeCompleted runs, because that handler reads
        /// OutputIndex from it to pick the print mode.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = null;
        #endregion variable Declaraion
        #region Constructor
        /// <summary>
        /// InitializeComponent must run first so the named XAML elements exist before they are
        /// configured. After the option-specific layout, the columns, the navigation callbacks and
        /// the shortcut rows are set up in that order. Options not listed in the chain keep
        /// lytSelection as the XAML declares it.
        /// </summary>
        public ReportUserGroupAudit(string OptionName)
        {
            InitializeComponent();
            _CurrActionControl = btnCrud;
            tcOptionName = OptionName;
            getTabName(tcOptionName);
            // Both date pickers start at today, so a first refresh without changes asks for a
            // single-day range.
            dtFrom.EditValue = DateTime.Today;
            dtTo.EditValue = DateTime.Today;
            // lytSelection is collapsed for brusreport2157 and brusreport2158. Those are also the
            // two options whose FillData calls send no entire-date flag and no dates.
            if (tcOptionName == "brusreport2156")
                lytSelection.Visibility = System.Windows.Visibility.Visible;
            else if (tcOptionName == "brusreport2157")
                lytSelection.Visibility = System.Windows.Visibility.Collapsed;
            else if (tcOptionName == "brusreport2161")
                lytSelection.Visibility = System.Windows.Visibility.Visible;
            else if (tcOptionName == "brusreport2158")
                lytSelection.Visibility = System.Windows.Visibility.Collapsed;
            else if (tcOptionName == "brusreport2160")
            {
                lytSelection.Visibility = System.Windows.Visibility.Visible;
                // Print is hidden for brusreport2160, and ShortCutBind leaves out the Alt + P
                // entry for the same option.
                btnCrud.ShowPrint = false; 
            }
            else if (tcOptionName == "brusreport2162")
                lytSelection.Visibility = System.Windows.Visibility.Visible;
            else if (tcOptionName == "brusreport2164")
                lytSelection.Visibility = System.Windows.Visibility.Visible;
            else if (tcOptionName == "brclistats1699")
            {
                // The chained assignment makes both lytSelection and LytPrem visible with one
                // value.
                lytSelection.Visibility = LytPrem.Visibility = System.Windows.Visibility.Visible;
                LytExch.Visibility = System.Windows.Visibility.Visible;
                // Starts the asynchronous exchange load. The combo is filled later by
                // mClient_getExchangeSecurityCodeCompleted, not before the constructor returns.
                ExchFill();
                LytEntirDt.Label = " Entire Date";
                LyGrpUer.Header = "Device Wise Turnover";                
                layoutGroup4.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
                // Excel and Print stay disabled until a brclistats1699 refresh returns rows.
                // mClient_getInternetTradingvolumeCompleted turns them back on.
                BtnEnbDis(false);
            }
            GridColumnGenerator();
            CrudNavigation();
            ShortCutBind();
            
        }

        /// <summary>
        /// Enables or disables the Excel and Print buttons together. It is called only on the
        /// brclistats1699 path.
        /// </summary>
        private void BtnEnbDis(bool EnDs)
        {
            btnCrud.EnableButton(ButtonType.Excel, EnDs);
            btnCrud.EnableButton(ButtonType.Print, EnDs);
        }
        /// <summary>
        /// Creates a fresh SystemSupport client, hooks the exchange completion handler and sets
        /// IsLoading. The spinner timer (lcFliper) is not started here, so the handler only resets
        /// IsLoading.
        /// </summary>
        private void ExchFill()
        {
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getExchangeSecurityCodeCompleted += new EventHandler<getExchangeSecurityCodeCompletedEventArgs>(mClient_getExchangeSecurityCodeCompleted);
            mClient.getExchangeSecurityCodeAsync();
            IsLoading = true;
        }

        #endregion
        #region Function
        /// <summary>
        /// Picks the column specs for the current option and hands them to SearchBox.Generate. For
        /// an option not listed, all six strings are still string.Empty when Generate is called.
        /// </summary>
        private void GridColumnGenerator()
        {
            if (tcOptionName == "brusreport2156")
            {
                lcFieldHeader = "User ID|User Name|User Staus|Login Status|Created User|Approved User|Approved Date|" +
                                "Created Date|Approved|Department|Group ID|Locked|Branch|Bank ID|Email ID";
                lcFieldName = "CUSERID|CUSERNAME|CUSERIDSTATUS|CLOGINSTATUS|CCREATEDBY|CAPPROVEDBY|DAPPROVEDDATE|" +
                              "DCREATEDDATE|CAPPROVED|CDEPARTMENT|CGROUPID|CUSERLOCK|CUSERBRANCH|CUSERBANKID|CUSEREMAILID";

                // Widths are given in the same pipe-separated order as the headers: 15 entries
                // here for the 15 user-list columns.
                lnColumnWidth = "100|130|100|80|100|100|70|70|70|100|100|70|80|80|130";
                lcDataType = "C|C|C|C|C|C|D|D|C|C|C|C|C|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (tcOptionName == "brusreport2157")
            {
                // When lcLicVal matches this value, User ID and User Name columns are added after
                // the group columns, giving 10 columns instead of 8. Every spec string in each
                // branch has matching counts.
                if (app.lcLicVal == "IBL-000001")
                {
                    lcFieldHeader = "Group ID|Group Name|User ID|User Name|Main Menu|Sub Menu1|Sub Menu2|Sub Menu3|" +
                                    "Sub Menu4|Rights";
                    lcFieldName = "CGROUPID|CGROUPNAME|CUSERID|CUSERNAME|MAINMENU|SUBMENU1|SUBMENU2|SUBMENU3|" +
                                  "SUBMENU4|CMENUIN";

                    lnColumnWidth = "100|150|150|150|150|150|150|150|150|150";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    lcFieldHeader = "Group ID|Group Name|Main Menu|Sub Menu1|Sub Menu2|Sub Menu3|" +
                                    "Sub Menu4|Rights";
                    lcFieldName = "CGROUPID|CGROUPNAME|MAINMENU|SUBMENU1|SUBMENU2|SUBMENU3|" +
                                  "SUBMENU4|CMENUIN";

                    lnColumnWidth = "100|150|150|150|150|150|150|150";
                    lcDataType = "C|C|C|C|C|C|C|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N";
                }
            }
            else if (tcOptionName == "brusreport2161")
            {
                lcFieldHeader = "Profile ID|Old Fail Log Attempt|New Fail Log Attempt|Old PassWord Time|New Password Time|" +
                                "Old Password Reuse Time|New Password Reuse Time|Old Password Reuse Max|" +
                                "New Password Reuse Max|Old Password Lock Time|New Password Lock Time|Old Password Grace Time|" +
                                "New Password Grace Time|Old Min Password Length|New Min Password Length|" +
                                "Old Concurrent Session|New Concurrent Session|Mod Date|User Name|Machine IP|OldAprroved|NewApproved";

                lcFieldName = "CPROFILEID|OLDCFAILLOGATTEMPT|NEWCFAILLOGATTEMPT|OLDCPWDLIFETIME|NEWCPWDLIFETIME|" +
                             "OLDCPWDREUSETIME|NEWCPWDREUSETIME|OLDCPWDREUSEMAX|NEWCPWDREUSEMAX|OLDCPWDLOCKTIME|NEWCPWDLOCKTIME|" +
                             "OLDCPWDGRACETIME|NEWCPWDGRACETIME|OLDNMINPSWLENGTH|NEWNMINPSWLENGTH|OLDCCONCURRENTSESSION|" +
                             "NEWCCONCURRENTSESSION|DMODDATE|CUSERNAME|CMACHINEIP|OLDCAPPROVED|NEWCAPPROVED";

                // There are 22 entries in each string of this option. In lcDataType, entries 14
                // and 15 are N, matching the old and new minimum password length columns, and
                // entry 18 is D, matching Mod Date.
                lnColumnWidth = "130|130|130|130|130|130|130|130|130|130|130|130|130|130|130|130|130|130|130|130|130|130";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|C|C|D|C|C|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (tcOptionName == "brusreport2158")
            {
                lcFieldHeader = "Profile ID|Fail Log Attempt|Password Time|Password Reuse Time|Password Reuse Max|" +
                                "Password Lock Time|Password Grace Time|" +
                                "Min Password Length|Concurrent Session|Aprroved";
                lcFieldName = "CPROFILEID|CFAILLOGATTEMPT|CPWDLIFETIME|CPWDREUSETIME|CPWDREUSEMAX|CPWDLOCKTIME|" +
                              "CPWDGRACETIME|" +
                              "NMINPSWLENGTH|CCONCURRENTSESSION|CAPPROVED";

                lnColumnWidth = "130|130|130|130|130|130|130|130|130|100";
                // The eighth entry, N, lines up with Min Password Length; all the other columns
                // use C.
                lcDataType = "C|C|C|C|C|C|C|N|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N";
            }
            else if (tcOptionName == "brusreport2160")
            {
                lcFieldHeader = "User ID|Old User Name|New User Name|User Level|New User Level|Old Department|New Department|Old GroupID|New GroupID|Old Locked|New Locked|" +
                                "Old Branch|New Branch|Old Bank ID|New Bank ID|Old EmailID|New EmailID|Old Login Status|New Login Status|Old User Status|New User Status|" +
                                "Old Created Date|New Created Date|Old Created By|New Created By|Old Approved Date|New Approved Date|Old Approved By|New Approved By|" +
                                "Modify Date|Login Name|Machine IP|Old Active From|New Active From|Old Active To|New Active To|Old Approved|New Approved|Action";

                lcFieldName = "CUSERID|CUSERNAME|NEWCUSERNAME|CUSERLEVEL|NEWCUSERLEVEL|CDEPARTMENT|NEWCDEPARTMENT|CGROUPID|NEWCGROUPID|CUSERLOCK|NEWCUSERLOCK|" +
                              "CUSERBRANCH|NEWCUSERBRANCH|CUSERBANKID|NEWCUSERBANKID|CUSEREMAILID|NEWCUSEREMAILID|CLOGINSTATUS|NEWCLOGINSTATUS|CUSERIDSTATUS|NEWCUSERIDSTATUS|" +
                              "DCREATEDDATE|NEWDCREATEDDATE|CCREATEDBY|NEWCCREATEDBY|DAPPROVEDDATE|NEWDAPPROVEDDATE|CAPPROVEDBY|NEWCAPPROVEDBY|" +
                              "DMODDATE|CLOGINNAME|CMACHINEIP|DINACTIVEFROM|NEWDINACTIVEFROM|DINACTIVETO|NEWDINACTIVETO|CAPPROVED|NEWCAPPROVED|CACTION";

                // Because the literals break at different points in each string, count entries
                // across the joined string. Widths, headers, names and types each reach 39 entries
                // once concatenated.
                lnColumnWidth = "100|120|120|80|80|80|80|80|80|80|80|100|100|80|80|" +
                                "100|100|60|60|80|80|80|80|80|80|70|70|80|" +
                                "80|120|80|80|80|80|80|80|60|60|60";

                // After concatenation, entry 30 is DTM for Modify Date. Entries 22, 23, 26 and 27
                // are D for the created and approved dates, and 33 to 36 are D for the active-from
                // and active-to pairs.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|" +
                             "C|C|C|C|C|C|D|D|C|C|D|" +
                             "D|C|C|DTM|C|C|D|" +
                             "D|D|D|C|C|C";

                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (tcOptionName == "brusreport2162")
            {
                lcFieldHeader = "Group ID|Menu/ Role|Description|Mod Date|Operators|Machine IP|Action|Old Approved|New Approved";
                lcFieldName = "CGROUPID|MENUROLE|NEWMENUROLEDESC|DMODDATE|OPERATORS|CMACHINEIP|CACTION|OLDCAPPROVED|NEWCAPPROVED";

                lnColumnWidth = "100|100|400|150|100|100|100|100|100";
                // Only the fourth column, Mod Date, uses DTM; the rest are C.
                lcDataType = "C|C|C|DTM|C|C|C|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N";
            }
            else if (tcOptionName == "brusreport2164")
            {
                lcFieldHeader = "User Name|Machine IP|Log On Day|Log Out Day|Status|Elapsed Minutes";
                lcFieldName = "USERNAME|MACHINEIP|LOGONDAY|LOGOUTDAY|STATUS|ELAPSEDMINUTES";

                lnColumnWidth = "150|150|150|150|150|150";
                lcDataType = "C|C|C|C|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N";
            }
            else if (tcOptionName == "brclistats1699")
            {
                lcFieldHeader = "Client Code|Client Name|Source Typ.|Trans. Date|Term. Code|Family|Branch Code|Sub Family|Dealer Code|Team Leader|Intro. Code|Relationship Code|Client ID|Add.|" +
                                "Total Order|Purch. Turn.|Sale Turn.|Total Turn.|Gross Brok.|Sub Brok.|Net Brok.|" +
                                "Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|" +
                                "Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|" +
                                "Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|" +
                                "Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";

                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSOURCETYPE|DTRANSACTIONDATE|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CCLIENTID|CADDRESS|" +
                                "NTOTALTRADES|NPURCHTURN|NSALESTURN|NTOTALTURN|NGROSSBROK|NSUBBROKERAGE|NREFUNDBROK|" +
                                "Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|" +
                                "Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|" +
                                "Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|" +
                                "Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";

                lnColumnWidth = "90|150|70|70|60|60|60|60|60|60|60|60|60|60|90|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                // Entry 4 is DT for the transaction date. Entry 15 is N0 for Total Order, and
                // entries 16 to 21 are N2 for the turnover and brokerage amounts.
                lcDataType = "C|C|C|DT|C|C|C|C|C|C|C|C|C|C|N0|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Only entries 1 to 4 and 15 to 21 are Y. So the grid shows the client code, name,
                // source type and transaction date plus the seven numeric columns, and the summary
                // string marks exactly those seven numeric columns.
                lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
              
            // Generate receives the strings in header, name, visibility, width, type, summary
            // order, which differs from the order they are assigned above.
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdReport);
        }

        /// <summary>
        /// Wires the navigation control's buttons to this control's actions. Each callback returns
        /// true once its action has been started.
        /// </summary>
        private void CrudNavigation()
        {
            //Refresh button in NavigationControl
            btnCrud.RefreshFunc = () =>
            {
                CurrCRUDState = "Refresh";
                btnCrudRefresh();
                return true;
            };
            btnCrud.ExportToExcelFunc = () =>
            {

                btnCrudExcel();
                return true;

            };
            btnCrud.PrintFunc = () =>
            {
                btnCrudPrint();
                return true;
            };
            btnCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }
        /// <summary>
        /// Shows the shortcut panel whose rows ShortCutBind filled.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the Alt-key help rows. Most options get three (Excel, Print, Refresh);
        /// brusreport2160 gets two because its Print button is hidden.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });

            if (tcOptionName != "brusreport2160")
                lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });

            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        /// <summary>
        /// Refresh does nothing beyond reloading through FillData.
        /// </summary>
        private void btnCrudRefresh()
        {
            FillData();
        }
        /// <summary>
        /// Exports only when the grid has an ItemsSource. FillData clears it before each request,
        /// and handlers bind only non-empty lists, so an export after an empty or failed refresh
        /// shows the no-data message instead.
        /// </summary>
        private void btnCrudExcel()
        {
            if (grdReport.ItemsSource != null)
            {
                this.Cursor = Cursors.Wait;
                // Each option supplies a report header that ends with the company's financial
                // year, plus one key column with a Cyan colour style. The pipe-separated field and
                // colour lists pair up by position.
                if (tcOptionName == "brusreport2156")
                {
                    sRepHdr = "User List Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "CUSERID|";
                    lcColorStyle = "Cyan|";
                    lcExcelFileName = "UserListDetails";
                    lcExcelSheetName = "UserListDetails";
                }
                else if (tcOptionName == "brusreport2157")
                {
                    sRepHdr = "User Group Profile Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "CGROUPID|";
                    lcColorStyle = "Cyan|";
                    lcExcelFileName = "GroupProfileDetails";
                    lcExcelSheetName = "GroupProfileDetails";
                }
                else if (tcOptionName == "brusreport2161")
                {
                    sRepHdr = "User Profile Audit Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "CPROFILEID|";
                    lcColorStyle = "Cyan|";
                    lcExcelFileName = "ProfileAuditDetails";
                    lcExcelSheetName = "ProfileAuditDetails";
                }
                else if (tcOptionName == "brusreport2158")
                {
                    sRepHdr = "User Oracle Audit Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "CPROFILEID|";
                    lcColorStyle = "Cyan|";
                    lcExcelFileName = "OraAuditDetails";
                    lcExcelSheetName = "OraAuditDetails";
                }
                else if (tcOptionName == "brusreport2160")
                {
                    sRepHdr = "User Audit Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "CUSERID|";
                    lcColorStyle = "Cyan|";
                    lcExcelFileName = "UserAuditDetails";
                    lcExcelSheetName = "UserAuditDetails";
                }
                else if (tcOptionName == "brusreport2162")
                {
                    sRepHdr = "User Audit Group Proiles For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "CGROUPID|";
                    lcColorStyle = "Cyan|";
                    lcExcelFileName = "UserAuditGroup";
                    lcExcelSheetName = "UserAuditGroup";
                }
                else if (tcOptionName == "brusreport2164")
                {
                    sRepHdr = "User Log-On For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "USERNAME|";
                    lcColorStyle = "Cyan|";
                    lcExcelFileName = "UserLogOn";
                    lcExcelSheetName = "UserLogOn";
                }
                else if (tcOptionName == "brclistats1699")
                {
                    // The header carries a second pipe-separated part with the exchange text. Two
                    // key columns are styled by position: CCLIENTCODE as Peach and CCLIENTNAME as
                    // Yellow.
                    sRepHdr = "Device Wise Turnover For F.Y." + CurrentCompany.FinancialYear + "|Exchange= " + ccboExchange.Text;
                    lcFieldname = "CCLIENTCODE|CCLIENTNAME";
                    lcColorStyle = "Peach|Yellow";
                    lcExcelFileName = "DeviceTurn";
                    lcExcelSheetName = "DeviceTurn";
                }
                lcStr = ExportToExcel.ExportDataGrid(grdReport,
                                                    lcExcelFileName,
                                                    lcExcelSheetName,
                                                    sRepHdr,
                                                    CurrentCompany.Telnofen,
                                                    lcFieldname,
                                                    lcColorStyle,
                                                    AppResources.XLVersion);
                // A non-blank return from ExportDataGrid is shown to the user as a message.
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No Data found for Export To Excel", "Excel");
            }
        }
        /// <summary>
        /// Needs rows in the grid, like the Excel export. It then creates a new report client and
        /// starts the option's report request, passing "Y" or "N" for Entire Date with both dates.
        /// For brclistats1699 the request is made only after the print dialog's OK.
        /// </summary>
        private void btnCrudPrint()
        {
            if (grdReport.ItemsSource != null)
            {
                mWinRep = ServiceFactory.CreateMyReportsClient();
                if (tcOptionName == "brusreport2156")
                {
                    mWinRep.WinReportUserCompleted += new EventHandler<WinReportUserCompletedEventArgs>(mWinRep_WinReportUserCompleted);
                    // IsChecked.GetValueOrDefault() is true only for a checked box, so an
                    // unchecked or indeterminate (null) box both send "N". The HasValue test never
                    // changes the outcome.
                    mWinRep.WinReportUserAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? "Y" : "N", dtFrom.DateTime, dtTo.DateTime);
                }
                else if (tcOptionName == "brusreport2157")
                {
                    mWinRep.WinReportGroupAuditCompleted += new EventHandler<WinReportGroupAuditCompletedEventArgs>(mWinRep_WinReportGroupAuditCompleted);
                    mWinRep.WinReportGroupAuditAsync();
                }
                else if (tcOptionName == "brusreport2161")
                {
                    mWinRep.WinReportProfileAuditCompleted += new EventHandler<WinReportProfileAuditCompletedEventArgs>(mWinRep_WinReportProfileAuditCompleted);
                    mWinRep.WinReportProfileAuditAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? "Y" : "N",
                                                       dtFrom.DateTime,
                                                       dtTo.DateTime);
                }
                else if (tcOptionName == "brusreport2158")
                {
                    mWinRep.WinRepoProfileDetailsCompleted += new EventHandler<WinRepoProfileDetailsCompletedEventArgs>(mWinRep_WinRepoProfileDetailsCompleted);
                    mWinRep.WinRepoProfileDetailsAsync();
                }
                else if (tcOptionName == "brusreport2160")
                {
                    mWinRep.WinUserAuditRepDeatailsCompleted += new EventHandler<WinUserAuditRepDeatailsCompletedEventArgs>(mWinRep_WinUserAuditRepDeatailsCompleted);
                    mWinRep.WinUserAuditRepDeatailsAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? "Y" : "N",
                                                       dtFrom.DateTime,
                                                       dtTo.DateTime);
                }
                else if (tcOptionName == "brusreport2162")
                {
                    mWinRep.GroupAuditWinReportCompleted += new EventHandler<GroupAuditWinReportCompletedEventArgs>(mWinRep_GroupAuditWinReportCompleted);
                    mWinRep.GroupAuditWinReportAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? "Y" : "N",
                                                   dtFrom.DateTime,
                                                   dtTo.DateTime);
                }
                else if (tcOptionName == "brusreport2164")
                {
                    mWinRep.WinRepUserLoginCompleted += new EventHandler<WinRepUserLoginCompletedEventArgs>(mWinRep_WinRepUserLoginCompleted);
                    mWinRep.WinRepUserLoginAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? "Y" : "N",
                                                 dtFrom.DateTime,
                                                 dtTo.DateTime);
                }
                else if(tcOptionName == "brclistats1699")
                {
                    // Printing brclistats1699 needs an exchange; an empty combo text stops here
                    // with a message.
                    if (string.IsNullOrEmpty(ccboExchange.Text))
                    {
                        MessageHelper.Show("Please Select Exchange", "Exchange Problem", ccboExchange);
                        return;
                    }
                    dxBillPrint = new BaseDXWindow { AnimationType = WindowAnimationType.Slide };
                    dxBillPrint.Title = _Title + " Report";
                    usrPrintOption = new BillPrintOption(" ");
                    // When the dialog loads, the output combo is refilled from the dialog's
                    // ComboFill resource. The ExportToPDF and Email entries are left out by
                    // comparing each CValueMember with the enum names.
                    usrPrintOption.Loaded += (Src, e) =>
                    {
                        usrPrintOption.ccboOutput.ItemsSource = (usrPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z=> Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
                    };
                    // These option groups of the shared print dialog are collapsed because this
                    // report uses only the output choice and file name.
                    usrPrintOption.lytGrpClient.Visibility = System.Windows.Visibility.Collapsed;
                    usrPrintOption.lytItemEntAcc.Visibility = System.Windows.Visibility.Collapsed;
                    usrPrintOption.lytitmBrokageA.Visibility = System.Windows.Visibility.Collapsed;
                    usrPrintOption.lytitmBrokageB.Visibility = System.Windows.Visibility.Collapsed;
                    usrPrintOption.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
                    usrPrintOption.lytGrpSubClient.Visibility = System.Windows.Visibility.Collapsed;
                    usrPrintOption.lytGrpReportOutput.Visibility = System.Windows.Visibility.Collapsed;
                    usrPrintOption.ctxtFilename.Text = "ITORS";
                    // The OK handler takes over from here. ShowDialog blocks until the window
                    // closes, and usrPrintOption_OkClickEvent closes it itself.
                    usrPrintOption.OkClickEvent += usrPrintOption_OkClickEvent;
                    dxBillPrint.Closed += dxBillPrint_Closed;
                    dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;
                    dxBillPrint.Content = usrPrintOption;
                    dxBillPrint.ShowDialog();
                }
                // The spinner and the flip timer start only for the options whose request was
                // already sent above. For brclistats1699 the request starts in the OK handler,
                // which sets IsLoading but not the timer.
                if (tcOptionName != "brclistats1699")
                {
                    IsLoading = true;
                    lcFliper.StartTimer();
                }
            }
            else  
            {
                MessageHelper.Show("No Data found for Print", "Print");
            }
        }

        /// <summary>
        /// Drops the window reference once it closes, so a later print builds a new dialog.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxBillPrint = null;
        }

        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                usrPrintOption.ccboOutput.Focus();
            });
        }

        /// <summary>
        /// The sender is the PrintOptionsSC chosen in the dialog. The dialog's content is cleared
        /// and the window closed before the data request starts. Output index 2 goes to the report
        /// service and ends in an on-screen DevWiseTurn report. Any other index goes to the
        /// SystemSupport service, whose handler passes the returned zip to PrintFactory.
        /// </summary>
        private void usrPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            usrPrintOption = null;
            dxBillPrint.Content = null;
            dxBillPrint.Close();
            IsLoading = true;
            // As with the entire-date flag, only a checked chkstrkPre gives 1; unchecked or null
            // gives 0.
            int lnpass = chkstrkPre.IsChecked.GetValueOrDefault() && chkstrkPre.IsChecked.HasValue ? 1 : 0;

            // Index 0 gives 0 copies and index 1 gives 1 copy. Any other index, for example 3,
            // gives 1.
            lnCopies = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;

            if (_PrintOptionsSC.OutputIndex != 2)
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getDosInternetTradingvolumeCompleted += new EventHandler<SystemSupportProxy.getDosInternetTradingvolumeCompletedEventArgs>(mClient_getDosInternetTradingvolumeCompleted);
                mClient.getDosInternetTradingvolumeAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? 1 : 0,
                                                                                      dtFrom.DateTime,
                                                                                      dtTo.DateTime,
                                                                                      ccboExchange.Text,
                                                                                      _PrintOptionsSC.OutputIndex,
                                                                                      lnCopies,
                                                                                      _PrintOptionsSC.cFileName,
                                                                                      lnpass);
            }
            else
            {
                mWinRep = ServiceFactory.CreateMyReportsClient();
                mWinRep.getDosInternetTradingvolumeCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosInternetTradingvolumeCompletedEventArgs>(mWinRep_getDosInternetTradingvolumeCompleted);
                mWinRep.getDosInternetTradingvolumeAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? 1 : 0,
                                                         dtFrom.DateTime,
                                                         dtTo.DateTime,
                                                         ccboExchange.Text,
                                                         _PrintOptionsSC.OutputIndex,
                                                         lnCopies,
                                                         _PrintOptionsSC.cFileName,
                                                         lnpass);
            }
            IsLoading = true;
        }
        /// <summary>
        /// Starts the asynchronous load for the current option on a new SystemSupport client.
        /// Validation failures return before the spinner starts. The grid is emptied after the
        /// request is sent, so while the call runs, and after an empty or failed result, the grid
        /// stays without rows.
        /// </summary>
        private void FillData()
        {
            // The chkstrkPre flag is computed up front but is only sent in the brclistats1699
            // request.
            int lnpass = chkstrkPre.IsChecked.GetValueOrDefault() && chkstrkPre.IsChecked.HasValue ? 1 : 0;
            mClient = ServiceFactory.CreateSystemSupportClient();

            if (tcOptionName == "brusreport2156")
            {
                // A reversed range is rejected unless Entire Date is ticked, and only options
                // 2156, 2160 and 2162 apply this check.
                if (!chkDt.IsChecked.GetValueOrDefault() && dtFrom.DateTime > dtTo.DateTime)
                {
                    MessageHelper.Show("From date should not be less than To date");
                    return;
                }
                mClient.UserReportDeatailsCompleted += new EventHandler<UserReportDeatailsCompletedEventArgs>(mClient_UserReportDeatailsCompleted);
                mClient.UserReportDeatailsAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? "Y" : "N",
                                                dtFrom.DateTime,
                                                dtTo.DateTime);
            }
            else if (tcOptionName == "brusreport2157")
            {
                mClient.GroupProfileReportDetailsCompleted += new EventHandler<GroupProfileReportDetailsCompletedEventArgs>(mClient_GroupProfileReportDetailsCompleted);
                mClient.GroupProfileReportDetailsAsync();
            }
            else if (tcOptionName == "brusreport2161")
            {
                mClient.AuditProfileDetailsCompleted += new EventHandler<AuditProfileDetailsCompletedEventArgs>(mClient_AuditProfileDetailsCompleted);
                mClient.AuditProfileDetailsAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? "Y" : "N",
                                                    dtFrom.DateTime,
                                                    dtTo.DateTime);
            }
            else if (tcOptionName == "brusreport2158")
            {
                mClient.getProfileDetailsCompleted += new EventHandler<getProfileDetailsCompletedEventArgs>(mClient_getProfileDetailsCompleted);
                // The profile list request always sends the fixed flag "N" and takes no dates,
                // which matches lytSelection being collapsed for brusreport2158.
                mClient.getProfileDetailsAsync("N");
            }
            else if (tcOptionName == "brusreport2160")
            {
                if (!chkDt.IsChecked.GetValueOrDefault() && dtFrom.DateTime > dtTo.DateTime)
                {
                    MessageHelper.Show("From date should not be less than To date");
                    return;
                }
                mClient.UserAuditRepDeatailsCompleted += new EventHandler<UserAuditRepDeatailsCompletedEventArgs>(mClient_UserAuditRepDeatailsCompleted);
                mClient.UserAuditRepDeatailsAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? "Y" : "N",
                                                dtFrom.DateTime,
                                                dtTo.DateTime);
            }
            else if (tcOptionName == "brusreport2162")
            {
                if (!chkDt.IsChecked.GetValueOrDefault() && dtFrom.DateTime > dtTo.DateTime)
                {
                    MessageHelper.Show("From date should not be less than To date");
                    return;
                }
                mClient.GroupAuditRepDetailsCompleted += new EventHandler<GroupAuditRepDetailsCompletedEventArgs>(mClient_GroupAuditRepDetailsCompleted);
                mClient.GroupAuditRepDetailsAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? "Y" : "N",
                                                dtFrom.DateTime,
                                                dtTo.DateTime);
            }
            else if (tcOptionName == "brusreport2164")
            {
                mClient.UserLoginRepDetailsCompleted += new EventHandler<UserLoginRepDetailsCompletedEventArgs>(mClient_UserLoginRepDetailsCompleted);
                mClient.UserLoginRepDetailsAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? "Y" : "N",
                                                dtFrom.DateTime,
                                                dtTo.DateTime);
            }
            else if (tcOptionName == "brclistats1699")
            {
                // The turnover refresh needs an exchange text, the same rule that btnCrudPrint
                // applies before printing this option.
                if (string.IsNullOrEmpty(ccboExchange.Text))
                {
                    MessageHelper.Show("Please Select Exchange", "Exchange Problem", ccboExchange);
                    return;
                }
                mClient.getInternetTradingvolumeCompleted += new EventHandler<getInternetTradingvolumeCompletedEventArgs>(mClient_getInternetTradingvolumeCompleted);
                // Entire Date is sent as an integer 1 or 0 here, not as "Y" or "N". The request
                // also carries the exchange text, the chkstrkPre flag and an empty final string.
                mClient.getInternetTradingvolumeAsync(chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? 1 : 0,
                                                                                      dtFrom.DateTime,
                                                                                      dtTo.DateTime,
                                                                                      ccboExchange.Text,
                                                                                      lnpass,
                                                                                      "");
            }
            IsLoading = true;
            lcFliper.StartTimer();

            grdReport.ItemsSource = null;
        }
        #endregion
        #region Events

        /// <summary>
        /// Handles output index 2 of the brclistats1699 print. Any service error shows "No Data
        /// Found". Otherwise the returned zip is unpacked as XML and a DevWiseTurn report is opened
        /// over it. The print timer was never started on this path, so only IsLoading is reset.
        /// </summary>
        void mWinRep_getDosInternetTradingvolumeCompleted(object sender, FenraTo.ReportDataProxy.getDosInternetTradingvolumeCompletedEventArgs e)
        {
            IsLoading = false;
            mWinRep.getDosInternetTradingvolumeCompleted -= mWinRep_getDosInternetTradingvolumeCompleted;

            if (e.Error != null)
                MessageHelper.Show("No Data Found");
            else
            {
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                FenraTo.Web.Reports.DevWiseTurn rep = new FenraTo.Web.Reports.DevWiseTurn();
                // Replace removes every ".zip" in the name, so a result named turnover.zip makes
                // the report read the file named turnover.
                rep.Parameters["DevWiseTurnFile"].Value = e.Result.ZipName.Replace(".zip", "");
                rep.Parameters["Exch"].Value = ccboExchange.Text;
                // The date caption is "Entire Date Selected " when the box is checked. Otherwise
                // it gives both dates in dd/MM/yyyy form after " From Date " and " To Date ".
                rep.Parameters["Date"].Value = chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue
                    ? "Entire Date Selected " : " From Date " + dtFrom.DateTime.ToString("dd/MM/yyyy") + " To Date " + dtTo.DateTime.ToString("dd/MM/yyyy");
                new ReportModel(rep, this, null);
            }
        }

        /// <summary>
        /// Handles the non-screen outputs of the brclistats1699 print. The rest runs only when
        /// ErrorHandle returns true. A null result shows "No Data Exist". Output indices 0, 1 and 3
        /// map to PrintFactory modes 1, 2 and 4. Index 2 never arrives here because the OK handler
        /// sends it to the report service.
        /// </summary>
        void mClient_getDosInternetTradingvolumeCompleted(object sender, FenraTo.SystemSupportProxy.getDosInternetTradingvolumeCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getDosInternetTradingvolumeCompleted -= mClient_getDosInternetTradingvolumeCompleted;
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (e.Result != null)
                {
                    if (_PrintOptionsSC.OutputIndex == 0)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, dtFrom);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 1)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, dtFrom);

                    }
                    else if (_PrintOptionsSC.OutputIndex == 3)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, dtFrom);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist", "No Data", dtFrom);
                }
            }
        }

        /// <summary>
        /// Binds the exchange rows to ccboExchange and preselects all of them, then moves focus to
        /// the Entire Date box. If the call fails or returns no rows, the combo is left without
        /// items.
        /// </summary>
        void mClient_getExchangeSecurityCodeCompleted(object sender, getExchangeSecurityCodeCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getExchangeSecurityCodeCompleted -= mClient_getExchangeSecurityCodeCompleted;
            
                _Exch = new List<getExchangemaster>();
                if (DeCompressor.ErrorHandle(e.Error, "")
                    && DeCompressor.Execute(e.Result, out _Exch))
                {
                    if (_Exch != null && _Exch.Count > 0)
                    {
                        ccboExchange.ItemsSource = _Exch;
                        ccboExchange.SelectAllItems();
                        chkDt.Focus();
                    }
                }
        }

        /// <summary>
        /// The rest runs only when ErrorHandle returns true and Execute unpacks the container. Its
        /// first element holds the serialized turnover list. Rows bind the grid and enable Excel
        /// and Print; an empty or null list keeps both disabled and shows a message.
        /// </summary>
        void mClient_getInternetTradingvolumeCompleted(object sender, getInternetTradingvolumeCompletedEventArgs e)
        {
            lcFliper.StopTimer();
            IsLoading = false;
            mClient.getInternetTradingvolumeCompleted -= mClient_getInternetTradingvolumeCompleted;

            mContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "")
                     && DeCompressor.Execute(e.Result, out mContainer))
            {
                //Fill Function
                _IntTradVol = DeCompressor.Execute<List<ModIntTradVolSC>>(mContainer[0].ListItem);
                if (_IntTradVol != null && _IntTradVol.Count > 0)
                {
                    grdReport.ItemsSource = _IntTradVol;
                    grdReport.Focus();
                    grdReport.CurrentItem = grdReport.Columns[0];
                    BtnEnbDis(true);
                }
                else
                {
                    BtnEnbDis(false);
                    MessageHelper.Show("No Data Found", "No Data");
                }
            }
        }

        /// <summary>
        /// Like every report-service handler below, this stops the flip timer, clears IsLoading and
        /// detaches itself before reading the result. An error shows "No Data Found". A success
        /// unzips the XML and opens UserLogOnRep over it.
        /// </summary>
        void mWinRep_WinRepUserLoginCompleted(object sender, WinRepUserLoginCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mWinRep.WinRepUserLoginCompleted -= mWinRep_WinRepUserLoginCompleted;

                if (e.Error != null)
                    MessageHelper.Show("No Data Found");
                else
                {
                    //Direct method where the report redirected directly to Report makeing
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    UserLogOnRep rep = new UserLogOnRep();
                    // The file name parameter and the company phone, financial year and address
                    // parameters are each set to Visible = false. DevExpress then keeps them out
                    // of the viewer's parameter panel while still passing them to the report.
                    rep.Parameters["UserLogOnFile"].Value = e.Result.ZipName.Replace(".zip", "");
                    rep.Parameters["UserLogOnFile"].Visible = false;
                    rep.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    rep.Parameters["pcTelnoFen"].Visible = false;
                    rep.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    rep.Parameters["lcFinancialYear"].Visible = false;
                    rep.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    rep.Parameters["pcAddress"].Visible = false;
                    new ReportModel(rep, this, null);
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds GroupAuditRep from the unzipped group-audit XML. This handler returns early on
        /// error instead of using an else branch; the outcome is the same as in the other handlers.
        /// </summary>
        void mWinRep_GroupAuditWinReportCompleted(object sender, GroupAuditWinReportCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mWinRep.GroupAuditWinReportCompleted -= mWinRep_GroupAuditWinReportCompleted;

                if (e.Error != null)
                {
                    MessageHelper.Show("No Data Found");
                    return;
                }

                DeCompressor.UnZipFile(e.Result, ".xml", false);
                GroupAuditRep rep = new GroupAuditRep();
                rep.Parameters["GroupAudFile"].Value = e.Result.ZipName.Replace(".zip", "");
                rep.Parameters["GroupAudFile"].Visible = false;
                rep.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                rep.Parameters["pcTelnoFen"].Visible = false;
                rep.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                rep.Parameters["lcFinancialYear"].Visible = false;
                rep.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                rep.Parameters["pcAddress"].Visible = false;
                new ReportModel(rep, this, null);
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This handler passes the error object itself to MessageHelper rather than the fixed "No
        /// Data Found" text. The UserAudit file parameter is set last, after the company
        /// parameters, but before the report is opened.
        /// </summary>
        void mWinRep_WinUserAuditRepDeatailsCompleted(object sender, WinUserAuditRepDeatailsCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mWinRep.WinUserAuditRepDeatailsCompleted -= mWinRep_WinUserAuditRepDeatailsCompleted;

                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    UserDetailAuditRep rep = new UserDetailAuditRep();
                    rep.Parameters["UserAudit"].Visible = false;
                    rep.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    rep.Parameters["pcTelnoFen"].Visible = false;
                    rep.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    rep.Parameters["lcFinancialYear"].Visible = false;
                    rep.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    rep.Parameters["pcAddress"].Visible = false;
                    rep.Parameters["UserAudit"].Value = e.Result.ZipName.Replace(".zip", "");
                    new ReportModel(rep, this, null);
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds OraProfileRep over the unzipped profile XML for brusreport2158. Error and
        /// exception handling follow the same pattern as the handlers above.
        /// </summary>
        void mWinRep_WinRepoProfileDetailsCompleted(object sender, WinRepoProfileDetailsCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mWinRep.WinRepoProfileDetailsCompleted -= mWinRep_WinRepoProfileDetailsCompleted;

                if (e.Error != null)
                    MessageHelper.Show("No Data Found");
                else
                {
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    OraProfileRep rep = new OraProfileRep();
                    rep.Parameters["OraProfFile"].Value = e.Result.ZipName.Replace(".zip", "");
                    rep.Parameters["OraProfFile"].Visible = false;
                    rep.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    rep.Parameters["pcTelnoFen"].Visible = false;
                    rep.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    rep.Parameters["lcFinancialYear"].Visible = false;
                    rep.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    rep.Parameters["pcAddress"].Visible = false;
                    new ReportModel(rep, this, null);
                }

            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds ProfileAuditRept over the unzipped profile-audit XML for brusreport2161.
        /// </summary>
        void mWinRep_WinReportProfileAuditCompleted(object sender, WinReportProfileAuditCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mWinRep.WinReportProfileAuditCompleted -= mWinRep_WinReportProfileAuditCompleted;

                if (e.Error != null)
                    MessageHelper.Show("No Data Found");
                else
                {
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    ProfileAuditRept rep = new ProfileAuditRept();
                    rep.Parameters["ProfileXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                    rep.Parameters["ProfileXMLFile"].Visible = false;
                    rep.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    rep.Parameters["pcTelnoFen"].Visible = false;
                    rep.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    rep.Parameters["lcFinancialYear"].Visible = false;
                    rep.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    rep.Parameters["pcAddress"].Visible = false;
                    new ReportModel(rep, this, null);
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds GroupProfileRept for brusreport2157. Its error message is shown with btnCrud as
        /// the extra argument, unlike the other handlers.
        /// </summary>
        void mWinRep_WinReportGroupAuditCompleted(object sender, WinReportGroupAuditCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mWinRep.WinReportGroupAuditCompleted -= mWinRep_WinReportGroupAuditCompleted;

                if (e.Error != null)
                {
                    MessageHelper.Show("No Data Found", "Report", btnCrud);
                    return;
                }

                DeCompressor.UnZipFile(e.Result, ".xml", false);
                GroupProfileRept rep = new GroupProfileRept();
                rep.Parameters["GroupXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                rep.Parameters["GroupXMLFile"].Visible = false;
                rep.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                rep.Parameters["pcTelnoFen"].Visible = false;
                rep.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                rep.Parameters["lcFinancialYear"].Visible = false;
                rep.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                rep.Parameters["pcAddress"].Visible = false;
                new ReportModel(rep, this, null);
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds UserDetailRep for brusreport2156. Unlike the other reports, it adds an ldate
        /// caption: empty when Entire Date is checked, otherwise "From : " and "   To : " with both
        /// dates in dd/MM/yyyy form.
        /// </summary>
        void mWinRep_WinReportUserCompleted(object sender, WinReportUserCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mWinRep.WinReportUserCompleted -= mWinRep_WinReportUserCompleted;
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    //Direct method where the report redirected directly to Report makeing
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    UserDetailRep rep = new UserDetailRep();
                    rep.Parameters["UAudtDXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                    rep.Parameters["UAudtDXMLFile"].Visible = false;
                    rep.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    rep.Parameters["pcTelnoFen"].Visible = false;
                    rep.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    rep.Parameters["lcFinancialYear"].Visible = false;
                    rep.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    rep.Parameters["pcAddress"].Visible = false;
                    rep.Parameters["ldate"].Value = chkDt.IsChecked.GetValueOrDefault() && chkDt.IsChecked.HasValue ? string.Empty : "From : " + dtFrom.DateTime.ToString("dd/MM/yyyy") + "   To : " + dtTo.DateTime.ToString("dd/MM/yyyy") + " ";
                    rep.Parameters["ldate"].Visible = false;
                    new ReportModel(rep, this, null);
                }
            }

            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Like every grid-filling handler below, this unpacks the container only after ErrorHandle
        /// accepts the error state. It reads element 0, binds the list when it has rows, and
        /// otherwise shows "No Data Found" and leaves the grid empty.
        /// </summary>
        void mClient_GroupAuditRepDetailsCompleted(object sender, GroupAuditRepDetailsCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mClient.GroupAuditRepDetailsCompleted -= mClient_GroupAuditRepDetailsCompleted;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "")
                         && DeCompressor.Execute(e.Result, out mContainer))
                {
                    _GroupAuditList = DeCompressor.Execute<List<GroupAuditReportSC>>(mContainer[0].ListItem);
                    if (_GroupAuditList != null && _GroupAuditList.Count > 0)
                    {
                        grdReport.ItemsSource = _GroupAuditList;
                        // CurrentItem is set to the first grid column after binding, as in the
                        // other user and audit handlers.
                        grdReport.CurrentItem = grdReport.Columns[0];
                    }
                    else
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the grid for brusreport2160 with the same row type, and the same _UserList field,
        /// as the brusreport2156 user list.
        /// </summary>
        void mClient_UserAuditRepDeatailsCompleted(object sender, UserAuditRepDeatailsCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mClient.UserAuditRepDeatailsCompleted -= mClient_UserAuditRepDeatailsCompleted;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "")
                         && DeCompressor.Execute(e.Result, out mContainer))
                {
                    _UserList = DeCompressor.Execute<List<GroupUserDetailSC>>(mContainer[0].ListItem);
                    if (_UserList != null && _UserList.Count > 0)
                    {
                        grdReport.ItemsSource = _UserList;
                        grdReport.CurrentItem = grdReport.Columns[0];
                    }
                    else
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the grid with profile master rows for brusreport2158.
        /// </summary>
        void mClient_getProfileDetailsCompleted(object sender, getProfileDetailsCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mClient.getProfileDetailsCompleted -= mClient_getProfileDetailsCompleted;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "")
                         && DeCompressor.Execute(e.Result, out mContainer))
                {
                    _ProfileUser = DeCompressor.Execute<List<ProfileMasterSC>>(mContainer[0].ListItem);
                    if (_ProfileUser != null && _ProfileUser.Count > 0)
                    {
                        grdReport.ItemsSource = _ProfileUser;
                        grdReport.CurrentItem = grdReport.Columns[0];
                    }
                    else
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the grid with the old and new profile values for brusreport2161.
        /// </summary>
        void mClient_AuditProfileDetailsCompleted(object sender, AuditProfileDetailsCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mClient.AuditProfileDetailsCompleted -= mClient_AuditProfileDetailsCompleted;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "")
                         && DeCompressor.Execute(e.Result, out mContainer))
                {
                    _ProfileAuditList = DeCompressor.Execute<List<ProfileAuditSC>>(mContainer[0].ListItem);
                    if (_ProfileAuditList != null && _ProfileAuditList.Count > 0)
                    {
                        grdReport.ItemsSource = _ProfileAuditList;
                        grdReport.CurrentItem = grdReport.Columns[0];
                    }
                    else
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds only the groups whose TileTag, followed by a comma, occurs in the company's
        /// enabled-menu text. If lcEnableMenu is null, "No Data Found" is shown even when the
        /// service returned groups.
        /// </summary>
        void mClient_GroupProfileReportDetailsCompleted(object sender, GroupProfileReportDetailsCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mClient.GroupProfileReportDetailsCompleted -= mClient_GroupProfileReportDetailsCompleted;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "")
                         && DeCompressor.Execute(e.Result, out mContainer))
                {
                    _GroupList = DeCompressor.Execute<List<GroupMasterSC>>(mContainer[0].ListItem);
                    if (_GroupList != null && _GroupList.Count > 0 && CurrentCompany.lcEnableMenu != null)
                    {
                        // The enabled-menu bytes are decoded as UTF-16 (Encoding.Unicode) over
                        // their whole length.
                        string lcEnableMenu = System.Text.Encoding.Unicode.GetString(CurrentCompany.lcEnableMenu, 0, CurrentCompany.lcEnableMenu.Length);
                        // The match is a substring test. If the text is "A1,B2,", TileTags "A1"
                        // and "B2" are kept and "C3" is dropped. A filtered result with no rows is
                        // still bound, so the grid gets a non-null but empty source.
                        var query = _GroupList.AsEnumerable().Where(a => lcEnableMenu.Contains(a.TileTag + ","));
                        List<GroupMasterSC> _GroupList2 = query.ToList();
                        grdReport.ItemsSource = _GroupList2;
                    }
                    else
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the grid for brusreport2156, reusing _UserList with the brusreport2160 handler.
        /// </summary>
        void mClient_UserReportDeatailsCompleted(object sender, UserReportDeatailsCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mClient.UserReportDeatailsCompleted -= mClient_UserReportDeatailsCompleted;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "")
                         && DeCompressor.Execute(e.Result, out mContainer))
                {
                    _UserList = DeCompressor.Execute<List<GroupUserDetailSC>>(mContainer[0].ListItem);
                    if (_UserList != null && _UserList.Count > 0)
                    {
                        grdReport.ItemsSource = _UserList;
                        grdReport.CurrentItem = grdReport.Columns[0];

                    }
                    else
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the grid with the log-on rows for brusreport2164.
        /// </summary>
        void mClient_UserLoginRepDetailsCompleted(object sender, UserLoginRepDetailsCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                IsLoading = false;
                mClient.UserLoginRepDetailsCompleted -= mClient_UserLoginRepDetailsCompleted;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "")
                         && DeCompressor.Execute(e.Result, out mContainer))
                {
                    _LogonList = DeCompressor.Execute<List<UserLoginReportSC>>(mContainer[0].ListItem);
                    if (_LogonList != null && _LogonList.Count > 0)
                    {
                        grdReport.ItemsSource = _LogonList;
                        grdReport.CurrentItem = grdReport.Columns[0];

                    }
                    else
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Ticking Entire Date locks both pickers. Their values are still sent with each request,
        /// but with the entire-date flag set to "Y" or 1.
        /// </summary>
        private void chkDt_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            dtFrom.IsEnabled = false;
            dtTo.IsEnabled = false;
        }

        private void chkDt_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            dtFrom.IsEnabled = true;
            dtTo.IsEnabled = true;
        }
        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Returns the title for the current option and stores it in _Title, where the
        /// brclistats1699 print dialog reads it. For an unlisted option, _Title is left as it was,
        /// initially empty.
        /// </summary>
        public string GetTitle()
        {
            if (tcOptionName == "brusreport2156")
                _Title = "User List Report";
            else if (tcOptionName == "brusreport2157")
                _Title = "User Group Profile";
            else if (tcOptionName == "brusreport2161")
                _Title = "User Profile Audit";
            else if (tcOptionName == "brusreport2158")
                _Title = "User Oracle Audit";
            else if (tcOptionName == "brusreport2160")
                _Title = "User Audit Report";
            else if (tcOptionName == "brusreport2162")
                _Title = "User Audit Group Profile";
            else if (tcOptionName == "brusreport2164")
                _Title = "User Log-On Report";
            else if (tcOptionName == "brclistats1699")
                _Title = "Device Wise Turnover";
            return _Title;
        }

        /// <summary>
        /// Sets the header of the first tab to the same text GetTitle returns for the option. The
        /// first item must be a DXTabItem; otherwise the as-cast yields null and setting Header
        /// throws.
        /// </summary>
        private void getTabName(string tcOptionName)
        {
            if (tcOptionName == "brusreport2156")
            {
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "User List Report";
            }
            else if (tcOptionName == "brusreport2157")
            {
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "User Group Profile";
            }
            else if (tcOptionName == "brusreport2161")
            {
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "User Profile Audit";
            }
            else if (tcOptionName == "brusreport2158")
            {
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "User Oracle Audit";
            }
            else if (tcOptionName == "brusreport2160")
            {
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "User Audit Report";
            }
            else if (tcOptionName == "brusreport2162")
            {
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "User Audit Group Profile";
            }
            else if (tcOptionName == "brusreport2164")
            {
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "User Log-On Report";
            }
            else if (tcOptionName == "brclistats1699")
            {
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Device Wise Turnover";
            }
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return btnCrud; }
        }
        #endregion

        #region IDisposable Members
        /// <summary>
        /// Detaches every completion handler from whichever client instances the fields hold, then
        /// aborts and drops them. It then releases the lists, strings and named controls and
        /// empties Layoutroot.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.getDosInternetTradingvolumeCompleted -= mClient_getDosInternetTradingvolumeCompleted;
                mClient.GroupProfileReportDetailsCompleted -= mClient_GroupProfileReportDetailsCompleted;
                mClient.UserReportDeatailsCompleted -= mClient_UserReportDeatailsCompleted;
                mClient.AuditProfileDetailsCompleted -= mClient_AuditProfileDetailsCompleted;
                mClient.getProfileDetailsCompleted -= mClient_getProfileDetailsCompleted;
                mClient.UserAuditRepDeatailsCompleted -= mClient_UserAuditRepDeatailsCompleted;
                mClient.GroupAuditRepDetailsCompleted -= mClient_GroupAuditRepDetailsCompleted;
                mClient.UserLoginRepDetailsCompleted -= mClient_UserLoginRepDetailsCompleted;
                mClient.getInternetTradingvolumeCompleted -= mClient_getInternetTradingvolumeCompleted;
                mClient.getExchangeSecurityCodeCompleted -= mClient_getExchangeSecurityCodeCompleted;
                mClient.Abort();
                mClient = null;
            }

            if (mWinRep != null)
            {
                mWinRep.WinReportUserCompleted -= mWinRep_WinReportUserCompleted;
                mWinRep.WinReportGroupAuditCompleted -= mWinRep_WinReportGroupAuditCompleted;
                mWinRep.WinReportProfileAuditCompleted -= mWinRep_WinReportProfileAuditCompleted;
                mWinRep.WinRepoProfileDetailsCompleted -= mWinRep_WinRepoProfileDetailsCompleted;
                mWinRep.WinUserAuditRepDeatailsCompleted -= mWinRep_WinUserAuditRepDeatailsCompleted;
                mWinRep.GroupAuditWinReportCompleted -= mWinRep_GroupAuditWinReportCompleted;
                mWinRep.WinRepUserLoginCompleted -= mWinRep_WinRepUserLoginCompleted;
                mWinRep.getDosInternetTradingvolumeCompleted -= mWinRep_getDosInternetTradingvolumeCompleted;
                mWinRep.Abort();
                mWinRep = null;
            }
            // The chkDt handlers are removed before the field is nulled, because no reference is
            // left to unsubscribe through afterwards.
            chkDt.Checked -= chkDt_Checked;
            chkDt.Unchecked -= chkDt_Unchecked;
            chkDt = null;
            grdReport.ItemsSource = null;
            _Exch = null;
            _IntTradVol = null;
            _UserList = null;
            _ProfileAuditList = null;
            _GroupList = null;
            _LogonList = null;
            _GroupAuditList = null;
            _ProfileUser = null;
            lstShortcutInfo = null;
            mContainer = null;
            tcOptionName = null;
            SelExchange = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            lcExcelFileName = null;
            lcExcelSheetName = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null; 
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            _Title = null;
            CurrCRUDState = null;
            btnCrud = null;
            grdColumnGenerate = null;
            grdReport = null;
            tblReport = null;
            lcFliper = null;
            dtFrom = null;
            dtTo = null;
            usrPrintOption = null;
            dxBillPrint = null;
            _PrintOptionsSC = null;
            lytSelection = null;
            layoutGroup4 = null;
            
            Layoutroot.Children.Clear();
            Layoutroot = null;
            // The Excel and column-spec strings end up as string.Empty, not null, after Dispose.
            sRepHdr = string.Empty;
            lcFieldname = string.Empty;
            lcColorStyle = string.Empty;
            lcStr = string.Empty;
            lcExcelFileName =string.Empty;
            lcExcelSheetName = string.Empty;
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lnColumnWidth = string.Empty; 
            lcDataType = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
        }
        #endregion
    }
}
