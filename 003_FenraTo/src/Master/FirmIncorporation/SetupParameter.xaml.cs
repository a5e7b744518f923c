/*
 * Shows and saves one global setup-parameters record. The constructor wires the CRUD toolbar's
 * save, info and cancel callbacks and calls FillRecords, which fetches a four-part package in the
 * background: the record, the backup-drive choices, the email choices and the charge-description
 * rows. These are bound to the layout grid, the two combos and the description grid. SaveClick
 * flattens the grid rows into one delimited string, turns blank or midnight times into empty
 * strings, and sends every field in a single async call; on success the user may reload. Each
 * request creates a fresh client in mClient and subscribes a completion handler that unsubscribes
 * itself, so mClient refers to the most recent request, and Dispose aborts it.
 */
#region NameSpaces

using AppControls;
using DevExpress.Xpf.Editors;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;

#endregion

namespace FenraTo.Master.FirmIncorporation
{
    public partial class SetupParameter : BaseControl, IBaseControl
    {
        #region Declarations

        /// <summary>
        /// Replaced on every FillRecords and SaveClick call; the completion handlers and Dispose
        /// use whichever client was created last.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Built by SaveClick from the description grid and sent to the service as one argument,
        /// rows joined by "~" and "|" separators.
        /// </summary>
        private string icDescription = String.Empty;
        private string ChargeCode = String.Empty;
        private string Country = String.Empty;
        private string ExtraDescription = String.Empty;
        private string strDelRequestTime = String.Empty;
        private string strPledgeRequestTime = String.Empty;
        private string strPledgeReqendTime = String.Empty;

        /// <summary>
        /// Raw package from GetSetupParameters; the load handler reads entries 0 to 3 and clears
        /// these lists once the controls are bound.
        /// </summary>
        List<ListContainer> _listset = null;
        List<GetSetupParameters> _listsetup = null;
        List<GetSetupParameters> _listDrive = null;
        List<GetSetupParameters> _listaspemail = null;
        List<GetSetupParameters> _listDescription = null;

        /// <summary>
        /// Passed in by the caller; the literal "brparaset2046" changes both the value sent on save
        /// and how the Save button is enabled after loading.
        /// </summary>
        private String OptionType = String.Empty;

        #endregion

        #region Constructor

        /// <summary>
        /// InitializeComponent must run before crud is used, because crud and every other named
        /// element it references are created there.
        /// </summary>
        public SetupParameter(String _OptionType)
        {
            OptionType = _OptionType;
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            // The toolbar callbacks report true no matter what happens; save and reload results
            // arrive later through the async completion handlers.
            crud.SaveFunc = () => { btnBasic_SaveClick(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Cancel discards edits by fetching the record again rather than restoring a local
            // copy.
            crud.CancelFunc = () => { FillRecords("Normal"); return true; };
            FillRecords("Normal");
            ShortCutBind();
        }

        #endregion

        #region  General

        /// <summary>
        /// Wraps SaveClick so any exception, such as an unparseable time in the NFD boxes, is
        /// logged instead of propagating, and the busy indicator is turned off.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                SaveClick();
            }
            catch (Exception objException)
            {
                // SaveClick sets IsLoading before it can throw, so without this reset the screen
                // would stay in its loading state after a failure.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(objException.Message, objException.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Save Click

        /// <summary>
        /// Reads the grid and form and then issues the async save; the result is handled in
        /// mClient_SetSetupParametersCompleted, which clears IsLoading.
        /// </summary>
        public void SaveClick()
        {
            IsLoading = true;
            icDescription = String.Empty;

            // Each visible row adds "code~country~extra~|". For example, row C1 / X with extra
            // text E adds "C1~X~E~|", and the same row with blank extra text adds "C1~X~~|".
            for (int i = 0; i <= gcDescription.VisibleRowCount - 1; i++)
            {
                ChargeCode = String.Empty;
                // Code and country are read with ToString, while the extra description uses
                // Convert.ToString, which yields an empty string for a null cell before Trim.
                ChargeCode = gcDescription.GetCellValue(i, "CChargeCode").ToString().Trim();
                icDescription = icDescription + ChargeCode + "~";

                Country = String.Empty;
                Country = gcDescription.GetCellValue(i, "CCountryNname").ToString().Trim();
                icDescription = icDescription + Country + "~";

                ExtraDescription = String.Empty;
                ExtraDescription = Convert.ToString(gcDescription.GetCellValue(i, "CExtracChgDescription")).Trim();

                if (ExtraDescription != "")
                    icDescription = icDescription + ExtraDescription + "~|";
                else
                    icDescription = icDescription + "~|";

                // These fields are reset on each pass, so no value from one row carries into the
                // next.
                ChargeCode = ExtraDescription = Country = null;
            }

            if (Validations())
            {
                // A new client is created for each save, and its completion handler is attached
                // before the request is sent so the reply cannot be missed.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetSetupParametersCompleted += new EventHandler<SetSetupParametersCompletedEventArgs>(mClient_SetSetupParametersCompleted);

                // Starts from the record bound by the load handler, so fields edited through
                // bindings are already on it; if nothing was loaded, a blank record is used.
                GetSetupParameters objSave = (GetSetupParameters)lyoutGrid.DataContext;

                if (objSave == null)
                    objSave = new GetSetupParameters();

                // A blank backup-drive combo is saved as a single space; otherwise the bound value
                // on objSave is kept.
                if (string.IsNullOrWhiteSpace(cmbCBackupDrive.Text))
                    objSave.CBackupDrive = string.IsNullOrWhiteSpace(cmbCBackupDrive.Text) ? " " : cmbCBackupDrive.Text;

                // A blank box is saved as 0; otherwise the value already bound on objSave is kept.
                // The same rule applies to the SEBI MTF net-worth box below.
                if (string.IsNullOrWhiteSpace(ctxtNNbfcBreakupValue.Text))
                    objSave.NNbfcBreakupValue = string.IsNullOrWhiteSpace(ctxtNNbfcBreakupValue.Text) ? 0 : Convert.ToInt64(ctxtNNbfcBreakupValue.Text);

                if (string.IsNullOrWhiteSpace(ctxtSEBIMTFNetWorth.Text))
                    objSave.NSEBIMTFNETWORTH = string.IsNullOrWhiteSpace(ctxtSEBIMTFNetWorth.Text) ? 0 : Convert.ToInt64(ctxtSEBIMTFNetWorth.Text);

                // The box text is parsed as a DateTime and only its TimeOfDay is kept, so 9:15 AM
                // becomes "09:15:00"; text that cannot be parsed throws and is logged by the
                // caller.
                if (!string.IsNullOrWhiteSpace(tpCNFDStartTime.Text))
                    objSave.CNFDStartTime = Convert.ToString(Convert.ToDateTime(tpCNFDStartTime.Text).TimeOfDay);

                if (!string.IsNullOrWhiteSpace(tpCNFDEndTime.Text))
                    objSave.CNFDEndTime = Convert.ToString(Convert.ToDateTime(tpCNFDEndTime.Text).TimeOfDay);

                // These locals hide the class fields of the same name; the values passed to the
                // service come from the locals.
                string strDelRequestTime = string.Empty;

                // Null, blank or "00:00:00" is sent as an empty string. Combined with the load
                // handler, a stored "12:00:00" shows as "00:00:00" and is saved back as "". The
                // three time blocks that follow use the same rule.
                if (string.IsNullOrWhiteSpace(objSave.CDelRequestEndTime))
                    strDelRequestTime = "";
                else if (objSave.CDelRequestEndTime.Equals("00:00:00"))
                    strDelRequestTime = "";
                else
                    strDelRequestTime = objSave.CDelRequestEndTime.ToString();

                string strPledgeRequestTime = string.Empty;

                if (string.IsNullOrWhiteSpace(objSave.cPledgerequeststarttime))
                    strPledgeRequestTime = "";
                else if (objSave.cPledgerequeststarttime.Equals("00:00:00"))
                    strPledgeRequestTime = "";
                else
                    strPledgeRequestTime = objSave.cPledgerequeststarttime.ToString();

                string strPledgeReqendTime = string.Empty;

                if (string.IsNullOrWhiteSpace(objSave.cPledgerequestendtime))
                    strPledgeReqendTime = "";
                else if (objSave.cPledgerequestendtime.Equals("00:00:00"))
                    strPledgeReqendTime = "";
                else
                    strPledgeReqendTime = objSave.cPledgerequestendtime.ToString();

                string _cUccregdcuttime = string.Empty;

                if (string.IsNullOrWhiteSpace(objSave.cUccregdcutofftime))
                    _cUccregdcuttime = "";
                else if (objSave.cUccregdcutofftime.Equals("00:00:00"))
                    _cUccregdcuttime = "";
                else
                    _cUccregdcuttime = objSave.cUccregdcutofftime.ToString();

                // CNewVersion is forced to "Y" on every save, whatever was loaded.
                objSave.CNewVersion = "Y";
                // A CheckEdit can be null as well as true or false; only true maps to "Y", so an
                // unset box is saved as "N".
                objSave.CIGNOREPANVERIFICATION = chkCIGNOREPANVERIFICATION.IsChecked == true ? "Y" : "N";


                // Arguments are positional and must follow the service signature exactly; the
                // extra argument is 2046 only when OptionType is "brparaset2046", otherwise 0.
                mClient.SetSetupParametersAsync(objSave.CBackupDrive, objSave.CRunDate, objSave.CRunTime, objSave.CHelpOn, objSave.CCity, objSave.CJurisdiction, objSave.CContractBillHeader, objSave.CTradeTimePrint, objSave.DFinancialStartDate, objSave.DFinancialEndDate, objSave.CPrt80132, objSave.DLDStartDate, objSave.DLDEndDate, objSave.CDosPrintout, objSave.CFaYear, objSave.CPangir, objSave.CLastPage, objSave.CFinStatement1, objSave.CFinStatement2, objSave.CFinStatement3, objSave.CFinStatement4, objSave.CFinStatement5, objSave.CSpecial, objSave.CASPEmail, objSave.CNewVersion, objSave.CFinStatement6, objSave.CFinStatement7, objSave.CFinStatement8, objSave.CDMarkSame, objSave.CRoundOffNetAmount, objSave.CTurnOverBrokJV, objSave.CExcludeAuction, objSave.CContractGenerationAttend, objSave.CHDFCepay, objSave.CIgnoreProDR, objSave.CMarginAcrossCompanies, objSave.CHyperThreadedMode, objSave.CWebsite, objSave.CAllowSpecialJV, objSave.CPoaStockAcrossCompanies, objSave.CPartnerShipFirm, objSave.CLDCdslBackOffice, objSave.CLDNsdlBackOffice, objSave.CBillAbove10000, objSave.CDemStatement1, objSave.CDemStatement2, objSave.CDemStatement3, objSave.CDemStatement4, objSave.CProductSeperateBrokerage, objSave.NNbfcNetWorth, objSave.NNbfcClientLimit, objSave.NNbfcMinimumBalance, objSave.NNbfcBreakupValue, objSave.CNFDStartTime, objSave.CNFDEndTime, objSave.DGlobalStartDate, objSave.DGlobalEndDate, objSave.CAsianSegmentAccount, objSave.CChangeMasterAcctPosting, objSave.CMaintainScripwiseCharges, objSave.CEmailId, objSave.CInstitutionBrokerCode, objSave.CSTPPathForFT, objSave.CSTPPathForNsdl, objSave.CStpPathForNseIT, objSave.CCountryNname, objSave.NAllowMultiLogin, objSave.NAllowSingleSession, objSave.NAllowSingleSignOn, objSave.NSMSProvider, objSave.CAsianFOSegmentAccount, objSave.CAsianCurSegmentAccount, objSave.CKraCompanyCode, objSave.CMarStatement1, objSave.CMarStatement2, objSave.CMarStatement3, objSave.CMarStatement4, objSave.CMarStatement5, objSave.COmgeoBrokerAcronym, objSave.CSTPPathForDerFT, objSave.CSTPPathForDerNsdl, objSave.CSTPPathForDerNseIT, objSave.CSTPPathForOmgeoCash, objSave.CSTPPathForOmgeoDer, objSave.COmgeoMachineID, objSave.CNsdlKRACompanyCode, objSave.CDotExKRACompanyCode, objSave.CPathForCams, icDescription, objSave.Ccinnumber, strDelRequestTime, objSave.CChequePath, objSave.CNeftPath, objSave.CTransferPath, objSave.cFicode, objSave.cRegioncode, objSave.cBranchcode, objSave.cIpvorgcode, objSave.cEmpCode, objSave.NSEBIMTFNETWORTH, OptionType == "brparaset2046" ? 2046 : 0, objSave.CIGNOREPANVERIFICATION, strPledgeRequestTime, strPledgeReqendTime, objSave.NALTERNETSMSPROVIDER,
                    objSave.DITRSTARTCASHDATE, objSave.DITRENDCASHDATE, objSave.DITRSTARTFODATE, objSave.DITRENDFODATE, objSave.DITRCASHMARKETDATE, objSave.DITRFOMARKETDATE, _cUccregdcuttime, objSave.CLDCCMBACKOFFICE);
                objSave = null;
            }
            else
            {
                IsLoading = false;
                // The cancel path clears the busy flag itself, because no completion handler will
                // run.
                crud.CancelTransaction();
            }
        }

        private Boolean Validations()
        {
            return true;
        }

        #endregion

        #region  act v key

        /// <summary>
        /// Shared KeyDown handler for the check boxes and combos that Dispose detaches. The sender
        /// is cast to Control, so it must be attached only to controls.
        /// </summary>
        private void chkCHelpOn_KeyDown(object sender, KeyEventArgs e)
        {
            Control control = (Control)sender;

            if (e.Key == Key.Space)
            {
                // Space toggles a check box: unchecked or null becomes checked, checked becomes
                // unchecked. For a combo, Space opens the popup.
                if (control is CheckEdit)
                    ((CheckEdit)control).IsChecked = ((CheckEdit)control).IsChecked != true;
                else if (control is ComboBoxEdit)
                {
                    ((ComboBoxEdit)control).IsPopupOpen = true;
                }
            }
            else if (e.Key == Key.Return)
            {
                // Return closes an open combo popup and has no effect on check boxes.
                if (control is ComboBoxEdit)
                {
                    ((ComboBoxEdit)control).IsPopupOpen = false;
                }
            }

            control = null;
        }

        #endregion

        #region Info Click

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #endregion Info Click

        #region ShortCutBindClick

        /// <summary>
        /// Fills the shortcut help grid; InfoClick displays it through ShowShortcutKeyInfo.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> ItemColl = new List<tbllds>();
            ItemColl.Add(new tbllds() { STr1 = "Change Tab", STr2 = "Alt + _", STr3 = "Change Tab" });
            ItemColl.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SETUPPARAMETERS" });
            ItemColl.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            // FillGrid is given the list and false; the list is then released.
            ShortcutKeyInfo.FillGrid(ItemColl, false);
            ItemColl = null;
        }

        #endregion ShortCutBindClick

        #region FillRecords

        /// <summary>
        /// cCalledFor is passed straight to the service; "Normal" is used for the constructor,
        /// Cancel and the post-save reload.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                IsLoading = true;
                bool _Status = false;
                // As in SaveClick, a fresh client is created each call, and the handler is
                // subscribed before the async request starts.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetSetupParametersCompleted += new EventHandler<GetSetupParametersCompletedEventArgs>(mClient_GetSetupParametersCompleted);
                // A failure here is only logged, and IsLoading stays true because no completion
                // handler will run.
                mClient.GetSetupParametersAsync(null, _Status, cCalledFor);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reached when the save reply arrives. The confirmation shows only when no error is
        /// reported and Result is null.
        /// </summary>
        public void mClient_SetSetupParametersCompleted(object sender, SetSetupParametersCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaching with a new delegate works because delegates compare equal by target and
            // method; this stops one client firing the handler twice.
            mClient.SetSetupParametersCompleted -= new EventHandler<SetSetupParametersCompletedEventArgs>(mClient_SetSetupParametersCompleted);

            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (e.Result == null)
                {
                    // Answering Yes reloads the record from the service, so the form reflects what
                    // was stored.
                    if (MessageHelper.Show("Global Setup Parameters saved." as string, "Save") == ErrorWindow.Result.Yes)
                        FillRecords("Normal");
                }
            }
        }

        /// <summary>
        /// Binds the loaded package to the screen and applies role permissions.
        /// </summary>
        public void mClient_GetSetupParametersCompleted(object sender, GetSetupParametersCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetSetupParametersCompleted -= new EventHandler<GetSetupParametersCompletedEventArgs>(mClient_GetSetupParametersCompleted);

            _listset = null;
            // Permissions are applied before the error check, so Save's enabled state follows
            // RoleButton[0] even when the data failed to load.
            if (e.RoleButton != null && e.RoleButton.Count > 0)
            {
                crud.SetEnable(ButtonType.Save, Convert.ToBoolean(e.RoleButton[0]));
                Helper.RoleButton(crud, e.RoleButton);
            }
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out _listset))
            {
                // For the "brparaset2046" option, Save is set from RoleButton[0] again after
                // Helper.RoleButton has run.
                if (OptionType == "brparaset2046" && e.RoleButton != null && e.RoleButton.Count > 0)
                    crud.SetEnable(ButtonType.Save, Convert.ToBoolean(e.RoleButton[0]));

                // Indexes 0 to 3 are read without a count check, so the package must contain at
                // least four entries in this order: record, drives, emails, descriptions.
                _listsetup = DeCompressor.Execute<List<GetSetupParameters>>(_listset[0].ListItem, "");
                _listDrive = DeCompressor.Execute<List<GetSetupParameters>>(_listset[1].ListItem, "");
                _listaspemail = DeCompressor.Execute<List<GetSetupParameters>>(_listset[2].ListItem, "");
                _listDescription = DeCompressor.Execute<List<GetSetupParameters>>(_listset[3].ListItem, "");

                // Selecting index 0 puts the first drive in the combo; the bound record may then
                // set it again.
                cmbCBackupDrive.ItemsSource = _listDrive;
                cmbCBackupDrive.SelectedIndex = 0;
                cmbCAspEmail.ItemsSource = _listaspemail;
                gcDescription.ItemsSource = _listDescription;

                // Only the first record is used. With an empty list the layout keeps its previous
                // DataContext.
                if (_listsetup != null && _listsetup.Count > 0)
                {
                    // "12:00:00" is shown as "00:00:00" for these four times; SaveClick then sends
                    // "00:00:00" as an empty string.
                    if (_listsetup[0].CDelRequestEndTime == "12:00:00")
                        _listsetup[0].CDelRequestEndTime = "00:00:00";
                    if (_listsetup[0].cPledgerequeststarttime == "12:00:00")
                        _listsetup[0].cPledgerequeststarttime = "00:00:00";
                    if (_listsetup[0].cPledgerequestendtime == "12:00:00")
                        _listsetup[0].cPledgerequestendtime = "00:00:00";

                    if (_listsetup[0].cUccregdcutofftime == "12:00:00")
                        _listsetup[0].cUccregdcutofftime = "00:00:00";

                    // Binding this object makes it the record SaveClick reads back from
                    // lyoutGrid.DataContext.
                    lyoutGrid.DataContext = _listsetup[0];
                }

                // Focus is set through the dispatcher, so it runs after the binding above has been
                // processed.
                Dispatcher.BeginInvoke(() => { cmbCBackupDrive.Focus(); });
                crud.CancelTransaction();

                // The controls keep their own references to these lists, so clearing the fields
                // does not empty the combos or the grid.
                _listsetup = null;
                _listaspemail = null;
                _listDrive = null;
                _listDescription = null;
            }
            _listset = null;
        }

        #endregion FillRecords

        #region GetTitle

        public string GetTitle()
        {
            return "Setup Parameter";
        }

        /// <summary>
        /// The drive combo, which is also the control the load handler focuses.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return cmbCBackupDrive;
            }
        }

        #endregion GetTitle

        #region Dispose

        /// <summary>
        /// Tears the screen down. Handlers are detached and the client aborted while the control
        /// references still exist, and only then are the references cleared.
        /// </summary>
        public void Dispose()
        {
            OptionType = null;

            _CurrActionControl = null;
            _CurrCRUDControl = null;

            // Clearing the item sources and grid columns first releases the bound lists before the
            // controls themselves are dropped.
            cmbCBackupDrive.ItemsSource = cmbCAspEmail.ItemsSource = null;

            gcDescription.Columns.Clear();
            gcDescription.ItemsSource = null;

            // Detaches the shared key handler from each control that uses it; this must happen
            // before those fields are set to null below.
            cmbCBackupDrive.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCHelpOn.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            cmbCAspEmail.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCRunDate.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCRunTime.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCTradeTimePrint.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCPrtrt80132.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCDosPrintout.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCLastPage.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCSpecial.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCDMarkSame.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCRoundOffNetAmount.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCTurnoverBrokJV.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCExcludeAuction.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCContractGenerationAttend.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCIgnoreProdr.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCMarginAcrossCompanies.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCHyperThreadedMode.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCAllowSpecialJV.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCPoaStockAcrossCompanies.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCPartnershipFirm.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCLDCDSLBackOffice.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCLDNsdlBackOffice.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCLDCCMBACKOFFICE.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCBillAbove10000.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCProductSeperateBrokerage.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCIGNOREPANVERIFICATION.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCChangeMasterAcctPosting.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkCMaintainScripwiseCharges.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkMultiLogin.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);
            chkSingleSign.KeyDown -= new KeyEventHandler(chkCHelpOn_KeyDown);

            // mClient is null only if no request was ever created. Both completion handlers are
            // removed so that a late reply cannot reach the disposed screen.
            if (mClient != null)
            {
                mClient.GetSetupParametersCompleted -= new EventHandler<GetSetupParametersCompletedEventArgs>(mClient_GetSetupParametersCompleted);
                mClient.SetSetupParametersCompleted -= new EventHandler<SetSetupParametersCompletedEventArgs>(mClient_SetSetupParametersCompleted);
                mClient.Abort();
                mClient = null;
            }

            // The save-time locals hid strDelRequestTime, so clearing the field here does not
            // affect any value already sent.
            icDescription = ChargeCode = Country = ExtraDescription = strDelRequestTime = null;
            _listset = null;
            _listsetup = null;
            _listaspemail = null;
            _listDrive = null;
            _listDescription = null;

            // Named elements are set to null only after all the code above that uses them, such as
            // lyoutGrid, which is cleared just before it is dropped.
            lytDetails = null;
            tabControl.Items.Clear();
            tabControl = null;
            cmbCBackupDrive = cmbCAspEmail = null;
            dtFinancialStartDate = dtFinancialEndDate = dtDLDStartDate = dtDLDEndDate = dtStartGlobal = dtEndGlobal = null;
            DITRSTARTCASHDATE = DITRENDCASHDATE = DITRSTARTFODATE = DITRENDFODATE = DITRCASHMARKETDATE = DITRFOMARKETDATE = null;
            gcDescription = null;
            grDescription = null;
            colChargeCode = colDescription = colCountry = null;
            chkCTurnoverBrokJV = chkCRoundOffNetAmount = chkCDMarkSame = chkCSpecial = chkCLastPage = chkCPrtrt80132 = chkCTradeTimePrint = chkCDosPrintout = chkCHelpOn = chkCRunTime = chkCRunDate = null;
            chkSingleSign = chkMultiLogin = chkCMaintainScripwiseCharges = chkCChangeMasterAcctPosting = chkCIGNOREPANVERIFICATION = chkCProductSeperateBrokerage = null;
            chkCBillAbove10000 = chkCLDCCMBACKOFFICE = chkCLDNsdlBackOffice = chkCLDCDSLBackOffice = chkCPartnershipFirm = null;
            chkCPoaStockAcrossCompanies = chkCAllowSpecialJV = chkCHyperThreadedMode = chkCMarginAcrossCompanies = chkCIgnoreProdr = null;
            chkCContractGenerationAttend = chkCExcludeAuction = null;
            ctxtSEBIMTFNetWorth = tpCNFDEndTime = tpCNFDStartTime = ctxtCPanGir = ctxtCContractBillHeader = ctxtCJurisdiction = ctxtCCity = null;
            ctxtFiCode = ctxtRegionCode = ctxtBranchCode = ctxtIpvorgcode = ctxtEmpCode = ctxtCWebsite = ctxtCHDFCPay = ctxtInstitutionBrokCode = ctxtInvestorGriEmail = null;
            ctxtPathNSESTP = ctxtPathNSDLSTP = ctxtCSTPPathForFT = ctxtCDemStatement4 = ctxtCDemStatement3 = ctxtCDemStatement2 = ctxtCDemStatement1 = null;
            ctxtCFinStatement8 = ctxtCFinStatement7 = ctxtCFinStatement6 = ctxtCFinStatement5 = ctxtCFinStatement4 = ctxtCFinStatement3 = ctxtCFinStatement2 = ctxtCFinStatement1 = null;
            ctxtNNbfcBreakupValue = ctxtNNbfcMinimumBalance = ctxtNNbfcClientLimit = ctxtNNbfcNetWorth = ctxtCAsianCurSegmentAccount = ctxtCAsianFOSegmentAccount = ctxtCAsianSegmentAccount = null;
            ctxtCDSLKRACompCode = ctxtAltSMSProvider = ctxtSMSProvider = ctxtNEFTPath = ctxtTransferPath = ctxtChequePath = ctxtCDelRequestEndTime = ctxtCINNumber = ctxtPathForCams = ctxtDotExKRACompCode = ctxtNSDLKRACompCode = ctxtOmgeomacID = ctxtCSTPPathForOmgeoCash = ctxtPathDerivOmgeoSTP = ctxtPathDerivNSESTP = ctxtPathDerivNSDLSTP = ctxtPathDerivFTSTP = ctxtOmgeoBrokAcro = ctxtMarginV = ctxtMarginIV = ctxtMarginIII = ctxtMarginII = ctxtMarginI = null;
            ctxtChargeCode = ctxtDescription = ctxtCountry = null;
            lytSetup14 = lytSetup13 = lytSetup5 = lytSetup12 = lytSetup11 = lytSetup10 = lytSetup9 = lytSetup8 = lytSetup7 = lytSetup6 = lytSetup3 = lytSetup2 = lytSetup1 = null;
            layoutItem = null;
            crud = null;
            // The record is unbound before the layout reference is released; then the control's
            // own DataContext and Content are cleared.
            lyoutGrid.DataContext = null;
            lyoutGrid = null;
            DataContext = null;
            Content = null;
        }

        #endregion Dispose
    }
}
