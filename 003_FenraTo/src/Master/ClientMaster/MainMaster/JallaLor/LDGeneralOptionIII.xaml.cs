/*
 * Shows one client's third page of general options in DevExpress editors and sets it up either for
 * entry or for display. The constructor reads the user mode from the application. With mode "I" it
 * runs ReadOnlyFalse, which blanks every editor through ClearText, unlocks them, and has
 * NullTextAdd add hint text, tooltips and input masks. With a blank mode and a non-blank client
 * code it calls FillDetails instead, which requests the options from the master service
 * asynchronously and copies the first returned record into the controls when the reply arrives.
 * lc_Mode is the shared state that ReadOnlyFalse and NullTextAdd read again to choose their
 * branch, so it must be set before either runs. Each method catches its own exceptions and writes
 * them to the error log instead of rethrowing.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.LayoutControl;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    /// <summary>
    /// Interaction logic for LDGeneralOptionIII.xaml
    /// </summary>
    public partial class LDGeneralOptionIII : BaseControl, IBaseControl
    {
        /// <summary>
        /// Application instance, read for the current user mode and client code; the cast assumes
        /// the running Application is this project's App type.
        /// </summary>
        App app = (App)App.Current;

        /// <summary>
        /// Mode copied from the application during construction. "I" selects the editable, masked
        /// layout and a blank value allows an existing client to be loaded; in the constructor, any
        /// other value leaves the controls as InitializeComponent built them.
        /// </summary>
        public string lc_Mode = string.Empty;
        public LDGeneralOptionIII()
        {
            try
            {
                AllowMultipleInstance = false;

                // Must run before any control field is used, because the named editors referenced
                // below are created from the XAML here.
                InitializeComponent();
                lc_Mode = app.Current_UserMode;

                // The two checks exclude each other: "I" is not blank, so an entry screen never
                // loads saved data even when a client code is present.
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }

                // Example: ClientCode "ABC" with mode "" loads data, while ClientCode "ABC" with
                // mode "E" matches neither branch and nothing is filled or configured.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);
                }
            }
            catch (Exception ex)
            {
                // Inside a constructor, GetCurrentMethod reports ".ctor", so log entries from here
                // carry that name rather than the class name.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts an asynchronous fetch of the option record for the given client code and fills
        /// the form when the service answers. The method returns before any control changes.
        /// Numeric flags become check states by comparing with 0, string flags by comparing with
        /// "N".
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                // A new service client is created on every call; this class keeps no reference to
                // it after the method returns.
                MasterServiceClient vobjMaster = ServiceFactory.CreateMasterClient();

                // The handler is attached before the async call starts, so it is in place when the
                // completion fires. It runs later and outside the surrounding try, so an exception
                // raised inside it is not logged by this method's catch.
                vobjMaster.getGenOptIIICompleted += delegate (dynamic src, getGenOptIIICompletedEventArgs e)
                {
                    List<GenOptionIIISC> loGenOptIII;
                    // ErrorHandle is evaluated first, and because && short-circuits, Execute only
                    // unpacks the result when ErrorHandle returns true. Execute supplies the list
                    // through its out parameter.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loGenOptIII))
                    {
                        // A null or empty list leaves every control with whatever it already
                        // showed.
                        if (loGenOptIII != null && loGenOptIII.Count > 0)
                        {
                            // Only the first record is used, and any further records are ignored.
                            // Combo boxes receive their value through Text, not through a selected
                            // item.
                            cboConDelivery.Text = loGenOptIII.FirstOrDefault().CCONTRACTDELIVERY;
                            cboBillDelivery.Text = loGenOptIII.FirstOrDefault().CBILLDELIVERY;
                            cboSharesDelivery.Text = loGenOptIII.FirstOrDefault().CSHARESDELIVERY;
                            cboPriorityGrade.Text = loGenOptIII.FirstOrDefault().CDEMATGRADE;
                            txtHeadLine1.Text = loGenOptIII.FirstOrDefault().CPARTICIPANTCODE1;
                            txtHeadLine2.Text = loGenOptIII.FirstOrDefault().CPARTICIPANTCODE2;
                            txtHeadLine3.Text = loGenOptIII.FirstOrDefault().CPARTICIPANTCODE3;
                            txtHeadLine4.Text = loGenOptIII.FirstOrDefault().CPARTICIPANTCODE4;
                            txtHeadLine5.Text = loGenOptIII.FirstOrDefault().CPARTICIPANTCODE5;
                            txtBSE.Text = loGenOptIII.FirstOrDefault().CBSECUSTODIAN;
                            txtNSE.Text = loGenOptIII.FirstOrDefault().CNSECUSTODIAN;
                            // Numeric flags map 0 to unchecked and any other number to checked.
                            // For example, 0 gives false, while 1 or 2 give true.
                            chkInstParentScheme.IsChecked = loGenOptIII.FirstOrDefault().NINSTPARENTSCHEME == 0 ? false : true;
                            txtInstbackOfficecode.Text = loGenOptIII.FirstOrDefault().CINSTBACKOFFCODE;
                            // String flags map only "N" to unchecked. "Y", an empty string or null
                            // all give checked, so a missing value appears as set.
                            chkTaxInlcusive.IsChecked = loGenOptIII.FirstOrDefault().NTAXESALLINCLUSIVE == "N" ? false : true;
                            cboBankCMS.Text = loGenOptIII.FirstOrDefault().CBANKFORCMS;
                            chkWapService.IsChecked = loGenOptIII.FirstOrDefault().NENABLEWAPSERVICES == "N" ? false : true;
                            chkStockPrice.IsChecked = loGenOptIII.FirstOrDefault().NSENDSTOCKPRICES == "N" ? false : true;
                            chkCompanyReports.IsChecked = loGenOptIII.FirstOrDefault().NENABLECOMPANYREPORT == "N" ? false : true;
                            txtIncomingNo1.Text = loGenOptIII.FirstOrDefault().CINCOMINGNO1;
                            txtIncomingNo2.Text = loGenOptIII.FirstOrDefault().CINCOMINGNO2;
                            txtIncomingNo3.Text = loGenOptIII.FirstOrDefault().CINCOMINGNO3;
                            chkMTFAllow.IsChecked = loGenOptIII.FirstOrDefault().NSEBIMTFALLOWED == "N" ? false : true;
                            chkLienApp.IsChecked = loGenOptIII.FirstOrDefault().NLEINAPPLICABLE == "N" ? false : true;
                            chkBTSTClient.IsChecked = loGenOptIII.FirstOrDefault().NBTSTCLIENT == 0 ? false : true;
                            chkNBFCTransfer.IsChecked = loGenOptIII.FirstOrDefault().NNBFCTRANSFER == 0 ? false : true;
                        }
                    }
                };
                // Returns at once; the controls change only when getGenOptIIICompleted fires with
                // a successful result.
                vobjMaster.getGenOptIIIAsync(tcClientCode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets the lock state of every option control from lc_Mode. Mode "I" clears the values and
        /// makes the controls editable. Any other mode keeps the current values and makes the
        /// controls read-only. NullTextAdd then applies the matching hints and masks.
        /// </summary>
        private void ReadOnlyFalse()
        {
            try
            {
                // Starts locked; only mode "I" switches it to editable.
                bool _ReadOnly = true;
                if (lc_Mode == "I")
                {
                    // Clearing happens before NullTextAdd and before unlocking, so the entry form
                    // starts from blank values.
                    ClearText();
                    _ReadOnly = false;
                }

                // Called in both modes, because NullTextAdd checks lc_Mode itself to choose
                // between adding and removing hints and masks.
                this.NullTextAdd();
                // The same flag is given to each combo box, text editor and check box listed
                // below, so they lock or unlock together.
                cboConDelivery.IsReadOnly = _ReadOnly;
                cboBillDelivery.IsReadOnly = _ReadOnly;
                cboSharesDelivery.IsReadOnly = _ReadOnly;
                cboPriorityGrade.IsReadOnly = _ReadOnly;
                txtBSE.IsReadOnly = _ReadOnly;
                txtNSE.IsReadOnly = _ReadOnly;
                chkInstParentScheme.IsReadOnly = _ReadOnly;
                txtInstbackOfficecode.IsReadOnly = _ReadOnly;
                txtHeadLine1.IsReadOnly = _ReadOnly;
                txtHeadLine2.IsReadOnly = _ReadOnly;
                txtHeadLine3.IsReadOnly = _ReadOnly;
                txtHeadLine4.IsReadOnly = _ReadOnly;
                txtHeadLine5.IsReadOnly = _ReadOnly;
                chkWapService.IsReadOnly = _ReadOnly;
                chkStockPrice.IsReadOnly = _ReadOnly;
                chkCompanyReports.IsReadOnly = _ReadOnly;
                txtIncomingNo1.IsReadOnly = _ReadOnly;
                txtIncomingNo2.IsReadOnly = _ReadOnly;
                txtIncomingNo3.IsReadOnly = _ReadOnly;
                chkTaxInlcusive.IsReadOnly = _ReadOnly;
                cboBankCMS.IsReadOnly = _ReadOnly;
                chkMTFAllow.IsReadOnly = _ReadOnly;
                chkLienApp.IsReadOnly = _ReadOnly;
                chkLienApp.IsReadOnly = _ReadOnly;
                chkNBFCTransfer.IsReadOnly = _ReadOnly;
                chkBTSTClient.IsReadOnly = _ReadOnly;
            }
            catch (Exception ex)
            {
                // Logs with this method's name; an exception part-way through leaves the remaining
                // controls in their previous lock state.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Resets each option editor: text editors and combo boxes get a single space character
        /// rather than an empty string, and check boxes become unchecked.
        /// </summary>
        private void ClearText()
        {
            try
            {
                cboConDelivery.Text = " ";
                cboBillDelivery.Text = " ";
                cboSharesDelivery.Text = " ";
                cboPriorityGrade.Text = " ";
                txtBSE.Text = " ";
                txtNSE.Text = " ";
                chkInstParentScheme.IsChecked = false;
                txtInstbackOfficecode.Text = " ";
                txtHeadLine1.Text = " ";
                txtHeadLine2.Text = " ";
                txtHeadLine3.Text = " ";
                txtHeadLine4.Text = " ";
                txtHeadLine5.Text = " ";
                chkWapService.IsChecked = false;
                chkStockPrice.IsChecked = false;
                chkCompanyReports.IsChecked = false;
                txtIncomingNo1.Text = " ";
                txtIncomingNo2.Text = " ";
                txtIncomingNo3.Text = " ";
                chkTaxInlcusive.IsChecked = false;
                cboBankCMS.Text = " ";
                chkMTFAllow.IsChecked = false;
                chkLienApp.IsChecked = false;
                chkLienApp.IsChecked = false;
                chkNBFCTransfer.IsChecked = false;
                chkBTSTClient.IsChecked = false;
            }
            catch (Exception ex)
            {
                // Logged and swallowed, so a failure here does not stop ReadOnlyFalse from going
                // on to set hints and lock states.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// In mode "I", gives each text editor and combo box a hint shown while empty and a
        /// tooltip, puts RegEx input masks on the free-text and phone-number editors, and unchecks
        /// the check boxes. In any other mode, it removes the hints, hides mask placeholders and
        /// turns masking off, so loaded values are shown as stored.
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    // The four delivery and grade combo boxes get only a hint and a tooltip; masks
                    // are applied to the text editors further down.
                    cboConDelivery.NullText = "Contract Delivery";
                    cboConDelivery.SetToolTip("Contract Delivery");
                    cboBillDelivery.NullText = "Billing Delivery";
                    cboBillDelivery.SetToolTip("Billing Delivery");
                    cboSharesDelivery.NullText = "Shares Delivery";
                    cboSharesDelivery.SetToolTip("Shares Delivery");
                    cboPriorityGrade.NullText = "Priority Grade";
                    cboPriorityGrade.SetToolTip("Priority Grade");
                    txtBSE.NullText = "BSE (Ex) Custodian";
                    // The mask accepts 1 to 12 characters drawn from uppercase letters, digits and
                    // space. AllowNullInput lets the field stay empty, and MaskUseAsDisplayFormat
                    // applies the mask to how the value is displayed as well as to input.
                    txtBSE.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtBSE.Mask = @"[A-Z 0-9]{1,12}";
                    txtBSE.AllowNullInput = true;
                    txtBSE.MaskUseAsDisplayFormat = true;
                    txtBSE.SetToolTip("BSE (Ex) Custodian");
                    txtNSE.NullText = "NSE (Ex) Custodian";
                    txtNSE.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtNSE.Mask = @"[A-Z 0-9]{1,12}";
                    txtNSE.AllowNullInput = true;
                    txtNSE.MaskUseAsDisplayFormat = true;
                    txtNSE.SetToolTip("NSE (Ex) Custodian");
                    chkInstParentScheme.IsChecked = false;
                    txtInstbackOfficecode.NullText = "Inst. Teltevel CD";
                    txtInstbackOfficecode.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Same pattern, but without space in the allowed characters and with up to 20
                    // characters.
                    txtInstbackOfficecode.Mask = @"[A-Z0-9]{1,20}";
                    txtInstbackOfficecode.AllowNullInput = true;
                    txtInstbackOfficecode.MaskUseAsDisplayFormat = true;
                    txtInstbackOfficecode.SetToolTip("Institutional Teltevel Code ");
                    txtHeadLine1.NullText = "Contract Header Details";
                    txtHeadLine1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Each header line accepts 1 to 30 characters drawn from uppercase letters,
                    // digits, space, comma, slash and dot. All five lines share this mask and
                    // hint.
                    txtHeadLine1.Mask = @"[A-Z 0-9  , / . ]{1,30}";
                    txtHeadLine1.AllowNullInput = true;
                    txtHeadLine1.MaskUseAsDisplayFormat = true;
                    txtHeadLine1.SetToolTip("Contract Header Details");
                    txtHeadLine2.NullText = "Contract Header Details";
                    txtHeadLine2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtHeadLine2.Mask = @"[A-Z 0-9  , / . ]{1,30}";
                    txtHeadLine2.AllowNullInput = true;
                    txtHeadLine2.MaskUseAsDisplayFormat = true;
                    txtHeadLine2.SetToolTip("Contract Header Details ");
                    txtHeadLine3.NullText = "Contract Header Details";
                    txtHeadLine3.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtHeadLine3.Mask = @"[A-Z 0-9  , / . ]{1,30}";
                    txtHeadLine3.AllowNullInput = true;
                    txtHeadLine3.MaskUseAsDisplayFormat = true;
                    txtHeadLine3.SetToolTip("Contract Header Details");
                    txtHeadLine4.NullText = "Contract Header Details";
                    txtHeadLine4.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtHeadLine4.Mask = @"[A-Z 0-9  , / . ]{1,30}";
                    txtHeadLine4.AllowNullInput = true;
                    txtHeadLine4.MaskUseAsDisplayFormat = true;
                    txtHeadLine4.SetToolTip("Contract Header Details");
                    txtHeadLine5.NullText = "Contract Header Details";
                    txtHeadLine5.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtHeadLine5.Mask = @"[A-Z 0-9  , / . ]{1,30}";
                    txtHeadLine5.AllowNullInput = true;
                    txtHeadLine5.MaskUseAsDisplayFormat = true;
                    txtHeadLine5.SetToolTip("Contract Header Details");
                    chkWapService.IsChecked = false;
                    chkStockPrice.IsChecked = false;
                    chkCompanyReports.IsChecked = false;
                    txtIncomingNo1.NullText = "Mobile Number";
                    txtIncomingNo1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The mask ends in digit groups of 4, 3 and 3, so the core number is ten
                    // digits, with an optional group before it. The same mask is used on all three
                    // numbers.
                    txtIncomingNo1.Mask = @"(\+\10)?\d{4}\d{3}\d{3}";
                    txtIncomingNo1.AllowNullInput = true;
                    txtIncomingNo1.MaskUseAsDisplayFormat = true;
                    txtIncomingNo1.SetToolTip("Mobile Number");
                    txtIncomingNo2.NullText = "Mobile Number";
                    txtIncomingNo2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIncomingNo2.Mask = @"(\+\10)?\d{4}\d{3}\d{3}";
                    txtIncomingNo2.AllowNullInput = true;
                    txtIncomingNo2.MaskUseAsDisplayFormat = true;
                    txtIncomingNo2.SetToolTip("Mobile Number");
                    txtIncomingNo3.NullText = "Mobile Number";
                    txtIncomingNo3.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIncomingNo3.Mask = @"(\+\10)?\d{4}\d{3}\d{3}";
                    txtIncomingNo3.AllowNullInput = true;
                    txtIncomingNo3.MaskUseAsDisplayFormat = true;
                    txtIncomingNo3.SetToolTip("Mobile Number");
                    chkTaxInlcusive.IsChecked = false;
                    // Bank CMS gets a hint and a tooltip but no mask, like the other combo boxes.
                    cboBankCMS.NullText = "Bank CMS";
                    cboBankCMS.SetToolTip("Bank CMS");
                    chkMTFAllow.IsChecked = false;
                    chkLienApp.IsChecked = false;
                    chkLienApp.IsChecked = false;
                    chkNBFCTransfer.IsChecked = false;
                    chkBTSTClient.IsChecked = false;
                }
                else
                {
                    // Empty hints, so fields left empty in display mode show nothing rather than a
                    // prompt.
                    cboConDelivery.NullText = "";
                    cboBillDelivery.NullText = "";
                    cboSharesDelivery.NullText = "";
                    cboPriorityGrade.NullText = "";
                    txtBSE.NullText = "";
                    txtNSE.NullText = "";
                    txtInstbackOfficecode.NullText = "";
                    txtHeadLine1.NullText = "";
                    txtHeadLine2.NullText = "";
                    txtHeadLine3.NullText = "";
                    txtHeadLine4.NullText = "";
                    txtHeadLine5.NullText = "";
                    txtIncomingNo1.NullText = "";
                    txtIncomingNo2.NullText = "";
                    txtIncomingNo3.NullText = "";
                    cboBankCMS.NullText = "";

                    // Hides mask placeholder characters on every editor, including the combo boxes
                    // that never receive a mask in the other branch.
                    this.cboConDelivery.MaskShowPlaceHolders = false;
                    this.cboBillDelivery.MaskShowPlaceHolders = false;
                    this.cboSharesDelivery.MaskShowPlaceHolders = false;
                    this.cboPriorityGrade.MaskShowPlaceHolders = false;
                    this.txtBSE.MaskShowPlaceHolders = false;
                    this.txtNSE.MaskShowPlaceHolders = false;
                    this.txtInstbackOfficecode.MaskShowPlaceHolders = false;
                    this.txtHeadLine1.MaskShowPlaceHolders = false;
                    this.txtHeadLine2.MaskShowPlaceHolders = false;
                    this.txtHeadLine3.MaskShowPlaceHolders = false;
                    this.txtHeadLine4.MaskShowPlaceHolders = false;
                    this.txtHeadLine5.MaskShowPlaceHolders = false;
                    this.txtIncomingNo1.MaskShowPlaceHolders = false;
                    this.txtIncomingNo2.MaskShowPlaceHolders = false;
                    this.txtIncomingNo3.MaskShowPlaceHolders = false;
                    this.cboBankCMS.MaskShowPlaceHolders = false;

                    // MaskType None removes input and display masking, so loaded text appears
                    // unchanged, whatever characters it holds.
                    this.cboConDelivery.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.cboBillDelivery.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.cboSharesDelivery.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.cboPriorityGrade.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtBSE.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtNSE.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtInstbackOfficecode.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtHeadLine1.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtHeadLine2.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtHeadLine3.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtHeadLine4.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtHeadLine5.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtIncomingNo1.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtIncomingNo2.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtIncomingNo3.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.cboBankCMS.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                }
            }
            catch (Exception ex)
            {
                // Logged and swallowed; controls handled before the failure keep their new
                // settings.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #region Overriden Methods
        /// <summary>
        /// Returns an empty string as the screen title.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }
        /// <summary>
        /// Returns null, so this screen names no control to receive focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        /// <summary>
        /// Does nothing: this class holds no service client or other resource to release.
        /// </summary>
        public void Dispose()
        {
        }
        #endregion
    }
}
