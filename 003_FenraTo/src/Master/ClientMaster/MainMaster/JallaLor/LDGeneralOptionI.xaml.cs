/*
 * Shows and edits one client's general options: yes/no flags as check boxes, numeric limits and
 * margins in masked editors, and a grid of per-exchange settings. The constructor reads the
 * application's user mode into lc_Mode, and that one value decides everything else. In mode "I" it
 * clears the form and unlocks it with input masks. With a blank mode and a known client code,
 * FillDetails asks the master service for that client's data and fills the controls when the
 * asynchronous reply arrives. Grid columns are built in both cases. Every method catches its own
 * exceptions and writes them to the error log instead of rethrowing, so a failure leaves the
 * control partly set up rather than stopping its creation.
 */
namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    using FenraTo.MasterProxy;
    using AppControls;
    using FenraTo.LDErrorWriter;
    using Model;
    #region System
    using System;
    using System.Collections.Generic;
    using System.Linq;
    #endregion System
    #region DevExpress
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Grid;
    #endregion DevExpress

    public partial class LDGeneralOptionI : BaseControl, IBaseControl
    {
        /// <summary>
        /// A field initializer runs before the constructor body, so an exception from this cast
        /// happens outside the constructor's try block and is not written to the error log.
        /// </summary>
        private FenraTo.App app = (FenraTo.App)System.Windows.Application.Current;
        /// <summary>
        /// Copied once from the application's user mode in the constructor, so later mode changes
        /// do not affect this instance. "I" selects empty, editable entry; a blank value together
        /// with a client code selects loading existing data.
        /// </summary>
        public string lc_Mode = string.Empty;

        public LDGeneralOptionI()
        {
            try
            {
                this.AllowMultipleInstance = false;
                InitializeComponent();
                lc_Mode = app.Current_UserMode;
                // Only mode "I" reaches ReadOnlyFalse from here; in any other mode the editors
                // keep the read-only and mask settings declared in the XAML.
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }
                // Columns are defined before any data request is started, so the grid already has
                // its field bindings when FillDetails later assigns its ItemsSource.
                GridColumnGenerator();
                // Both conditions must hold. For example, mode "I" with client code "C1" sends no
                // request and leaves the form empty for entry, while mode "" with client code "C1"
                // loads C1's options.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);
                }
            }
            catch (Exception ex)
            {
                // For a constructor, GetCurrentMethod().Name yields ".ctor", so log entries from
                // here carry that name rather than the class name.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns as soon as the request is sent; the controls change later, when the completed
        /// event fires. The try block only covers creating the client and starting the call, so an
        /// exception thrown inside the handler is not caught or logged here. Each call creates a
        /// new service client and a new handler.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                MasterServiceClient toClient = ServiceFactory.CreateMasterClient();

                // The handler is attached before getGenOptIAsync is called so that the completion
                // cannot be raised before anyone is listening.
                toClient.getGenOptICompleted += (src, e) => 
                {
                    List<ListContainer> loLsts;
                    // Continues only when ErrorHandle accepts the reply's error state and Execute
                    // succeeds in unpacking the result into a list of containers. Otherwise the
                    // form is left as it was, with no message shown here.
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out loLsts, false, "", ""))
                    {
                        // The first container holds the client's option record and the second
                        // holds the grid rows; both are decompressed into lists of GenOptionISC.
                        if (loLsts[0] != null)
                        {
                            var loGendet = DeCompressor.Execute<List<GenOptionISC>>(loLsts[0].ListItem, "");
                            
                            // An empty option list leaves both the editors and the grid unchanged.
                            // Every field below is read from the first record only.
                            if (loGendet.Count > 0)
                            {
                                // Only the exact string "N" clears a box. Any other value ticks
                                // it, including "Y", a lowercase "n", an empty string or null: for
                                // example CPARENTBROKER = "Y" or null both give a ticked
                                // chkParBrok.
                                chkParBrok.IsChecked = loGendet.FirstOrDefault().CPARENTBROKER == "N" ? false : true;
                                chkBrokRoundOff.IsChecked = loGendet.FirstOrDefault().CROUNDOFFBROK == "N" ? false : true;
                                // Numeric fields are shown with ToString, so their text follows
                                // the current culture's number formatting.
                                CbRoundOff.Text = loGendet.FirstOrDefault().NROUNDOFFAMOUNT.ToString();
                                chkMailListIncl.IsChecked = loGendet.FirstOrDefault().CMAILINGLISTINCLUSION == "N" ? false : true;
                                chkOwnTradAc.IsChecked = loGendet.FirstOrDefault().COWNTRADINGAC == "N" ? false : true;
                                chkInstClient.IsChecked = loGendet.FirstOrDefault().CINSTITUTIONCLIENT == "N" ? false : true;
                                chkFIIClient.IsChecked = loGendet.FirstOrDefault().CFIICLIENT == "N" ? false : true;
                                chkWareHosuingCl.IsChecked = loGendet.FirstOrDefault().CWAREHOUSINGCLIENT == "N" ? false : true;
                                chkPrintBill.IsChecked = loGendet.FirstOrDefault().CPRINTBILL == "N" ? false : true;
                                chkScripBill.IsChecked = loGendet.FirstOrDefault().CSCRIPWISEBILL == "N" ? false : true;
                                chkConsolidateBill.IsChecked = loGendet.FirstOrDefault().CCONSOLIDATEBILL == "N" ? false : true;
                                chkChargeCFMarginBill.IsChecked = loGendet.FirstOrDefault().CCHARGECFMARGININBILL == "N" ? false : true;
                                chkMarginSep.IsChecked = loGendet.FirstOrDefault().CSHOWMARGINSEPERATELY == "N" ? false : true;
                                chkBadlaSep.IsChecked = loGendet.FirstOrDefault().CSHOWBADLASEPERATELY == "N" ? false : true;
                                chkChDailyMargin.IsChecked = loGendet.FirstOrDefault().CCHARGEDAILYMARGININBILL == "N" ? false : true;
                                chkChVolBill.IsChecked = loGendet.FirstOrDefault().CCHARGEVOLMARGININBILL == "N" ? false : true;
                                txtTurnoverlimit.Text = loGendet.FirstOrDefault().NTURNOVERLIMIT.ToString();
                                txtNetExposure.Text = loGendet.FirstOrDefault().NNETEXPOSURE.ToString();
                                txtM2M.Text = loGendet.FirstOrDefault().NMARKTOMARKET.ToString();
                                txtTurnoverMargin.Text = loGendet.FirstOrDefault().NTURNOVERMARGIN.ToString();
                                txtNetMargin.Text = loGendet.FirstOrDefault().NNETMARGIN.ToString();
                                txtNetWorth.Text = loGendet.FirstOrDefault().NNETWORTH.ToString();
                                txtTurnoverTimes.Text = loGendet.FirstOrDefault().NTURNOVERTIMES.ToString();
                                // Unlike the numeric fields, the financial margin is a string and
                                // is assigned as it is, without conversion.
                                txtFinancialMargin.Text = loGendet.FirstOrDefault().CFINANCIALMARGIN;
                                // The grid rows bind to GenOptionISC properties through the field
                                // names passed in GridColumnGenerator, so a renamed property would
                                // leave its column empty.
                                grdGenOptI.ItemsSource = DeCompressor.Execute<List<GenOptionISC>>(loLsts[1].ListItem,"");

                            }
                        }
                    }
                };
                // No user state is passed; the handler captures everything it needs through the
                // lambda.
                toClient.getGenOptIAsync(tcClientCode, null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Describes the 22 grid columns as six pipe-separated lists that Generate reads in
        /// parallel: position i in each list belongs to column i. For example, position 9 gives
        /// header "Order Cont.", width 110, type "K" and field CORDERCONT. Adding or removing a
        /// column means editing all six lists at the same position, or later columns get the wrong
        /// header, width or field.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox loSearch = new SearchBox();

                string lcHeader = string.Empty;
                string lcWidth = string.Empty;
                string lcDataType = string.Empty;
                string lcFullColName = string.Empty;
                string lcShow = string.Empty;
                string lcHide = string.Empty;
                lcHeader = "Exch|Cash Seg|Option Seg|Future Seg|Nifty|Bank|Stock|Print Cont.|" +
                    "Scrip Cont.|Order Cont.|Trd Cont.|Mkt 4 Dig|Net 4 Dg|Brk 2 Dg|Brok I/D|Incr. Mkt|" +
                    "Incr. Net|Incl. S-Tax|Incl.Stamp|Incl.TT|Incl.Other|Span Int.On";
                lcWidth = "70|100|100|100|100|100|100|100|100|110|100|100|90|100|90|100|100|100|100|100|100|120";
                lcDataType = "C|C|C|C|C|C|C|K|K|K|K|K|K|K|C|K|K|K|K|K|K|C";
                // Field names must match the GenOptionISC property names used as the grid's
                // ItemsSource; several here are in mixed case and are kept exactly as the
                // properties are spelled.
                lcFullColName = "CEXCH|CSBASEORFLOOR|CSDBASEORFLOOR|CSDOBASEORFLOOR|csdoNiftybaseorfloor|" +
                    "csdoBankbaseorfloor|csdoStockBaseorfloor|CPRINTCONT|CSCRIPCONT|CORDERCONT|CTRDCONT|" +
                    "CMKTFOURDIGIT|CNETFOURDIGIT|CBROKTWODIGIT|CBROKINCREMENTDECREMENT|CINCRMKT|" +
                    "CINCRNET|CINCLUDESTAX|CINCLUDESTMP|CINCLTTCHAR|CINCLUDEOTHER|CSPANINTERESTON";
                // Every column is marked "Y" to show and "N" to hide, so all 22 columns start
                // visible.
                lcShow = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcHide = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                // The six lists and the target grid grdGenOptI are handed to SearchBox.Generate,
                // which builds the columns.
                loSearch.Generate(lcHeader, lcFullColName, lcShow, lcWidth, lcDataType, lcHide, grdGenOptI, "", false, "", "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            
        }

        /// <summary>
        /// Sets the edit state of every option control from lc_Mode. Controls start locked (true);
        /// mode "I" first clears their values and then unlocks them. NullTextAdd runs in both
        /// cases, after ClearText, so that masks and prompts are applied to the cleared editors.
        /// </summary>
        private void ReadOnlyFalse()
        {
            try
            {
                bool lcReadUp = true;
                if(lc_Mode == "I")
                {
                    ClearText();
                    lcReadUp = false;
                }
                NullTextAdd();
                // Every check box and editor gets the same flag, so the form is either fully
                // editable or fully read-only.
                chkParBrok.IsReadOnly = lcReadUp; ;
                chkBrokRoundOff.IsReadOnly = lcReadUp;
                chkMailListIncl.IsReadOnly = lcReadUp;
                chkOwnTradAc.IsReadOnly = lcReadUp;
                chkInstClient.IsReadOnly = lcReadUp;
                chkFIIClient.IsReadOnly = lcReadUp;
                chkWareHosuingCl.IsReadOnly = lcReadUp;
                chkPrintBill.IsReadOnly = lcReadUp;
                chkScripBill.IsReadOnly = lcReadUp;
                chkConsolidateBill.IsReadOnly = lcReadUp;
                chkChargeCFMarginBill.IsReadOnly = lcReadUp;
                chkMarginSep.IsReadOnly = lcReadUp;
                chkBadlaSep.IsReadOnly = lcReadUp;
                chkChDailyMargin.IsReadOnly = lcReadUp;
                chkChVolBill.IsReadOnly = lcReadUp;
                CbRoundOff.IsReadOnly = lcReadUp;
                CbRoundOff.IsReadOnly = lcReadUp;
                txtTurnoverlimit.IsReadOnly = lcReadUp;
                txtNetExposure.IsReadOnly = lcReadUp;
                txtM2M.IsReadOnly = lcReadUp;
                txtTurnoverMargin.IsReadOnly = lcReadUp;
                txtNetMargin.IsReadOnly = lcReadUp;
                txtNetWorth.IsReadOnly = lcReadUp;
                txtTurnoverTimes.IsReadOnly = lcReadUp;
                txtFinancialMargin.IsReadOnly = lcReadUp;
                
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Resets the form for a new entry. The check boxes become unticked and each editor gets a
        /// single space as its text, not an empty string.
        /// </summary>
        private void ClearText()
        {
            try
            {
                chkParBrok.IsChecked = false;
                chkBrokRoundOff.IsChecked = false;
                chkMailListIncl.IsChecked = false;
                chkOwnTradAc.IsChecked = false;
                chkInstClient.IsChecked = false;
                chkFIIClient.IsChecked = false;
                chkWareHosuingCl.IsChecked = false;
                chkPrintBill.IsChecked = false;
                chkScripBill.IsChecked = false;
                chkConsolidateBill.IsChecked = false;
                chkChargeCFMarginBill.IsChecked = false;
                chkMarginSep.IsChecked = false;
                chkBadlaSep.IsChecked = false;
                chkChDailyMargin.IsChecked = false;
                chkChVolBill.IsChecked = false;
                CbRoundOff.Text = " ";
                txtTurnoverlimit.Text = " ";
                txtNetExposure.Text = " ";
                txtM2M.Text = " ";
                txtTurnoverMargin.Text = " ";
                txtNetMargin.Text = " ";
                txtNetWorth.Text = " ";
                txtTurnoverTimes.Text = " ";
                txtFinancialMargin.Text = " ";   
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Prepares the editors for the current mode. Mode "I" gets masks, prompt texts and
        /// tooltips for typing new values. Any other mode removes the masks and prompts so that
        /// values loaded by FillDetails appear as plain text.
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    chkParBrok.IsChecked = false;
                    chkBrokRoundOff.IsChecked = false;
                    chkMailListIncl.IsChecked = false;
                    chkOwnTradAc.IsChecked = false;
                    chkInstClient.IsChecked = false;
                    chkFIIClient.IsChecked = false;
                    chkWareHosuingCl.IsChecked = false;
                    chkPrintBill.IsChecked = false;
                    chkScripBill.IsChecked = false;
                    chkConsolidateBill.IsChecked = false;
                    chkChargeCFMarginBill.IsChecked = false;
                    chkMarginSep.IsChecked = false;
                    chkBadlaSep.IsChecked = false;
                    chkChDailyMargin.IsChecked = false;
                    chkChVolBill.IsChecked = false;
                    // The round-off, turnover-margin and net-margin editors use this numeric
                    // pattern. The others use regular expressions: one to eight digits for limits,
                    // exposure, mark to market and net worth, so "12345678" is accepted and
                    // "123456789" is not.
                    CbRoundOff.MaskType = DevExpress.Xpf.Editors.MaskType.Regular;
                    CbRoundOff.Mask = ("#0.00;<<#0.00>>");
                    // AllowNullInput lets the editor be left empty, and NullText is the prompt
                    // shown while it is. MaskUseAsDisplayFormat makes the mask format the
                    // displayed value, not only the typed input.
                    CbRoundOff.AllowNullInput = true;
                    CbRoundOff.MaskUseAsDisplayFormat = true;
                    CbRoundOff.SetToolTip("Round OFF");
                    txtTurnoverlimit.NullText = "Turnover Limit";
                    txtTurnoverlimit.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtTurnoverlimit.Mask ="\\d{1,8}";
                    txtTurnoverlimit.AllowNullInput = true;
                    txtTurnoverlimit.MaskUseAsDisplayFormat = true;
                    txtTurnoverlimit.SetToolTip("Turnover Limit Details");
                    txtNetExposure.NullText = "Net Exposure";
                    txtNetExposure.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtNetExposure.Mask = "\\d{1,8}";
                    txtNetExposure.AllowNullInput = true;
                    txtNetExposure.MaskUseAsDisplayFormat = true;
                    txtNetExposure.SetToolTip("Net Exposure Details");
                    txtM2M.NullText = "Mark to Market";
                    txtM2M.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtM2M.Mask = "\\d{1,8}";
                    txtM2M.AllowNullInput = true;
                    txtM2M.MaskUseAsDisplayFormat = true;
                    txtM2M.SetToolTip("Mark To Market");
                    txtTurnoverMargin.NullText = "Turnover Margin";
                    txtTurnoverMargin.MaskType = DevExpress.Xpf.Editors.MaskType.Regular;
                    txtTurnoverMargin.Mask = ("#0.00;<<#0.00>>");
                    txtTurnoverMargin.AllowNullInput = true;
                    txtTurnoverMargin.MaskUseAsDisplayFormat = true;
                    txtTurnoverMargin.SetToolTip("Turnover Margin Details ");
                    txtNetMargin.NullText = "Net Margin";
                    txtNetMargin.MaskType = DevExpress.Xpf.Editors.MaskType.Regular;
                    txtNetMargin.Mask = ("#0.00;<<#0.00>>");
                    txtNetMargin.AllowNullInput = true;
                    txtNetMargin.MaskUseAsDisplayFormat = true;
                    txtNetMargin.SetToolTip("Net Margin Details");
                    txtNetWorth.NullText = "Net Worth";
                    txtNetWorth.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtNetWorth.Mask = "\\d{1,8}";
                    txtNetWorth.AllowNullInput = true;
                    txtNetWorth.MaskUseAsDisplayFormat = true;
                    txtNetWorth.SetToolTip("Net Worth Details");
                    txtTurnoverTimes.NullText = "Turnover Times";
                    txtTurnoverTimes.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Turnover times accepts one or two digits, so 0 to 99.
                    txtTurnoverTimes.Mask = "(\\d{1,2})";
                    txtTurnoverTimes.AllowNullInput = true;
                    txtTurnoverTimes.MaskUseAsDisplayFormat = true;
                    txtTurnoverTimes.SetToolTip("Turnover Times Details");
                    txtFinancialMargin.NullText = "Financial Margin";
                    txtFinancialMargin.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Accepts 1 to 10 uppercase letters or digits. For example "MARGIN1" passes,
                    // while "margin1" and an 11-character value do not.
                    txtFinancialMargin.Mask = "[A-Z0-9]{1,10}";
                    txtFinancialMargin.AllowNullInput = true;
                    txtFinancialMargin.MaskUseAsDisplayFormat = true;
                    txtFinancialMargin.SetToolTip("Financial Margin Details");
                }
                else
                {
                    // Blank prompts, no placeholders and MaskType.None in this branch mean a
                    // loaded value such as "1500.75" is shown exactly as FillDetails wrote it,
                    // with no reformatting or mask rejection.
                    CbRoundOff.NullText = " ";
                    CbRoundOff.NullText = " ";
                    txtTurnoverlimit.NullText = " ";
                    txtNetExposure.NullText = " ";
                    txtM2M.NullText = " ";
                    txtTurnoverMargin.NullText = " ";
                    txtNetMargin.NullText = " ";
                    txtNetWorth.NullText = " ";
                    txtTurnoverTimes.NullText = " ";
                    txtFinancialMargin.NullText = " ";
                    CbRoundOff.MaskShowPlaceHolders = false;
                    CbRoundOff.MaskShowPlaceHolders = false;
                    txtTurnoverlimit.MaskShowPlaceHolders = false;
                    txtNetExposure.MaskShowPlaceHolders = false;
                    txtM2M.MaskShowPlaceHolders = false;
                    txtTurnoverMargin.MaskShowPlaceHolders = false;
                    txtNetMargin.MaskShowPlaceHolders = false;
                    txtNetWorth.MaskShowPlaceHolders = false;
                    txtTurnoverTimes.MaskShowPlaceHolders = false;
                    txtFinancialMargin.MaskShowPlaceHolders = false;
                    CbRoundOff.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    CbRoundOff.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtTurnoverlimit.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtNetExposure.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtM2M.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtTurnoverMargin.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtNetMargin.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtNetWorth.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtTurnoverTimes.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtFinancialMargin.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                }
                
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #region IBaseControl Members

        /// <summary>
        /// Returns an empty title to the host.
        /// </summary>
        public string GetTitle() { return ""; }



        /// <summary>
        /// Returns null, so the control names no control to receive focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Does nothing, so no cleanup happens when the host disposes the control.
        /// </summary>
        public void Dispose() { }

        #endregion
    }
}
