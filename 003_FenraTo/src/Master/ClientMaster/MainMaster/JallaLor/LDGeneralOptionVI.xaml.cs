/*
 * Shows one client's general option settings in a DevExpress form: a single record of margin,
 * brokerage and trading flags, plus a segment grid and a product grid. The constructor reads the
 * user mode from the application. Mode "I" clears the editors and makes them editable with prompts
 * and input masks. Grid columns are built next, and the client's data is requested only when a
 * client code exists and the mode is blank. FillDetails attaches a completion handler before
 * starting the asynchronous service call; the handler unpacks a container list whose first entry
 * fills the editors and whose second and third entries feed the two grids. The constructor and
 * helper methods write caught exceptions to the error log instead of rethrowing them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;
using Model;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using System.Reflection;
using System.ServiceModel;
using DevExpress.Xpf.Core;
using AppControls;
using FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;
namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    public partial class LDGeneralOptionVI : BaseControl,IBaseControl
    {


        /// <summary>
        /// Shared application object, read in the constructor for the current user mode and client
        /// code.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Copied from app.Current_UserMode in the constructor. "I" turns the form into an empty
        /// editable entry form, and a blank value (null, empty or whitespace) allows client details
        /// to load. Any other value does neither, so the form keeps its XAML defaults.
        /// </summary>
        public string lc_Mode = string.Empty;

        public LDGeneralOptionVI()
        {

            try
            {
                AllowMultipleInstance = false;
                // Must run before the helpers below, since each of them reads or sets the named
                // editors and grids that this call creates.
                InitializeComponent();
                lc_Mode = app.Current_UserMode;
                // Only mode "I" goes through ReadOnlyFalse; in other modes the editors' read-only
                // state stays as declared in XAML.
                if (lc_Mode == "I")
                    ReadOnlyFalse();
                // Builds the grid columns before any data request is started, so the grids already
                // have columns that bind by field name when rows arrive.
                GridColumnGenerator();
                // Both conditions must hold to load: a non-blank client code and a blank mode. For
                // example, mode "I" with client code set skips loading and keeps the cleared entry
                // form.
                if (!string.IsNullOrWhiteSpace(app.ClientCode))
                    if (string.IsNullOrWhiteSpace(this.lc_Mode))
                        FillDetails(app.ClientCode);


            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns as soon as the request is sent; the editors and grids are filled later, when the
        /// service raises getGenOptVICompleted for this client code.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                MasterProxy.MasterServiceClient gencls;
                gencls = ServiceFactory.CreateMasterClient();
                // The handler is attached before the async call starts, so the completion cannot
                // be raised before anything listens. Each call creates a new client, so handlers
                // do not pile up on one instance.
                gencls.getGenOptVICompleted += (src, e) =>
                {
                    // Processing continues only when DeCompressor.ErrorHandle returns true for the
                    // call's error.
                    if (DeCompressor.ErrorHandle(e.Error, "", null,""))
                    {
                        List<ListContainer> loListResult;
                        // The decompressed result is read by position: entry 0 holds the option
                        // record, entry 1 the segment rows and entry 2 the product rows.
                        if (DeCompressor.Execute<List<ListContainer>>(e.Result, out loListResult, false, "", ""))
                        {
                            if (loListResult[0] != null)
                            {
                                List<GenOptionVISC> loList = DeCompressor.Execute<List<GenOptionVISC>>(loListResult[0].ListItem, "");
                                // Only the first record is used. When the list is empty, nothing
                                // on the form changes, and that includes both grids.
                                if (loList.Count > 0)
                                {
                                    txtCashMargin.Text = loList.FirstOrDefault().CCASHMARGINAC;

                                    // Flag mapping used for each check box below: only the exact
                                    // value "N" unchecks. Any other value checks the box, so "Y",
                                    // "" and null all give true.
                                    chkEnableBrokerage.IsChecked = loList.FirstOrDefault().CENABLEWRITERBROKERAGE == "N" ? false : true;
                                    chkFutureContact.IsChecked = loList.FirstOrDefault().CCONTRACTWISEBROKERAGE == "N" ? false : true;
                                    chkOptionContact.IsChecked = loList.FirstOrDefault().COPTIONCONTRACTBROKERAGE == "N" ? false : true;
                                    chkExAsDel.IsChecked = loList.FirstOrDefault().CEXASAPPLYDELBROKERAGE == "N" ? false : true;

                                    cboBuyTransaction.Text = loList.FirstOrDefault().CBUYTRADES;
                                    cboSalesTransaction.Text = loList.FirstOrDefault().CSALETRADES;

                                    // This flag is numeric rather than text: 0 unchecks and any
                                    // other number checks.
                                    chkTradingMember.IsChecked = loList.FirstOrDefault().NTRADINGMEMBER == 0 ? false : true;
                                    chkPostSpanMargin.IsChecked = loList.FirstOrDefault().CPOSTTOMARGINACCOUNT == "N" ? false : true;
                                    chkenableMarginRule.IsChecked = loList.FirstOrDefault().CENABLEEXCHMARGINRULES == "N" ? false : true;
                                    // Numeric values are shown through ToString, so their text
                                    // follows the current culture's default formatting.
                                    txtCashRatio.Text = loList.FirstOrDefault().NCASHPERCENTAGERATIO.ToString();
                                    txtVarPercentage.Text = loList.FirstOrDefault().NVARPERCENTAGE.ToString();
                                    chkSpanMargin.IsChecked = loList.FirstOrDefault().CCHARGEEXTRASPANMARGIN == "N" ? false : true;
                                    chkForwardBrokerage.IsChecked = loList.FirstOrDefault().CCHARGECARRYFORWARD == "N" ? false : true;
                                    chkMTMMargin.IsChecked = loList.FirstOrDefault().CCHARGEMTMMARGIN == "N" ? false : true;
                                    chkNetRate.IsChecked = loList.FirstOrDefault().CSTORENETRATEIN4DIGIT == "N" ? false : true;

                                    cboDematPayoutStatus.Text = loList.FirstOrDefault().CPAYOUTSTATUSQUO;
                                    // The numeric provider value is written as text into the combo
                                    // box. It only matches an item if that item's text equals the
                                    // number's string form.
                                    cboInternetSoftwearProvider.Text = loList.FirstOrDefault().NINTERNETSOFTWAREPROVIDER.ToString();
                                    txtClientMapinId.Text = loList.FirstOrDefault().CCLIENTMAPINID;
                                    chkLasClient.IsChecked = loList.FirstOrDefault().CLASCLIENT == "N" ? false : true;
                                    chkEconfirmation.IsChecked = loList.FirstOrDefault().CECONFIRMATION == "N" ? false : true;
                                    chkInternetTradingClient.IsChecked = loList.FirstOrDefault().CINTERNETTRADINGCLIENT == "N" ? false : true;

                                    // Both grids take GenOptionVISC rows, the same type as the
                                    // form record. The columns created in GridColumnGenerator pick
                                    // their values from these rows by field name.
                                    grdSegment.ItemsSource = DeCompressor.Execute<List<GenOptionVISC>>(loListResult[1].ListItem, "");
                                    grdProduct.ItemsSource = DeCompressor.Execute<List<GenOptionVISC>>(loListResult[2].ListItem, "");
                                }
                            }
                        }
                    }
                };
                    
                // Sends the request with the client code and a null user state; the handler above
                // runs when it completes.
                gencls.getGenOptVIAsync(tcClientCode, null);
            }
            catch (Exception ex)
            {
                // This only covers creating the client and starting the call. An exception thrown
                // inside the completion handler happens later and is not caught here.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Each grid is described by six pipe-delimited strings read in parallel: position n in
        /// every string belongs to column n. Each string must therefore have the same number of
        /// entries.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // One SearchBox instance is used only for its Generate method and serves both
                // grids.
                SearchBox helper = new SearchBox();
                string lcColumnHeader = string.Empty;
                string lcColumnWidth = string.Empty;
                string lcColumnAlignment = string.Empty;
                string lcColumnFieldName = string.Empty;
                string lcIsColumnEnable = string.Empty;
                string lcisDefaultVisible = string.Empty;
                // Worked example for position 2 of the segment grid: header "Exch", width 80,
                // alignment "C", field CEXCHANGE, enabled "Y", visible flag "N".
                lcColumnHeader = "#|Exch|Segment Activation|Flag|Agreement Date|Clousre Date|Reason for Activation";
                lcColumnWidth = "20|80|110|80|100|80|85";
                lcColumnAlignment = "C|C|C|K|D|D|C";
                lcColumnFieldName = "CLIENTCD|CEXCHANGE|CSEGMENTACTIVATED|SCFLAG|DAGREEMENTDATE|DCLOSUREDATE|";
                lcIsColumnEnable = "Y|Y|Y|Y|Y|Y|Y";
                lcisDefaultVisible = "N|N|N|N|N|N|N";
                helper.Generate(lcColumnHeader, lcColumnFieldName, lcIsColumnEnable, lcColumnWidth, lcColumnAlignment, lcisDefaultVisible, grdSegment, "", false, "", "");

                // The same variables are reused for the product grid, so every string is
                // reassigned in full. All six have six entries.
                lcColumnHeader = "#|Product Description|Flag|Status|Debit Amt|Credit Amt";
                lcColumnWidth = "20|160|80|80|120|120";
                lcColumnAlignment = "C|C|K|C|C|C";
                lcColumnFieldName = "PCLIENTCD|CPRODUCTDESCRIPTION|PCFLAG|CSTATUSQUO|NDEBIT|NCREDIT";
                lcIsColumnEnable = "Y|Y|Y|Y|Y|Y";
                lcisDefaultVisible = "N|N|N|N|N|N";
                helper.Generate(lcColumnHeader, lcColumnFieldName, lcIsColumnEnable, lcColumnWidth, lcColumnAlignment, lcisDefaultVisible, grdProduct, "", false, "", "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts from read-only and unlocks only in mode "I". In that mode ClearText runs first,
        /// and NullTextAdd then sets prompts and masks on the emptied editors. NullTextAdd runs in
        /// either mode, so prompts and masks always match the current mode. The resulting flag is
        /// then applied to each editor.
        /// </summary>
        private void ReadOnlyFalse()
        {
            try
            {
                bool lReadOnly = true;
                if (lc_Mode == "I")
                {
                    ClearText();
                    lReadOnly = false;
                }
                NullTextAdd();


                txtVarPercentage.IsReadOnly = lReadOnly;
                txtCashMargin.IsReadOnly = lReadOnly;
                chkEnableBrokerage.IsReadOnly = lReadOnly;
                chkFutureContact.IsReadOnly = lReadOnly;
                chkOptionContact.IsReadOnly = lReadOnly;
                chkExAsDel.IsReadOnly = lReadOnly;
                cboBuyTransaction.IsReadOnly = lReadOnly;
                cboSalesTransaction.IsReadOnly = lReadOnly;
                txtCashRatio.IsReadOnly = lReadOnly;
                chkTradingMember.IsReadOnly = lReadOnly;
                chkPostSpanMargin.IsReadOnly = lReadOnly;
                chkenableMarginRule.IsReadOnly = lReadOnly;
                chkSpanMargin.IsReadOnly = lReadOnly;
                chkForwardBrokerage.IsReadOnly = lReadOnly;
                chkMTMMargin.IsReadOnly = lReadOnly;
                chkNetRate.IsReadOnly = lReadOnly;
                cboDematPayoutStatus.IsReadOnly = lReadOnly;
                cboDematPayoutStatus.IsReadOnly = lReadOnly;
                cboInternetSoftwearProvider.IsReadOnly = lReadOnly;
                txtClientMapinId.IsReadOnly = lReadOnly;
                chkLasClient.IsReadOnly = lReadOnly;
                chkEconfirmation.IsReadOnly = lReadOnly;
                chkInternetTradingClient.IsReadOnly = lReadOnly;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Resets the record editors to a blank state. Text and combo editors get a single space
        /// rather than an empty string, and every check box is unchecked.
        /// </summary>
        private void ClearText()
        {
            try
            {
                txtCashMargin.Text = " ";
                chkEnableBrokerage.IsChecked = false;
                chkFutureContact.IsChecked = false;
                chkOptionContact.IsChecked = false;
                chkExAsDel.IsChecked = false;
                cboBuyTransaction.Text = " ";
                cboSalesTransaction.Text = " ";
                txtCashRatio.Text = " ";
                chkTradingMember.IsChecked = false;
                chkPostSpanMargin.IsChecked = false;
                chkenableMarginRule.IsChecked = false;
                txtVarPercentage.Text = " ";
                chkSpanMargin.IsChecked = false;
                chkForwardBrokerage.IsChecked = false;
                chkMTMMargin.IsChecked = false;
                chkNetRate.IsChecked = false;
                cboDematPayoutStatus.Text = " ";
                cboInternetSoftwearProvider.Text = " ";
                txtClientMapinId.Text = " ";
                chkLasClient.IsChecked = false;
                chkEconfirmation.IsChecked = false;
                chkInternetTradingClient.IsChecked = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// In mode "I" this adds prompt text, tooltips and input masks to the editors. In any other
        /// mode it removes the prompts and switches masks off, so loaded values appear exactly as
        /// stored.
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    txtCashMargin.NullText = "Cash Margin";
                    txtCashMargin.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Regular-expression mask: 1 to 10 characters, each an uppercase letter A–Z or
                    // a digit. For example, "AB12" is accepted, while lowercase "ab12" and
                    // 11-character input are refused.
                    txtCashMargin.Mask = "[A-Z0-9]{1,10}";
                    // AllowNullInput lets the user leave the field empty, which shows the prompt.
                    // MaskUseAsDisplayFormat makes the displayed value use the mask as well.
                    txtCashMargin.AllowNullInput = true;
                    txtCashMargin.MaskUseAsDisplayFormat = true;
                    txtCashMargin.SetToolTip("Cash Margin");



                    // These check box resets repeat what ClearText already did in mode "I", so the
                    // boxes stay unchecked even if this method is reached another way.
                    chkEnableBrokerage.IsChecked = false;
                    chkFutureContact.IsChecked = false;
                    chkOptionContact.IsChecked = false;
                    chkExAsDel.IsChecked = false;
                    cboBuyTransaction.NullText = "Buy Transaction";
                    cboBuyTransaction.SetToolTip("Buy Transaction");

                    cboSalesTransaction.NullText = "Sales Transaction";
                    cboSalesTransaction.SetToolTip("Sales Transaction");

                    txtCashRatio.NullText = "Cash Ratio";
                    txtCashRatio.MaskType = MaskType.Numeric;
                    // Numeric format with two sections separated by ';'. The first formats
                    // positive values with two decimals (5 becomes "5.00"); the second formats
                    // negatives, wrapping them in << and >>.
                    txtCashRatio.Mask = "#0.00;<<#0.00>>";
                    txtCashRatio.AllowNullInput = true;
                    txtCashRatio.MaskUseAsDisplayFormat = true;
                    txtCashRatio.SetToolTip("Cash Ratio");

                    chkTradingMember.IsChecked = false;
                    chkPostSpanMargin.IsChecked = false;
                    chkenableMarginRule.IsChecked = false;
                    txtVarPercentage.NullText = "Span Var Percentage";
                    txtVarPercentage.MaskType = MaskType.Numeric;
                    txtVarPercentage.Mask = "#0.00;<<#0.00>>";
                    txtVarPercentage.AllowNullInput = true;
                    txtVarPercentage.MaskUseAsDisplayFormat = true;
                    txtVarPercentage.SetToolTip("Span Var Percentage");
                    chkSpanMargin.IsChecked = false;
                    chkForwardBrokerage.IsChecked = false;
                    chkMTMMargin.IsChecked = false;
                    chkNetRate.IsChecked = false;
                    cboDematPayoutStatus.NullText = "Demat Payout Status";
                    cboDematPayoutStatus.SetToolTip("Demat Payout Status");
                    cboInternetSoftwearProvider.NullText = "Internet Software Provider";
                    cboInternetSoftwearProvider.SetToolTip("Internet Software Provider");

                    txtClientMapinId.NullText = "Client Mapin ID";
                    txtClientMapinId.MaskType = MaskType.RegEx;
                    // Same pattern as the cash margin mask, but limited to 9 uppercase letters or
                    // digits.
                    txtClientMapinId.Mask = "[A-Z0-9]{1,9}";
                    txtClientMapinId.AllowNullInput = true;
                    txtClientMapinId.MaskUseAsDisplayFormat = true;
                    txtClientMapinId.SetToolTip("Client Mapin ID");
                    chkLasClient.IsChecked = false;
                    chkEconfirmation.IsChecked = false;
                    chkInternetTradingClient.IsChecked = false;

                }
                else
                {
                    // Empty prompts, so a blank editor shows nothing in read-only view.
                    txtCashMargin.NullText = "";
                    chkEnableBrokerage.NullText = "";
                    chkFutureContact.NullText = "";
                    chkOptionContact.NullText = "";
                    chkExAsDel.NullText = "";
                    cboBuyTransaction.NullText = "";
                    cboSalesTransaction.NullText = "";
                    txtCashRatio.NullText = "";
                    chkTradingMember.NullText = "";
                    chkPostSpanMargin.NullText = "";
                    chkenableMarginRule.NullText = "";
                    txtVarPercentage.NullText = "";
                    chkSpanMargin.NullText = "";
                    chkForwardBrokerage.NullText = "";
                    chkMTMMargin.NullText = "";
                    chkNetRate.NullText = "";
                    cboDematPayoutStatus.NullText = "";
                    cboDematPayoutStatus.NullText = "";
                    cboInternetSoftwearProvider.NullText = "";
                    txtClientMapinId.NullText = "";
                    chkLasClient.NullText = "";
                    chkEconfirmation.NullText = "";
                    chkInternetTradingClient.NullText = "";
                    txtCashMargin.MaskShowPlaceHolders = false;
                    cboBuyTransaction.MaskShowPlaceHolders = false;
                    cboSalesTransaction.MaskShowPlaceHolders = false;
                    txtCashRatio.MaskShowPlaceHolders = false;
                    txtVarPercentage.MaskShowPlaceHolders = false;
                    cboDematPayoutStatus.MaskShowPlaceHolders = false;
                    cboDematPayoutStatus.MaskShowPlaceHolders = false;
                    cboInternetSoftwearProvider.MaskShowPlaceHolders = false;
                    txtClientMapinId.MaskShowPlaceHolders = false;

                    // MaskType.None lets the editors show the service's text without mask
                    // formatting or input restriction.
                    txtCashMargin.MaskType = MaskType.None;
                    cboBuyTransaction.MaskType = MaskType.None;
                    cboSalesTransaction.MaskType = MaskType.None;
                    txtCashRatio.MaskType = MaskType.None;
                    txtVarPercentage.MaskType = MaskType.None;
                    cboDematPayoutStatus.MaskType = MaskType.None;
                    cboDematPayoutStatus.MaskType = MaskType.None;
                    cboInternetSoftwearProvider.MaskType = MaskType.None;
                    txtClientMapinId.MaskType = MaskType.None;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region BaseControl Members


        /// <summary>
        /// Required by IBaseControl; always returns an empty title.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        /// <summary>
        /// Returns null, so the control names no editor to receive focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        /// <summary>
        /// The body is empty, so disposing this control does nothing itself.
        /// </summary>
        public void Dispose()
        { }
        #endregion

    }
}
