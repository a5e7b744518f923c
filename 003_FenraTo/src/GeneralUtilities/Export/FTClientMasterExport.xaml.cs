/*
 * Drives a screen that, depending on the option name it is built with, either runs a client master
 * export that returns a zip of files or runs one of several report queries whose rows are shown in
 * a grid and fetched as a server-side file. The constructor stores the option name and calls
 * setDetails, which fills the fixed combo lists, starts the firm and branch lookup and builds the
 * grid columns for that option; the constructor then shows or hides layout groups. Export goes
 * through CheckValidation and AssignParameters into one asynchronous service call, while Ok picks
 * one of six service calls by option name. Each completion handler clears the loading state and
 * unpacks its result through DeCompressor. It then either writes the zip locally or passes a
 * server file name to FileDownload. Dispose aborts the proxy and drops handlers and references.
 */
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.UtilityServiceProxy;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using System.Xml.Serialization;

namespace FenraTo.GeneralUtilities.Export
{
    public partial class FTClientMasterExport : BaseControl, IBaseControl
    {
        #region Variable Declarations
        /// <summary>
        /// Service client used by every call on this screen; setDetails creates it, and OkClick and
        /// the export completion handler each replace it with a new client, so handlers attached to
        /// an earlier instance stay on that earlier instance.
        /// </summary>
        UtilityServiceClient _proxy;
        /// <summary>
        /// Created anew in each FileDownload call that gets past the save prompt; its completion
        /// event leads to DownloadEngine_DownloadFileCompleted.
        /// </summary>
        DownloadEngine DownloadEngine = null;
        /// <summary>
        /// Used only to call Generate with the six pipe-delimited column strings below; each
        /// generator method replaces it.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Dialog and writer used only on the zip save path in webSrv_ClientexportCompleted.
        /// </summary>
        SaveFileDialog objSFD = null;
        BinaryWriter sw = null;

        /// <summary>
        /// Selects the layout, grid columns, service call, shortcut row and title; Dispose resets
        /// it to empty, after which GetTitle matches nothing.
        /// </summary>
        string OptionName = string.Empty;
        /// <summary>
        /// Zip name returned by the export call; it is passed back to the service to fetch the grid
        /// rows for that same export.
        /// </summary>
        string zipFileName = string.Empty;
        /// <summary>
        /// Column specs as '|' separated lists that must line up position by position: in the
        /// map-clients layout the third entry of each string describes one column, with header Old
        /// Dealer Code, field COLDDEALERCODE, width 100, type C, visible Y and summary N.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnWidth = string.Empty;
        string lcColumnDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;

        /// <summary>
        /// Rows for the shortcut key help grid, built once in ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Fixed item sources for the export criteria, export data and version combos;
        /// AssignParameters reads the selected items back as these types.
        /// </summary>
        List<ExportValue> mExportValue = null;
        List<ExportData> mExportData = null;
        List<VersionControl> mVersion = null;
        /// <summary>
        /// Rows returned by whichever report call completed last; each callback replaces it.
        /// </summary>
        List<modParticipantDetails> _list = null;
        /// <summary>
        /// Firm master response container: entry 0 holds the firm list and entry 1 the CTCL branch
        /// list.
        /// </summary>
        List<ListContainer> mList = null;
        List<GetFirmMaster> listFirm = null;
        List<GetCTCLBranchMaster> listBranch = null;
        /// <summary>
        /// The same list object as cbcFirm.ItemsSource, kept to find the current company's firm by
        /// position.
        /// </summary>
        List<GetFirmMaster> lstcboFirmSelection = null;
        /// <summary>
        /// Grid rows fetched after a client export completes.
        /// </summary>
        List<FTClientMasterExp> mClientExport = null;
        #endregion

        #region Constructor
        /// <summary>
        /// OptionName is stored before setDetails and ShortCutBind because both branch on it; the
        /// layout changes after them override the markup defaults for the chosen option.
        /// </summary>
        public FTClientMasterExport(string OptionName)
        {
            InitializeComponent();
            // Hands actionCtrl to the BaseControl member that holds the current action bar.
            _CurrActionControl = actionCtrl;
            this.OptionName = OptionName;
            setDetails();
            ShortCutBind();

            // Only these four option names show the provider row; the Ok calls of their groups all
            // pass nchkIgnrProv as a 1 or 0 argument.
            if(OptionName == "brNOWFrontEn2472" || OptionName == "brNOWFrontEn2446"||OptionName=="brNOWFrontEn2471" || OptionName== "brNOWFrontEn2450")
            {
                lytlblProvider.Visibility = Visibility.Visible;

            }

            // Export mode: Ok is hidden so only Export and Info stay on the action bar, the
            // participant group is hidden and the branch and other-criteria groups are shown on a
            // wider layout.
            if (OptionName.Equals("brftmenu1170") || OptionName.Equals("braddon32891"))
            {
                actionCtrl.ShowOk = false;

                // braddon32891 swaps in cboOtherCriteria22, from which AssignParameters reads only
                // the active-clients item.
                if (OptionName.Equals("braddon32891"))
                {
                    cboOtherCriteria.Visibility = Visibility.Collapsed;
                    cboOtherCriteria22.Visibility = Visibility.Visible;
                }
                if (OptionName.Equals("brftmenu1170"))
                {
                    // brftmenu1170 shows both template id spinners, which AssignParameters reads
                    // into tnUserDefined and tnUserdefined1, and enables the security POA criteria
                    // item.
                    lgTempid.Visibility = lgTempid1.Visibility = Visibility.Visible;
                    cboOtherCriteria.Width = 220;
                    cbiSecurityPOA.IsEnabled = true;
                }
                else
                {
                    cboOtherCriteria22.Width = 320;
                }
                ParticipantDetails.Visibility = Visibility.Collapsed;
                LayGrpBranches.Visibility = LayGrpOtherCriteria.Visibility = Visibility.Visible;
                LayOutMainGroup.Width = 1250;
            }
            else if (OptionName.Equals("brOmnesys1998") || OptionName.Equals("brNOWFrontEn2472"))
            {
                myTimer.Visibility = Visibility.Collapsed;
                ParticipantDetails.Visibility = Visibility.Visible;
                LayGrpBranches.Visibility = LayGrpOtherCriteria.Visibility = Visibility.Collapsed;
                actionCtrl.ShowOk = true;
                actionCtrl.ShowExport = false;
            }
            else if (OptionName.Equals("brOmnesys1596") || OptionName.Equals("brNOWFrontEn2446"))
            {
                myTimer.Visibility = Visibility.Collapsed;
                ParticipantDetails.Visibility = Visibility.Visible;
                LayGrpBranches.Visibility = LayGrpOtherCriteria.Visibility = Visibility.Collapsed;
                actionCtrl.ShowOk = true;
                actionCtrl.ShowExport = false;
            }
            else if (OptionName.Equals("brOmnesys1895") || OptionName.Equals("brNOWFrontEn2471"))
            {
                myTimer.Visibility = Visibility.Collapsed;
                ParticipantDetails.Visibility = LayModifiedDate.Visibility = Visibility.Visible;
                LayGrpBranches.Visibility = LayGrpOtherCriteria.Visibility = Visibility.Collapsed;
               // The IPO row is shown for only one name of this pair, although OkClick sends
               // chkincludeIPO's value for both.
               if (OptionName == "brOmnesys1895")
                {
                    lyincludeIPO.Visibility = Visibility.Visible;
                }
                actionCtrl.ShowOk = true;
                actionCtrl.ShowExport = false;
            }
            else if (OptionName.Equals("brOmnesys1606")|| OptionName.Equals("brNOWFrontEn2450"))
            {
                myTimer.Visibility = Visibility.Collapsed;
                ParticipantDetails.Visibility = Visibility.Visible;
                LayGrpBranches.Visibility = LayGrpOtherCriteria.Visibility = Visibility.Collapsed;
                actionCtrl.ShowOk = true;
                actionCtrl.ShowExport = false;
            }
            else if (OptionName.Equals("brOmnesys1894") || OptionName.Equals("brNOWFrontEn2457"))
            {
                myTimer.Visibility = Visibility.Collapsed;
                LayClientCodeStartWith.Visibility = LayGrpBranches.Visibility = LayGrpOtherCriteria.Visibility = LayActiveClientsOnly.Visibility = Visibility.Collapsed;
                actionCtrl.ShowOk = true;
                actionCtrl.ShowExport = false;
            }
            else if (OptionName.Equals("brOmnesys1890") || OptionName.Equals("brNOWFrontEn2456"))
            {
                myTimer.Visibility = Visibility.Collapsed;
                ParticipantDetails.Visibility = Visibility.Visible;
                LayGrpBranches.Visibility = LayGrpOtherCriteria.Visibility = Visibility.Collapsed;
                actionCtrl.ShowOk = true;
                actionCtrl.ShowExport = false;
                LayMapClients.Visibility = Visibility.Visible;
            }
        }
        #endregion Constructor

        #region AssignParameters
        /// <summary>
        /// Copies the form into the parameter object that ExportClick sends to ClientexportAsync.
        /// Each criteria flag is 1 when its label is in the checked combo's EditValue list and 0
        /// otherwise; if that list is null or empty the flags keep whatever the new
        /// ClientExportParam holds. The braddon32891 branch sets every flag to 0 except
        /// activeClient and leaves tnSecurityPOA untouched.
        /// </summary>
        public void AssignParameters(ref ClientExportParam vParam)
        {
            List<object> vListItem;
            if (OptionName.Equals("braddon32891"))
            {
                vListItem = cboOtherCriteria22.EditValue as List<object>;
                if (vListItem != null && vListItem.Count > 0)
                {
                    vParam.surveillance = 0;
                    vParam.uccConfirmation = 0;
                    vParam.autoSurveillance = 0;
                    // Example: with EditValue holding only the active-clients label, activeClient
                    // becomes 1 and every other flag 0.
                    vParam.activeClient = Convert.ToInt32(vListItem.Contains("Export Only Active Clients"));
                    vParam.internetClient = 0;
                    vParam.spanMargin = 0;
                    vParam.globalOfflineClient = 0;
                    vParam.globalOnlineClient = 0;
                    vParam.tnConverttoonline = 0;
                    vParam.tnClientvalidation = 0;
                    vParam.tnMarginexportindicator = 0;
                    vParam.FTApiDirectExp = 0;
                }
            }
            else
            {
                vListItem = cboOtherCriteria.EditValue as List<object>;
                if (vListItem != null && vListItem.Count > 0)
                {
                    // List.Contains compares by equality, so a flag is only set when an EditValue
                    // entry equals its label exactly.
                    vParam.surveillance = Convert.ToInt32(vListItem.Contains("Surveillance On-Off"));
                    vParam.uccConfirmation = Convert.ToInt32(vListItem.Contains("UCC Confirmation"));
                    vParam.autoSurveillance = Convert.ToInt32(vListItem.Contains("Auto Surveillance"));
                    vParam.activeClient = Convert.ToInt32(vListItem.Contains("Export Only Active Clients"));
                    vParam.internetClient = Convert.ToInt32(vListItem.Contains("Ignore Internet Clients"));
                    vParam.spanMargin = Convert.ToInt32(vListItem.Contains("Check Span Margin"));
                    vParam.globalOfflineClient = Convert.ToInt32(vListItem.Contains("Global Offline Client"));
                    vParam.globalOnlineClient = Convert.ToInt32(vListItem.Contains("Global Online Client"));
                    vParam.tnConverttoonline = Convert.ToInt32(vListItem.Contains("Convert To Online"));
                    vParam.tnClientvalidation = Convert.ToInt32(vListItem.Contains("Client Validation"));
                    vParam.tnMarginexportindicator = Convert.ToInt32(vListItem.Contains("Margin Export Indicator"));
                    vParam.FTApiDirectExp = Convert.ToInt32(vListItem.Contains("FT Api Direct Export"));
                    vParam.tnSecurityPOA = Convert.ToInt32(vListItem.Contains("Security POA"));
                }
            }

            // Template ids are set only when their text is not blank; Convert.ToInt32 throws for
            // text that is not a whole number.
            if (!string.IsNullOrWhiteSpace(spinTempid.Text)) vParam.tnUserDefined = Convert.ToInt32(spinTempid.Text);
            if (!string.IsNullOrWhiteSpace(spinTempid1.Text)) vParam.tnUserdefined1 = Convert.ToInt32(spinTempid1.Text);

            vParam.transactionDate = dteTranDate.DateTime;
            vParam.BranchCode = cbcBranch.Text;
            vParam.ClientCode = txtClientCode.Text;
            vParam.endDate = dteEndDate.DateTime;
            // These three casts need a selected item in each combo; combo_LostFocus puts index 0
            // back when a combo loses focus with nothing selected.
            vParam.exportCriteria = (cboExportCriteria.SelectedItem as ExportValue).exportvalue;
            vParam.exportDataFor = (cboExportDataFor.SelectedItem as ExportData).ExportDataFor;
            vParam.IgnoreFirmNumber = Convert.ToInt32(chkIgnoreFirmNo.IsChecked);
            vParam.startDate = dteStartDate.DateTime;
            vParam.versionControl = (cboVersionControl.SelectedItem as VersionControl).version;
            // An empty text forces the entire flag to 1 whatever the checkbox says: empty client
            // code with the box unchecked gives 1, while code "A1" with the box unchecked gives 0.
            vParam.entireClient = string.IsNullOrEmpty(txtClientCode.Text) ? 1 : Convert.ToInt32(chkEntireClient.IsChecked);
            vParam.entireBranches = string.IsNullOrEmpty(cbcBranch.Text) ? 1 : Convert.ToInt32(chkEntireBranches.IsChecked);
            vParam.timeSelection = Convert.ToInt32(chkTimeSelection.IsChecked);
            // optionSelected is 1 only when the selected export-data value's text equals the first
            // entry of the non-braddon list; every other choice, including the single braddon32891
            // entry, gives 2.
            if (cboExportDataFor.SelectedItemValue.ToString() == "Odin Terminal") vParam.optionSelected = 1;
            else vParam.optionSelected = 2;
            vParam.firmSelection = cbcFirm.Text;
            // Passes the option name through so the service can tell which menu started the
            // export.
            vParam.tcOptionType = OptionName;
        }
        #endregion

        #region CheckValidation
        /// <summary>
        /// Checks the rules in order and stops at the first failure, showing a message, focusing
        /// the control concerned and returning false. A start date equal to the end date passes;
        /// only a later start is rejected.
        /// </summary>
        private bool CheckValidation()
        {
            if (chkEntireClient.IsChecked == false && string.IsNullOrEmpty(txtClientCode.Text))
            {
                MessageHelper.Show("Client Code should not be empty if Entire clients not selected", "Client Code Problem");
                txtClientCode.Focus();
                return false;
            }
            else if (chkEntireBranches.IsChecked == false && string.IsNullOrEmpty(cbcBranch.Text))
            {
                MessageHelper.Show("CTCL Branch Code should not be empty if Entire branch not selected", "CTCL Branch Code Problem");
                cbcBranch.Focus();
                return false;
            }
            else if (dteStartDate.DateTime > dteEndDate.DateTime)
            {
                MessageHelper.Show("End Date should be greater than Start date", "End Date Problem");
                dteStartDate.Focus();
                return false;
            }
            else if (cboExportCriteria.SelectedIndex == 1 && chkTimeSelection.IsChecked == false)
            {
                MessageHelper.Show("Modification Requires Time Selection to be Enabled", "Time Problem");
                chkTimeSelection.Focus();
                return false;
            }
            return true;
        }
        #endregion

        #region Export Click

        /// <summary>
        /// Runs only when CheckValidation passes: starts the timer, builds the parameters, attaches
        /// the completion handler, fires the asynchronous export and clears the grid while the
        /// export runs.
        /// </summary>
        private void ExportClick()
        {
            if (CheckValidation())
            {
                myTimer.StartTimer();
                ClientExportParam ObjUser;
                ObjUser = new ClientExportParam();
                AssignParameters(ref ObjUser);
                // The handler is attached before the call is made so the completion cannot be
                // missed; webSrv_ClientexportCompleted detaches it again, so each completed export
                // removes the one it added.
                _proxy.ClientexportCompleted += new EventHandler<ClientexportCompletedEventArgs>(webSrv_ClientexportCompleted);
                _proxy.ClientexportAsync(ObjUser);
                // Clearing the grid here keeps rows from an earlier export from showing until
                // webSrv_ClientexportCompleted fetches fresh ones.
                grFTClientDetails.ItemsSource = null;
                IsLoading = true;
            }
        }

        #endregion Export Click

        #region Info
        /// <summary>
        /// Sets the BaseControl flag that shows the shortcut key help.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion Info

        /// <summary>
        /// Report-mode option names get an Ok row bound to Alt + O; every other name, including
        /// brftmenu1170, braddon32891 and unmatched names, gets the Export row bound to Alt + T.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            if(OptionName.Equals("brOmnesys1596") || OptionName.Equals("brNOWFrontEn2446") || OptionName.Equals("brOmnesys1606") || OptionName.Equals("brNOWFrontEn2450") || OptionName.Equals("brOmnesys1890") || OptionName.Equals("brNOWFrontEn2456") || OptionName.Equals("brOmnesys1894") || OptionName.Equals("brNOWFrontEn2457") || OptionName.Equals("brOmnesys1895") || OptionName.Equals("brNOWFrontEn2471") || OptionName.Equals("brOmnesys1998"))
                lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            else
                lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #region Form Event
        /// <summary>
        /// Actual Method Execution start from here
        /// </summary>
        public void setDetails()
        {
            // IsLoading stays true until webSrv_getFirmMasterCompleted runs.
            IsLoading = true;
            _proxy = ServiceFactory.CreateUtilityServiceClient();
            _proxy.getFirmMasterCompleted += new EventHandler<getFirmMasterCompletedEventArgs>(webSrv_getFirmMasterCompleted);
            _proxy.getFirmMasterAsync();
            // Both entire checkboxes start checked, so an untouched form passes the first two
            // checks in CheckValidation.
            chkEntireClient.IsChecked = true;
            chkEntireBranches.IsChecked = true;
            // Addition is index 0 and Modification index 1; CheckValidation relies on that order.
            mExportValue = new List<ExportValue>() { new ExportValue() { exportvalue = "Addition" }, new ExportValue() { exportvalue = "Modification" } };
            cboExportCriteria.ItemsSource = mExportValue;

            if (OptionName.Equals("braddon32891"))
            {
                mExportData = new List<ExportData>() { new ExportData() { ExportDataFor = "NEAT Terminal" } };
                cboExportDataFor.ItemsSource = mExportData;
            }
            else
            {
                mExportData = new List<ExportData>() { new ExportData() { ExportDataFor = "Odin Terminal"}, new ExportData() { ExportDataFor = "Internet Frontend" } };
                cboExportDataFor.ItemsSource = mExportData;
            }
            // braddon32891 gets a single version entry; all other names get the full list, in the
            // order shown, as the version combo source.
            if (OptionName.Equals("braddon32891"))
            {
                mVersion = new List<VersionControl>() { new VersionControl() { version = "1.0.0.0" } };
            }
            else
            {
                mVersion = new List<VersionControl>() { new VersionControl() { version = "7.9.0.1" }, new VersionControl() { version = "7.8.0.1" }, new VersionControl() { version = "6.0.0.1" }, new VersionControl() { version = "7.10.0.1" }, new VersionControl() { version = "7.10.0.2" }, new VersionControl() { version = "9.1.0.5" }, new VersionControl() { version = "9.1.0.5L" }, new VersionControl() { version = "10.0.0.2" }, new VersionControl() { version = "10.0.3.0" }, new VersionControl() { version = "SP16" } };
            }
            cboVersionControl.ItemsSource = mVersion;
            // Each action lambda runs its method and returns true whatever the method did,
            // including when validation fails.
            actionCtrl.ExportFunc = () => { ExportClick(); return true; };
            actionCtrl.InfoFunc = () => { InfoClick(); return true; };
            actionCtrl.OkFunc = () => { OkClick(); return true; };

            // Exactly one generator runs for each known option name; an unmatched name leaves the
            // grid columns as declared in the markup.
            if (OptionName.Equals("brftmenu1170") || OptionName.Equals("braddon32891"))
            {
                GridColumnGenerator();
            }
            else if (OptionName.Equals("brOmnesys1998") || OptionName.Equals("brNOWFrontEn2472"))
            {
                GridColumnGeneratorParticipant();
            }
            else if (OptionName.Equals("brOmnesys1596") || OptionName.Equals("brNOWFrontEn2446"))
            {
                GridColumnGeneratorAutoSquareOff();
            }
            else if (OptionName.Equals("brOmnesys1895") ||OptionName.Equals("brNOWFrontEn2471"))
            {
                GridColumnGeneratorInvestorSegment();
            }
            else if (OptionName.Equals("brOmnesys1606")|| OptionName.Equals("brNOWFrontEn2450"))
            {
                GridColumnGeneratorBTST();
            }
            else if (OptionName.Equals("brOmnesys1894") || OptionName.Equals("brNOWFrontEn2457"))
            {
                GridColumnGeneratorInactiveClient();
            }
            else if (OptionName.Equals("brOmnesys1890") || OptionName.Equals("brNOWFrontEn2456"))
            {
                GridColumnGeneratorMapClients();
            }
        }
        #endregion Form Event

        #region OKClicked
        /// <summary>
        /// Starts the report call for the current option name on a new proxy, attaching that call's
        /// completion handler first. Every call passes an empty string first and reads the controls
        /// directly, without CheckValidation. The argument order differs between calls, so a change
        /// to one service signature must be matched only in its own branch.
        /// </summary>
        private void OkClick()
        {
            IsLoading = true;
            _proxy = ServiceFactory.CreateUtilityServiceClient();
            // true for the first name of each pair and false for its counterpart, because exactly
            // one name in each pair contains this text.
            bool tcOptionpath = (OptionName.Contains("Omnesys") ? true : false);
            if (OptionName.Equals("brOmnesys1998") || OptionName.Equals("brNOWFrontEn2472"))
            {
                _proxy.InvclientParticipantcodeCompleted += new EventHandler<InvclientParticipantcodeCompletedEventArgs>(_proxy_InvclientParticipantcodeCompleted);
                // Argument order here: empty string, entire client, client code, active
                // participant flag, firm text, version text, option path flag, time selection,
                // start date, end date, ignore provider flag.
                _proxy.InvclientParticipantcodeAsync("", Convert.ToInt32(chkEntireClient.IsChecked), txtClientCode.Text, Convert.ToInt32(chkActiveClientParticipant.IsChecked), cbcFirm.Text, ccboVersionControl.Text, tcOptionpath, Convert.ToInt32(chkTimeSelection.IsChecked), dteStartDate.DateTime, dteEndDate.DateTime,nchkIgnrProv.IsChecked==true?1:0);
            }
            else if (OptionName.Equals("brOmnesys1596") || OptionName.Equals("brNOWFrontEn2446"))
            {
                _proxy.InvautoSqroffenabledCompleted += new EventHandler<InvautoSqroffenabledCompletedEventArgs>(_proxy_InvautoSqroffenabledCompleted);
                _proxy.InvautoSqroffenabledAsync("", Convert.ToInt32(chkEntireClient.IsChecked), txtClientCode.Text, Convert.ToInt32(chkActiveClientParticipant.IsChecked), cbcFirm.Text, ccboVersionControl.Text, tcOptionpath, Convert.ToInt32(chkTimeSelection.IsChecked), dteStartDate.DateTime, dteEndDate.DateTime, nchkIgnrProv.IsChecked == true ? 1 : 0);
            }
            else if (OptionName.Equals("brOmnesys1895") || OptionName.Equals("brNOWFrontEn2471"))
            {
                _proxy.InvclientsegmentenabledCompleted += new EventHandler<InvclientsegmentenabledCompletedEventArgs>(_proxy_InvclientsegmentenabledCompleted);
                // Like the participant call, plus the modified-date flag before ignore provider
                // and the include IPO flag last.
                _proxy.InvclientsegmentenabledAsync("", Convert.ToInt32(chkEntireClient.IsChecked), txtClientCode.Text, Convert.ToInt32(chkActiveClientParticipant.IsChecked), cbcFirm.Text, ccboVersionControl.Text, tcOptionpath, Convert.ToInt32(chkTimeSelection.IsChecked), dteStartDate.DateTime, dteEndDate.DateTime, Convert.ToInt32(chkModifiedDate.IsChecked), nchkIgnrProv.IsChecked == true ? 1 : 0, chkincludeIPO.IsChecked == true ? 1 : 0);
            }
            else if (OptionName.Equals("brOmnesys1606") || OptionName.Equals("brNOWFrontEn2450"))
            {
                _proxy.btstinfoCompleted += new EventHandler<btstinfoCompletedEventArgs>(_proxy_btstinfoCompleted);
                // The BTST call puts time selection before the dates, then the ignore-firm flag,
                // and the option path flag comes after the dates.
                _proxy.btstinfoAsync("", Convert.ToInt32(chkEntireClient.IsChecked), txtClientCode.Text, Convert.ToInt32(chkActiveClientParticipant.IsChecked), cbcFirm.Text, ccboVersionControl.Text, Convert.ToInt32(chkTimeSelection.IsChecked), dteStartDate.DateTime, dteEndDate.DateTime, Convert.ToInt32(chkIgnoreFirmNo.IsChecked),tcOptionpath,nchkIgnrProv.IsChecked==true?1:0);
            }
            else if (OptionName.Equals("brOmnesys1894") || OptionName.Equals("brNOWFrontEn2457"))
            {
                _proxy.NowinactiveclientCompleted += new EventHandler<NowinactiveclientCompletedEventArgs>(_proxy_NowinactiveclientCompleted);
                // Takes only the ignore-firm flag, time selection, the dates and the option path
                // flag.
                _proxy.NowinactiveclientAsync("", Convert.ToInt32(chkIgnoreFirmNo.IsChecked), Convert.ToInt32(chkTimeSelection.IsChecked), dteStartDate.DateTime, dteEndDate.DateTime, tcOptionpath);
            }
            else if (OptionName.Equals("brOmnesys1890") || OptionName.Equals("brNOWFrontEn2456"))
            {
                _proxy.NowclearassignCompleted += new EventHandler<NowclearassignCompletedEventArgs>(_proxy_NowclearassignCompleted);
                // Takes the map clients flag just before the option path flag.
                _proxy.NowclearassignAsync("", Convert.ToInt32(chkIgnoreFirmNo.IsChecked), Convert.ToInt32(chkEntireClient.IsChecked), txtClientCode.Text, Convert.ToInt32(chkActiveClientParticipant.IsChecked), Convert.ToInt32(chkTimeSelection.IsChecked), dteStartDate.DateTime, dteEndDate.DateTime, Convert.ToInt32(chkMapClients.IsChecked), tcOptionpath);
            }
        }
        #endregion OKClicked

        #region File download
        /// <summary>
        /// Shows the returned rows in the grid first, so they stay visible even if the user
        /// declines the save. After OK, asks for a local path, opens the chosen file and has
        /// DownloadEngine fetch the server file named by OutPutFileName into it;
        /// DownloadEngine_DownloadFileCompleted finishes the flow. Cancelling the dialog downloads
        /// nothing. Any exception is shown as a message.
        /// </summary>
        private void FileDownload(string OutPutFileName, List<modParticipantDetails> _list)
        {
            grFTClientDetails.ItemsSource = _list;
            ErrorWindow.Result lresult = MessageHelper.Show("File Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);
            if (lresult == ErrorWindow.Result.Ok)
            {
                try
                {
                    DownloadEngine = new DownloadEngine();
                    DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

                    // A local dialog is used here; the objSFD field is left untouched.
                    SaveFileDialog objSFD = new SaveFileDialog();
                    objSFD.DefaultFileName = OutPutFileName;
                    Nullable<bool> dlgresult = objSFD.ShowDialog();
                    if (dlgresult == true)
                    {
                        // The stream is opened and handed to the engine before DownloadFile
                        // starts, so the engine can write into it.
                        DownloadEngine.fileStream = objSFD.OpenFile();
                        DownloadEngine.fileDialog = objSFD;
                        DownloadEngine.DownloadFile(OutPutFileName, objSFD.FileName);
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
        }

        #endregion File Download

        #region RePort column generation

        // Port Column generation From here

        private void GridColumnGeneratorMapClients()
        {
            // Map clients layout: six text columns, all visible, none summed.
            grdColumnGenerate = new SearchBox();
            lcFieldHeader = "Client Code|Term Code|Old Dealer Code|Old Branch Code|New Dealer Code|New Branch Code";
            lcFieldName = "CCLIENTCODE|CTERMCODE|COLDDEALERCODE|COLDBRCODE|CNEWDEALERCODE|CNEWBRCODE";
            lcColumnWidth = "100|100|100|100|100|100";
            lcColumnDataType = "C|C|C|C|C|C";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcColumnDataType, lcColumnSummary, grFTClientDetails);
        }

        private void GridColumnGeneratorInactiveClient()
        {
            // Inactive client layout: three text columns, the last two wider than the first.
            grdColumnGenerate = new SearchBox();
            lcFieldHeader = "Client Code|Term Code|Inactive Clients";
            lcFieldName = "CCLIENTCODE|CTERMCODE|CINVCLIENTS";
            lcColumnWidth = "100|150|150";
            lcColumnDataType = "C|C|C";
            lcColumnVisible = "Y|Y|Y";
            lcColumnSummary = "N|N|N";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcColumnDataType, lcColumnSummary, grFTClientDetails);
        }
        private void GridColumnGeneratorBTST()
        {
            // BTST layout: five columns, all of type C including the quantity field.
            grdColumnGenerate = new SearchBox();
            lcFieldHeader = "Account ID|Scrip Code|Symbol|Series|Quantity";
            lcFieldName = "CACCOUNTID|CSCRIPCODE|CSYMBOL|CSERIES|NQUANTITY";
            lcColumnWidth = "100|100|100|100|100";
            lcColumnDataType = "C|C|C|C|C";
            lcColumnVisible = "Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcColumnDataType, lcColumnSummary, grFTClientDetails);
        }

        private void GridColumnGeneratorInvestorSegment()
        {
            // Investor segment layout: thirteen text columns, with the client name twice as wide
            // as the others.
            grdColumnGenerate = new SearchBox();
            lcFieldHeader = "Client Code|Client Name|Exchange Code|Exchange User Info|Exchange User ID|Activation|Family|Sub Family|Term Code|Dealer Code|Team Leader|Introducer Code|Relationship Code";
            lcFieldName = "CCLIENTCODE|CCLIENTNAME|CEXCHCODE|CEXCHANGEUSERINFO|CEXCHANGEUSERID|CACTIVATION|CFAMILY|CSUBFAMILY|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
            lcColumnWidth = "100|200|100|100|100|100|100|100|100|100|100|100|100";
            lcColumnDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcColumnDataType, lcColumnSummary, grFTClientDetails);
        }

        private void GridColumnGeneratorAutoSquareOff()
        {
            // Auto square off layout: the last column, the square off mode, is the only one typed
            // N.
            grdColumnGenerate = new SearchBox();
            lcFieldHeader = "Account ID|Client Name|Branch Code|Dealer Code|Family|Active|Auto Square Off Mode";
            lcFieldName = "CACCOUNTID|CCLIENTNAME|CBRANCHCODE|CDEALERCODE|CFAMILY|CACTIVE|NAUTOSQUAREOFFMODE";
            lcColumnWidth = "100|200|100|100|100|100|100";
            lcColumnDataType = "C|C|C|C|C|C|N";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N|N";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcColumnDataType, lcColumnSummary, grFTClientDetails);
        }

        private void GridColumnGeneratorParticipant()
        {
            // Participant layout: fourteen text columns, all visible, with the client name at
            // width 200.
            grdColumnGenerate = new SearchBox();
            lcFieldHeader = "Client Name|Client Code|Term Code|Family|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|UCC Client Category|BSE Participant|NSE Participant|BSE FO Participant|NSE FO Participant";
            lcFieldName = "CCLIENTNAME|CCLIENTCODE|CTERMCODE|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CUCCCLIENTCATEGORY|CBSEPARTICIPANT|CNSEPARTICIPANT|CBSEFOPARTICIPANT|CNSEFOPARTICIPANT";
            lcColumnWidth = "100|200|100|100|100|100|100|100|100|100|100|100|100|100";
            lcColumnDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcColumnDataType, lcColumnSummary, grFTClientDetails);
        }

        private void GridColumnGenerator()
        {
            // Only this generator clears existing columns before generating.
            grFTClientDetails.Columns.Clear();
            grdColumnGenerate = new SearchBox();
            if (OptionName.Equals("braddon32891"))
            {
                // braddon32891 layout: fifteen columns, of which the first terminal code, family,
                // sub code, sub family and the four code columns before Exchange start hidden.
                lcFieldHeader = "Client Code|Client Name|Terminal Code|Branch|Terminal Code|Family Code|Sub Code|Sub-Family Code|Dealer Code|TeamLeader Code|Introducer Code|RelationShip Code|Exchange|Segment|Operation";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALCODE|CBRCODE|CTERMCODE|CFAMILY|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CEXCHANGE|CSEGMENT|COPERATION";
                lcColumnWidth = "110|220|120|120|120|120|120|120|120|120|120|120|120|120|120";
                lcColumnDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcColumnVisible = "Y|Y|N|Y|Y|N|N|N|N|N|N|N|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else
            {
                // Export layout: twenty-seven columns whose last one, Response, starts hidden and
                // is shown by _proxy_getClientMasterExportGridDataCompleted when the criteria text
                // contains the direct export label.
                lcFieldHeader = "Client Name|Active|Branch Code|Branch Name|CTCL Branch Code|Term Code|PAN|Address 1|Address 2|City|Pin Code|Country|Telephone|Fax|Mobile|STD No.|Email|DP Id|DP Code|Total Counter|Internet Trading Client|Participant|NSEFO Participant|FII|Institution|Warehousing|Response";
                lcFieldName = "CCLIENTNAME|CACTIVE|BRCODE|BRANCHNAME|CCTCLBRANCHCODE|CTERMCODE|PANGIR|ADDRESS1|ADDRESS2|CITY|PINCODE|COUNTRY|CTEL1|CFAX|MOBILE|CSTDNO|EMAIL|DPID|DPCODE|NTOTALCOUNTER|CINTERNETTRADINGCLIENT|PARTICIPANT|CNSEFOPARTICIPANT|FII|INSTITUTE|WAREHOUSING|Response";
                lcColumnWidth = "220|60|70|140|100|100|100|180|180|120|80|120|120|120|120|120|140|75|75|120|120|120|120|50|80|100|200";
                lcColumnDataType = "C|C|C|C|C|C|C|C|C|C|NF|C|C|C|C|C|C|C|C|NN|C|C|C|C|C|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            // The report code is set only for braddon32891.
            if (OptionName.Equals("braddon32891")) grViewFTClientDetails.ReportCode = "1039";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcColumnDataType, lcColumnSummary, grFTClientDetails);
        }
        #endregion

        #region Control Events

        /// <summary>
        /// Shared key handler: Space opens the combo's drop-down.
        /// </summary>
        private void combo_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            ComboBoxEdit _combo = sender as ComboBoxEdit;
            if (e.Key == Key.Space)
            {
                _combo.ShowPopup();
            }
        }

        /// <summary>
        /// Shared lost-focus handler: a combo left with no selection falls back to its first item,
        /// which keeps the casts in AssignParameters from reading null.
        /// </summary>
        private void combo_LostFocus(object sender, RoutedEventArgs e)
        {
            ComboBoxEdit _combo = sender as ComboBoxEdit;
            if (_combo.SelectedIndex < 0)
            {
                _combo.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Choosing the second export-data entry unchecks ignore internet clients; with
        /// braddon32891's single entry this branch never runs.
        /// </summary>
        private void cboExportDataFor_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
                if (cboExportDataFor.SelectedIndex == 1)
                {
                   chkIgnoreIntClients.IsChecked = false;
                }
         }

        /// <summary>
        /// Ticking ignore firm number selects every firm; unticking clears the firm selection.
        /// </summary>
        private void chkIgnoreFirmNo_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToBoolean(e.NewValue))
            {
                cbcFirm.SelectAllItems();
            }
            else
            {
                cbcFirm.UnselectAllItems();
            }
        }

        /// <summary>
        /// Keeps the ignore-firm checkbox in step with the firm list: empty text unticks it, and a
        /// selection count equal to the list count ticks it. If the firm list is empty and nothing
        /// is selected, both counts are 0, so the box ends up ticked.
        /// </summary>
        private void cbcFirm_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (string.IsNullOrEmpty(cbcFirm.Text))
            {
                chkIgnoreFirmNo.IsChecked = false;
            }
            listFirm = cbcFirm.ItemsSource as List<GetFirmMaster>;
            if (cbcFirm.SelectedItems != null && listFirm != null && cbcFirm.SelectedItems.Count == listFirm.Count)
            {
                chkIgnoreFirmNo.IsChecked = true;
            }
        }

        /// <summary>
        /// Leaving the client code empty turns entire client back on, which keeps CheckValidation's
        /// first rule satisfied.
        /// </summary>
        private void txt_LostFocus(object sender, RoutedEventArgs e)
        {
            if (string.IsNullOrEmpty(txtClientCode.Text))
            {
                chkEntireClient.IsChecked = true;
            }
        }

        /// <summary>
        /// Empty branch text clears any leftover branch selection.
        /// </summary>
        private void cbcBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (string.IsNullOrEmpty(cbcBranch.Text))
            {
                cbcBranch.UnselectAllItems();
            }
        }

        /// <summary>
        /// Turning entire branches on clears the branch selection; turning it off leaves the
        /// selection as it is.
        /// </summary>
        private void chkEntireBranches_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToBoolean(e.NewValue))
            {
                cbcBranch.UnselectAllItems();
            }
        }

        private void chkEntireClient_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // A null new value is ignored; a true value empties the client code so a specific code
            // and entire clients are never both set.
            if (e.NewValue == null) return;
            if (Convert.ToBoolean(e.NewValue)) txtClientCode.Text = string.Empty;
        }

        #endregion Control Events

        #region Call backs

        #region NowclearassignCompleted
        /// <summary>
        /// Pattern shared by the six report callbacks: stop the loading state, replace _list, and
        /// only when DeCompressor reports no error and unpacks the result into _list, pass the file
        /// name carried by the event args to FileDownload. These handlers are not detached here.
        /// </summary>
        void _proxy_NowclearassignCompleted(object sender, NowclearassignCompletedEventArgs e)
        {
            IsLoading = false;
            _list = new List<modParticipantDetails>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modParticipantDetails>>(e.Result, out _list))
            {
                FileDownload(e.tcNowclexchange, _list);
            }
        }
        #endregion

        #region NowinactiveclientCompleted
        /// <summary>
        /// Same pattern; the file name comes from tcActivefile.
        /// </summary>
        void _proxy_NowinactiveclientCompleted(object sender, NowinactiveclientCompletedEventArgs e)
        {
            IsLoading = false;
            _list = new List<modParticipantDetails>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modParticipantDetails>>(e.Result, out _list))
            {
                FileDownload(e.tcActivefile, _list);
            }
        }
        #endregion

        #region btstinfoCompleted
        /// <summary>
        /// Same pattern; the file name comes from tcbtstfile.
        /// </summary>
        void _proxy_btstinfoCompleted(object sender, btstinfoCompletedEventArgs e)
        {
            IsLoading = false;
            _list = new List<modParticipantDetails>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modParticipantDetails>>(e.Result, out _list))
            {
                FileDownload(e.tcbtstfile, _list);
            }
        }
        #endregion

        #region InvclientsegmentenabledCompleted
        /// <summary>
        /// Same pattern; the file name comes from tcProductfile.
        /// </summary>
        void _proxy_InvclientsegmentenabledCompleted(object sender, InvclientsegmentenabledCompletedEventArgs e)
        {
            IsLoading = false;
            _list = new List<modParticipantDetails>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modParticipantDetails>>(e.Result, out _list))
            {
                FileDownload(e.tcProductfile, _list);
            }
        }
        #endregion

        #region InvautoSqroffenabledCompleted
        /// <summary>
        /// Same pattern, also using tcProductfile.
        /// </summary>
        void _proxy_InvautoSqroffenabledCompleted(object sender, InvautoSqroffenabledCompletedEventArgs e)
        {
            IsLoading = false;
            _list = new List<modParticipantDetails>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modParticipantDetails>>(e.Result, out _list))
            {
                FileDownload(e.tcProductfile, _list);
            }
        }
        #endregion

        #region InvclientParticipantcodeCompleted

        /// <summary>
        /// Same pattern, also using tcProductfile.
        /// </summary>
        void _proxy_InvclientParticipantcodeCompleted(object sender, InvclientParticipantcodeCompletedEventArgs e)
        {
            IsLoading = false;
            _list = new List<modParticipantDetails>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modParticipantDetails>>(e.Result, out _list))
            {
                FileDownload(e.tcProductfile, _list);
            }
        }
        #endregion

        /// <summary>
        /// Ends the FileDownload flow; answering Yes hands the local path to
        /// DeCompressor.UnZipFileOpen.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            ErrorWindow.Result lresult = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.YesNo);
            if (lresult == ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Detaches itself first, so only the first firm master completion on this proxy is
        /// handled. On success, entry 1 becomes the branch list and entry 0 the firm list, so the
        /// container must hold at least two entries. The loop selects the firm whose code matches
        /// CurrentCompany.Firmnumber; it does not stop at a match, so the last match wins, and no
        /// match keeps the combo's current selection.
        /// </summary>
        void webSrv_getFirmMasterCompleted(object sender, getFirmMasterCompletedEventArgs e)
        {
            _proxy.getFirmMasterCompleted -= new EventHandler<getFirmMasterCompletedEventArgs>(webSrv_getFirmMasterCompleted);
            IsLoading = false;
            mList = new List<ListContainer>();
            listFirm = new List<GetFirmMaster>();
            listBranch = new List<GetCTCLBranchMaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mList))
            {
                listBranch = DeCompressor.Execute<List<GetCTCLBranchMaster>>(mList[1].ListItem);
                cbcFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(mList[0].ListItem);
                // Setting ItemsSource to null first makes the branch combo rebind even when given
                // a list it has shown before.
                cbcBranch.ItemsSource = null;
                cbcBranch.ItemsSource = listBranch;
                lstcboFirmSelection = (List<GetFirmMaster>)cbcFirm.ItemsSource;
                int _itemCount = cbcFirm.Items.Count;
                for (int i = 0; i <= lstcboFirmSelection.Count - 1; i++)
                {
                    if (lstcboFirmSelection[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                    {
                        cbcFirm.SelectedIndex = i;
                    }
                }
            }
        }

        /// <summary>
        /// Detaches itself, stops the timer and clears loading, then, when DeCompressor reports no
        /// error, keeps the zip name, warns and returns if there is no result, or offers to save
        /// the zip bytes locally. Whether the user saves or cancels, the grid rows for the export
        /// are then requested on a new proxy. The inner try reports save and request failures; the
        /// outer one reports anything else.
        /// </summary>
        void webSrv_ClientexportCompleted(object sender, ClientexportCompletedEventArgs e)
        {
            try
            {
                zipFileName = string.Empty;
                _proxy.ClientexportCompleted -= new EventHandler<ClientexportCompletedEventArgs>(webSrv_ClientexportCompleted);
                myTimer.StopTimer();
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    zipFileName = e.zipFileName;
                    clsZipFile read = e.Result;
                    byte[] zip = read?.ZipStream;
                    if (e.Result == null)
                    {
                        MessageHelper.Show("No files found to save.", "Not Found");
                        return;
                    }

                    ErrorWindow.Result lresult = MessageHelper.Show("Export Completed. Click OK to Save Files.", "Save File", MsgBoxBtnType.OkCancel);
                    try
                    {
                        if (lresult == ErrorWindow.Result.Ok)
                        {
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.zip";
                            objSFD.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                            // Default name is FTClientExport followed by the current day, month
                            // and four-digit year joined by dashes, then .zip.
                            objSFD.DefaultFileName = "FTClientExport" + DateTime.Now.ToString("dd-MM-yyyy") + ".zip";
                            objSFD.FilterIndex = 1;
                            Nullable<bool> dialogresult = objSFD.ShowDialog();
                            if (dialogresult == true)
                            {
                                StartLoadingPanel("Writing Files..");
                                // The whole byte array is written in one call; closing the writer
                                // also closes the file stream from OpenFile.
                                sw = new BinaryWriter(objSFD.OpenFile());
                                sw.Write(zip);
                                sw.Close();
                            }
                        }
                        // Runs even when the save prompt was cancelled, so the grid is refreshed
                        // in either case.
                        StartLoadingPanel("Loading.. Please wait");
                        _proxy = ServiceFactory.CreateUtilityServiceClient();
                        _proxy.getClientMasterExportGridDataCompleted += new EventHandler<getClientMasterExportGridDataCompletedEventArgs>(_proxy_getClientMasterExportGridDataCompleted);
                        _proxy.getClientMasterExportGridDataAsync(zipFileName);
                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message, "Error");
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message, "General Exception");
            }
        }

        /// <summary>
        /// Detaches itself, unpacks the rows into mClientExport and rebinds the grid, resetting
        /// ItemsSource to null first so the new list always rebinds; a null result shows a
        /// not-found message instead.
        /// </summary>
        void _proxy_getClientMasterExportGridDataCompleted(object sender, getClientMasterExportGridDataCompletedEventArgs e)
        {
            IsLoading = false;
            mClientExport = new List<FTClientMasterExp>();
            _proxy.getClientMasterExportGridDataCompleted -= new EventHandler<getClientMasterExportGridDataCompletedEventArgs>(_proxy_getClientMasterExportGridDataCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<FTClientMasterExp>>(e.Result, out mClientExport))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("No Data Found For Selected Criteria", "Not Found");
                }
                else
                {
                    grFTClientDetails.ItemsSource = null;
                    grFTClientDetails.ItemsSource = mClientExport;
                    if (cboOtherCriteria.Text.Contains("FT Api Direct Export"))  grFTClientDetails.Columns["Response"].Visible = true;
                }
            }
        }

        /// <summary>
        /// Maps each known option name, alone or by pair, to its screen title; any other name,
        /// including the empty name left by Dispose, gives an empty string.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName.Equals("brftmenu1170")) return "FT Client Master Export";
            else if (OptionName.Equals("brOmnesys1998") || OptionName.Equals("brNOWFrontEn2472")) return "Participant Details";
            else if (OptionName.Equals("brOmnesys1596") || OptionName.Equals("brNOWFrontEn2446")) return "Auto Square Off Clients";
            else if (OptionName.Equals("brOmnesys1895") || OptionName.Equals("brNOWFrontEn2471")) return "Investor - Client Segment";
            else if (OptionName.Equals("brOmnesys1606") || OptionName.Equals("brNOWFrontEn2450")) return "BTST Information";
            else if (OptionName.Equals("brOmnesys1890") || OptionName.Equals("brNOWFrontEn2456")) return "Clear Assign Dealer Details";
            else if (OptionName.Equals("brOmnesys1894") || OptionName.Equals("brNOWFrontEn2457")) return "Inactive Client Details";
            else if (OptionName.Equals("braddon32891")) return "NEAT Client Master Export";
            else return string.Empty;
        }

        #endregion CallBacks

        #region Implements

        /// <summary>
        /// Focus starts on the entire client checkbox.
        /// </summary>
        public Control DefaultFocusableControl => chkEntireClient;

        /// <summary>
        /// Aborts the current proxy and detaches every service handler from it, then removes the
        /// control event handlers and sets fields and named elements to null. After this nothing on
        /// the control can be used, since the controls the methods read are null.
        /// </summary>
        public void Dispose()
        {
            if (_proxy != null)
            {
                // Abort ends any call still pending on this client, so its completion handler is
                // not expected to run afterwards.
                _proxy.Abort();
                _proxy.getClientMasterExportGridDataCompleted -= new EventHandler<getClientMasterExportGridDataCompletedEventArgs>(_proxy_getClientMasterExportGridDataCompleted);
                _proxy.ClientexportCompleted -= new EventHandler<ClientexportCompletedEventArgs>(webSrv_ClientexportCompleted);
                _proxy.getFirmMasterCompleted -= new EventHandler<getFirmMasterCompletedEventArgs>(webSrv_getFirmMasterCompleted);
                _proxy.InvclientParticipantcodeCompleted -= new EventHandler<InvclientParticipantcodeCompletedEventArgs>(_proxy_InvclientParticipantcodeCompleted);
                _proxy.InvautoSqroffenabledCompleted -= new EventHandler<InvautoSqroffenabledCompletedEventArgs>(_proxy_InvautoSqroffenabledCompleted);
                _proxy.InvclientsegmentenabledCompleted -= new EventHandler<InvclientsegmentenabledCompletedEventArgs>(_proxy_InvclientsegmentenabledCompleted);
                _proxy.btstinfoCompleted -= new EventHandler<btstinfoCompletedEventArgs>(_proxy_btstinfoCompleted);
                _proxy.NowclearassignCompleted -= new EventHandler<NowclearassignCompletedEventArgs>(_proxy_NowclearassignCompleted);
                _proxy.NowinactiveclientCompleted -= new EventHandler<NowinactiveclientCompletedEventArgs>(_proxy_NowinactiveclientCompleted);
                _proxy = null;
            }
            // Control handlers are removed before the elements they belong to are set to null
            // below.
            chkEntireClient.EditValueChanged -= new EditValueChangedEventHandler(chkEntireClient_EditValueChanged);
            txtClientCode.LostFocus -= new RoutedEventHandler(txt_LostFocus);
            chkIgnoreFirmNo.EditValueChanged -= new EditValueChangedEventHandler(chkIgnoreFirmNo_EditValueChanged);
            cbcFirm.PopupClosed -= new ClosePopupEventHandler(cbcFirm_PopupClosed);
            cbcFirm.KeyDown -= new KeyEventHandler(combo_KeyDown);
            chkEntireBranches.EditValueChanged -= new EditValueChangedEventHandler(chkEntireBranches_EditValueChanged);
            cbcBranch.PopupClosed -= new ClosePopupEventHandler(cbcBranch_PopupClosed);
            cbcBranch.KeyDown -= new KeyEventHandler(combo_KeyDown);
            cboExportCriteria.KeyDown -= new KeyEventHandler(combo_KeyDown);
            cboExportCriteria.LostFocus -= new RoutedEventHandler(combo_LostFocus);
            cboExportCriteria.KeyDown -= new KeyEventHandler(combo_KeyDown);
            cboExportCriteria.LostFocus -= new RoutedEventHandler(combo_LostFocus);
            cboExportDataFor.KeyDown -= new KeyEventHandler(combo_KeyDown);
            cboExportDataFor.LostFocus -= new RoutedEventHandler(combo_LostFocus);
            cboExportDataFor.SelectedIndexChanged -= cboExportDataFor_SelectedIndexChanged;
            cboVersionControl.KeyDown -= new KeyEventHandler(combo_KeyDown);
            cboVersionControl.LostFocus -= new RoutedEventHandler(combo_LostFocus);

            // Strings go back to empty and lists to null; the item sources are cleared so the
            // combos and grid drop their references to these lists.
            OptionName = string.Empty;
            zipFileName = string.Empty;
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lcColumnWidth = string.Empty;
            lcColumnDataType = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            lstShortcutInfo = null;
            mExportValue = null;
            mExportData = null;
            mVersion = null;
            _list = null;
            mList = null;
            listFirm = null;
            listBranch = null;
            lstcboFirmSelection = null;
            mClientExport = null;
            grFTClientDetails.ItemsSource = null;
            cboExportCriteria.ItemsSource = null;
            cboExportDataFor.ItemsSource = null;
            cboVersionControl.ItemsSource = null;
            cbcFirm.ItemsSource = null;
            cbcBranch.ItemsSource = null;
            cbcFirm.ItemTemplate = null;
            DownloadEngine = null;
            grdColumnGenerate = null;
            objSFD = null;
            sw = null;
            // Named layout elements and editors are set to null last, after every handler that
            // reads them has been removed.
            LayoutRoot = null;
            LayOutMainGroup = null;
            LayClientCodeStartWith = null;
            chkEntireClient = null;
            txtClientCode = null;
            chkTimeSelection = null;
            dteStartDate = null;
            dteEndDate = null;
            chkIgnoreFirmNo = null;
            lblFirm = null;
            chkEntireBranches = null;
            cbcBranch = null;
            cboExportCriteria = null;
            cboExportDataFor = null;
            cboVersionControl = null;
            chkIgnoreIntClients = null;
            chkActiveClient = null;
            chkSpanMargin = null;
            chkSurveillance = null;
            chkAutoSurveillance = null;
            chkUccConfirmation = null;
            LayGrpOtherCriteria = null;
            cboOtherCriteria = null;
            cboOtherCriteria22 = null;
            cbiIgnoreIntClients = null;
            cbiActiveClient = null;
            cbiSpanMargin = null;
            cbiSurveillance = null;
            cbiAutoSurveillance = null;
            cbiUccConfirmation = null;
            cbiGlobalOfflineClient = null;
            cbiGlobalOnlineClient = null;
            cbiConvtOnline = null;
            ParticipantDetails = null;
            chkModifiedDate = null;
            chkMapClients = null;
            ccboVersionControl = null;
            cbiSecurityPOA = null;
            chkActiveClientParticipant = null;
            nchkIgnrProv = null;
            actionCtrl = null;
            myTimer = null;
            grFTClientDetails = null;
            grViewFTClientDetails = null;
            spinTempid1 = null;
            lgTempid1 = null;
        }
        #endregion Implements



    }
}
