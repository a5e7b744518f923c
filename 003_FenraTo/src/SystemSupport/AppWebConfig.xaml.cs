/*
 * Lets a user view, edit, check and save the web configuration key/value rows that a remote
 * service keeps for each software type. Setup runs once on Loaded. It fills the software-type
 * combo with thirteen fixed entries valued 0 to 12, attaches the Refresh, Info, Save and Ok
 * actions to the action bar, and starts with Save disabled. Refresh loads rows asynchronously
 * through a proxy that is created on first use and stored in _SystemSupportProxy; the completion
 * handler fills grdWebConfig and makes the value column editable. Editing a cell flags that row as
 * modified, enables Save and disables Refresh. Save and Ok both run ValidateControls, which for
 * software type 9 applies ValidateClientLevel's key list and per-key value rules; Save then sends
 * only the flagged rows after a Yes answer, and a successful save locks editing again.
 */
#region USING DIRECTIVES

#region SYSTEM NAMESPACES

using System;
using System.Collections.Generic;
using System.Linq;

#endregion SYSTEM NAMESPACES

#region PROJECT NAMESPACES

using Model.SystemSupport;
using AppControls;
using FenraTo.SystemSupportProxy;
using Model;
using System.Windows.Controls;

#endregion PROJECT NAMESPACES

#endregion USING DIRECTIVES

namespace FenraTo.SystemSupport
{
    public partial class AppWebConfig : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// proxy object
        /// </summary>
        SystemSupportServiceClient _SystemSupportProxy = null;
        /// <summary>
        /// Creates the XAML-declared controls and leaves the rest of the setup to
        /// AppWebConfig_Loaded.
        /// </summary>
        public AppWebConfig()
        {
            InitializeComponent();
            this.Loaded += AppWebConfig_Loaded;
        }

        /// <summary>
        /// One-time setup in a fixed order: the action bar is stored in the base-class field, the
        /// combo gets its items and a selection, the action delegates are attached, the shortcut
        /// rows are filled, and Save is turned off so it starts disabled.
        /// </summary>
        void AppWebConfig_Loaded(object sender, System.Windows.RoutedEventArgs e)
        {
            // WPF can raise Loaded more than once, for example when the control is removed from
            // the visual tree and added again. Detaching first keeps the combo items, delegates
            // and shortcut rows from being set up a second time.
            this.Loaded -= AppWebConfig_Loaded;
            // Stores ActControl in the base-class field _CurrActionControl; Dispose clears this
            // same field later.
            _CurrActionControl = this.ActControl;
            // Runs before ActionFunction, so a software type is already selected by the time the
            // Refresh and Ok delegates are attached.
            GenerateSoftwareType();
            ActionFunction();
            ShortCutBind();
            // Save stays off until vwWebConfig_CellValueChanged turns it on, and it is turned off
            // again after a save returns rows.
            ActControl.EnableButton(AppControls.ButtonType.Save, false);
        }

        #region ACTION BUTTON EVENTS
        /// <summary>
        /// Refresh action: reads the numeric value of the selected combo entry and starts an
        /// asynchronous load for that software type. The grid is filled later in
        /// _SystemSupportProxy_GetAppWebConfigCompleted, not here. Returns true to the action bar
        /// whether or not a load was started.
        /// </summary>
        private bool Refresh_Click()
        {
            // Stays 0 only if no entry is selected, and in that case it is never used because the
            // else branch shows a message instead.
            int nSoftwareType = 0;
            // Passed unchanged to GetConfigDetails as the key argument of the service call.
            string cKey = string.Empty;

            if (this.cboSoftwareType.SelectedItem != null)
            {
                // The combo items come only from GenerateSoftwareType, which adds nothing but
                // modFillComboBox instances, so this cast yields an item whenever something is
                // selected.
                modFillComboBox cboItem = this.cboSoftwareType.SelectedItem as modFillComboBox;

                // Example: selecting "Light Ld Client Level" gives 9, the only value for which
                // ValidateControls runs the full key checks.
                nSoftwareType = cboItem.IntValueMember;

                // Returns as soon as the request has been sent; the grid still shows its old rows
                // until the completion handler runs.
                GetConfigDetails(nSoftwareType, cKey);
            }
            else
                MyMessageHelper.ShowMessage("Invalid Software Type selection !!!");
            // Returns true even when nothing was selected; the message is the only feedback.
            return true;
        }

        /// <summary>
        /// Info action: turns on the base-class flag ShowShortcutKeyInfo. ShortcutKeyInfo has
        /// already received its rows from ShortCutBind during Loaded.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Ok action: runs the same checks as Save but sends nothing. On success it names the
        /// selected software type in a confirmation message.
        /// </summary>
        private void OkClick()
        {
            // ValidateControls returns true only when a modFillComboBox is selected, because
            // otherwise the type stays -1 and an error is reported. That is why the cast inside
            // the message is not null here.
            if (ValidateControls())
                MyMessageHelper.ShowMessage((this.cboSoftwareType.SelectedItem as modFillComboBox).StringDisplayMember + " keys are validate successfully.");
        }

        /// <summary>
        /// Save action: validation must pass first. Only rows flagged as modified are then sent,
        /// and only after the user confirms in SetConfigDetails. Returns true to the action bar
        /// even when validation fails or nothing is sent.
        /// </summary>
        private bool Save_Click()
        {
            if (ValidateControls())
            {
                // This is the list the load completion assigned to the grid. Cell edits are
                // therefore already on these objects, including the cIsModified flags set in
                // vwWebConfig_CellValueChanged.
                List<modAppWebConfig> vSource = this.grdWebConfig.ItemsSource as List<modAppWebConfig>;

                // A null list is possible here when no load has filled the grid; SetConfigDetails
                // then returns without doing anything.
                SetConfigDetails(vSource);
            }

            return true;
        }
        #endregion

        #region GRID EVENTS
        /// <summary>
        /// Flags the edited row so that SetConfigDetails includes it, and switches the action bar
        /// into the edited state: Save on, Refresh off.
        /// </summary>
        private void vwWebConfig_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            // Takes the row from grdWebConfig.CurrentItem rather than from the event arguments.
            // When the current item is not a modAppWebConfig, nothing changes and the buttons keep
            // their state.
            modAppWebConfig vSelectedItem = this.grdWebConfig.CurrentItem as modAppWebConfig;

            if (vSelectedItem != null)
            {
                // SetConfigDetails filters on exactly "Y", so any other value leaves the row out
                // of the save.
                vSelectedItem.cIsModified = "Y";
                // Travels with the row to the service in SetAppWebConfigAsync.
                vSelectedItem.cAction = "U";
                ActControl.EnableButton(AppControls.ButtonType.Save, true);
                // Refresh is disabled while edits are pending. A reload would replace
                // grdWebConfig.ItemsSource with a new list, and the edited rows would no longer be
                // the ones Save reads.
                ActControl.EnableButton(AppControls.ButtonType.Refresh, false);
            }
        }
        #endregion GRID EVENTS
        #region FUNCTIONS
        /// <summary>
        /// Fills the software-type combo with a fixed list whose values run from 0 to 12 in order.
        /// GetConfigDetails rejects any value outside that range, so an entry valued 13 would be
        /// refused there with "Invalid software type".
        /// </summary>
        private void GenerateSoftwareType()
        {
            // Each item pairs the text shown in the combo (StringDisplayMember) with the number
            // that is sent to the service and compared against row nSoftwareType values
            // (IntValueMember).
            List<modFillComboBox> source = new List<modFillComboBox>();
            source.Add(new modFillComboBox { StringDisplayMember = "Ld ASP Software", IntValueMember = 0 });
            source.Add(new modFillComboBox { StringDisplayMember = "Ld Main Software", IntValueMember = 1 });
            source.Add(new modFillComboBox { StringDisplayMember = "Ld Client Level", IntValueMember = 2 });
            source.Add(new modFillComboBox { StringDisplayMember = "Ld Diet", IntValueMember = 3 });
            source.Add(new modFillComboBox { StringDisplayMember = "New Ld Client Level", IntValueMember = 4 });
            source.Add(new modFillComboBox { StringDisplayMember = "Mobile Application", IntValueMember = 5 });
            source.Add(new modFillComboBox { StringDisplayMember = "Introduer-Remisier Application", IntValueMember = 6 });
            source.Add(new modFillComboBox { StringDisplayMember = "Personalized", IntValueMember = 7 });
            source.Add(new modFillComboBox { StringDisplayMember = "New Ld-Addon Branch", IntValueMember = 8 });
            // Value 9 is the software type for which ValidateControls calls ValidateClientLevel;
            // the other values get only the missing-or-empty row check.
            source.Add(new modFillComboBox { StringDisplayMember = "Light Ld Client Level", IntValueMember = 9 });
            source.Add(new modFillComboBox { StringDisplayMember = "Whatsapp", IntValueMember = 10 });
            source.Add(new modFillComboBox { StringDisplayMember = "Private API", IntValueMember = 11 });
            source.Add(new modFillComboBox { StringDisplayMember = "Branch Mobile", IntValueMember = 12 });
            // The items are assigned before SelectedIndex is set, because an index can only pick
            // an item once the items exist.
            this.cboSoftwareType.ItemsSource = source;
            // Leaves the first type selected from the start, so Refresh and Ok do not reach their
            // no-selection branches unless the selection is cleared.
            this.cboSoftwareType.SelectedIndex = 0;
        }
        /// <summary>
        /// Gives the action bar four Func&lt;bool&gt; delegates, one each for Refresh, Info, Save
        /// and Ok, each pointing at the matching method above.
        /// </summary>
        private void ActionFunction()
        {
            ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
            // InfoClick returns nothing, so the lambda supplies the bool the delegate type needs,
            // always true. The Ok lambda below does the same.
            ActControl.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
            ActControl.SaveFunc = new Func<bool>(Save_Click);
            ActControl.OkFunc = new Func<bool>(() => { OkClick(); return true; });
        }
        /// <summary>
        /// Builds the rows passed to ShortcutKeyInfo.FillGrid. Each tbllds row carries the action
        /// name in STr1, the key combination in STr2 and a description in STr3.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> _shortCutKey = new List<tbllds>();
            _shortCutKey.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            _shortCutKey.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "" });
            // FillGrid receives the list during Loaded, before the Info action can set
            // ShowShortcutKeyInfo.
            ShortcutKeyInfo.FillGrid(_shortCutKey, false);
            _shortCutKey = null;
        }
        /// <summary>
        /// Checks the type against the 0 to 12 range of the combo values, creates the proxy on
        /// first use and starts the asynchronous fetch. The handler is attached before the call so
        /// the completion is not missed, and the completion handler detaches it again, so one
        /// finished refresh leaves no handler behind for the next.
        /// </summary>
        private void GetConfigDetails(int nSofttwareType, string cKey)
        {
            // Example: 12 ("Branch Mobile") passes, while -1 or 13 only produce the message and
            // contact no service.
            if (nSofttwareType < 0 || nSofttwareType > 12)
                MyMessageHelper.ShowMessage("Invalid software type");
            else
            {
                // The proxy is created once and then reused by later loads and by
                // SetConfigDetails, which never creates it.
                if (_SystemSupportProxy == null)
                    _SystemSupportProxy = ServiceFactory.CreateSystemSupportClient();
                // Cleared again at the start of _SystemSupportProxy_GetAppWebConfigCompleted.
                this.IsLoading = true;
                _SystemSupportProxy.GetAppWebConfigCompleted += new EventHandler<GetAppWebConfigCompletedEventArgs>(_SystemSupportProxy_GetAppWebConfigCompleted);
                // Returns at once; the rows arrive in
                // _SystemSupportProxy_GetAppWebConfigCompleted.
                _SystemSupportProxy.GetAppWebConfigAsync(nSofttwareType, cKey);
            }
        }
        /// <summary>
        /// Sends only the rows flagged "Y", and only after the user answers Yes. A null list, no
        /// flagged rows or a No answer all return without contacting the service. It uses the proxy
        /// stored by GetConfigDetails, so a load must have run before a save.
        /// </summary>
        private void SetConfigDetails(List<modAppWebConfig> vSource)
        {
            if (vSource != null)
            {
                // Example: if 120 rows were loaded and 3 cells were edited on 3 different rows,
                // only those 3 rows are sent.
                List<modAppWebConfig> lstModifed = vSource.Where(x => x.cIsModified == "Y").ToList();
                // When nothing was edited, no question is asked and nothing is sent.
                if (lstModifed != null && lstModifed.Count() > 0)
                {
                    // Anything other than Yes leaves the flags in place, so a later Save offers
                    // the same rows again.
                    if (MessageHelper.Show("Do you want to Save the Details", "Save Details", MsgBoxBtnType.YesNo) == ErrorWindow.Result.Yes)
                    {
                        // Cleared again at the start of
                        // _SystemSupportProxy_SetAppWebConfigCompleted.
                        this.IsLoading = true;
                        // As in GetConfigDetails, the handler is attached for each call and
                        // removed by the handler itself.
                        _SystemSupportProxy.SetAppWebConfigCompleted += new EventHandler<SetAppWebConfigCompletedEventArgs>(_SystemSupportProxy_SetAppWebConfigCompleted);
                        _SystemSupportProxy.SetAppWebConfigAsync(lstModifed);
                    }
                }
            }
        }

        #endregion FUNCTIONS
        /// <summary>
        /// Shared by Save and Ok. It resolves the selected type, using -1 when nothing usable is
        /// selected, and keeps only the grid rows whose nSoftwareType equals it. It reports a
        /// missing or empty row set, and for type 9 it runs ValidateClientLevel. Any non-blank
        /// message is shown and the method returns false.
        /// </summary>
        private bool ValidateControls()
        {
            bool blnRetValue = true;
            string cErr = string.Empty;
            int nSoftwareType = -1;
            string cKeyNotFound = string.Empty;
            string[] arrKeys = null;
            string cKePath = string.Empty, cValue = string.Empty;

            // Null when the grid holds no List<modAppWebConfig>, for example before the first load
            // completes.
            List<Model.SystemSupport.modAppWebConfig> SourceToValidate = this.grdWebConfig.ItemsSource as List<Model.SystemSupport.modAppWebConfig>;
            Model.modFillComboBox cboItem = this.cboSoftwareType.SelectedItem as Model.modFillComboBox;

            if (cboItem != null)
                nSoftwareType = cboItem.IntValueMember;

            // A value of -1 here means no modFillComboBox was selected. In the else branch cboItem
            // is therefore non-null, and its display name can be used in messages.
            if (nSoftwareType < 0)
                cErr = "Invalid Software type selection !!!";
            else
            {
                //Get the keys to validate based on software selected
                List<Model.SystemSupport.modAppWebConfig> lstSourceToValidate = SourceToValidate == null ? null : SourceToValidate.Where(x => x.nSoftwareType == nSoftwareType).ToList();

                // Example: before any load the grid list is null, so type 0 produces "No
                // configuration keys defined for Software type Ld ASP Software".
                if (lstSourceToValidate == null)
                    cErr = "No configuration keys defined for Software type " + cboItem.StringDisplayMember;
                else if (lstSourceToValidate != null && lstSourceToValidate.Count == 0)
                    cErr = cErr + "No configuration keys defined for Software type " + cboItem.StringDisplayMember;

                // cErr is replaced by the ValidateClientLevel result rather than added to, so for
                // type 9 the message shown is the one that method builds.
                if (nSoftwareType == 9)
                {
                    cErr = ValidateClientLevel(lstSourceToValidate, cboItem);
                }
            }

            // Text that is blank or only whitespace counts as no error.
            if (!string.IsNullOrWhiteSpace(cErr))
            {
                blnRetValue = false;
                MyMessageHelper.ShowMessage(cErr);
            }
            return blnRetValue;
        }
        /// <summary>
        /// Checks the type-9 rows in two passes and returns all problems joined by ", ", or an
        /// empty string when there are none or when either argument is null. The first pass
        /// requires every name in a fixed comma-separated list to exist as a row key. The second
        /// pass matches each row's key against per-key rules: allowed flag values, allowed words,
        /// required non-empty values, and keys whose filled value makes other keys mandatory.
        /// </summary>
        private string ValidateClientLevel(List<modAppWebConfig> KeyValueSource,modFillComboBox CurrentSoftwareType)
        {
            string cErr = string.Empty;
            string cKeyNotFound = string.Empty;             
            string cKey = string.Empty;

            if (KeyValueSource != null && CurrentSoftwareType != null)
            {
                // Key names are separated by ", ". The space after each comma stays in the split
                // parts and is removed by Trim during the comparison.
                string cKePath = "UpdatePasswordExpiry, DBName, LDRakshakDataString, NSDLDBName, SEBIComplaintUrl, MobileAndriodUrl, MobileIOSUrl, ShowMobilePopup, ShowLdTips, FundTransferUrl, "
                               + "FundTransferEquityLogin, FundTransferEquityPassword, FundTransferCommodityLogin, FundTransferCommodityPassword, FundTransferEquityReqKey, FundTransferEquityRespKey, "
                               + "FundTransferCommodityReqKey, FundTransferCommodityRespKey, FundTransferEquityVocherSeries, FundTransferCommodityVocherSeries, FundTrfUpdateLimit, "
                               + "AtomPeriodicity, KYCFilePath, KYCFileFTPUrl, KYCFileFTPUserName, KYCFileFTPPassword, PolicyUrl, ForgetPasswordTemplate, FtApiUser, FtApiPassword, "
                               + "FtApiUrl, RKyc, EKyc, CCMDataString, CCMDBUserName, CCMDBPassword, DigioSignUrl, UpdatePasswordAllFirm, MaskedDPInfo, ReportUrl, NSDLPanVerifyUserID, "
                               + "NSDLPanVerifyPassword, NSDLPanVerifyPasskey, CDSLPanVerifyUserID, CDSLPanVerifyPassword, CDSLPanVerifyPasskey, CDSLPOSCode, ReKycSignFrom, EsignCCMService, "
                               + "EsignCCMLocalService, eKycImageComparision, NSDLMprApiPassword, NSDLMprUrl, NSDLMprBrokerName, NSDLMprBrokerID, PledgeDirectNSDL, PledgeDirectCDSL, NSDLMprCMID, "
                               + "NSDLMprTMID, NSDLMprExchange, NSDLMprSegment, NSDLMprCertificateName, CDSLMprExchange, CDSLMprEntityType, CDSLMprEntityID, CDSLMprLicenceKey, CDSLMprUrl, "
                               + "CDSLMprCallbackUrl, CDSLMprMaxRecordsAllowed, CDSLMprCMID, CDSLMprSegment, ShowCdslSignatureIcon, EKyc_SaveButton, EKyc_NextButton, EKyc_PreviousButton, "
                               + "EKyc_Background, EKyc_Help, EKyc_Title, EKyc_Buttons, EKyc_ContactNo, EKyc_EmailID, ReEKyc_InternetSoftware, ReEKyc_IBTdetails, ReEKyc_IPVforKYC, "
                               + "ReEKyc_IPVforAddress, ReEKyc_CheckerMakerEmail, ReEKyc_CheckerMakerMobile, CDSL_Table, NSDL_Table, FundTransferGaetway, EKyc_ShowNominee, EKyc_PhotoComparrision, "
                               + "HideDPCodeInPledge, EKyc_GeoLocation, Rakshak_UserID, Rakshak_Password, EKyc_PennyDrop, EKyc_DigiLocker, EKyc_ValidatePanWithApi, "
                               + "EKyc_Pan_Verification_With, EKyc_Pan_Verification_With_Digio, EKyc_DigiLockerWaitTime, EKyc_OpenAccBackground, EKyc_OpenAccForeground, "
                               + "EKyc_PreRequisiteBackground, EKyc_PreRequisiteForeground, EKyc_GroupHeaderBackground, EKyc_GroupHeaderForeground, EKyc_DigiLockerIdentifier, "
                               + "EKyc_TabHover, EKyc_TopLineLeft, EKyc_TopLineMiddle, EKyc_TopLineRight, EKyc_DigiLockerEnvirnment, EKyc_ShowBank, EKyc_ShowTrading, "
                               + "EKyc_ShowIPV, CKYCAddressproof, EKyc_SessionTimeout, EKyc_MaskBankAcNo, EKyc_PDF_Footer, AcCloseSignFrom, EsignwithClientname, "
                               + "ReEKyc_ECNForm, ReEKyc_IBTForm, CDSLMprExpiryDate, EKyc_ShowEquitySegment, EKyc_ShowComoditySegment, EKyc_ShowCurrencySegment, "
                               + "EKyc_ShowMutualFundSegment, EKyc_ShowFutureOptionSegment, EKyc_ReDirectOnSuccess";
                // Example: "UpdatePasswordExpiry, DBName" splits into "UpdatePasswordExpiry" and "
                // DBName".
                string[] arrKey = cKePath.Split(new[] { ',' });
                if (arrKey != null && arrKey.Length > 0)
                {
                    foreach (string CurrentKey in arrKey)
                    {
                        // Compares trimmed row keys with trimmed list names, so a row keyed
                        // "DBName " matches " DBName". Trim is called on every row's cKey, so each
                        // row needs a non-null key here.
                        cKey = KeyValueSource.Where(x => x.cKey.Trim() == CurrentKey.Trim()).Select(x => x.cKey).FirstOrDefault();
                        // The untrimmed name is reported, so missing DBName and RKyc give the text
                        // " DBName,  RKyc, ".
                        if (string.IsNullOrWhiteSpace(cKey))
                            cKeyNotFound = cKeyNotFound + CurrentKey + ", ";
                    }
                }

                // The missing-key text is added first, so for type 9 the message starts with
                // "Light Ld Client Level Keys are not found".
                if (!string.IsNullOrWhiteSpace(cKeyNotFound))
                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + CurrentSoftwareType.StringDisplayMember + " Keys are not found " + cKeyNotFound;
 
                // Second pass. Unlike the first pass, the switch compares cKey exactly, without
                // trimming, so a row keyed "RKyc " passes the presence check but gets no value
                // rule. Keys that have no case below are only checked for presence.
                foreach (modAppWebConfig Current in KeyValueSource)
                {
                    // Null rows and rows with blank keys are skipped in this pass.
                    if (Current != null && !string.IsNullOrWhiteSpace(Current.cKey))
                    {
                        // Every error below is added with the same pattern: ", " is inserted only
                        // when cErr already has text, so the result reads "a, b, c" with no
                        // leading separator.
                        switch (Current.cKey)
                        {
                            // Accepts exactly "TRUE" or "FALSE", case-sensitive; "true" or a blank
                            // value is reported.
                            case "UpdatePasswordExpiry":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue != "TRUE" && Current.cValue != "FALSE")
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be TRUE/FALSE) ";
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be TRUE/FALSE) ";
                                break;
                            case "ShowMobilePopup":
                                // The digit test together with the "0"/"1" test accepts exactly
                                // "0" or "1". Example: " 1" fails the digit test and "01" fails
                                // the value test. The other 0/1 keys below use the same pattern.
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue.All(char.IsDigit) == false || (Current.cValue != "0" && Current.cValue != "1"))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be 0/1) ";
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be 0/1) ";
                                break;
                            case "ShowLdTips":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue.All(char.IsDigit) == false || (Current.cValue != "0" && Current.cValue != "1"))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be 0/1) ";
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be 0/1) ";
                                break;
                            // A filled FundTransferUrl turns on conditional checks. If the equity
                            // login is filled, the equity request key, response key and voucher
                            // series must be filled too; a filled commodity login requires the
                            // same three commodity keys. A blank FundTransferUrl skips all of this
                            // and is not itself an error.
                            case "FundTransferUrl":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    // GetValueFromSource returns null when no row has that key, so
                                    // a missing row and a blank value are both treated as empty.
                                    if (!string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "FundTransferEquityLogin")))
                                    {
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "FundTransferEquityReqKey")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "FundTransferEquityReqKey Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "FundTransferEquityRespKey")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "FundTransferEquityRespKey Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "FundTransferEquityVocherSeries")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "FundTransferEquityVocherSeries Value shound not be empty ";
                                    }

                                    // Checked independently of the equity block, so both sets of
                                    // errors can appear in one message.
                                    if (!string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "FundTransferCommodityLogin")))
                                    {
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "FundTransferCommodityReqKey")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "FundTransferCommodityReqKey Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "FundTransferCommodityRespKey")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "FundTransferCommodityRespKey Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "FundTransferCommodityVocherSeries")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "FundTransferCommodityVocherSeries Value shound not be empty ";
                                    }
                                }
                                break;
                            // Accepts only "Y" or "N", case-sensitive.
                            case "FundTrfUpdateLimit":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue != "Y" && Current.cValue != "N")
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be Y/N) ";
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be Y/N) ";
                                break;
                            // A filled URL requires only the FTP user name; a blank URL is not
                            // itself an error here.
                            case "KYCFileFTPUrl":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "KYCFileFTPUserName")))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "KYCFileFTPUserName Value shound not be empty ";
                                }
                                break;
                            // RKyc and EKyc each accept only "1" or "2", with the same
                            // digit-plus-value test used for the 0/1 flags.
                            case "RKyc":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue.All(char.IsDigit) == false || (Current.cValue != "1" && Current.cValue != "2"))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be 1/2) ";
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be 1/2) ";
                                break;
                            case "EKyc":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue.All(char.IsDigit) == false || (Current.cValue != "1" && Current.cValue != "2"))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be 1/2) ";
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be 1/2) ";
                                break;
                            // A filled CCMDataString requires both CCMDBUserName and
                            // CCMDBPassword; a blank one triggers no checks.
                            case "CCMDataString":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CCMDBUserName")))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CCMDBUserName Value shound not be empty ";
                                    if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CCMDBPassword")))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CCMDBPassword Value shound not be empty ";
                                }
                                break;
                            case "UpdatePasswordAllFirm":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue.All(char.IsDigit) == false || (Current.cValue != "0" && Current.cValue != "1"))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be 0/1) ";
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be 0/1) ";
                                break;
                            case "MaskedDPInfo":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue.All(char.IsDigit) == false || (Current.cValue != "0" && Current.cValue != "1"))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be 0/1) ";
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be 0/1) ";
                                break;
                            // Only a non-empty value is required; its content is not inspected.
                            case "ReportUrl":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty. ";
                                break;
                            // "NSDL" requires the three NSDL PAN verification keys. "CDSL"
                            // requires the three CDSL ones plus CDSLPOSCode. "BOTH" requires all
                            // seven. Any other non-blank value passes with no further checks, and
                            // a blank value is not an error.
                            case "EKyc_Pan_Verification_With":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue == "NSDL" || Current.cValue == "BOTH")
                                    {
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLPanVerifyUserID")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLPanVerifyUserID Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLPanVerifyPassword")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLPanVerifyPassword Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLPanVerifyPasskey")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLPanVerifyPasskey Value shound not be empty ";
                                    }

                                    if (Current.cValue == "CDSL" || Current.cValue == "BOTH")
                                    {
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLPanVerifyUserID")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLPanVerifyUserID Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLPanVerifyPassword")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLPanVerifyPassword Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLPanVerifyPasskey")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLPanVerifyPasskey Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLPOSCode")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLPOSCode Value shound not be empty ";
                                    }
                                }
                                break;
                            // Both keys share one rule. The value must be exactly "DIGIO" or
                            // "NSDL", and either value requires EsignCCMService and
                            // EsignCCMLocalService. "DIGIO" also requires DigioSignUrl, so "DIGIO"
                            // with a blank DigioSignUrl reports only that key.
                            case "ReKycSignFrom":
                            case "AcCloseSignFrom":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue != "DIGIO" && Current.cValue != "NSDL")
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be DIGIO / NSDL) ";
                                    else
                                    {
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "EsignCCMService")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "EsignCCMService Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "EsignCCMLocalService")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "EsignCCMLocalService Value shound not be empty ";
                                        if (Current.cValue == "DIGIO")
                                            if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "DigioSignUrl")))
                                                cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "DigioSignUrl Value shound not be empty ";
                                    }
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be DIGIO / NSDL) ";
                                break;
                            // A valid "0" or "1" requires the full set of NSDLMpr keys. This
                            // applies to "0" as well, because the companion checks run whenever
                            // the value passes the 0/1 test.
                            case "PledgeDirectNSDL":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue.All(char.IsDigit) == false || (Current.cValue != "0" && Current.cValue != "1"))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be 0/1) ";
                                    else
                                    {
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLMprUrl")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLMprUrl Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLMprApiPassword")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLMprApiPassword Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLMprBrokerID")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLMprBrokerID Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLMprBrokerName")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLMprBrokerName Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLMprCMID")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLMprCMID Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLMprTMID")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLMprTMID Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLMprExchange")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLMprExchange Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLMprSegment")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLMprSegment Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLMprCertificateName")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLMprCertificateName Value shound not be empty ";
                                        // The conflict is checked only in this case, so it is
                                        // reported once. "1" here together with "1" for
                                        // PledgeDirectCDSL is an error, while "1" with "0", or "0"
                                        // with "0", passes.
                                        string CurrentValue = GetValueFromSource(KeyValueSource, "PledgeDirectCDSL");
                                        if (!string.IsNullOrWhiteSpace(CurrentValue))
                                            if (CurrentValue.All(char.IsDigit) && CurrentValue.Trim() == "1" && Current.cValue == "1")
                                                cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "PledgeDirectNSDL & PledgeDirectCDSL both shound not be 1 ";
                                    }
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be 0/1) ";
                                break;
                            // Follows the same pattern as PledgeDirectNSDL but for the CDSLMpr
                            // keys. It also requires NSDLMprCertificateName and a valid
                            // CDSLMprMaxRecordsAllowed value.
                            case "PledgeDirectCDSL":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue.All(char.IsDigit) == false || (Current.cValue != "0" && Current.cValue != "1"))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be 0/1) ";
                                    else
                                    {
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLMprUrl")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLMprUrl Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLMprEntityID")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLMprEntityID Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLMprEntityType")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLMprEntityType Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLMprLicenceKey")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLMprLicenceKey Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLMprExchange")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLMprExchange Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLMprCallbackUrl")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLMprCallbackUrl Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLMprCMID")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLMprCMID Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "CDSLMprSegment")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLMprSegment Value shound not be empty ";
                                        if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "NSDLMprCertificateName")))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "NSDLMprCertificateName Value shound not be empty ";
                                        // The value must be all digits and between 1 and 50.
                                        // Example: "25" passes, while "0", "51" and "2a" fail. The
                                        // digit test runs first in the || chain, so
                                        // Convert.ToInt16 is only reached with a string of digits.
                                        string CurrentValue = GetValueFromSource(KeyValueSource, "CDSLMprMaxRecordsAllowed");
                                        if (string.IsNullOrWhiteSpace(CurrentValue))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLMprMaxRecordsAllowed Value shound not be empty, (It should be 1 to 50) ";
                                        else if (CurrentValue.All(char.IsDigit) == false || (Convert.ToInt16(CurrentValue) < 1 || Convert.ToInt16(CurrentValue) > 50))
                                            cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "CDSLMprMaxRecordsAllowed Value shound be between 1 to 50. ";
                                    }
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be 0/1) ";
                                break;

                            // This EKyc key, and the similar display keys further down, only need
                            // a non-blank value.
                            case "EKyc_SaveButton":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_NextButton":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_PreviousButton":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_Background":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_Help":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_Title":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_Buttons":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_ContactNo":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_EmailID":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "FundTransferGaetway":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue.All(char.IsDigit) == false || (Current.cValue != "0" && Current.cValue != "1"))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be 0/1) ";
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be 0/1) ";
                                break;
                            // All these flag keys share one rule: the value must be exactly "0" or
                            // "1", and a blank value is reported.
                            case "ShowCdslSignatureIcon":
                            case "ReEKyc_IPVforKYC":
                            case "ReEKyc_IPVforAddress":
                            case "ReEKyc_CheckerMakerEmail":
                            case "ReEKyc_CheckerMakerMobile":
                            case "NSDL_Table":
                            case "CDSL_Table":
                            case "eKycImageComparision":
                            case "EKyc_ShowNominee":
                            case "EKyc_ShowBank":
                            case "EKyc_ShowTrading":
                            case "EKyc_ShowIPV":
                            case "CKYCAddressproof":
                            case "EKyc_MaskBankAcNo":
                            case "EKyc_PhotoComparrision":
                            case "EKyc_GeoLocation":
                            case "EKyc_PennyDrop":
                            case "EKyc_DigiLocker":
                            case "EKyc_ValidatePanWithApi":
                            case "EKyc_Pan_Verification_With_Digio":
                            case "EsignwithClientname":
                            case "ReEKyc_IBTForm":
                            case "ReEKyc_ECNForm":
                            case "EKyc_ShowEquitySegment":
                            case "EKyc_ShowComoditySegment":
                            case "EKyc_ShowCurrencySegment":
                            case "EKyc_ShowMutualFundSegment":
                            case "EKyc_ShowFutureOptionSegment":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (Current.cValue.All(char.IsDigit) == false || (Current.cValue != "0" && Current.cValue != "1"))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Invalid value for " + Current.cKey + ", (It should be 0/1) ";
                                }
                                else
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be 0/1) ";
                                break;
                            // A filled Rakshak_UserID requires Rakshak_Password; a blank user id
                            // is not an error.
                            case "Rakshak_UserID":
                                if (!string.IsNullOrWhiteSpace(Current.cValue))
                                {
                                    if (string.IsNullOrWhiteSpace(GetValueFromSource(KeyValueSource, "Rakshak_Password")))
                                        cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + "Rakshak_Password Value shound not be empty ";
                                }
                                break;
                            case "EKyc_OpenAccBackground":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_OpenAccForeground":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_PreRequisiteBackground":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_PreRequisiteForeground":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_GroupHeaderBackground":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_GroupHeaderForeground":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            // The value must be exactly "M" or "E". A wrong value gets the same
                            // message text as a blank one.
                            case "EKyc_DigiLockerIdentifier":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be M/E)";
                                else if (Current.cValue != "M" && Current.cValue != "E")
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be M/E)";
                                break;
                            case "EKyc_TabHover":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_TopLineLeft":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_TopLineMiddle":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            case "EKyc_TopLineRight":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, ";
                                break;
                            // The value must be exactly "S" or "P", with the same message for
                            // blank and wrong values.
                            case "EKyc_DigiLockerEnvirnment":
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be S/P)";
                                else if (Current.cValue != "S" && Current.cValue != "P")
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be S/P)";
                                break;
                            // Any integer above zero passes int.TryParse and the positive test.
                            // Example: "45" and "5" pass, while "0", "-3" and "abc" fail.
                            case "EKyc_SessionTimeout":
                                int nSessionTimeout;
                                if (string.IsNullOrWhiteSpace(Current.cValue))
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be minimum 30 minutes)";
                                else if (!int.TryParse(Current.cValue, out nSessionTimeout) || nSessionTimeout <= 0)
                                    cErr = cErr + (!string.IsNullOrWhiteSpace(cErr) ? ", " : "") + Current.cKey + " Value shound not be empty, (It should be minimum 30 minutes)";
                                break;
                        }                        
                    }
                }
            }            
            // An empty string means every check passed; ValidateControls treats any non-blank text
            // as failure.
            return cErr;
        }
        /// <summary>
        /// Finds a key's value: the first row whose trimmed key equals the trimmed name, or null
        /// when no row matches. string.Empty comes back only when the list is null or the name is
        /// blank. With duplicate keys only the first row is seen. Every row needs a non-null cKey,
        /// because Trim is called on each one.
        /// </summary>
        private string GetValueFromSource(List<Model.SystemSupport.modAppWebConfig> lstSouce, string cKey)
        {
            string cValue = string.Empty;
            if (lstSouce != null && !string.IsNullOrWhiteSpace(cKey))
            {
                // FirstOrDefault on a sequence of strings gives null for no match, replacing the
                // initial string.Empty. Callers test the result with IsNullOrWhiteSpace, so both
                // count as empty.
                cValue = lstSouce.Where(x => x.cKey.Trim() == cKey.Trim()).Select(x => x.cValue).FirstOrDefault();
            }
            return cValue;
        }

        /// <summary>
        /// Completion of a load. It clears the busy flag, detaches itself so the next
        /// GetConfigDetails call attaches a single handler, and decodes the result. On success the
        /// grid shows the returned rows, and the value column becomes editable if there is at least
        /// one row. On failure the grid keeps its previous contents.
        /// </summary>
        void _SystemSupportProxy_GetAppWebConfigCompleted(object sender, GetAppWebConfigCompletedEventArgs e)
        {
            this.IsLoading = false;
            this._SystemSupportProxy.GetAppWebConfigCompleted -= new EventHandler<GetAppWebConfigCompletedEventArgs>(_SystemSupportProxy_GetAppWebConfigCompleted);
            List<Model.SystemSupport.modAppWebConfig> lstDBResult = new List<modAppWebConfig>();
            // && short-circuits, so Execute is attempted only after ErrorHandle returns true.
            // Execute then fills lstDBResult through its out parameter.
            bool isFullSuccess = DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modAppWebConfig>>(e.Result, out lstDBResult);

            if (isFullSuccess)
            {
                // Assigned even when the list is empty, which leaves the grid empty and the value
                // column's editing setting unchanged.
                grdWebConfig.ItemsSource = lstDBResult;
                if (lstDBResult != null && lstDBResult.Count > 0)
                {
                    colValue.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
        }
        /// <summary>
        /// Completion of a save, with the same detach and decoding as the load. When the service
        /// returns rows, they replace the grid contents, editing and Save are turned off, the
        /// status column appears and a success message is shown. With an empty or failed result
        /// none of this happens and Save stays enabled.
        /// </summary>
        void _SystemSupportProxy_SetAppWebConfigCompleted(object sender, SetAppWebConfigCompletedEventArgs e)
        {
            this.IsLoading = false;
            this._SystemSupportProxy.SetAppWebConfigCompleted -= new EventHandler<SetAppWebConfigCompletedEventArgs>(_SystemSupportProxy_SetAppWebConfigCompleted);
            List<Model.SystemSupport.modAppWebConfig> lstDBResult = new List<modAppWebConfig>();
            bool isFullSuccess = DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modAppWebConfig>>(e.Result, out lstDBResult);

            if (isFullSuccess)
            {
                // The grid now shows the list the service returned, not the list that was edited.
                grdWebConfig.ItemsSource = lstDBResult;
                if (lstDBResult != null && lstDBResult.Count > 0)
                {
                    // Turning editing off means no further cells can change, so Save cannot be
                    // re-enabled until a load allows editing again.
                    colValue.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    ActControl.EnableButton(AppControls.ButtonType.Save, false);
                    // colStatus is first shown here, after a save has returned rows.
                    colStatus.Visible = true;
                    MyMessageHelper.ShowMessage("Records updated successfully.");
                }
            }
        }

        #region IBaseControl Members

        /// <summary>
        /// IBaseControl member returning the fixed title text of this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Application Web Configuration";
        }
        /// <summary>
        /// IBaseControl member: offers the software-type combo as the control for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return this.cboSoftwareType;
            }
        }
        /// <summary>
        /// Tears down in order. It aborts the proxy and removes both completion handlers, detaches
        /// the grid edit handler, then clears and nulls the combo, grid, columns, action bar field
        /// and layout groups. The combo and grid are checked for null before use; ActControl and
        /// the layout groups are used directly.
        /// </summary>
        public void Dispose()
        {
            if (this._SystemSupportProxy != null)
            {
                // Abort is the WCF client's immediate shutdown. Removing a handler that is not
                // attached has no effect, so both removals below work whether or not a call was
                // pending.
                _SystemSupportProxy.Abort();
                _SystemSupportProxy.GetAppWebConfigCompleted -= new EventHandler<FenraTo.SystemSupportProxy.GetAppWebConfigCompletedEventArgs>(_SystemSupportProxy_GetAppWebConfigCompleted);
                _SystemSupportProxy.SetAppWebConfigCompleted -= new EventHandler<FenraTo.SystemSupportProxy.SetAppWebConfigCompletedEventArgs>(_SystemSupportProxy_SetAppWebConfigCompleted);
            }
            // After this, cell edits no longer reach vwWebConfig_CellValueChanged.
            vwWebConfig.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(vwWebConfig_CellValueChanged);
            #region AppWebConfig.cs
            if (this.cboSoftwareType != null)
            {
                // Clears the combo's template, style, data context, items and member paths before
                // the field itself is nulled below.
                cboSoftwareType.ItemTemplate = null;
                cboSoftwareType.StyleSettings = null;
                cboSoftwareType.DataContext = null;
                cboSoftwareType.ItemsSource = null;
                cboSoftwareType.DisplayMember = null;
                cboSoftwareType.ValueMember = null;
            }
            this.cboSoftwareType = null;
            if (this.grdWebConfig != null)
            {
                this.grdWebConfig.DataContext = null;
                this.grdWebConfig.TotalSummary.Clear();
                this.grdWebConfig.GroupSummary.Clear();
                // The column fields are nulled before Columns.Clear; Clear then removes the
                // columns themselves from the grid.
                this.colDescription = null;
                this.colKey = null;
                this.colValue = null;
                this.colStatus = null;
                this.colSoftwareType = null;
                this.grdWebConfig.ItemsSource = null;
                this.grdWebConfig.Columns.Clear();
            }
            this.vwWebConfig = null;
            this.grdWebConfig = null;
            // ActControl.Dispose runs before _CurrActionControl, which holds the same action bar
            // from AppWebConfig_Loaded, is cleared.
            this.ActControl.Dispose();
            this._CurrActionControl = null;
            // For each layout group, the children, header template and header are cleared before
            // the field is nulled, because once the field is null there is no reference left to
            // clear them through.
            this.lytgrpMain.Children.Clear();
            this.lytgrpMain.HeaderTemplate = null;
            this.lytgrpMain.Header = null;
            this.lytgrpMain = null;
            this.lytGrpSelection.Children.Clear();
            this.lytGrpSelection.HeaderTemplate = null;
            this.lytGrpSelection.Header = null;
            this.lytGrpSelection = null;
            this.lytGrpDetails.Children.Clear();
            this.lytGrpDetails.HeaderTemplate = null;
            this.lytGrpDetails.Header = null;
            this.lytGrpDetails = null;
            this.MainLayout.Children.Clear();
            this.MainLayout.HeaderTemplate = null;
            this.MainLayout.Header = null;
            this.MainLayout = null;
            // The layout item around the combo loses its label and content last, after the combo
            // itself has already been released above.
            this.lytItmSoftType.Label = null;
            this.lytItmSoftType.Content = null;
            this.lytItmSoftType = null;
            #endregion
        }
        #endregion IBaseControl Members
    }
}
