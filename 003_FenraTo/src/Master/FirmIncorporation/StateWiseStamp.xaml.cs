/*
 * Edits stamp-duty settings per state and exchange, and in one mode generates JV invoice numbers,
 * picking the layout from the option string given to the constructor. "brBrokerageD2663" shows a
 * JV invoice grid and a finance QR code tab; "brExtraCharg2614" loads rows for an exchange, state
 * and cash search code; every other value loads state-wise stamp rows for the selected exchange.
 * "brFirmIncorp1482" with a row also fills address fields and reloads once the exchange list
 * arrives. Each server call follows one pattern: create a service client, attach a Completed
 * handler, call the Async method, then bind the decoded result in the handler and clear IsLoading.
 * The grid's ItemsSource is the shared state that Ok_Click, Save_Click and the GST checkbox read
 * back and send or change.
 */
#pragma warning disable 1591

namespace FenraTo.Master.FirmIncorporation
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.ServiceModel;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using AppControls;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.LayoutControl;
    using FenraTo.AddonProxy;
    using FenraTo.Common;
    using FenraTo.LDErrorWriter;
    using FenraTo.MasterProxy;
    using FenraTo.UtilityServiceProxy;
    using Model;
    using FenraTo.ReportDataProxy;
    using System.IO;
    using System.Globalization;

    /// <summary>
    /// Interaction logic for StateWiseStamp.xaml
    /// </summary>
    public partial class StateWiseStamp : BaseControl, IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// Serves only the exchange-list request; it is kept in a field so the completion handler
        /// and Dispose can detach from the same instance.
        /// </summary>
        private UtilityServiceClient mUtilClient = null;
        /// <summary>
        /// A new master client replaces this field on almost every request, so a handler that
        /// detaches itself, and Dispose, act on whichever client was created last.
        /// </summary>
        private MasterServiceClient mMasterClient = null;
        /// <summary>
        /// Shared by the GST payable load and the zip export; each of those requests creates a
        /// fresh report client first.
        /// </summary>
        private MyServiceClient mReport = null;

        /// <summary>
        /// One search dialog reused for every opening; ScripColumnGenerator clears and rebuilds its
        /// columns each time.
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        private SearchBox mBrowseBox = new SearchBox();

        /// <summary>
        /// Mode selector set once in the constructor and compared against string literals
        /// throughout; any value other than the named ones takes the default stamp-duty path.
        /// </summary>
        private string OptType = string.Empty;
        /// <summary>
        /// Optional row; when present, its client code goes to getStateWiseStamp and its exchange
        /// code picks the initial exchange in brFirmIncorp1482 mode.
        /// </summary>
        private ModMarginMoneySC loRow = null;
        /// <summary>
        /// Full city list from the fifth container of the getStateWiseStamp result;
        /// cbcState_EditValueChanged filters it down to the chosen state.
        /// </summary>
        private List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        private FenraTo.App app = (FenraTo.App)System.Windows.Application.Current;
        private AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// XML returned with the GST payable result and passed to the export request; it stays
        /// empty until QR rows arrive, and Export stays disabled until then.
        /// </summary>
        private string lcFinQRCd = string.Empty;
        private SaveFileDialog objSFD = null;

        #endregion

        #region Constructor
        /// <summary>
        /// The call order matters: ActionControl binds the default button callbacks before the mode
        /// branches replace SaveFunc, and the async loads start before the mode-specific layout is
        /// applied, so their handlers run after the constructor returns.
        /// </summary>
        public StateWiseStamp(string Option, ModMarginMoneySC loRow = null)
        {
            InitializeComponent();
            OptType = Option;
            this.loRow = loRow;
            _CurrActionControl = ActControl;
            ActionControl();
            ShortCutBind();
            // Starts the exchange load; in brFirmIncorp1482 mode with a row, its handler also
            // triggers Refresh_Click.
            FillDetails();
            fillStampOn();
            // Sends a role request only in the brBrokerageD2663 and brFirmIncorp1482 modes; the
            // reply can enable or disable Refresh or Clear.
            CheckRole();

            // JV mode: the six JV columns are shown, all stamp charge columns are hidden, and the
            // JV columns get fixed positions 0 to 5.
            if (OptType == "brBrokerageD2663")
            {
                gJVNUMBER.Visible = gJVDATE.Visible = gJVOOWNCODE.Visible = gFIBSACCT.Visible = gNINVOICENO.Visible = gNINCOMEFLAG.Visible = true;
                gcstLookup.Visible = gcCashsearchcode.Visible = gcStampstLookup.Visible = gcStampOn.Visible = gcJobbing.Visible = gcDelivery.Visible = gcJobbingO.Visible = gcDeliveryO.Visible = gcMinAmt.Visible = gcMaxAmt.Visible = gcAgriJob.Visible = gcBondJobbing.Visible = gcBondDelivery.Visible = gcBondJobbingO.Visible = gcBondDeliveryO.Visible = gcDayMinAmount.Visible = gcDayMaxAmount.Visible = colAppGST.Visible =
                gcJobMinAmt.Visible = gcJobMaxAmt.Visible = gcDelMinAmt.Visible = gcDelMaxAmt.Visible = false;

                gJVNUMBER.VisibleIndex = 0;
                gJVDATE.VisibleIndex = 1;
                gJVOOWNCODE.VisibleIndex = 2;
                gFIBSACCT.VisibleIndex = 3;
                gNINVOICENO.VisibleIndex = 4;
                gNINCOMEFLAG.VisibleIndex = 5;

                // Save takes the place of Ok here; Save_Click sends the same generate request that
                // Ok_Click sends in this mode, but without asking for confirmation.
                ActControl.ShowOk = false;
                ActControl.ShowSave = true;
                ActControl.SaveFunc = Save_Click;
                ActControl.EnableButton(ButtonType.Clear, false);
                // Refresh is enabled at first, but the role reply for key JVINVOICENO can disable
                // it again.
                ActControl.EnableButton(ButtonType.Refresh, true);

                lytExchange.Visibility = lblcode.Visibility = Visibility.Collapsed;
                lystate.Visibility = lgGrid2.Visibility =  Visibility.Visible;
                lyFrmDt.Visibility = Visibility.Visible;
                lyToDt.Visibility = lyFinQRCode.Visibility = Visibility.Visible;

                // The layout becomes two tabs: the JV grid and the finance QR code grid.
                lgMain.View = LayoutGroupView.Tabs;
                lgGrid1.Header = "JV Details";
                lgGrid2.Header = "Finance QR Code";

                // The QR grid has no columns defined elsewhere in this code; they are generated at
                // runtime from pipe-separated lists.
                gridColumnGenerator();

                // Export is visible but stays disabled until mReport_getGSTTaxPayableCompleted
                // receives at least one QR row.
                ActControl.ShowExport = true;
                ActControl.EnableButton(ButtonType.Export, false);
                // Formats today's date as text and parses it back with en-GB rules, which drops
                // the time of day; 14:30 on a given day becomes midnight of that same day.
                ddpdtStart.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ddpdtEnd.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

                FillState();
                // BeginInvoke defers the focus call until the dispatcher runs it after
                // construction, when the control can take focus.
                this.Dispatcher.BeginInvoke(() => { cboState.Focus(); });
            }
            else if (OptType == "brExtraCharg2614")
            {
                // The GST and separate jobbing or delivery min/max columns are hidden in this
                // mode, and Save stays hidden, so changes go through Ok.
                colAppGST.Visible = gcJobMinAmt.Visible = gcJobMaxAmt.Visible = gcDelMinAmt.Visible = gcDelMaxAmt.Visible = false;
                ActControl.ShowSave = false;
                lblcode.Visibility = lystate.Visibility = Visibility.Visible;
                gcCashsearchcode.Visible = true;
                gcStampstLookup.Visible = false;
                ActControl.EnableButton(ButtonType.Clear, false);
                // The state lookup and cash search code columns are moved to the front because
                // these rows are keyed by them.
                gcstLookup.VisibleIndex = 0;
                gcCashsearchcode.VisibleIndex = 1;
                FillState();
                // Focus goes to the exchange combo in this mode, whereas JV mode focuses the state
                // combo.
                this.Dispatcher.BeginInvoke(() => { cboExch.Focus(); });
            }
            else
            {
                // In the default path, the option, assessment, offer-for-sale and take-over charge
                // columns are shown.
                ActControl.ShowSave = false;
                gcOptionCharges.Visible = gcExAssCharges.Visible = gcOfferForSale.Visible = gcTakeOver.Visible = true;
                // The GST applicable column is removed from the grid unless the application's
                // licence value matches this literal.
                if (((FenraTo.App)System.Windows.Application.Current).lcLicVal != "WELTEZA-000001")
                    grConStateWiseStamp.Columns.Remove(colAppGST);
            }
            // This is a separate if, so brFirmIncorp1482 has already passed through the default
            // else branch above before these extra settings apply.
            if (OptType == "brFirmIncorp1482")
            {
                // The firm-incorporation extras apply only when a row was passed and the address
                // group exists in the layout.
                if (grpPerAdd != null && loRow != null)
                {
                    gJVNUMBER.ShowInColumnChooser = gJVDATE.ShowInColumnChooser = gJVOOWNCODE.ShowInColumnChooser = gFIBSACCT.ShowInColumnChooser = gNINVOICENO.ShowInColumnChooser = gNINCOMEFLAG.ShowInColumnChooser = false;
                    // Refresh is hidden because loading is started from the exchange-load handler
                    // once the row's exchange has been selected.
                    ActControl.ShowRefresh = false;
                    ActControl.SaveFunc = Save_Click;
                    lytExchange.Visibility = Visibility.Collapsed;
                }
            }
        }

        /// <summary>
        /// Builds the QR grid columns from six parallel pipe-separated strings in which entry i of
        /// each string describes the same column; the 8th entries give caption "Transaction Date",
        /// field DTRANSACTIONDATE, type D, width 90 and read-only N. Adding a column means adding
        /// one entry to all six strings in the same position.
        /// </summary>
        private void gridColumnGenerator()
        {
            string fieldCaption = "Tax Code|Cancel Reason|Cancel Remarks|Supply Type|Document Category|Document Type|Invoice No|Transaction Date|Revarse Charge Flag|Supplier GST No|Supplier Trade Name|Firm Creation Name|Branch Address 1|Branch Address 2|Branch Address 3|Branch Pincode|Supplier State Code|Supplier Phone|Supplier Email|Client GST No|Customer Trade Name|Client Name|Client Address 1|Client Address 2|Client State|Client Pincode|Customer State Code|GST Payable State|Item Serial|IS Service|CHSN Code|Taxable Amt|Taxable Amt 1|Taxable Amt 3|IGST %|IGST Amt|CGST %|CGST Amt|SGST %|SGST Amt|Total Amt|Taxable Amt 2|IGST Amt 1|CGST Amt 2|SGST Amt 3|Total Amt 2|Tran. Date 1|Tran. Date 2|Return Period";
            string fieldName = "CTAXCODE|CCANCELREASON|CCANCELREMARKS|CSUPPLYTYPE|CDOCCATEGORY|CDOCTYPE|CINVOICENUMBER|DTRANSACTIONDATE|CREVCHGFLAG|CSUPPLIERGSTNUMBER|CSUPPLIERTRDNAME|TBLFIRMCREATIONNAME|BRANCH_ADDRESS1|BRANCH_ADDRESS2|BRANCH_ADDRESS3|NBRANCH_PINCODE|CSUPPLIERSTATECODE|CSUPPLIERPHONE|CSUPPLIEREMAIL|CCLIENTGSTNUMBER|CCUSTOMERTRADENAME|CCLIENTNAME|ADDRESS1|ADDRESS2|CCLIENTSTATE|PINCODE|CCUSTOMERSTATECODE|CGSTPAYABLESTATE|NITEMSERIAL|ISSERVICE|CHSNCODE|NTAXABLEAMOUNT|NTAXABLEAMOUNT1|NTAXABLEAMOUNT3|NIGSTPERCENT|NIGSTAMOUNT|NCGSTPERCENT|NCGSTAMOUNT|NSGSTPERCENT|NSGSTAMOUNT|NTOTALAMOUNT|NTAXABLEAMOUNT2|NIGSTAMOUNT1|NCGSTAMOUNT2|NSGSTAMOUNT3|NTOTALAMOUNT2|DTRANSACTIONDATE1|DTRANSACTIONDATE2|NRETURNPERIOD";
            string fieldType = "C|C|C|C|C|C|C|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N0|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|D|D|C";
            string fieldWidth = "80|80|100|80|90|70|80|90|60|80|150|80|100|100|100|100|100|90|120|90|150|150|120|120|90|80|90|90|80|70|80|90|90|90|60|90|60|90|60|90|90|90|90|90|90|90|90|90|90";
            string visibleIndex = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            string readOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|Y|N|Y|N|Y|Y|Y|Y|Y|Y|Y|N|N|N";

            // A local generator is enough here because it only writes the columns into grFinQRCd.
            SearchBox browseBox = new SearchBox();
            browseBox.Generate(fieldCaption, fieldName, visibleIndex, fieldWidth, fieldType, readOnly, grFinQRCd, "");
        }

        /// <summary>
        /// Requests role rights for the current mode. The addon client is created once and pointed
        /// at the application's current URL; later calls reuse it.
        /// </summary>
        private void CheckRole()
        {
            if (OptType == "brBrokerageD2663" || OptType == "brFirmIncorp1482")
            {
                if (_AddonProxy == null)
                {
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    EndpointAddress endPointAddress = new EndpointAddress(app.Current_Url);
                    _AddonProxy.Endpoint.Address = endPointAddress;
                }
                // The handler is attached before each request and detaches itself when the reply
                // arrives, so repeated calls do not stack handlers.
                _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                // The role key is JVINVOICENO in JV mode; otherwise the conditional always yields
                // STATEWISESTAMPDUTY, because only brFirmIncorp1482 reaches the else.
                if (OptType == "brBrokerageD2663")
                    _AddonProxy.GetRolesDetailsAsync("JVINVOICENO", "", "");
                else
                    _AddonProxy.GetRolesDetailsAsync((OptType == "brFirmIncorp1482") ? "STATEWISESTAMPDUTY" : "", "", "");
            }
        }

        /// <summary>
        /// ActionControl method to Fill the Action Control
        /// </summary>
        public void ActionControl()
        {
            // Default callbacks for the action bar; the constructor may later point SaveFunc at
            // Save_Click depending on the mode.
            ActControl.OkFunc = Ok_Click;
            ActControl.RefreshFunc = Refresh_Click;
            ActControl.InfoFunc = Info_Click;
            ActControl.ExportFunc = CommandExport;
        }
        #endregion

        #region Method

        /// <summary>
        /// fill stamp on options
        /// </summary>
        public void fillStampOn()
        {
            // Four fixed choices for the stamp-on column, bound as both display and value so the
            // grid stores the plain text, such as "Both".
            List<Model.StateWiseStampSC> loStampData = new List<Model.StateWiseStampSC>();
            loStampData.Add(new Model.StateWiseStampSC() { cStampon = "Jobbing" });
            loStampData.Add(new Model.StateWiseStampSC() { cStampon = "Delivery" });
            loStampData.Add(new Model.StateWiseStampSC() { cStampon = "Both" });
            loStampData.Add(new Model.StateWiseStampSC() { cStampon = "Multiple" });
            this.cboStampOn.DisplayMember = cboStampOn.ValueMember = "cStampon";
            this.cboStampOn.ItemsSource = loStampData;
            // Only the local reference is cleared; the combo keeps the list as its ItemsSource.
            loStampData = null;
        }

        public void FillState()
        {
            // IsLoading stays on until mMasterClient_getStatelookupCompleted clears it.
            IsLoading = true;

            mMasterClient = ServiceFactory.CreateMasterClient();
            mMasterClient.getStatelookupCompleted += new EventHandler<getStatelookupCompletedEventArgs>(mMasterClient_getStatelookupCompleted);
            mMasterClient.getStatelookupAsync();
        }

        /// <summary>
        /// Binds the state combo. In JV mode the first state is selected; otherwise the first is
        /// selected and then the text is set to a fixed state name. A null or empty result leaves
        /// the combo unchanged, and an exception is written to the error log rather than rethrown.
        /// </summary>
        private void mMasterClient_getStatelookupCompleted(object sender, getStatelookupCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<StateSC> loDataEntry = new List<StateSC>();
                // Decoding is attempted only when ErrorHandle returns true for the call's error,
                // and binding only when Execute succeeds.
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute(e.Result, out loDataEntry))
                    {
                        if(loDataEntry != null)
                        {
                            if (loDataEntry.Count > 0)
                            {
                                // Setting the source to null first forces the combo to rebind even
                                // if the new list is the same instance.
                                cboState.ItemsSource = null;
                                cboState.ItemsSource = loDataEntry;
                                cboState.DisplayMember = "cstate";
                                cboState.ValueMember = "cstate";
                                if (OptType == "brBrokerageD2663")
                                    cboState.SelectedIndex = 0;
                                else
                                {
                                    cboState.SelectedIndex = 0;
                                    cboState.Text = "MAHARASHTRA";
                                }
                            }
                        }                 
                    }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests the export zip for report number 15, using the XML captured when the QR rows
        /// loaded; it returns true at once and the file arrives in the completion handler.
        /// </summary>
        private bool CommandExport()
        {
            IsLoading = true;
            mReport = ServiceFactory.CreateMyReportsClient();
            mReport.getGSTTaxExportCompleted += new EventHandler<getGSTTaxExportCompletedEventArgs>(mReport_getGSTTaxExportCompleted);
            mReport.getGSTTaxExportAsync(15, lcFinQRCd, "", "");
            return true;
        }

        /// <summary>
        /// Detaches itself, then asks for confirmation before saving. Declining or cancelling the
        /// save dialog writes nothing; on Save, the zip bytes go to the chosen file, named by
        /// default from the result's ZipName.
        /// </summary>
        private void mReport_getGSTTaxExportCompleted(object sender, getGSTTaxExportCompletedEventArgs e)
        {
            IsLoading = false;
            mReport.getGSTTaxExportCompleted -= new EventHandler<getGSTTaxExportCompletedEventArgs>(mReport_getGSTTaxExportCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ConfirmationWindow objConfirm = new ConfirmationWindow("Export the Client Details", "Confirmation Window");
                objConfirm.WorkDone += new ConfirmationWindow.WorkDoneEventHandler(delegate (bool paraFlag)
                {
                    if (paraFlag)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.Zip";
                        objSFD.Filter = "All files (*.Zip)|*.Zip";
                        objSFD.DefaultFileName = e.Result.ZipName;
                        if (objSFD.ShowDialog() == true)
                        {
                            // Closing the BinaryWriter also closes the stream returned by
                            // OpenFile, which completes the file before it can be opened.
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(e.Result.ZipStream);
                            writer.Close();

                            ErrorWindow.Result result1 = MessageHelper.Show("File Downloaded Successfully", "Download Data", MsgBoxBtnType.Open);
                            // The zip is unzipped and opened only when the message window returns
                            // Download.
                            if (result1 == ErrorWindow.Result.Download)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                });
                objConfirm.Show();
            }
        }

        #region ShortCuts

        private bool Info_Click()
        {
            // Only sets the flag; showing the shortcut list is left to whatever reacts to
            // ShowShortcutKeyInfo.
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// The shortcut rows match the buttons each mode shows, and STr4 on the Save or Ok row
        /// carries the same role key that CheckRole requests for that mode.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> loShorts = new List<tbllds>();
            if (OptType == "brBrokerageD2663")
            {
                loShorts.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "JVINVOICENO" });
                loShorts.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            }
            else if (OptType == "brExtraCharg2614")
            {
                loShorts.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok - Save Data", STr4 = "STATEWISESTAMPDUTY" });
                loShorts.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            }
            else
                loShorts.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "STATEWISESTAMPDUTY" });
            ShortcutKeyInfo.FillGrid(loShorts);
            loShorts = null;
        }

        /// <summary>
        /// Sends the JV invoice generation request for the selected state and date range, with both
        /// dates as "dd/MM/yyyy" strings. It returns true before the server replies; the outcome is
        /// shown by mMasterClient_getGenerateJvInvoicenumberCompleted.
        /// </summary>
        private bool Save_Click()
        {
            // Only a null source stops the save; in JV mode the grid source stays null until a
            // refresh returns at least one row.
            if (grConStateWiseStamp.ItemsSource == null)
            {
                MessageHelper.Show("No Details Found");
                return false;
            }

            IsLoading = true;

            mMasterClient = ServiceFactory.CreateMasterClient();
            string lcState = cboState.Text;
            string lcStartDate = ddpdtStart.DateTime.ToString("dd/MM/yyyy");
            string lcEndDate = ddpdtEnd.DateTime.ToString("dd/MM/yyyy");
            mMasterClient.getGenerateJvInvoicenumberCompleted += new EventHandler<getGenerateJvInvoicenumberCompletedEventArgs>(mMasterClient_getGenerateJvInvoicenumberCompleted);
            mMasterClient.getGenerateJvInvoicenumberAsync(lcState, lcStartDate, lcEndDate);

            return true;
        }
        #endregion

        /// <summary>
        /// Rebuilds the city combo from _cityper for the chosen state and selects its first entry.
        /// For example, if _cityper holds three cities for one state and two for another, choosing
        /// the second state leaves two cities in the combo.
        /// </summary>
        private void cbcState_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            Model.getCityStateLookupSC _objState = cbcState.SelectedItem as Model.getCityStateLookupSC;
            if (_objState != null)
            {
                var SearchCity = from i in _cityper where i.Cstate == _objState.Cstate select i;
                List<Model.getCityStateLookupSC> _cityCombo = new List<Model.getCityStateLookupSC>();
                _cityCombo.AddRange(SearchCity.ToList());
                cbcPerCity.ItemsSource = _cityCombo;
                cbcPerCity.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Asks for confirmation, then either generates JV numbers (JV mode) or sends the grid rows
        /// to the server. It returns true whether or not the user agreed, and nothing is sent for a
        /// null or empty grid.
        /// </summary>
        private bool Ok_Click()
        {
            ErrorWindow.Result result = MessageHelper.Show("Do you want to Update ?", "", MsgBoxBtnType.YesNo);
            if (result == ErrorWindow.Result.Yes)
            {
                IsLoading = true;

                if (OptType == "brBrokerageD2663")
                {
                    mMasterClient = ServiceFactory.CreateMasterClient();
                    string lcState = cboState.Text;
                    string lcStartDate = ddpdtStart.DateTime.ToString("dd/MM/yyyy");
                    string lcEndDate = ddpdtEnd.DateTime.ToString("dd/MM/yyyy");
                    mMasterClient.getGenerateJvInvoicenumberCompleted += new EventHandler<getGenerateJvInvoicenumberCompletedEventArgs>(mMasterClient_getGenerateJvInvoicenumberCompleted);
                    mMasterClient.getGenerateJvInvoicenumberAsync(lcState, lcStartDate, lcEndDate);
                }
                else
                {
                    List<Model.StateWiseStampSC> loObj = new List<Model.StateWiseStampSC>();
                    // A direct cast, so this path expects the grid to hold a
                    // List<StateWiseStampSC>, as set by the commodity and state-wise stamp
                    // handlers.
                    loObj = (List<Model.StateWiseStampSC>)grConStateWiseStamp.ItemsSource;

                    if (loObj != null)
                    {
                        if (loObj.Count > 0)
                        {
                            if (OptType == "brExtraCharg2614")
                            {
                                mMasterClient = ServiceFactory.CreateMasterClient();
                                // Only the first row receives the exchange code from the combo;
                                // the whole list is then sent.
                                loObj[0].cExchcode = cboExch.Text;
                                mMasterClient.InsertUpdateComDetCompleted += new EventHandler<InsertUpdateComDetCompletedEventArgs>(mMasterClient_InsertUpdateComDetCompleted);
                                mMasterClient.InsertUpdateComDetAsync(loObj);
                            }
                            else
                            {
                                // lcPerAdd is never filled, so an empty string goes as the third
                                // argument.
                                string lcPerAdd = string.Empty;

                                mMasterClient = ServiceFactory.CreateMasterClient();
                                mMasterClient.SetStateWiseStampCompleted += new EventHandler<SetStateWiseStampCompletedEventArgs>(mMasterClient_SetStateWiseStampCompleted);
                                mMasterClient.SetStateWiseStampAsync(loObj, cboExch.Text, lcPerAdd);
                            }
                        }
                    }
                    loObj = null;
                }
            }
            return true;
        }

        /// <summary>
        /// Replaces null, empty or whitespace-only text with a single space and returns anything
        /// else unchanged; "" and "  " both give " ", and "AB" gives "AB".
        /// </summary>
        private string SpaceChk(string param)
        {
            if (String.IsNullOrWhiteSpace(param))
                return " ";
            else
                return param;
        }

        private void mMasterClient_getGenerateJvInvoicenumberCompleted(object sender, getGenerateJvInvoicenumberCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // "99" is treated as success; any other string returned by the server is shown as
                // it is.
                if (e.Result == "99")
                    MessageHelper.Show("Successfully Saved");
                else
                    MessageHelper.Show(e.Result);
            }
        }

        private void mMasterClient_InsertUpdateComDetCompleted(object sender, InsertUpdateComDetCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // Only "99" produces a message; any other result is silent.
                if (e.Result == "99")
                    MessageHelper.Show("Successfully Updated");
            }
        }

        /// <summary>
        /// Loads data for the current mode and returns false only when the cash search code is
        /// missing in brExtraCharg2614 mode. A new master client is created before the mode check,
        /// so even the early-return path replaces the field.
        /// </summary>
        private bool Refresh_Click()
        {
            IsLoading = true;
            mMasterClient = ServiceFactory.CreateMasterClient();
            if (OptType == "brExtraCharg2614")
            {
                // Whitespace-only text counts as empty; Clear is disabled again so nothing can be
                // cleared until a load succeeds.
                if (string.IsNullOrWhiteSpace(txtCashCd.Text))
                {
                    IsLoading = false;
                    MessageHelper.Show("Cash Search Code can not be left empty", "Message", txtCashCd);
                    ActControl.EnableButton(ButtonType.Clear, false);
                    return false;
                }

                mMasterClient.getcommodityDetCompleted += new EventHandler<getcommodityDetCompletedEventArgs>(mMasterClient_getcommodityDetCompleted);
                mMasterClient.getcommodityDetAsync(cboExch.Text, cboState.Text, txtCashCd.Text);
            }
            else if (OptType == "brBrokerageD2663")
            {
                // The JV list request always runs; the QR request below runs alongside it only
                // when the checkbox is ticked.
                IsLoading = true;
                string lcState = cboState.Text;
                string lcStartDate = ddpdtStart.DateTime.ToString("dd/MM/yyyy");
                string lcEndDate = ddpdtEnd.DateTime.ToString("dd/MM/yyyy");
                mMasterClient.getDisplayJvInvoicenumberCompleted += new EventHandler<getDisplayJvInvoicenumberCompletedEventArgs>(mMasterClient_getDisplayJvInvoicenumberCompleted);
                mMasterClient.getDisplayJvInvoicenumberAsync(lcState, lcStartDate, lcEndDate);

                if (chkFinQRCd.IsChecked == true)
                {
                    mReport = ServiceFactory.CreateMyReportsClient();
                    mReport.getGSTTaxPayableCompleted += new EventHandler<getGSTTaxPayableCompletedEventArgs>(mReport_getGSTTaxPayableCompleted);
                    // Both requests clear IsLoading in their handlers, so the loading indicator
                    // ends when the first of the two replies arrives.
                    mReport.getGSTTaxPayableAsync(15, ddpdtStart.DateTime, ddpdtEnd.DateTime, 1, "", "~Finance_QR code", "", 1, "", 1, "", 1, "", 0, "");
                }
            }
            else
            {
                // Without a row, an empty client code is sent, so the request depends on the
                // exchange alone.
                string lcCode = loRow != null ? loRow.CCLIENTCODE : "";
                mMasterClient.getStateWiseStampCompleted += new EventHandler<getStateWiseStampCompletedEventArgs>(mMasterClient_getStateWiseStampCompleted);
                mMasterClient.getStateWiseStampAsync(cboExch.Text, lcCode);
            }

            return true;
        }

        /// <summary>
        /// Detaches itself, decodes the container list and reads the QR rows from container index
        /// 14, so the result must hold at least 15 containers. The export XML is kept and Export is
        /// enabled only when that list has rows; otherwise both stay as they were.
        /// </summary>
        private void mReport_getGSTTaxPayableCompleted(object sender, getGSTTaxPayableCompletedEventArgs e)
        {
            IsLoading = false;
            mReport.getGSTTaxPayableCompleted -= new EventHandler<getGSTTaxPayableCompletedEventArgs>(mReport_getGSTTaxPayableCompleted);

            List<ListContainer> llLstCon = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // A failed decode returns early without touching the grid or the export state.
                if (!DeCompressor.Execute(e.Result, out llLstCon))
                    return;
                List<Model.FinQRCode> loFinQRCode = DeCompressor.Execute<List<Model.FinQRCode>>(llLstCon[14].ListItem);
                if (loFinQRCode != null && loFinQRCode.Count > 0)
                {
                    lcFinQRCd = e.lcClientDtlXML;
                    ActControl.EnableButton(ButtonType.Export, true);
                    grFinQRCd.ItemsSource = null;
                    grFinQRCd.ItemsSource = loFinQRCode;
                }
            }
        }

        /// <summary>
        /// Detaches itself and binds the JV rows, or reports that nothing matched; a null or
        /// undecodable result changes nothing on screen.
        /// </summary>
        private void mMasterClient_getDisplayJvInvoicenumberCompleted(object sender, getDisplayJvInvoicenumberCompletedEventArgs e)
        {
            mMasterClient.getDisplayJvInvoicenumberCompleted -= new EventHandler<getDisplayJvInvoicenumberCompletedEventArgs>(mMasterClient_getDisplayJvInvoicenumberCompleted);
            IsLoading = false;
            List<DisplayJvInvoicenumberSC> loObj = new List<DisplayJvInvoicenumberSC>();
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, out loObj))
                {
                    if (loObj != null)
                    {
                        if (loObj.Count > 0)
                        {
                            grConStateWiseStamp.ItemsSource = null;
                            // The grid now holds DisplayJvInvoicenumberSC rows, so Save_Click's
                            // null check passes from here on.
                            grConStateWiseStamp.ItemsSource = loObj;
                            grConStateWiseStamp.RefreshData();
                        }
                        else
                        {
                            MessageHelper.Show("No Details Exist For This Criteria");
                        }
                    }
                }
            loObj = null;
        }

        /// <summary>
        /// Binds rows for the exchange, state and cash code. A decoded result enables Clear even
        /// when it is empty; any exception is written to the error log.
        /// </summary>
        private void mMasterClient_getcommodityDetCompleted(object sender, getcommodityDetCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<StateWiseStampSC> loObj = new List<StateWiseStampSC>();
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute(e.Result, out loObj))
                    {
                        if (loObj != null)
                        {
                            ActControl.EnableButton(ButtonType.Clear, true);

                            if (loObj.Count > 0)
                            {
                                // Collects the state of every row, including duplicates, to feed
                                // the state lookup editor in the grid.
                                List<string> lcState = new List<string>();

                                foreach (StateWiseStampSC i in loObj)
                                {
                                    lcState.Add(i.Cstate);
                                }

                                cboStampLookup.ItemsSource = lcState;
                                grConStateWiseStamp.ItemsSource = null;
                                grConStateWiseStamp.ItemsSource = loObj;
                                // The stamp-on column becomes editable only after real rows load.
                                gcStampOn.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                grConStateWiseStamp.RefreshData();
                                lcState = null;
                            }
                            else
                            {
                                // With no existing rows, one starter row is added for the current
                                // state with stamp-on "Both", all charges at zero and the typed
                                // cash code, so the user can fill it in and save it through Ok.
                                loObj.Add(new Model.StateWiseStampSC()
                                {
                                    Cstate = cboState.Text,
                                    cStampon = "Both",
                                    nJobstampcharges = 0.00,
                                    nDeliverystampcharges = 0.00,
                                    nJobstampocharges = 0.00,
                                    nDeliverystampocharges = 0.00,
                                    nMinimumamount = 0.00,
                                    nMaximumamount = 0.00,
                                    nRecordstatus = 0,
                                    nAgriJobstampcharges = 0,
                                    nBondJobstampcharges = 0,
                                    nBondDeliverystampcharges = 0,
                                    nBondJobstampocharges = 0,
                                    nBondDeliverystampocharges = 0,
                                    NDAYMINIMUMAMOUNT = 0,
                                    NDAYMAXIMUMAMOUNT = 0
                                    ,
                                    Ccashsearchcode = txtCashCd.Text
                                });
                                grConStateWiseStamp.ItemsSource = loObj;
                            }
                        }
                    }
                loObj = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// FillDetails method to Fill the Exchange list
        /// </summary>
        public void FillDetails()
        {
            IsLoading = true;
            mUtilClient = ServiceFactory.CreateUtilityServiceClient();
            mUtilClient.GetExchBooktypeCompleted += new EventHandler<GetExchBooktypeCompletedEventArgs>(loObj_GetExchBooktypeCompleted);
            mUtilClient.GetExchBooktypeAsync();
        }

        /// <summary>
        /// Detaches itself, then shows any error. The first element of a non-empty result sets
        /// Clear in brFirmIncorp1482 mode and Refresh in JV mode; a null or empty result leaves
        /// both buttons as they were.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                if (OptType == "brFirmIncorp1482")
                    ActControl.EnableButton(ButtonType.Clear, Convert.ToBoolean(e.Result[0]));
                else
                    ActControl.EnableButton(ButtonType.Refresh, Convert.ToBoolean(e.Result[0]));
            }
        }

        /// <summary>
        /// Detaches itself from the current client; only the "99" result produces a success
        /// message.
        /// </summary>
        private void mMasterClient_SetStateWiseStampCompleted(object sender, SetStateWiseStampCompletedEventArgs e)
        {
            mMasterClient.SetStateWiseStampCompleted -= new EventHandler<SetStateWiseStampCompletedEventArgs>(mMasterClient_SetStateWiseStampCompleted);

            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == "99")
                    MessageHelper.Show("Successfully Updated");
            }
        }

        /// <summary>
        /// Reads five containers: 0 holds stamp rows, 1 client address rows, 2 countries, 3 states
        /// for both the service-state and address-state combos, and 4 cities, which are also kept
        /// in _cityper. The address fields are filled only when container 1 has rows, using the
        /// first row; the stamp rows are then bound as in the commodity handler.
        /// </summary>
        private void mMasterClient_getStateWiseStampCompleted(object sender, getStateWiseStampCompletedEventArgs e)
        {
            mMasterClient.getStateWiseStampCompleted += new EventHandler<getStateWiseStampCompletedEventArgs>(mMasterClient_getStateWiseStampCompleted);
            IsLoading = false;
            List<StateWiseStampSC> loObj = new List<StateWiseStampSC>();
            List<ListContainer> llLstCon = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, out llLstCon))
                {
                    loObj = DeCompressor.Execute<List<StateWiseStampSC>>(llLstCon[0].ListItem);
                    List<ClientInformationSC> loDataAdd = new List<ClientInformationSC>();
                    List<getCityStateLookupSC> loCountryState = new List<getCityStateLookupSC>();
                    loDataAdd = DeCompressor.Execute<List<ClientInformationSC>>(llLstCon[1].ListItem);
                    loCountryState = DeCompressor.Execute<List<getCityStateLookupSC>>(llLstCon[2].ListItem);

                    if (loDataAdd != null && loDataAdd.Count > 0)
                    {
                        cbcCountry.ItemsSource = loCountryState;
                        cbcCountry.ValueMember = "Ccountry";
                        cbcCountry.DisplayMember = "Ccountry";

                        cbcServiceState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(llLstCon[3].ListItem);
                        cbcServiceState.ValueMember = "Cstate";
                        cbcServiceState.DisplayMember = "Cstate";

                        cbcState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(llLstCon[3].ListItem);
                        cbcState.ValueMember = "Cstate";
                        cbcState.DisplayMember = "Cstate";

                        cbcPerCity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(llLstCon[4].ListItem);
                        cbcPerCity.ValueMember = "Ccity";
                        cbcPerCity.DisplayMember = "Ccity";

                        // _cityper is set after the combos are bound, so city filtering on a state
                        // change uses this load's city list.
                        _cityper = DeCompressor.Execute<List<getCityStateLookupSC>>(llLstCon[4].ListItem);

                        ctxtadd1per.Text = loDataAdd[0].Address1per;
                        ctxtadd2per.Text = loDataAdd[0].Address2per;
                        ctxtadd3per.Text = loDataAdd[0].Address3per;
                        cbcCountry.Text = loDataAdd[0].Countryper;
                        cbcState.Text = loDataAdd[0].Stateper;
                        cbcPerCity.Text = loDataAdd[0].Cityper;
                        // The pincode is converted to text with Convert.ToString before going into
                        // the text box.
                        npincodeper.Text = Convert.ToString(loDataAdd[0].Pincodeper);
                        ctxtGstNumber.Text = loDataAdd[0].cgstnumber;
                        cbcServiceState.Text = loDataAdd[0].cservicestate;
                
                    }

                    // A null stamp list skips the grid entirely, while an empty one shows the
                    // no-details message.
                    if (loObj != null)
                    {
                        if (loObj.Count > 0)
                        {
                            List<string> lcState = new List<string>();

                            foreach (StateWiseStampSC i in loObj)
                            {
                                lcState.Add(i.Cstate);
                            }

                            cboStampLookup.ItemsSource = lcState;
                            grConStateWiseStamp.ItemsSource = null;
                            grConStateWiseStamp.ItemsSource = loObj;
                            gcStampOn.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grConStateWiseStamp.RefreshData();
                            lcState = null;
                        }
                        else
                        {
                            MessageHelper.Show("No Details Exist For This Criteria");
                        }
                    }
                }
            loObj = null;
        }

        #region getExchangemaster Method
        /// <summary>
        /// Binds the exchange combo from the first container and selects the first exchange. In
        /// brFirmIncorp1482 mode with a row, it then selects the exchange whose trimmed code equals
        /// the row's trimmed code and refreshes. When no code matches, FirstOrDefault gives null
        /// and IndexOf returns -1, so no item is selected before the refresh.
        /// </summary>
        private void loObj_GetExchBooktypeCompleted(object sender, GetExchBooktypeCompletedEventArgs e)
        {
            IsLoading = false;
            mUtilClient.GetExchBooktypeCompleted -= new EventHandler<GetExchBooktypeCompletedEventArgs>(loObj_GetExchBooktypeCompleted);
            List<getExchangemaster> getdata = new List<getExchangemaster>();
            mUtilClient.GetExchBooktypeCompleted -= new EventHandler<GetExchBooktypeCompletedEventArgs>(loObj_GetExchBooktypeCompleted);
            List<ListContainer> lstresult = null;
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, e.Error, out lstresult))
                {
                    getdata = DeCompressor.Execute<List<getExchangemaster>>(lstresult[0].ListItem);
                    if (getdata != null)
                    {
                        if (getdata.Count > 0)
                        {
                            cboExch.ItemsSource = null;
                            cboExch.ItemsSource = getdata;
                            cboExch.DisplayMember = "CODE";
                            cboExch.ValueMember = "CODE";
                            cboExch.SelectedIndex = 0;

                            // Deferred focus, as in the constructor, so it runs after the current
                            // binding completes.
                            this.Dispatcher.BeginInvoke(() => { cboExch.Focus(); });

                            if (OptType == "brFirmIncorp1482" && loRow != null)
                            {
                                cboExch.SelectedIndex = getdata.IndexOf(getdata.Where(x => x.CODE.Trim() == loRow.CEXCHCODE.Trim()).FirstOrDefault());
                                Refresh_Click();
                            }
                        }
                    }
                }
            getdata = null;
            lstresult = null;
        }

        #endregion
        #endregion

        #region Interface IBaseControl Members
        /// <summary>
        /// GetTitle method to Get the Title name for the Forms
        /// </summary>
        /// <returns>Title</returns>
        public string GetTitle()
        {
            // JV mode has its own title; every other mode shares the stamp duty title.
            return (OptType == "brBrokerageD2663") ? "JV Invoice No. Generation" : "State Wise Stamp Duty";
        }

        /// <summary>
        /// DefaultFocusableControl property to Get the Default Focuse control while starting the Forms
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                // Returns the exchange combo in every mode; JV mode moves focus to the state combo
                // separately through the dispatcher in the constructor.
                return cboExch;
            }
        }

        /// <summary>
        /// Dispose member used to Assign null the Unused procedure
        /// </summary>
        public void Dispose()
        {
            // Each client that exists is aborted first and then detached from the handlers this
            // control attached, so a late reply cannot reach a control whose parts are being set
            // to null.
            if (mUtilClient != null)
            {
                mUtilClient.Abort();
                mUtilClient.GetExchBooktypeCompleted -= new EventHandler<GetExchBooktypeCompletedEventArgs>(loObj_GetExchBooktypeCompleted);
            }
            
            if (mMasterClient != null)
            {
                mMasterClient.Abort();
                mMasterClient.SetStateWiseStampCompleted -= new EventHandler<SetStateWiseStampCompletedEventArgs>(mMasterClient_SetStateWiseStampCompleted);
                mMasterClient.getStateWiseStampCompleted -= new EventHandler<getStateWiseStampCompletedEventArgs>(mMasterClient_getStateWiseStampCompleted);
                mMasterClient.getStatelookupCompleted -= new EventHandler<getStatelookupCompletedEventArgs>(mMasterClient_getStatelookupCompleted);
                mMasterClient.InsertUpdateComDetCompleted -= new EventHandler<InsertUpdateComDetCompletedEventArgs>(mMasterClient_InsertUpdateComDetCompleted);
                mMasterClient.getcommodityDetCompleted -= new EventHandler<getcommodityDetCompletedEventArgs>(mMasterClient_getcommodityDetCompleted);
                mMasterClient = null;
            }

            if(mReport != null)
            {
                mReport.Abort();
                mReport.getGSTTaxPayableCompleted -= new EventHandler<getGSTTaxPayableCompletedEventArgs>(mReport_getGSTTaxPayableCompleted);
                mReport = null;
            }

            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }

            // The three search dialog handlers attached in ScripUDS are removed before the dialog
            // reference is dropped.
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox = null;

            objSFD = null;

            // Clearing Content and the named controls releases the visual tree that the fields
            // still point to.
            this.Content = null;
            _CurrActionControl = null;
            MainLayout = null;
            cboExch = null;
            ActControl = null;

            gcstLookup = null;
            gcStampstLookup = null;
            cboStampLookup = null;
            gcStampOn = null;
            cboStampOn = null;
            gcJobbing = null;
            gcDelivery = null;
            gcJobbingO = null;
            gcDeliveryO = null;
            gcMinAmt = null;
            gcMaxAmt = null;
            gcAgriJob = null;
            grConStateWiseStamp = null;
            vwStateWiseStamp = null;
            this.DataContext = null;
        }
        #endregion

        #region UDS
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            // Opens the account search used to pick a cash search code.
            ScripUDS();
        }

        /// <summary>
        /// The item list is cleared so the dialog opens empty; rows appear only after a filter
        /// button is chosen. The three handlers are attached on every opening.
        /// </summary>
        private void ScripUDS()
        {
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// The same parallel-string column pattern as gridColumnGenerator, with two columns: code
        /// at width 100 and name at width 250.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                string fieldCaption = "Company Code|Company Name";
                string fieldName = "COMPANYCODE|TELNOFEN";
                string visibleIndex = "Y|Y";
                string fieldWidth = "100|250";
                string fieldType = "C|C";
                string readOnly = "N|N";
                mBrowseBox.Generate(fieldCaption, fieldName, visibleIndex, fieldWidth, fieldType, readOnly, mSearchBox.GridControl, "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On a confirmed choice, copies the trimmed code of the selected row into txtCashCd, which
        /// Refresh_Click in brExtraCharg2614 mode requires. With no row selected, row is null, and
        /// the resulting exception is written to the error log.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    GetCashCompanySearch row = mSearchBox.GridControl.SelectedItem as GetCashCompanySearch;
                    txtCashCd.Text = row.COMPANYCODE.Trim();
                    mSearchBox.Hide();
                    // This assignment only changes the local parameter; the caller is not
                    // affected.
                    completedWork = false;
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            // Hides the dialog and detaches the filter and close handlers, so the next ScripUDS
            // call attaches them afresh.
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
        }

        /// <summary>
        /// Turns the clicked button's caption into a query fragment. "All" gives no filter; "0-9"
        /// matches codes whose first character's ASCII value is below 65 or above 90; any other
        /// caption gives a prefix match with single quotes doubled, so "M" becomes " and fibsacct
        /// like 'M%' ". "Refresh" and "Confirm" send nothing.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mMasterClient = ServiceFactory.CreateMasterClient();
            string param = string.Empty;
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            // The sender must be a ContentControl whose content has a text form; the caption is
            // the only input that picks the filter.
            string content = (sender as System.Windows.Controls.ContentControl).Content.ToString();
            if (content != "Refresh" && content != "Confirm")
            {
                if (content == "All")
                    param = string.Empty;
                else if (content == "0-9")
                    param = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                else
                    param = " and fibsacct like '" + content.Replace("'", "''") + "%' ";

                mMasterClient.SearchCashCompanyMasterCompleted += new EventHandler<SearchCashCompanyMasterCompletedEventArgs>(mMasterClient_SearchCashCompanyMasterCompleted);
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mMasterClient.SearchCashCompanyMasterAsync("", param, "Button");
                // The loading panel stays on until the search completion handler turns it off.
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
        }

        /// <summary>
        /// Rebuilds the columns and shows the results sorted by name, or clears the list and
        /// reports that nothing matched. The loading panel is turned off after the decode branch,
        /// so it also goes off when the call returned an error.
        /// </summary>
        private void mMasterClient_SearchCashCompanyMasterCompleted(object sender, SearchCashCompanyMasterCompletedEventArgs e)
        {
            try
            {
                List<ListContainer> lstresult = null;
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute(e.Result, out lstresult))
                    {
                        List<GetCashCompanySearch> loComp = DeCompressor.Execute<List<GetCashCompanySearch>>(lstresult[0].ListItem);
                        mSearchBox.Columns.Clear();
                        ScripColumnGenerator();
                        // This check assumes the decoded list is not null.
                        if (loComp.Count > 0)
                            mSearchBox.ItemsSource = loComp.OrderBy(f => f.TELNOFEN);
                        else
                        {
                            mSearchBox.ItemsSource = null;
                            MessageHelper.Show("No Data Found for Selection");
                        }
                    }
                mSearchBox.GridControl.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Space opens a closed combo popup or closes an open one; other keys and other kinds of
        /// control are ignored.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control control = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (control is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    DevExpress.Xpf.Editors.ComboBoxEdit cboControl = (DevExpress.Xpf.Editors.ComboBoxEdit)control;
                    if (cboControl.IsPopupOpen)
                        cboControl.ClosePopup();
                    else
                        cboControl.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Sets the GST applicable flag on every grid row to 1 when checked or 0 when unchecked,
        /// then rebinds so the grid shows the new values. With no grid source, nothing happens.
        /// </summary>
        private void ChkAppGST_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (grConStateWiseStamp.ItemsSource == null)
                return;

            List<Model.StateWiseStampSC> plstStampData = new List<Model.StateWiseStampSC>();
            if (Convert.ToBoolean(e.NewValue))
            {
                plstStampData = (grConStateWiseStamp.ItemsSource) as List<Model.StateWiseStampSC>;
                plstStampData.ForEach(x => x.ingstapplicable = 1);
                // Rebinding through null makes the grid re-read the changed rows, which are the
                // same objects Ok_Click will send.
                grConStateWiseStamp.ItemsSource = null;
                grConStateWiseStamp.ItemsSource = plstStampData;
                plstStampData = null;
            }
            else
            {
                plstStampData = (grConStateWiseStamp.ItemsSource) as List<Model.StateWiseStampSC>;
                plstStampData.ForEach(x => x.ingstapplicable = 0);
                grConStateWiseStamp.ItemsSource = null;
                grConStateWiseStamp.ItemsSource = plstStampData;
                plstStampData = null;
            }
        }
    }
}
#pragma warning restore CS1591
