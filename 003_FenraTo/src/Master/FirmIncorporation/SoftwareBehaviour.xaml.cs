/*
 * Edits one record of firm-wide settings, of type GetSoftwareBehaviour, that is fetched from and
 * saved through the master service client. Construction fills the QR provider choices and the
 * shortcut grid, wires the crud bar's Save, Info and Cancel callbacks, and starts a role check.
 * Only a "true" role answer enables Save and calls FillRecords, whose completion binds the record
 * to lyoutGrid. Saving reads that bound record back, sends each property to
 * SetSoftwareBehaviourAsync and reloads once the user acknowledges the success message. Each
 * service call puts a new client into the shared mClient field and sets IsLoading until its
 * completion handler clears it, and Dispose detaches handlers, aborts the client and drops control
 * references.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using Model;
using DevExpress.Xpf.Grid;
using System.Reflection;
using System.Data.SqlClient;


namespace FenraTo.Master.FirmIncorporation
{
    public partial class SoftwareBehaviour : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds only the most recently created service client. CheckRole, FillRecords and
        /// SaveClick each overwrite it, and the completion handlers and Dispose reach the client
        /// through this field.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// The role check fills this with the service's RoleButton list. Only the first entry is
        /// read, and it is compared with the string "true".
        /// </summary>
        List<string> RolesList = new List<string>();
        /// <summary>
        /// Order matters here. InitializeComponent must run before any named control is touched,
        /// and CheckRole comes last so the crud callbacks are already set when the role request
        /// goes out.
        /// </summary>
        public SoftwareBehaviour()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            // Hands the crud bar to the base-class field _CurrCRUDControl, which Dispose sets back
            // to null.
            _CurrCRUDControl = crud;
            List<tbllds> ldslist = new List<tbllds>();
            ldslist.Add(new tbllds { STr1 = "E&Y" });
            ldslist.Add(new tbllds { STr1 = "Udyog" });
            ldslist.Add(new tbllds { STr1 = "GOI" });
            ldslist.Add(new tbllds { STr1 = "Udyog-All" });
            ldslist.Add(new tbllds { STr1 = "PWC" });
            // DisplayMember and ValueMember both point at STr1, so each of the five fixed provider
            // strings is both shown and used as the selected value. Index 0 preselects the first
            // entry.
            cboQRCdProv.DisplayMember = "STr1";
            cboQRCdProv.ValueMember = "STr1";
            cboQRCdProv.ItemsSource = ldslist;
            cboQRCdProv.SelectedIndex = 0;
            // The Save callback reports true at once, even though the save is asynchronous and its
            // outcome arrives later in mClient_SetSoftwareBehaviourCompleted. Exceptions from
            // SaveClick are caught and logged in btnBasic_SaveClick, so they never reach crud.
            crud.SaveFunc = () => { btnBasic_SaveClick(null,null); return true; };
            // Info only raises the shortcut-info flag through InfoClick; it makes no service call.
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Cancel discards unsaved edits by fetching the record from the service again and
            // rebinding it; no local copy of the previous values is kept.
            crud.CancelFunc = () => { FillRecords("Normal"); return true;  };
            CheckRole();
            ShortCutBind();
        }

        /// <summary>
        /// Sets the ShowShortcutKeyInfo flag. Running the crud Info callback does nothing else on
        /// this screen.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
           
        }

        /// <summary>
        /// Builds the nine rows of the shortcut help grid. STr1 holds the action name, STr2 the key
        /// chord and STr3 its description, and the rows go to ShortcutKeyInfo.FillGrid with false
        /// as the second argument.
        /// </summary>
        private void ShortCutBind()
        {
           
            List<tbllds> ldslist = new List<tbllds>();
            ldslist.Add(new tbllds { STr1 = "Global I", STr2 = "Alt + 1" , STr3= "Open Global I"});
            ldslist.Add(new tbllds { STr1 = "Global II", STr2 = "Alt + 2", STr3 = "Open Global II" });
            ldslist.Add(new tbllds { STr1 = "Global III", STr2 = "Alt + 3", STr3 = "Open Global III" });
            ldslist.Add(new tbllds { STr1 = "Global IV", STr2 = "Alt + 4", STr3 = "Open Global IV" });
            ldslist.Add(new tbllds { STr1 = "Global V", STr2 = "Alt + 5", STr3 = "Open Global V" });
            ldslist.Add(new tbllds { STr1 = "Global VI", STr2 = "Alt + 6", STr3 = "Open Global VI" });
            ldslist.Add(new tbllds { STr1 = "Global VII", STr2 = "Alt + 7", STr3 = "Open Global VII" });
            // Only the Save row carries STr4. Its value is the same role name, SOFTWAREBEHAVIOUR,
            // that CheckRole's denial message reports.
            ldslist.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SOFTWAREBEHAVIOUR" });
            ldslist.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(ldslist, false);
            ldslist = null;
        }
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                SaveClick();
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Validates the TDS percentage and then sends the record bound to lyoutGrid to the
        /// service. The outcome comes back only through mClient_SetSoftwareBehaviourCompleted.
        /// </summary>
        public void SaveClick()
        {
            if (ctxtnTdspercentage.DisplayText != "" && Convert.ToDouble(ctxtnTdspercentage.Text) < 0)
            {
                MessageHelper.Show("TDS % should be greater than or equal to Zero");
                crud.CancelTransaction();
                return;
            }
            // The record is whatever FillRecords' completion put into lyoutGrid.DataContext. If
            // nothing was bound, or the bound object is another type, obj stays null and the
            // method returns with no message and no service call.
            GetSoftwareBehaviour obj = null;
            if (lyoutGrid.DataContext != null)
                obj = lyoutGrid.DataContext as GetSoftwareBehaviour;

            if (obj != null)
            {
                IsLoading = true;
                // A new client is created for each save. The completion handler removes its
                // subscription through mClient, so mClient must still hold this client when the
                // reply arrives.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetSoftwareBehaviourCompleted += new EventHandler<MasterProxy.SetSoftwareBehaviourCompletedEventArgs>(mClient_SetSoftwareBehaviourCompleted);
                // Arguments are positional and must follow the order of the proxy's
                // SetSoftwareBehaviourAsync parameters exactly. A value placed one slot off would
                // be sent as a different setting. The trailing null fills the last parameter after
                // NRUNLOTFORINSTITUTION.
                mClient.SetSoftwareBehaviourAsync(obj.PanCompulsory, obj.ThirdPartyCheque, obj.CheckDuplicateReceiptCheque, obj.CurrencyMinimum,
                                                  obj.DerivativesMinimum, obj.IncDecMarketRate, obj.IncDecBrokerage, obj.IncDecNetrate,
                                                  obj.HtmlPassword, obj.TurnBrokMinimum, obj.UsePanAsPassword, obj.InstitutionRateUpdate,
                                                  obj.DisAllowCashInstrate, obj.DisAllowFoInstrate, obj.FlashZeroBrokerage, obj.BseAutoCustodian,
                                                  obj.RunTurnForInstitution, obj.ClientExternalInterface, obj.RestrictAcctAccess, obj.ChkMakerReceiptAtho,
                                                  obj.ChkMakerPaymentAtho, obj.StateStampCharges, obj.GraceOnRunning, obj.MaxBrokAllowed,
                                                  obj.CheckerAllowDelete, obj.DratLeastAvg, obj.ProMarkUp, obj.IncludeBF,
                                                  obj.PanConfirmation, obj.InclGlobBrok, obj.FoAllowNegative, obj.GenerateClientCode,
                                                  obj.FinanceDrColorIndicator, obj.FinanceCrColorIndicator, obj.PanCategoryWise, obj.PrintReceiptVoucher,
                                                  obj.PrintPaymentVoucher, obj.PrintJournalVoucher, obj.ChkMakerJournalAtho, obj.ExchangeLogoOptional,
                                                  obj.GenerateFamilyCode, obj.HostName, obj.LoginUser, obj.LoginPassword,
                                                  obj.PortNumber, obj.SplitSpanMVM, obj.IgnorePostingOfCharges, obj.IgnoreFirmName,
                                                  obj.KycNumberOfDays, obj.CCMCheckerMaker, obj.DaysBeforeValidity, obj.RunSepForMut,
                                                  obj.SMTPServer, obj.SMTPLoginName, obj.SMTPLoginPassword, obj.SMTPPortNumber,
                                                  obj.UnrealizedCredit, obj.ContractAutoSequenceNumber, obj.UseInLDFTPTransfer, obj.GlobalBenToPoolChg,
                                                  obj.OFFMarketChg, obj.IntSettleChg, obj.PANVerifAddr, obj.GlobalProductCharge,
                                                  obj.nJvsegment, obj.nAllowOtherIncomeinmis, obj.HostName1, obj.LoginUser1, obj.LoginPassword1, obj.PortNumber1,
                                                  obj.nTplus2ageing, obj.nTdspercentage, obj.dClientValidCutoffdate, obj.nCclposting, obj.nSPLCLICustodian, obj.Cqrcodeprovider, obj.nMultiDPOTP, 
                                                  obj.NMFSTTDISPLAY, obj.NGLOBALSUBPOSTING, obj.NRUNLOTFORINSTITUTION, null);                                  
            }
        }

        /// <summary>
        /// Finishes a save by clearing IsLoading and unhooking itself through mClient before
        /// looking at the reply.
        /// </summary>
        void mClient_SetSoftwareBehaviourCompleted(object sender, MasterProxy.SetSoftwareBehaviourCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SetSoftwareBehaviourCompleted -= new EventHandler<MasterProxy.SetSoftwareBehaviourCompletedEventArgs>(mClient_SetSoftwareBehaviourCompleted);
            // A reply that ErrorHandle accepts takes the first branch; a rejected reply takes the
            // else branch below.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // Only a null Result counts as success. An accepted reply with a non-null Result
                // shows nothing and does not reload.
                if (e.Result == null)
                {

                    // The record is reloaded only when the user answers Ok to the confirmation.
                    // Any other answer leaves the edited values on screen.
                    ErrorWindow.Result odj = MessageHelper.Show("Firm Behaviour Setup Parameters saved.", "Save");
                    if (odj == ErrorWindow.Result.Ok)
                        FillRecords("Normal");
                }
            }
            else
            {
                // After a rejected save, Save is re-enabled so the same bound record can be sent
                // again.
                this.crud.SetEnable(ButtonType.Save, true);
            }
        }

        /// <summary>
        /// Starts an asynchronous fetch of the settings and passes cCalledFor through unchanged;
        /// every caller in this control passes "Normal". The reply is handled by
        /// mClient_GetSotwareBehaviourCompleted.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                // IsActive is always false, and it is sent as the second argument of the fetch.
                bool IsActive = false;
                IsLoading = true;
                // Each call makes a new client, so the handler added below is the only one on that
                // client even though the completion handler never removes it.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetSotwareBehaviourCompleted += new EventHandler<MasterProxy.GetSotwareBehaviourCompletedEventArgs>(mClient_GetSotwareBehaviourCompleted);
                mClient.GetSotwareBehaviourAsync(null, IsActive, cCalledFor);
            }
            catch (Exception Ex)
            {
                // Only failures raised while creating or starting the call land here. Errors
                // carried in the reply are dealt with in the completion handler.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Binds the fetched settings to lyoutGrid. The reply must pass both ErrorHandle and
        /// DeCompressor.Execute, which turns e.Result into the list. If either fails, the crud
        /// transaction is cancelled and the current DataContext is left as it was.
        /// </summary>
        void mClient_GetSotwareBehaviourCompleted(object sender, MasterProxy.GetSotwareBehaviourCompletedEventArgs e)
        {
            IsLoading = false;
            List<GetSoftwareBehaviour> objTimezoneList = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out objTimezoneList))
            {
                // Only the first record is used, and any further records in the list are ignored.
                if (objTimezoneList.Count > 0)
                {
                    lyoutGrid.DataContext = objTimezoneList[0];

                    // Focus is queued on the dispatcher instead of being set directly, so it runs
                    // after this handler has returned.
                    this.Dispatcher.BeginInvoke(() => { this.chknThirdPartycheque.Focus(); });

                    // CancelTransaction is called on this path and on the failure path, but not
                    // when a default record is created below.
                    crud.CancelTransaction();
                    objTimezoneList = null;

                }
                else
                {
                    // With no stored record, a default is built and bound so the form still has
                    // something to edit and save. Flags and numbers are 0, colour and SMTP strings
                    // are empty, host, login, password and PAN address are a single space, and the
                    // cutoff date is the current time. Properties not set here, such as HostName1,
                    // PortNumber1, nSPLCLICustodian and Cqrcodeprovider, keep the
                    // GetSoftwareBehaviour type's defaults. Focus is not moved on this path.
                    objTimezoneList.Add(new GetSoftwareBehaviour
                    {
                        PanCompulsory = 0,
                        ThirdPartyCheque = 0,
                        CheckDuplicateReceiptCheque = 0,
                        CurrencyMinimum = 0,
                        DerivativesMinimum = 0,
                        IncDecMarketRate = 0,
                        IncDecBrokerage = 0,
                        IncDecNetrate = 0,
                        HtmlPassword = 0,
                        TurnBrokMinimum = 0,
                        UsePanAsPassword = 0,
                        InstitutionRateUpdate = 0,
                        DisAllowCashInstrate = 0,
                        DisAllowFoInstrate = 0,
                        FlashZeroBrokerage = 0,
                        BseAutoCustodian = 0,
                        RunTurnForInstitution = 0,
                        ClientExternalInterface = 0,
                        RestrictAcctAccess = 0,
                        ChkMakerReceiptAtho = 0,
                        ChkMakerPaymentAtho = 0,
                        StateStampCharges = 0,
                        GraceOnRunning = 0,
                        MaxBrokAllowed = 0,
                        CheckerAllowDelete = 0,
                        DratLeastAvg = 0,
                        ProMarkUp = 0,
                        IncludeBF = 0,
                        PanConfirmation = 0,
                        InclGlobBrok = 0,
                        FoAllowNegative = 0,
                        GenerateClientCode = 0,
                        FinanceDrColorIndicator = string.Empty,
                        FinanceCrColorIndicator = string.Empty,
                        PanCategoryWise = 0,
                        PrintReceiptVoucher = 0,
                        PrintPaymentVoucher = 0,
                        PrintJournalVoucher = 0,
                        ChkMakerJournalAtho = 0,
                        ExchangeLogoOptional = 0,
                        GenerateFamilyCode = 0,
                        HostName = " ",
                        LoginUser = " ",
                        LoginPassword = " ",
                        PortNumber = 0,
                        SplitSpanMVM = 0,
                        IgnorePostingOfCharges = 0,
                        IgnoreFirmName = 0,
                        KycNumberOfDays = 0,
                        CCMCheckerMaker = 0,
                        DaysBeforeValidity = 0,
                        RunSepForMut = 0,
                        SMTPServer = string.Empty,
                        SMTPLoginName = string.Empty,
                        SMTPLoginPassword = string.Empty,
                        SMTPPortNumber = 0,
                        UnrealizedCredit = 0,
                        ContractAutoSequenceNumber = 0,
                        UseInLDFTPTransfer = 0,
                        GlobalBenToPoolChg = 0,
                        OFFMarketChg = 0,
                        IntSettleChg = 0,
                        PANVerifAddr = " ",
                        GlobalProductCharge = 0,
                        nJvsegment = 0,
                        nAllowOtherIncomeinmis = 0,
                        nTplus2ageing = 0,
                        nTdspercentage =0,
                        dClientValidCutoffdate = DateTime.Now,
                        nCclposting = 0,
                        nMultiDPOTP=0,
                        NMFSTTDISPLAY = 0,
                        NGLOBALSUBPOSTING = 0,
                        NRUNLOTFORINSTITUTION=0
                    });



                    lyoutGrid.DataContext = objTimezoneList[0];

                }

            }
            else
            {
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// Asks the service whether the current user holds the software behaviour role. The reply
        /// decides whether Save is enabled and whether the record is fetched at all.
        /// </summary>
        private void CheckRole()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.CheckSwBehaviourRoleCompleted += new EventHandler<MasterProxy.CheckSwBehaviourRoleCompletedEventArgs>(mClient_CheckSwBehaviourRoleCompleted);
            mClient.CheckSwBehaviourRoleAsync(null);
        }

        void mClient_CheckSwBehaviourRoleCompleted(object sender, MasterProxy.CheckSwBehaviourRoleCompletedEventArgs e)
        {
            IsLoading = false;
            // mClient still holds the role-check client at this point, because FillRecords, which
            // replaces it, runs only after this line.
            mClient.CheckSwBehaviourRoleCompleted -= new EventHandler<MasterProxy.CheckSwBehaviourRoleCompletedEventArgs>(mClient_CheckSwBehaviourRoleCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // RolesList now refers to the reply's own list object. Only its first entry is
                // tested, and only the exact lowercase string "true" counts. Any other value
                // disables Save and leaves the form unloaded. When ErrorHandle rejects the reply,
                // neither branch runs, so nothing is fetched.
                RolesList = e.RoleButton;
                if (RolesList[0] == "true")
                {
                    crud.SetEnable(ButtonType.Save, true);
                    FillRecords("Normal");
                }
                else
                {
                    MessageHelper.Show(string.Format("Role SOFTWAREBEHAVIOUR has not been assigned to User {0}", CurrentUser.Userid));
                    crud.SetEnable(ButtonType.Save, false);
                }
            }
        }

        /// <summary>
        /// This is a shared key handler attached in XAML to every CheckEdit. Space toggles the
        /// control's IsChecked or opens a ComboBoxEdit popup. Return closes a ComboBoxEdit popup.
        /// Other keys pass through untouched.
        /// </summary>
        private void chknThirdPartycheque_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // The cast expects every sender wired to this handler to be a Control.
            Control ctrl = (Control)sender;
            if (e.Key == Key.Space)
            {
                // Space toggles by comparing with true. A null (indeterminate) state becomes true,
                // and true becomes false. On a ComboBoxEdit, Space opens the popup instead.
                // e.Handled is never set, so the key keeps routing after this handler.
                if (ctrl is DevExpress.Xpf.Editors.CheckEdit)
                    ((DevExpress.Xpf.Editors.CheckEdit)ctrl).IsChecked = !(((DevExpress.Xpf.Editors.CheckEdit)ctrl).IsChecked == true);
                else
                    if (ctrl is DevExpress.Xpf.Editors.ComboBoxEdit)
                    {
                        DevExpress.Xpf.Editors.ComboBoxEdit cbo = (DevExpress.Xpf.Editors.ComboBoxEdit)ctrl;
                        cbo.IsPopupOpen = true;
                    }
            }
            else
            {
                // Return only affects a ComboBoxEdit, where it closes the popup; on a CheckEdit it
                // does nothing here.
                if (e.Key == Key.Return)
                {
                    if (ctrl is DevExpress.Xpf.Editors.ComboBoxEdit)
                    {
                        DevExpress.Xpf.Editors.ComboBoxEdit cbo = (DevExpress.Xpf.Editors.ComboBoxEdit)ctrl;
                        cbo.IsPopupOpen = false;
                    }
                }
            }
        }

        /// <summary>
        /// Fixed caption for this screen, returned through IBaseControl.
        /// </summary>
        public string GetTitle()
        {

            return "Software Behaviour";
        }
        /// <summary>
        /// Returns null, so no control is named as the default focus target. Focus is instead moved
        /// by the dispatcher call after a stored record loads.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        /// <summary>
        /// Releases the screen by clearing base-class references, masks, styles and key handlers,
        /// aborting the service client and then dropping references to the controls. Order matters:
        /// every statement that dereferences a control, such as clearing a Mask, a Style, an
        /// ItemStyle or a KeyDown subscription, sits before the assignment that nulls that
        /// control's field. Moving one of them below it would throw NullReferenceException.
        /// </summary>
        public void Dispose()
        {

            _CurrActionControl = null;
            _CurrCRUDControl = null;
            if (lyoutGrid != null)
            {
                // lyoutGrid is still referenced here, and its field is nulled near the end of the
                // method.
                lyoutGrid.ItemStyle = null;
            }
            this.Resources = null;

            #region User Defined


            //Control
            ctxtnSmtpportnumber.Mask = null;
            // The masks on the text editors are cleared while the editor fields are still set. The
            // chained assignment further down then nulls those same fields.
            ctxtcHostname.Mask = null;
            ctxtcLoginuser.Mask = null;
            ctxtcHostname1.Mask = null;
            ctxtcLoginuser1.Mask = null;
            ctxtcSmtpLoginname.Mask = null;
            ctxtcSmtpLoginpassword.Mask = null;
            ctxtcSmtpserver.Mask = null;
            ctxtGlobalBenToPoolChg.Mask = null;
            ctxtGlobalInterSettlementCharges.Mask = null;
            ctxtnIncdecBrokerage.Mask = null;
            ctxtnIncdecMarketrate.Mask = null;
            ctxtnIncdecNetrate.Mask = null;
            ctxtnKycnumberofdays.Mask = null;
            ctxtnMaxbrokallowed.Mask = null;
            ctxtnPortnumber.Mask = null;
            ctxtnPortnumber1.Mask = null;
            ctxtnPromarkup.Mask = null;
            ctxtnUnrealizedcredit.Mask = null;
            ctxtoffMarketChg.Mask = null;
            ctxtPANVerifAddr.Mask = null;


            // The tab styles are cleared before the TabItem fields are nulled further down.
            TabItem1.Style = null;
            TabItem2.Style = null;
            TabItem3.Style = null;
            TabItem4.Style = null;
            TabItem5.Style = null;
            TabItem6.Style = null;
            TabItem7.Style = null;

            // Unhooks the shared key handler from each checkbox. These lines read the checkbox
            // fields, so they must run before the chained null assignment below.
            chknThirdPartycheque.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknPancompulsory.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknCheckduplicateReceiptcheque.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknCurrencyminimum.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknDerivativesminimum.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknHtmlPassword.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknTurnbrokminimum.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknUsePanasPassword.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknInstitutionrateupdate.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknDisallowCashinstrate.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknDisallowFoinstrate.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknFlashZeroBrokerage.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknBseautocustodian.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknRunTurnforInstitution.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknClientExternalInterface.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknRestrictacctaccess.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknChkmakerReceiptatHo.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknChkmakerPaymentatHo.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknStateStampcharges.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknGraceonRunning.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknCheckerAllowDelete.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknDratleastavg.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknIncludebf.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknPanconfirmation.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknInclglobbrok.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknFoAllowNegative.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknGenerateclientcode.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknPancheckcategorywise.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknGeneratefamilycode.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknPrintreceiptvoucher.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknPrintPaymentvoucher.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknPrintJournalvoucher.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknChkmakerjournalatHo.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknExchangelogooptional.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknSplitspanmvm.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknIgnorePostingofcharges.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknIgnoreFirmname.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknCcmwithcheckermaker.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknRunSepforMut.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chknContractAutosequencenumber.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            chkFinPostClearHouse.KeyDown -= new System.Windows.Input.KeyEventHandler(chknThirdPartycheque_KeyDown);
            // The client is aborted first, abandoning any call still in progress, and then the
            // fetch and save completion handlers are removed from it.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetSotwareBehaviourCompleted -= new EventHandler<MasterProxy.GetSotwareBehaviourCompletedEventArgs>(mClient_GetSotwareBehaviourCompleted);
                mClient.SetSoftwareBehaviourCompleted -= new EventHandler<MasterProxy.SetSoftwareBehaviourCompletedEventArgs>(mClient_SetSoftwareBehaviourCompleted);
            }
            mClient = null;

            // Each chained assignment evaluates to null and passes that value right to left, so
            // every listed checkbox field ends up null in one statement.
            chknBseautocustodian = chknCcmwithcheckermaker = chknCheckduplicateReceiptcheque = chknCheckerAllowDelete
                = chknChkmakerjournalatHo = chknChkmakerPaymentatHo = chknChkmakerReceiptatHo = chknClientExternalInterface
                = chknContractAutosequencenumber = chknCurrencyminimum = chknDerivativesminimum = chknDisallowCashinstrate
                = chknDisallowFoinstrate = chknDratleastavg = chknExchangelogooptional = chknFlashZeroBrokerage
                = chknFoAllowNegative = chknGenerateclientcode = chknGeneratefamilycode = chknGraceonRunning
                = chknHtmlPassword = chknIgnoreFirmname = chknIgnorePostingofcharges = chknInclglobbrok
                = chknIncludebf = chknInstitutionrateupdate = chknPancheckcategorywise = chknPancompulsory
                = chknPanconfirmation = chknPrintJournalvoucher = chknPrintPaymentvoucher = chknPrintreceiptvoucher
                = chknRestrictacctaccess = chknRunSepforMut = chknRunTurnforInstitution = chknSplitspanmvm
                = chknStateStampcharges = chknThirdPartycheque = chknTurnbrokminimum = chknUseInLDFTPTransfer
                = chknUsePanasPassword = chkFinPostClearHouse = null;
            ctxtcHostname = ctxtcHostname1 = ctxtcLoginuser = ctxtcLoginuser1 = ctxtcSmtpLoginname
                = ctxtcSmtpLoginpassword = ctxtcSmtpserver = ctxtGlobalBenToPoolChg = ctxtGlobalInterSettlementCharges
                = ctxtnIncdecBrokerage = ctxtnIncdecMarketrate = ctxtnIncdecNetrate = ctxtnKycnumberofdays
                = ctxtnMaxbrokallowed = ctxtnPortnumber = ctxtnPortnumber1 = ctxtnPromarkup = ctxtnSmtpportnumber
                = ctxtnUnrealizedcredit = ctxtoffMarketChg = ctxtPANVerifAddr = null;
            // The DataContext of each lytSetup layout is cleared here, and its ItemStyle just
            // after. Both must come before the layout fields themselves are nulled.
            lytSetup1.DataContext = lytSetup2.DataContext = lytSetup3.DataContext = lytSetup4.DataContext
                = lytSetup5.DataContext = lytSetup6.DataContext = lytSetup7.DataContext = lytSetup8.DataContext = null;
            layoutItem = null;
            popupCrColor = popupDrColor = null;
            spnnDaysbeforevalidity = null;
            TabItem1 = TabItem2 = TabItem3 = TabItem4 = TabItem5 = TabItem6 = TabItem7 = null;
            lytSetup1.ItemStyle = lytSetup2.ItemStyle = lytSetup3.ItemStyle = lytSetup4.ItemStyle
                = lytSetup5.ItemStyle = lytSetup6.ItemStyle = lytSetup7.ItemStyle = lytSetup8.ItemStyle = null;
            lytSetup1 = lytSetup2 = lytSetup3 = lytSetup4 = lytSetup5 = lytSetup6 = lytSetup7 = lytSetup8 = null;
            lytDetails = null;
            tabControl = null;
            crud = null;


            #endregion
            // Setting Content to null detaches the visual tree from this control before the
            // remaining fields are cleared.
            Content = null;
            lyoutGrid = null;
            this.DataContext = null;
            lyoutGrid = null;
            lytDetails = null;
            tabControl = null;
            TabItem1 = null;
            lytSetup1 = null;
            chknThirdPartycheque = null;
            chknPancompulsory = null;
            chknCheckduplicateReceiptcheque = null;
            chknCurrencyminimum = null;
            chknDerivativesminimum = null;
            ctxtnIncdecMarketrate = null;
            ctxtnIncdecBrokerage = null;
            ctxtnIncdecNetrate = null;
            chknHtmlPassword = null;
            TabItem2 = null;
            lytSetup2 = null;
            chknTurnbrokminimum = null;
            chknUsePanasPassword = null;
            chknInstitutionrateupdate = null;
            chknDisallowCashinstrate = null;
            chknDisallowFoinstrate = null;
            chknFlashZeroBrokerage = null;
            chknBseautocustodian = null;
            chknRunTurnforInstitution = null;
            chknClientExternalInterface = null;
            TabItem3 = null;
            lytSetup3 = null;
            chknRestrictacctaccess = null;
            chknChkmakerReceiptatHo = null;
            chknChkmakerPaymentatHo = null;
            chknStateStampcharges = null;
            chknGraceonRunning = null;
            ctxtnMaxbrokallowed = null;
            chknCheckerAllowDelete = null;
            ctxtnPromarkup = null;
            chknDratleastavg = null;
            TabItem4 = null;
            lytSetup4 = null;
            chknIncludebf = null;
            chknPanconfirmation = null;
            chknInclglobbrok = null;
            chknFoAllowNegative = null;
            chknGenerateclientcode = null;
            popupDrColor = null;
            popupCrColor = null;
            chknPancheckcategorywise = null;
            chknGeneratefamilycode = null;
            TabItem5 = null;
            lytSetup5 = null;
            chknPrintreceiptvoucher = null;
            chknPrintPaymentvoucher = null;
            chknPrintJournalvoucher = null;
            chknChkmakerjournalatHo = null;
            chknExchangelogooptional = null;
            ctxtcHostname = null;
            ctxtcLoginuser = null;
            ctxtcLoginpassword = null;
            ctxtnPortnumber = null;
            ctxtcHostname1 = null;
            ctxtcLoginuser1 = null;
            ctxtcLoginpassword1 = null;
            ctxtnPortnumber1 = null;
            TabItem6 = null;
            lytSetup6 = null;
            chknSplitspanmvm = null;
            chknIgnorePostingofcharges = null;
            chknIgnoreFirmname = null;
            ctxtnKycnumberofdays = null;
            chknCcmwithcheckermaker = null;
            spnnDaysbeforevalidity = null;
            chknRunSepforMut = null;
            ctxtnUnrealizedcredit = null;
            chknContractAutosequencenumber = null;
            TabItem7 = null;
            lytSetup7 = null;
            ctxtcSmtpserver = null;
            ctxtcSmtpLoginname = null;
            ctxtcSmtpLoginpassword = null;
            ctxtnSmtpportnumber = null;
            chknUseInLDFTPTransfer = null;
            ctxtGlobalBenToPoolChg = null;
            ctxtoffMarketChg = null;
            ctxtGlobalInterSettlementCharges = null;
            ctxtPANVerifAddr = null;
            layoutItem = null;
            crud = null;
            this.DataContext = null;
            // Clearing also empties the list object that came from the role reply, since RolesList
            // holds that same reference.
            if (RolesList != null)
            {
                RolesList.Clear();
                RolesList = null;
            }
            // The last group nulls controls the earlier statements did not cover, including the
            // TDS editor that SaveClick reads. For that reason SaveClick and the crud callbacks
            // must not run after Dispose.
            chkClientJVSegment = null;
            chkGlobalProductCharge = null;
            chkInclOthIncome = null;
            ctxtnTdspercentage = null;
            dtCutOffDate = null;
            chkSebiAgeTPT = null;
            TabItem8 = null;
            chksNRUNLOTFORINSTITUTION = null;

        }
    }
}
