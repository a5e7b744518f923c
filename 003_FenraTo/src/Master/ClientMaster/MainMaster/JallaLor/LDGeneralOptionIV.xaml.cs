/*
 * Shows one client's general option settings on a DevExpress form. The form has a valid-up-to date
 * and four sub-broker blocks, each with a code, a name and jobbing, delivery, futures and options
 * rates that each carry a percent-or-RS choice. It also has risk, pay and NBFC payment fields and
 * a four-column grid of yearly rows. The constructor reads the user mode from the application
 * object. In mode "I" it prepares the controls for entry; it always builds the grid columns; and
 * when the mode is blank and a client code exists, it asks the master service for that client's
 * data. The reply arrives asynchronously as compressed containers: the first fills the form from
 * its first record and the second becomes the grid rows. The constructor, FillDetails and the
 * helpers catch exceptions and write them to the shared error log instead of letting them escape.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo.MasterProxy;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows.Controls;

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    public partial class LDGeneralOptionIV : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Application object, cast once to the program's own App type. The cast throws if the
        /// running application is of another type. Field initializers run before the constructor
        /// body, so that exception would leave construction before the constructor's try block is
        /// entered. The user mode and client code the constructor reads come from here.
        /// </summary>
        private FenraTo.App app =
            (FenraTo.App)System.Windows.Application.Current;

        /// <summary>
        /// User mode copied from the application at construction. "I" puts the form into entry
        /// setup, and an empty or whitespace value lets the constructor load saved data. Any other
        /// value does neither, leaving the controls as the XAML defines them. ReadOnlyFalse and
        /// NullTextAdd test it again, so it must be set before they run.
        /// </summary>
        public string lc_Mode = string.Empty;

        /// <summary>
        /// Order matters here: XAML controls exist only after InitializeComponent, so the mode
        /// checks and the helpers that touch controls must follow it. If any step throws, the
        /// remaining steps are skipped. The message is then logged under the reflected name of this
        /// constructor, which is ".ctor".
        /// </summary>
        public LDGeneralOptionIV()
        {
            try
            {
                // Marks this control as single-instance for the base control, and is set first,
                // before any XAML content is loaded.
                base.AllowMultipleInstance = false;
                InitializeComponent();
                // Read once; a later change to the application's mode does not reach this control
                // unless lc_Mode is reassigned.
                lc_Mode = app.Current_UserMode;
                if (lc_Mode == "I")
                {
                    // Entry mode: the fields are blanked, the entry fields unlocked and input
                    // masks added before the grid is set up.
                    ReadOnlyFalse();
                }
                // Grid columns are defined in every mode, so the grid shows its four columns even
                // when no data is loaded.
                GridColumnGenerator();
                // Loading needs both a client code and a blank mode. In entry mode ("I") the
                // cleared fields are kept and no service call is made.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    // Passes the application's client code; the form is filled later, when the
                    // service replies.
                    FillDetails(app.ClientCode);
                }
            }
            catch (Exception tcEx)
            {
                // Only the message, stack trace and method name are written. The control is still
                // returned to its creator, possibly with some of its setup not done.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tcEx.Message, tcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts an asynchronous fetch of one client's general option data and fills the form when
        /// the reply arrives; the method returns as soon as the request is sent. A fresh proxy is
        /// created on each call, so each call subscribes its own handler and repeated calls do not
        /// stack handlers on one proxy. The try block covers only proxy creation, subscription and
        /// sending. Exceptions thrown later inside the completion handler fall outside it.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                // Local proxy: no field of the class keeps a reference to it.
                MasterServiceClient loProxy = ServiceFactory.CreateMasterClient();
                // The handler is attached before the async call at the end of the method, so the
                // completion event for this request already has a subscriber when it is raised.
                loProxy.getGenOptIVCompleted += (src, e) =>
                {
                    List<ListContainer> _lstC = null;
                    // Both checks must pass. ErrorHandle is given the call's error, and Execute
                    // unpacks the compressed result into containers through its out parameter.
                    // Because of &&, unpacking runs only when the first check returns true. When
                    // either returns false, the form and grid are left untouched.
                    if (DeCompressor.ErrorHandle(e.Error) &&
                        DeCompressor.Execute(e.Result, out _lstC))
                    {
                        // Container 0 holds the form values and container 1, read at the end,
                        // holds the grid rows; a null first container skips both.
                        if (_lstC[0] != null)
                        {
                            // A second decompression turns container 0's payload into a list of
                            // records, of which only the first is read below.
                            List<GenOptionIVSC> LoGenOptIVSCResult
                                = DeCompressor.Execute<List<GenOptionIVSC>>(_lstC[0].ListItem);
                            // An empty record list leaves every field and the grid as they were.
                            if (LoGenOptIVSCResult.Count > 0)
                            {
                                // An empty date string skips parsing, so the date editor keeps
                                // whatever value it already held.
                                if (LoGenOptIVSCResult.FirstOrDefault().DVALIDUPTODATE != "")
                                {
                                    // Exact parse: the text must be a two-digit day, a two-digit
                                    // month and a four-digit year joined by slashes, in that
                                    // order. The en-GB culture supplies the slash as the date
                                    // separator. Text of any other shape throws FormatException
                                    // here in the handler, where the catch of FillDetails does not
                                    // reach.
                                    dtpValidUpToDt.EditValue = DateTime.ParseExact(
                                        LoGenOptIVSCResult.FirstOrDefault().DVALIDUPTODATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                // Sub-broker block 1. Each block sets a code, a name and four rate
                                // texts, and for each rate picks one button of a percent/RS radio
                                // pair. Radio names end in two digits: the block number, then the
                                // rate kind in the order jobbing 1, delivery 2, futures 3, options
                                // 4. So rbPercent23 is block 2's futures percent button.
                                txtSubBrokerCd.Text = LoGenOptIVSCResult.FirstOrDefault().CSUBCD1;
                                txtSubBrokerName.Text = LoGenOptIVSCResult.FirstOrDefault().CLIENTNAME1;
                                txtJobbing.Text = LoGenOptIVSCResult.FirstOrDefault().NJOBBINGRATE1;
                                // The type text is trimmed, then searched for a percent sign
                                // anywhere. "%" or " % " checks the percent button, while any
                                // other text, including an empty one, checks the RS button. Only
                                // the chosen button is set true here; the other button of the pair
                                // is not touched in code.
                                string _Jobbing = LoGenOptIVSCResult.FirstOrDefault().CJOBBINGTYPE1.Trim();
                                if (_Jobbing.Contains("%"))
                                {
                                    rbPercent11.IsChecked = true;
                                }
                                else
                                {
                                    rbRS11.IsChecked = true;
                                }
                                // Delivery rate for block 1, with the same percent test on its
                                // type text.
                                txtDelivery.Text = LoGenOptIVSCResult.FirstOrDefault().NDELIVERYRATE1;
                                string _Delivery = LoGenOptIVSCResult.FirstOrDefault().CDELIVERYTYPE1.Trim();
                                if (_Delivery.Contains("%"))
                                {
                                    rbPercent12.IsChecked = true;
                                }
                                else
                                {
                                    rbRS12.IsChecked = true;
                                }
                                // Futures rate for block 1; the radio pair ending in 13 follows
                                // its type.
                                txtFutures.Text = LoGenOptIVSCResult.FirstOrDefault().NFUTURESRATE1;
                                string _Futures = LoGenOptIVSCResult.FirstOrDefault().CFUTURESTYPE1.Trim();
                                if (_Futures.Contains("%"))
                                {
                                    rbPercent13.IsChecked = true;
                                }
                                else
                                {
                                    rbRS13.IsChecked = true;
                                }
                                // Options rate for block 1; the pair ending in 14 follows its
                                // type.
                                txtOptions.Text = LoGenOptIVSCResult.FirstOrDefault().NOPTIONSRATE1;
                                string _Options = LoGenOptIVSCResult.FirstOrDefault().COPTIONSTYPE1.Trim();
                                if (_Options.Contains("%"))
                                {
                                    rbPercent14.IsChecked = true;
                                }
                                else
                                {
                                    rbRS14.IsChecked = true;
                                }

                                //Sub Broker 2 Details

                                txtSubBrokerCd2.Text = LoGenOptIVSCResult.FirstOrDefault().CSUBCD2;
                                // Block 2 maps the fields ending in 2 onto the controls ending in
                                // 2 and the radio pairs 21 to 24, with the same percent rule as
                                // block 1.
                                txtSubBrokerName2.Text = LoGenOptIVSCResult.FirstOrDefault().CLIENTNAME2;
                                txtJobbing2.Text = LoGenOptIVSCResult.FirstOrDefault().NJOBBINGRATE2;
                                // Example of the rule: a jobbing type of "RS" contains no percent
                                // sign, so rbRS21 is checked.
                                string _Jobbing2 = LoGenOptIVSCResult.FirstOrDefault().CJOBBINGTYPE2.Trim();
                                if (_Jobbing2.Contains("%"))
                                {
                                    rbPercent21.IsChecked = true;
                                }
                                else
                                {
                                    rbRS21.IsChecked = true;
                                }
                                txtDelivery2.Text = LoGenOptIVSCResult.FirstOrDefault().NDELIVERYRATE2;
                                string _Delivery2 = LoGenOptIVSCResult.FirstOrDefault().CDELIVERYTYPE2.Trim();
                                if (_Delivery2.Contains("%"))
                                {
                                    rbPercent22.IsChecked = true;
                                }
                                else
                                {
                                    rbRS22.IsChecked = true;
                                }
                                txtFutures2.Text = LoGenOptIVSCResult.FirstOrDefault().NFUTURESRATE2;
                                string _Futures2 = LoGenOptIVSCResult.FirstOrDefault().CFUTURESTYPE2.Trim();
                                if (_Futures2.Contains("%"))
                                {
                                    rbPercent23.IsChecked = true;
                                }
                                else
                                {
                                    rbRS23.IsChecked = true;
                                }
                                txtOptions2.Text = LoGenOptIVSCResult.FirstOrDefault().NOPTIONSRATE2;
                                string _Options2 = LoGenOptIVSCResult.FirstOrDefault().COPTIONSTYPE2.Trim();
                                if (_Options2.Contains("%"))
                                {
                                    rbPercent24.IsChecked = true;
                                }
                                else
                                {
                                    rbRS24.IsChecked = true;
                                }

                                //Sub Broker 3 Details

                                txtSubBrokerCd3.Text = LoGenOptIVSCResult.FirstOrDefault().CSUBCD3;
                                // Block 3 uses fields ending in 3 and the radio pairs 31 to 34.
                                txtSubBrokerName3.Text = LoGenOptIVSCResult.FirstOrDefault().CLIENTNAME3;
                                txtJobbing3.Text = LoGenOptIVSCResult.FirstOrDefault().NJOBBINGRATE3;
                                string _Jobbing3 = LoGenOptIVSCResult.FirstOrDefault().CJOBBINGTYPE3.Trim();
                                if (_Jobbing3.Contains("%"))
                                {
                                    rbPercent31.IsChecked = true;
                                }
                                else
                                {
                                    rbRS31.IsChecked = true;
                                }
                                txtDelivery3.Text = LoGenOptIVSCResult.FirstOrDefault().NDELIVERYRATE3;
                                string _Delivery3 = LoGenOptIVSCResult.FirstOrDefault().CDELIVERYTYPE3.Trim();
                                if (_Delivery3.Contains("%"))
                                {
                                    rbPercent32.IsChecked = true;
                                }
                                else
                                {
                                    rbRS32.IsChecked = true;
                                }
                                txtFutures3.Text = LoGenOptIVSCResult.FirstOrDefault().NFUTURESRATE3;
                                string _Futures3 = LoGenOptIVSCResult.FirstOrDefault().CFUTURESTYPE3.Trim();
                                if (_Futures3.Contains("%"))
                                {
                                    rbPercent33.IsChecked = true;
                                }
                                else
                                {
                                    rbRS33.IsChecked = true;
                                }
                                txtOptions3.Text = LoGenOptIVSCResult.FirstOrDefault().NOPTIONSRATE3;
                                string _Options3 = LoGenOptIVSCResult.FirstOrDefault().COPTIONSTYPE3.Trim();
                                if (_Options3.Contains("%"))
                                {
                                    rbPercent34.IsChecked = true;
                                }
                                else
                                {
                                    rbRS34.IsChecked = true;
                                }

                                //Sub Broker 4 Details

                                txtSubBrokerCd4.Text = LoGenOptIVSCResult.FirstOrDefault().CSUBCD4;
                                // Block 4 uses fields ending in 4 and the radio pairs 41 to 44; it
                                // is the last sub-broker block the form shows.
                                txtSubBrokerName4.Text = LoGenOptIVSCResult.FirstOrDefault().CLIENTNAME4;
                                txtJobbing4.Text = LoGenOptIVSCResult.FirstOrDefault().NJOBBINGRATE4;
                                string _Jobbing4 = LoGenOptIVSCResult.FirstOrDefault().CJOBBINGTYPE4.Trim();
                                if (_Jobbing4.Contains("%"))
                                {
                                    rbPercent41.IsChecked = true;
                                }
                                else
                                {
                                    rbRS41.IsChecked = true;
                                }
                                txtDelivery4.Text = LoGenOptIVSCResult.FirstOrDefault().NDELIVERYRATE4;
                                string _Delivery4 = LoGenOptIVSCResult.FirstOrDefault().CDELIVERYTYPE4.Trim();
                                if (_Delivery4.Contains("%"))
                                {
                                    rbPercent42.IsChecked = true;
                                }
                                else
                                {
                                    rbRS42.IsChecked = true;
                                }
                                txtFutures4.Text = LoGenOptIVSCResult.FirstOrDefault().NFUTURESRATE4;
                                string _Futures4 = LoGenOptIVSCResult.FirstOrDefault().CFUTURESTYPE4.Trim();
                                if (_Futures4.Contains("%"))
                                {
                                    rbPercent43.IsChecked = true;
                                }
                                else
                                {
                                    rbRS43.IsChecked = true;
                                }
                                txtOptions4.Text = LoGenOptIVSCResult.FirstOrDefault().NOPTIONSRATE4;
                                string _Options4 = LoGenOptIVSCResult.FirstOrDefault().COPTIONSTYPE4.Trim();
                                if (_Options4.Contains("%"))
                                {
                                    rbPercent44.IsChecked = true;
                                }
                                else
                                {
                                    rbRS44.IsChecked = true;
                                }

                                //Other details

                                txtClientProfile.Text = LoGenOptIVSCResult.FirstOrDefault().NCLIENTRISKPROFILE;
                                // The pay category is set through the combo's Text rather than
                                // through a selected item.
                                cboClientPayCategory.Text = LoGenOptIVSCResult.FirstOrDefault().CCLIENTPAYCATEGORY;

                                // Numeric flags become check states: 0 gives unchecked, and any
                                // other value, such as 1 or 2, gives checked.
                                chkChargeBrokerage.IsChecked = (LoGenOptIVSCResult.FirstOrDefault().NCHARGEBROKERAGECESS ==
                                0 ? false : true);
                                // Same rule for the offline-activity flag: only 0 leaves it
                                // unchecked.
                                chkIgnorActivity.IsChecked = (LoGenOptIVSCResult.FirstOrDefault().NIGNOREOFFLINEACTIVITY == 0
                                ? false : true);

                                //Payment Details

                                txtPaymentRatio.Text = LoGenOptIVSCResult.FirstOrDefault().NNBFCPAYMENTRATIO;
                                // NBFC payment values are copied into the controls as text, with
                                // no numeric conversion.
                                cboFinancialPickup.Text = LoGenOptIVSCResult.FirstOrDefault().CNBFCFINANCIALPICKUP;
                                txtSanctionedLimit.Text = LoGenOptIVSCResult.FirstOrDefault().NTOTALSANCTIONEDLIMIT;
                                txtFundingPerScript.Text = LoGenOptIVSCResult.FirstOrDefault().NLIMITPENDINGPERSCRIP;

                                // Container 1 supplies the grid rows, decompressed as the same
                                // record type as the form data. The columns built by
                                // GridColumnGenerator bind to these rows by field name. This runs
                                // only when container 0 passed its checks and held at least one
                                // record.
                                grdGenOptIV.ItemsSource = DeCompressor.Execute<List<GenOptionIVSC>>(_lstC[1].ListItem);
                            }
                        }
                    }
                };
                // Sends the request with the given client code and returns at once; the handler
                // above runs when the reply comes back.
                loProxy.getGenOptIVAsync(tcClientCode);
            }
            catch (Exception tcEx)
            {
                // Catches only failures while creating the proxy, subscribing or sending the
                // request.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tcEx.Message, tcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Supporting_Method

        /// <summary>
        /// Defines the grid's four columns through SearchBox.Generate. Each setting is a
        /// pipe-separated list, and the nth entry of every list describes the nth column, so all
        /// six lists must keep the same count and order. For example, entry 3 gives the column
        /// headed "Net Worth", bound to NNETWORTH, 120 wide, with alignment code N2, visible Y and
        /// summary N.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Used only as the column builder for the grid handed to Generate.
                SearchBox searchBox = new SearchBox();

                string sHeader = string.Empty;
                string sWidth = string.Empty;
                string sAlignment = string.Empty;
                string sFieldName = string.Empty;
                string sSummary = string.Empty;
                string sVisible = string.Empty;

                sHeader = "Year|Income|Net Worth|Aml";
                sWidth = "80|80|120|80";
                // Alignment codes are passed through as they stand: C for Year and Aml, N2 for
                // Income and Net Worth.
                sAlignment = "C|N2|N2|C";
                // The grid binds these field names against the GenOptionIVSC rows that FillDetails
                // sets as its items, so a renamed member there needs the same change here.
                sFieldName = "CYEAR1|NINCOME|NNETWORTH|NAMLPROFILE";
                // All four columns are visible, and per the next list none carries a summary.
                sVisible = "Y|Y|Y|Y";
                sSummary = "N|N|N|N";

                searchBox.Generate(sHeader, sFieldName, sVisible, sWidth, sAlignment, sSummary, grdGenOptIV);
            }
            catch (Exception tcEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tcEx.Message, tcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets the lock state of the entry fields from the mode. In mode "I" it first clears all
        /// values and then unlocks; in any other mode it leaves values alone and locks. NullTextAdd
        /// runs in between, so placeholders and masks match the same mode before the lock flags are
        /// applied. The sub-broker names, the sixteen rate boxes and the radio buttons are not in
        /// this lock list.
        /// </summary>
        private void ReadOnlyFalse()
        {
            try
            {
                // Locked unless the mode is entry.
                bool loReadOnly = true;
                if (lc_Mode == "I")
                {
                    // Clearing comes before NullTextAdd so the placeholders set there show on
                    // empty fields.
                    ClearText();
                    loReadOnly = false;
                }
                // Applies masks and placeholders for the current mode; in mode "I" it sets the
                // check and radio defaults again with the same values ClearText uses.
                NullTextAdd();
                dtpValidUpToDt.IsReadOnly = loReadOnly;
                // Only the sub-broker codes are in this list; the name boxes next to them keep the
                // read-only state they already have.
                txtSubBrokerCd.IsReadOnly = loReadOnly;
                txtSubBrokerCd2.IsReadOnly = loReadOnly;
                txtSubBrokerCd3.IsReadOnly = loReadOnly;
                txtSubBrokerCd4.IsReadOnly = loReadOnly;
                txtClientProfile.IsReadOnly = loReadOnly;
                txtPaymentRatio.IsReadOnly = loReadOnly;
                txtSanctionedLimit.IsReadOnly = loReadOnly;
                txtFundingPerScript.IsReadOnly = loReadOnly;
                cboFinancialPickup.IsReadOnly = loReadOnly;
                cboClientPayCategory.IsReadOnly = loReadOnly;
                chkChargeBrokerage.IsReadOnly = loReadOnly;
                chkIgnorActivity.IsReadOnly = loReadOnly;
            }
            catch (Exception tcEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tcEx.Message, tcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Empties every text box and combo, blanks the date, unchecks both flags, and resets all
        /// sixteen percent/RS pairs to percent. Both buttons of each pair are set explicitly, so
        /// each pair ends with percent on and RS off.
        /// </summary>
        private void ClearText()
        {
            try
            {
                txtSubBrokerCd.Text = "";
                txtSubBrokerName.Text = "";
                txtJobbing.Text = "";
                txtDelivery.Text = "";
                txtFutures.Text = "";
                txtOptions.Text = "";

                txtSubBrokerCd2.Text = "";
                txtSubBrokerName2.Text = "";
                txtJobbing2.Text = "";
                txtDelivery2.Text = "";
                txtFutures2.Text = "";
                txtOptions2.Text = "";

                txtSubBrokerCd3.Text = "";
                txtSubBrokerName3.Text = "";
                txtJobbing3.Text = "";
                txtDelivery3.Text = "";
                txtFutures3.Text = "";
                txtOptions3.Text = "";

                txtSubBrokerCd4.Text = "";
                txtSubBrokerName4.Text = "";
                txtJobbing4.Text = "";
                txtDelivery4.Text = "";
                txtFutures4.Text = "";
                txtOptions4.Text = "";

                txtClientProfile.Text = "";
                txtPaymentRatio.Text = "";
                txtSanctionedLimit.Text = "";
                txtFundingPerScript.Text = "";
                cboFinancialPickup.Text = "";
                cboClientPayCategory.Text = "";

                // The date editor is cleared through its Text, not its EditValue.
                dtpValidUpToDt.Text = "";

                chkChargeBrokerage.IsChecked = false;
                chkIgnorActivity.IsChecked = false;

                rbPercent11.IsChecked = true; rbPercent12.IsChecked = true;
                rbPercent13.IsChecked = true; rbPercent14.IsChecked = true;
                rbPercent21.IsChecked = true; rbPercent22.IsChecked = true;
                rbPercent23.IsChecked = true; rbPercent24.IsChecked = true;
                rbPercent31.IsChecked = true; rbPercent32.IsChecked = true;
                rbPercent33.IsChecked = true; rbPercent34.IsChecked = true;
                rbPercent41.IsChecked = true; rbPercent42.IsChecked = true;
                rbPercent43.IsChecked = true; rbPercent44.IsChecked = true;

                rbRS11.IsChecked = false; rbRS12.IsChecked = false;
                rbRS13.IsChecked = false; rbRS14.IsChecked = false;
                rbRS21.IsChecked = false; rbRS22.IsChecked = false;
                rbRS23.IsChecked = false; rbRS24.IsChecked = false;
                rbRS31.IsChecked = false; rbRS32.IsChecked = false;
                rbRS33.IsChecked = false; rbRS34.IsChecked = false;
                rbRS41.IsChecked = false; rbRS42.IsChecked = false;
                rbRS43.IsChecked = false; rbRS44.IsChecked = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Configures input help according to the mode. In mode "I" each text box gets a
        /// placeholder, a tooltip and a regular-expression mask that allows empty input and also
        /// formats the display, and the radio pairs go back to percent. In any other mode
        /// placeholders are blanked, all radio buttons are disabled, and masks and their
        /// placeholders are switched off so loaded values display unchanged.
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    txtSubBrokerCd.NullText = "Sub Broker Code";
                    txtSubBrokerCd.MaskType = MaskType.RegEx;
                    // Sub-broker code: one to ten characters, each an uppercase letter or a digit;
                    // for example "AB12" fits.
                    txtSubBrokerCd.Mask = "[A-Z0-9]{1,10}";
                    txtSubBrokerCd.AllowNullInput = true;
                    txtSubBrokerCd.MaskUseAsDisplayFormat = true;
                    // The tooltip asks the user to type one letter and press F2 for a list of
                    // sub-broker codes.
                    txtSubBrokerCd.SetToolTip("Enter Single Alphabet & Press F2 for List of Sub Broker Code");

                    txtSubBrokerName.NullText = "Sub Broker Name";
                    txtSubBrokerName.MaskType = MaskType.RegEx;
                    // Name: one to thirty characters, each an uppercase letter, a digit or a
                    // space.
                    txtSubBrokerName.Mask = "[A-Z 0-9]{1,30}";
                    txtSubBrokerName.AllowNullInput = true;
                    txtSubBrokerName.MaskUseAsDisplayFormat = true;
                    txtSubBrokerName.SetToolTip("Sub Broker Name");

                    txtJobbing.NullText = "Jobbing Amt.";
                    txtJobbing.MaskType = MaskType.RegEx;
                    // Rate mask with three alternatives: a single 0 or 1, any two digits from 00
                    // to 99, or exactly 100. So "45" matches the second branch and "100" the
                    // third, while three-digit values other than 100 match none. Every rate box
                    // and the payment ratio use this same mask.
                    txtJobbing.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    // Empty input is allowed; the NullText placeholder is what an empty box shows.
                    txtJobbing.AllowNullInput = true;
                    txtJobbing.MaskUseAsDisplayFormat = true;
                    txtJobbing.SetToolTip("Jobbing Amount");

                    txtDelivery.NullText = "Delivery Amt.";
                    txtDelivery.MaskType = MaskType.RegEx;
                    txtDelivery.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtDelivery.AllowNullInput = true;
                    txtDelivery.MaskUseAsDisplayFormat = true;
                    txtDelivery.SetToolTip("Delivery Amount");

                    txtFutures.NullText = "Future Amt.";
                    txtFutures.MaskType = MaskType.RegEx;
                    txtFutures.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtFutures.AllowNullInput = true;
                    txtFutures.MaskUseAsDisplayFormat = true;
                    txtFutures.SetToolTip("Futures Amount");

                    txtOptions.NullText = "Options Amt.";
                    txtOptions.MaskType = MaskType.RegEx;
                    txtOptions.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtOptions.AllowNullInput = true;
                    txtOptions.MaskUseAsDisplayFormat = true;
                    txtOptions.SetToolTip("Options Amount");

                    // Blocks 2 to 4 repeat block 1's masks, placeholders and tooltips exactly, so
                    // a change to one block's rules has to be made in all four.
                    txtSubBrokerCd2.NullText = "Sub Broker Code";
                    txtSubBrokerCd2.MaskType = MaskType.RegEx;
                    txtSubBrokerCd2.Mask = "[A-Z0-9]{1,10}";
                    txtSubBrokerCd2.AllowNullInput = true;
                    txtSubBrokerCd2.MaskUseAsDisplayFormat = true;
                    txtSubBrokerCd2.SetToolTip("Enter Single Alphabet & Press F2 for List of Sub Broker Code");

                    txtSubBrokerName2.NullText = "Sub Broker Name";
                    txtSubBrokerName2.MaskType = MaskType.RegEx;
                    txtSubBrokerName2.Mask = "[A-Z 0-9]{1,30}";
                    txtSubBrokerName2.AllowNullInput = true;
                    txtSubBrokerName2.MaskUseAsDisplayFormat = true;
                    txtSubBrokerName2.SetToolTip("Sub Broker Name");

                    txtJobbing2.NullText = "Jobbing Amt.";
                    txtJobbing2.MaskType = MaskType.RegEx;
                    txtJobbing2.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtJobbing2.AllowNullInput = true;
                    txtJobbing2.MaskUseAsDisplayFormat = true;
                    txtJobbing2.SetToolTip("Jobbing Amount");

                    txtDelivery2.NullText = "Delivery Amt.";
                    txtDelivery2.MaskType = MaskType.RegEx;
                    txtDelivery2.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtDelivery2.AllowNullInput = true;
                    txtDelivery2.MaskUseAsDisplayFormat = true;
                    txtDelivery2.SetToolTip("Delivery Amount");

                    txtFutures2.NullText = "Future Amt.";
                    txtFutures2.MaskType = MaskType.RegEx;
                    txtFutures2.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtFutures2.AllowNullInput = true;
                    txtFutures2.MaskUseAsDisplayFormat = true;
                    txtFutures2.SetToolTip("Futures Amount");

                    txtOptions2.NullText = "Options Amt.";
                    txtOptions2.MaskType = MaskType.RegEx;
                    txtOptions2.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtOptions2.AllowNullInput = true;
                    txtOptions2.MaskUseAsDisplayFormat = true;
                    txtOptions2.SetToolTip("Options Amount");

                    txtSubBrokerCd3.NullText = "Sub Broker Code";
                    txtSubBrokerCd3.MaskType = MaskType.RegEx;
                    txtSubBrokerCd3.Mask = "[A-Z0-9]{1,10}";
                    txtSubBrokerCd3.AllowNullInput = true;
                    txtSubBrokerCd3.MaskUseAsDisplayFormat = true;
                    txtSubBrokerCd3.SetToolTip("Enter Single Alphabet & Press F2 for List of Sub Broker Code");

                    txtSubBrokerName3.NullText = "Sub Broker Name";
                    txtSubBrokerName3.MaskType = MaskType.RegEx;
                    txtSubBrokerName3.Mask = "[A-Z 0-9]{1,30}";
                    txtSubBrokerName3.AllowNullInput = true;
                    txtSubBrokerName3.MaskUseAsDisplayFormat = true;
                    txtSubBrokerName3.SetToolTip("Sub Broker Name");

                    txtJobbing3.NullText = "Jobbing Amt.";
                    txtJobbing3.MaskType = MaskType.RegEx;
                    txtJobbing3.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtJobbing3.AllowNullInput = true;
                    txtJobbing3.MaskUseAsDisplayFormat = true;
                    txtJobbing3.SetToolTip("Jobbing Amount");

                    txtDelivery3.NullText = "Delivery Amt.";
                    txtDelivery3.MaskType = MaskType.RegEx;
                    txtDelivery3.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtDelivery3.AllowNullInput = true;
                    txtDelivery3.MaskUseAsDisplayFormat = true;
                    txtDelivery3.SetToolTip("Delivery Amount");

                    txtFutures3.NullText = "Future Amt.";
                    txtFutures3.MaskType = MaskType.RegEx;
                    txtFutures3.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtFutures3.AllowNullInput = true;
                    txtFutures3.MaskUseAsDisplayFormat = true;
                    txtFutures3.SetToolTip("Futures Amount");

                    txtOptions3.NullText = "Options Amt.";
                    txtOptions3.MaskType = MaskType.RegEx;
                    txtOptions3.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtOptions3.AllowNullInput = true;
                    txtOptions3.MaskUseAsDisplayFormat = true;
                    txtOptions3.SetToolTip("Options Amount");

                    txtSubBrokerCd4.NullText = "Sub Broker Code";
                    txtSubBrokerCd4.MaskType = MaskType.RegEx;
                    txtSubBrokerCd4.Mask = "[A-Z0-9]{1,10}";
                    txtSubBrokerCd4.AllowNullInput = true;
                    txtSubBrokerCd4.MaskUseAsDisplayFormat = true;
                    txtSubBrokerCd4.SetToolTip("Enter Single Alphabet & Press F2 for List of Sub Broker Code");

                    txtSubBrokerName4.NullText = "Sub Broker Name";
                    txtSubBrokerName4.MaskType = MaskType.RegEx;
                    txtSubBrokerName4.Mask = "[A-Z 0-9]{1,30}";
                    txtSubBrokerName4.AllowNullInput = true;
                    txtSubBrokerName4.MaskUseAsDisplayFormat = true;
                    txtSubBrokerName4.SetToolTip("Sub Broker Name");

                    txtJobbing4.NullText = "Jobbing Amt.";
                    txtJobbing4.MaskType = MaskType.RegEx;
                    txtJobbing4.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtJobbing4.AllowNullInput = true;
                    txtJobbing4.MaskUseAsDisplayFormat = true;
                    txtJobbing4.SetToolTip("Jobbing Amount");

                    txtDelivery4.NullText = "Delivery Amt.";
                    txtDelivery4.MaskType = MaskType.RegEx;
                    txtDelivery4.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtDelivery4.AllowNullInput = true;
                    txtDelivery4.MaskUseAsDisplayFormat = true;
                    txtDelivery4.SetToolTip("Delivery Amount");

                    txtFutures4.NullText = "Future Amt.";
                    txtFutures4.MaskType = MaskType.RegEx;
                    txtFutures4.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtFutures4.AllowNullInput = true;
                    txtFutures4.MaskUseAsDisplayFormat = true;
                    txtFutures4.SetToolTip("Futures Amount");

                    txtOptions4.NullText = "Options Amt.";
                    txtOptions4.MaskType = MaskType.RegEx;
                    txtOptions4.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtOptions4.AllowNullInput = true;
                    txtOptions4.MaskUseAsDisplayFormat = true;
                    txtOptions4.SetToolTip("Options Amount");

                    txtClientProfile.NullText = "Client Risk Profile";
                    txtClientProfile.MaskType = MaskType.RegEx;
                    // Risk profile: one to three digits, so at most 999.
                    txtClientProfile.Mask = "[0-9]{1,3}";
                    txtClientProfile.AllowNullInput = true;
                    txtClientProfile.MaskUseAsDisplayFormat = true;
                    txtClientProfile.SetToolTip("Client Risk Profile");

                    txtPaymentRatio.NullText = "NBFC Pay. Ratio";
                    txtPaymentRatio.MaskType = MaskType.RegEx;
                    // Payment ratio uses the same 0-to-100 rate mask as the sub-broker rates.
                    txtPaymentRatio.Mask = @"([0-1])|([0-9][0-9])|(1[0][0])";
                    txtPaymentRatio.AllowNullInput = true;
                    txtPaymentRatio.MaskUseAsDisplayFormat = true;
                    txtPaymentRatio.SetToolTip("NBFC Pay. Ratio.");

                    txtSanctionedLimit.NullText = "Limit Sanctioned";
                    txtSanctionedLimit.MaskType = MaskType.RegEx;
                    // Sanctioned limit: one to five digits, so at most 99999.
                    txtSanctionedLimit.Mask = "[0-9]{1,5}";
                    txtSanctionedLimit.AllowNullInput = true;
                    txtSanctionedLimit.MaskUseAsDisplayFormat = true;
                    txtSanctionedLimit.SetToolTip("Limit Sanctioned");

                    txtFundingPerScript.NullText = "Limit Per Script";
                    txtFundingPerScript.MaskType = MaskType.RegEx;
                    // Per-scrip limit: one to twelve digits.
                    txtFundingPerScript.Mask = "[0-9]{1,12}";
                    txtFundingPerScript.AllowNullInput = true;
                    txtFundingPerScript.MaskUseAsDisplayFormat = true;
                    txtFundingPerScript.SetToolTip("Limit Per Script");

                    // The two combos get only a placeholder and tooltip, and the date only a
                    // placeholder; no mask is set on them in this branch.
                    cboFinancialPickup.NullText = "NBFC Pick Up";
                    cboFinancialPickup.SetToolTip("NBFC Pick UP ");

                    cboClientPayCategory.NullText = "Client Pay Category";
                    cboClientPayCategory.SetToolTip("Client Pay Category");

                    dtpValidUpToDt.NullText = "Vaild Date";

                    // Check and radio defaults match ClearText: both flags off and every pair on
                    // percent.
                    chkChargeBrokerage.IsChecked = false;
                    chkIgnorActivity.IsChecked = false;

                    rbPercent11.IsChecked = true; rbPercent12.IsChecked = true;
                    rbPercent13.IsChecked = true; rbPercent14.IsChecked = true;
                    rbPercent21.IsChecked = true; rbPercent22.IsChecked = true;
                    rbPercent23.IsChecked = true; rbPercent24.IsChecked = true;
                    rbPercent31.IsChecked = true; rbPercent32.IsChecked = true;
                    rbPercent33.IsChecked = true; rbPercent34.IsChecked = true;
                    rbPercent41.IsChecked = true; rbPercent42.IsChecked = true;
                    rbPercent43.IsChecked = true; rbPercent44.IsChecked = true;

                    rbRS11.IsChecked = false; rbRS12.IsChecked = false;
                    rbRS13.IsChecked = false; rbRS14.IsChecked = false;
                    rbRS21.IsChecked = false; rbRS22.IsChecked = false;
                    rbRS23.IsChecked = false; rbRS24.IsChecked = false;
                    rbRS31.IsChecked = false; rbRS32.IsChecked = false;
                    rbRS33.IsChecked = false; rbRS34.IsChecked = false;
                    rbRS41.IsChecked = false; rbRS42.IsChecked = false;
                    rbRS43.IsChecked = false; rbRS44.IsChecked = false;
                }
                else
                {
                    // Display branch for any mode other than "I": placeholders are emptied so
                    // blank values show nothing.
                    dtpValidUpToDt.NullText = "";

                    txtSubBrokerCd.NullText = "";
                    txtSubBrokerName.NullText = "";

                    txtSubBrokerCd2.NullText = "";
                    txtSubBrokerName2.NullText = "";

                    txtSubBrokerCd3.NullText = "";
                    txtSubBrokerName3.NullText = "";

                    txtSubBrokerCd4.NullText = "";
                    txtSubBrokerName4.NullText = "";

                    txtClientProfile.NullText = "";
                    txtPaymentRatio.NullText = "";
                    txtSanctionedLimit.NullText = "";
                    txtFundingPerScript.NullText = "";
                    cboFinancialPickup.NullText = "";
                    cboClientPayCategory.NullText = "";
                    chkChargeBrokerage.NullText = "";
                    chkIgnorActivity.NullText = "";

                    txtJobbing.NullText = "";
                    txtDelivery.NullText = "";
                    txtFutures.NullText = "";
                    txtOptions.NullText = "";
                    txtJobbing2.NullText = "";
                    txtDelivery2.NullText = "";
                    txtFutures2.NullText = "";
                    txtOptions2.NullText = "";
                    txtJobbing3.NullText = "";
                    txtDelivery3.NullText = "";
                    txtFutures3.NullText = "";
                    txtOptions3.NullText = "";
                    txtJobbing4.NullText = "";
                    txtDelivery4.NullText = "";
                    txtFutures4.NullText = "";
                    txtOptions4.NullText = "";

                    // All 32 radio buttons are disabled, so the percent/RS choice filled in by
                    // FillDetails can be seen but not changed.
                    rbPercent11.IsEnabled = false; rbPercent12.IsEnabled = false;
                    rbPercent13.IsEnabled = false; rbPercent14.IsEnabled = false;
                    rbRS11.IsEnabled = false; rbRS12.IsEnabled = false;
                    rbRS13.IsEnabled = false; rbRS14.IsEnabled = false;
                    rbPercent21.IsEnabled = false; rbPercent22.IsEnabled = false;
                    rbPercent23.IsEnabled = false; rbPercent24.IsEnabled = false;
                    rbRS21.IsEnabled = false; rbRS22.IsEnabled = false;
                    rbRS23.IsEnabled = false; rbRS24.IsEnabled = false;
                    rbPercent31.IsEnabled = false; rbPercent32.IsEnabled = false;
                    rbPercent33.IsEnabled = false; rbPercent34.IsEnabled = false;
                    rbRS31.IsEnabled = false; rbRS32.IsEnabled = false;
                    rbRS33.IsEnabled = false; rbRS34.IsEnabled = false;
                    rbPercent41.IsEnabled = false; rbPercent42.IsEnabled = false;
                    rbPercent43.IsEnabled = false; rbPercent44.IsEnabled = false;
                    rbRS41.IsEnabled = false; rbRS42.IsEnabled = false;
                    rbRS43.IsEnabled = false; rbRS44.IsEnabled = false;

                    // Mask placeholders are hidden first, then the masks are removed, so values
                    // appear as loaded without mask characters.
                    dtpValidUpToDt.MaskShowPlaceHolders = false;

                    txtSubBrokerCd.MaskShowPlaceHolders = false;

                    txtSubBrokerCd2.MaskShowPlaceHolders = false;

                    txtSubBrokerCd3.MaskShowPlaceHolders = false;

                    txtSubBrokerCd4.MaskShowPlaceHolders = false;

                    txtClientProfile.MaskShowPlaceHolders = false;
                    txtPaymentRatio.MaskShowPlaceHolders = false;
                    txtSanctionedLimit.MaskShowPlaceHolders = false;
                    txtFundingPerScript.MaskShowPlaceHolders = false;
                    cboFinancialPickup.MaskShowPlaceHolders = false;
                    cboClientPayCategory.MaskShowPlaceHolders = false;

                    txtJobbing.MaskShowPlaceHolders = false;
                    txtDelivery.MaskShowPlaceHolders = false;
                    txtFutures.MaskShowPlaceHolders = false;
                    txtOptions.MaskShowPlaceHolders = false;
                    txtJobbing2.MaskShowPlaceHolders = false;
                    txtDelivery2.MaskShowPlaceHolders = false;
                    txtFutures2.MaskShowPlaceHolders = false;
                    txtOptions2.MaskShowPlaceHolders = false;
                    txtJobbing3.MaskShowPlaceHolders = false;
                    txtDelivery3.MaskShowPlaceHolders = false;
                    txtFutures3.MaskShowPlaceHolders = false;
                    txtOptions3.MaskShowPlaceHolders = false;
                    txtJobbing4.MaskShowPlaceHolders = false;
                    txtDelivery4.MaskShowPlaceHolders = false;
                    txtFutures4.MaskShowPlaceHolders = false;
                    txtOptions4.MaskShowPlaceHolders = false;

                    // MaskType None removes the masks set by the entry branch; the date editor
                    // loses its mask as well.
                    dtpValidUpToDt.MaskType = MaskType.None;

                    txtSubBrokerCd.MaskType = MaskType.None;
                    txtSubBrokerCd2.MaskType = MaskType.None;
                    txtSubBrokerCd3.MaskType = MaskType.None;
                    txtSubBrokerCd4.MaskType = MaskType.None;
                    txtClientProfile.MaskType = MaskType.None;
                    txtPaymentRatio.MaskType = MaskType.None;
                    txtSanctionedLimit.MaskType = MaskType.None;
                    txtFundingPerScript.MaskType = MaskType.None;
                    cboFinancialPickup.MaskType = MaskType.None;
                    cboClientPayCategory.MaskType = MaskType.None;

                    txtJobbing.MaskType = MaskType.None;
                    txtDelivery.MaskType = MaskType.None;
                    txtFutures.MaskType = MaskType.None;
                    txtOptions.MaskType = MaskType.None;

                    txtJobbing2.MaskType = MaskType.None;
                    txtDelivery2.MaskType = MaskType.None;
                    txtFutures2.MaskType = MaskType.None;
                    txtOptions2.MaskType = MaskType.None;

                    txtJobbing3.MaskType = MaskType.None;
                    txtDelivery3.MaskType = MaskType.None;
                    txtFutures3.MaskType = MaskType.None;
                    txtOptions3.MaskType = MaskType.None;

                    txtJobbing4.MaskType = MaskType.None;
                    txtDelivery4.MaskType = MaskType.None;
                    txtFutures4.MaskType = MaskType.None;
                    txtOptions4.MaskType = MaskType.None;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Supporting_Method

        #region IBaseControl Implementation

        /// <summary>
        /// Returns an empty title to meet the IBaseControl contract.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        /// <summary>
        /// No control is named for initial focus; the getter returns null.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Nothing is released here: the service proxy in FillDetails is a local, and no field of
        /// this class is disposed.
        /// </summary>
        public void Dispose()
        {
        }

        #endregion IBaseControl Implementation
    }
}
