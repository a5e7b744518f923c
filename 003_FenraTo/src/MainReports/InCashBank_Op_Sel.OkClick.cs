/*
 * Handles the OK action of the cash and bank report selection screen and the output-type change on
 * the same screen. The OK handler checks the output file name, then calls ErrorPopupFunction, and
 * only when that returns true reads the filters from the form controls and sends one asynchronous
 * report request. The completion handler is attached to a newly created client just before that
 * call. MenuName picks between a summary request family and a detail request family, and the
 * selected output index picks the service client, method and mode string within each. Shared
 * fields such as tnParticularexchange, tnEntireZone, tcZonefilter, tcDailyMnth and
 * PreFinancialYear are written here and passed into the calls, while the output-type handler
 * switches the file name box and copies spinner between editable and read-only.
 */
using System;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows;
using AppControls;
using DevExpress.Xpf.Editors;
using Model;
using System.ServiceModel;
using FenraTo.QueryDataProxy;
using FenraTo.AddonProxy;
using FenraTo.ReportDataProxy;
using FenraTo.MainReportProxy;

namespace FenraTo.MainReports
{
    public partial class InCashBank_Op_Sel : BaseControl, IBaseControl
    {
        /// <summary>
        /// Validates first and returns early on a bad file name. Every path that sends a request
        /// then sets IsLoading and closes loSlipBookPrint right after the async call, so the result
        /// arrives later through the attached completion handler rather than here.
        /// </summary>
        void BasicButtons_OkClick()
        {
            // Applies only when ComboSelectedIndex is 0 or 1, and the message is tied to
            // cboSlctOtput. Because this blank or whitespace test comes first, the next check only
            // ever sees non-blank names.
            if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName))
            {
                MessageHelper.Show("File Name cannot be left empty", "Empty File Name", cboSlctOtput);
                return;
            }
            else if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && cboSlctOtput.TextFileName == ".")
            {
                // Only a name that is exactly "." is refused. Other names that contain a dot or an
                // extension pass this check.
                MessageHelper.Show(". and extension should not be given", "File Name Problem", cboSlctOtput);
                return;
            }
            // ErrorPopupFunction gates all remaining work; when it returns false nothing is logged
            // and no report is requested.
            if (ErrorPopupFunction())
            {
                // This menu uses the summary requests with the daily or monthly choice. Every
                // other MenuName falls through to the cash bank detail requests below.
                if (MenuName == "brCashBankDe942")
                {
                    // Records the print click, with the cash bank code and the number 1160, before
                    // the report request. The call is asynchronous and its result is not awaited.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Main Report", "Cash : Bank Reg. - Normal Reg. - Print Click, CASH BANK CODE:" + ccboCbcode.Text, 1160, null);

                    // Output index 2 goes to the reports client. Any other index, including 0, 1
                    // and 3, goes to the Quanevo client in the else branch.
                    if (cboSlctOtput.cboSelectOutput.SelectedIndex == 2)
                    {
                        mWindowRep = ServiceFactory.CreateMyReportsClient();
                        // A new client is created on each click, so the handler is attached to a
                        // fresh instance rather than added again to an old one.
                        mWindowRep.getCashBankSummarySCCompleted += new EventHandler<FenraTo.ReportDataProxy.getCashBankSummarySCCompletedEventArgs>(mWindowRep_getCashBankSummarySCCompleted);
                        // The flag is inverted: nchkEntExch 1 gives tnParticularexchange 0, and
                        // any other value, for example 0, gives 1. The Quanevo branch repeats the
                        // same mapping.
                        if (nchkEntExch == 1) tnParticularexchange = 0; else tnParticularexchange = 1;
                        // A checked entire-exchange box sends an empty code, while unchecked or
                        // null sends the combo text. The branch code on the next line follows the
                        // same rule.
                        var tcExchangeCode = (chkentireexchange.IsChecked.HasValue && chkentireexchange.IsChecked.Value) ? string.Empty : ccboExchange.Text;
                        var tcBranchcode = (chkentirebranch.IsChecked.HasValue && chkentirebranch.IsChecked.Value) ? string.Empty : leBranch.Text;
                        // -1 is sent only when the entire-product box is explicitly unchecked;
                        // when it is checked or null, the selected GetProductMaster's NPRODUCTCODE
                        // is used. SelectedItem is also cast for the product description in the
                        // call itself, so a product must be selected on every path or the cast or
                        // member access throws.
                        var tnGroupCode = (chkentireProduct.IsChecked.HasValue && !chkentireProduct.IsChecked.Value) ? -1 : (((GetProductMaster)ccboProductcategory.SelectedItem).NPRODUCTCODE);
                        var tcOutputFileName = cboSlctOtput.TextFileName;
                        // Copies come from the spinner only for ComboSelectedIndex 0 or 1. For
                        // example, spinner 3 with index 0 sends 3, while index 2 sends 1.
                        // Convert.ToInt16 throws if the value does not fit a short.
                        var tnLNoOfCopies = (cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) ? Convert.ToInt16(spnNosCopy.SelectedValue) : 1;
                        var tcCbCode = cboCbcode.Text;
                        var tcSulgtype = string.Empty;
                        // Dates are parsed from the editors' display text. Convert.ToDateTime
                        // throws FormatException on text it cannot parse, so the click fails here
                        // before any request is sent.
                        var tdSTDate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                        var tdEndDate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                        var tnParticularexchangeCB = nchkEntExch;
                        var tnParticularbranchCB = nchkEntBranch;

                        // Zone and region text are stored in shared fields. The matching entire
                        // flags are set to 1 when text is present and otherwise keep whatever
                        // value they already held.
                        tcZonefilter = ccboZone.Text;
                        if (!string.IsNullOrEmpty(tcZonefilter)) tnEntireZone = 1;


                        tcRegionfilter = lcRegion.Text;
                        if (!string.IsNullOrEmpty(tcRegionfilter)) tnEntireregion = 1;

                        // Becomes 1 only when the box is checked true; unchecked and null both
                        // give 0.
                        var llNonAccount = copgReportOutput1.IsChecked.GetValueOrDefault() && copgReportOutput1.IsChecked.HasValue ? 1 : 0;
                        // Checked gives "Daily", and unchecked or null gives "Monthly". The result
                        // is kept in a shared field and sent with the request.
                        tcDailyMnth = chkMnthlyDaily.IsChecked.GetValueOrDefault() && chkMnthlyDaily.IsChecked.HasValue ? "Daily" : "Monthly";

                        // Sends the inverted exchange flag, the zone and region fields set above,
                        // the literal 2 and PreFinancialYear as it currently stands.
                        // PreFinancialYear is refreshed from cboFinyear only in the detail print
                        // path.
                        mWindowRep.getCashBankSummarySCAsync(tcCbCode, tdSTDate, tdEndDate, tnParticularexchange, tcDailyMnth, tcExchangeCode, tnParticularbranchCB, tcBranchcode, tnGroupCode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnParticularexchangeCB, CurrentCompany.Telnofen, tcCbCode, nchkEntFirm, "", tcSulgtype, tnLNoOfCopies, ((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION, 2, PreFinancialYear);
                        // IsLoading is raised while the request is in flight, and loSlipBookPrint
                        // is closed without waiting for the result.
                        IsLoading = true;
                        loSlipBookPrint.Close();
                    }
                    else
                    {
                        // Every non-window output for this menu goes to the Quanevo summary
                        // request with mode "Preview", whichever of the other indexes was picked.
                        objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                        objQuanevo.getCBankSummaryDosCompleted += new EventHandler<getCBankSummaryDosCompletedEventArgs>(objQuanevo_getCBankSummaryDosCompleted);
                        if (nchkEntExch == 1) tnParticularexchange = 0; else tnParticularexchange = 1;
                        var tcExchangeCode = (chkentireexchange.IsChecked.HasValue && chkentireexchange.IsChecked.Value) ? string.Empty : ccboExchange.Text;
                        var tcBranchcode = (chkentirebranch.IsChecked.HasValue && chkentirebranch.IsChecked.Value) ? string.Empty : leBranch.Text;
                        var tnGroupCode = (chkentireProduct.IsChecked.HasValue && !chkentireProduct.IsChecked.Value) ? -1 : (((GetProductMaster)ccboProductcategory.SelectedItem).NPRODUCTCODE);
                        var tcOutputFileName = cboSlctOtput.TextFileName;
                        var tnLNoOfCopies = (cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) ? Convert.ToInt16(spnNosCopy.SelectedValue) : 1;
                        var tcCbCode = cboCbcode.Text;
                        var tcSulgtype = "Preview";
                        var tdSTDate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                        var tdEndDate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                        var tnParticularexchangeCB = nchkEntExch;
                        var tnParticularbranchCB = nchkEntBranch;

                        tcZonefilter = ccboZone.Text;
                        if (!string.IsNullOrEmpty(tcZonefilter)) tnEntireZone = 1;

                        tcRegionfilter = lcRegion.Text;
                        if (!string.IsNullOrEmpty(tcRegionfilter)) tnEntireregion = 1;

                        int llNonAccount = copgReportOutput1.IsChecked.GetValueOrDefault() && copgReportOutput1.IsChecked.HasValue ? 1 : 0;
                        tcDailyMnth = chkMnthlyDaily.IsChecked.GetValueOrDefault() && chkMnthlyDaily.IsChecked.HasValue ? "Daily" : "Monthly";

                        // Unlike the window path, this call also sends the output file name, the
                        // trimmed cash bank name, llNonAccount, nchkEntZon and nchkEntRegion
                        // alongside the zone and region text, and ends with the literal 3.
                        objQuanevo.getCBankSummaryDosAsync(tcCbCode, tdSTDate, tdEndDate, tnParticularexchange, tcExchangeCode, tcBranchcode, tnGroupCode, "", tcSulgtype, tcOutputFileName, tnLNoOfCopies, ctxtCashbankname.Text.Trim(), llNonAccount, tnParticularexchangeCB, tnParticularbranchCB, CurrentCompany.Telnofen, nchkEntFirm, "", nchkEntZon, ccboZone.Text, nchkEntRegion, lcRegion.Text, ((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION, tcDailyMnth, 3);
                        IsLoading = true;
                        loSlipBookPrint.Close();
                    }
                }
                else
                {
                    // Only the history text and number differ by menu here; the requests below are
                    // the same for both menus.
                    if (MenuName.Equals("brcashbkreg1160"))
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryAsync("Main Reports", "Cash : Bank Register - Normal Register - Print Click, CASH : BANK CODE :" + ccboCbcode.Text, 1160, null);
                    }
                    else
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "QuanevoData - Cash Bank Detail - Cash Bank Summary - Print Click, CASH : BANK CODE :" + ccboCbcode.Text, 942, null);
                    }
                    // These four tests are separate ifs, but SelectedIndex holds a single value,
                    // so at most one runs. An index outside 0 to 3 sends nothing and leaves
                    // loSlipBookPrint open.
                    if (cboSlctOtput.cboSelectOutput.SelectedIndex == 0)
                    {
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.getcashbankDosCompleted += new EventHandler<getcashbankDosCompletedEventArgs>(mClient_getcashbankDosCompleted);
                        // The local copy shadows the field of the same name, so this request gets
                        // the raw flag rather than the inverted value used in the summary path.
                        var nchkEntExch = this.nchkEntExch;
                        var tcExchangeCode = (chkentireexchange.IsChecked.HasValue && chkentireexchange.IsChecked.Value) ? string.Empty : ccboExchange.Text;
                        var tcBranchcode = (chkentirebranch.IsChecked.HasValue && chkentirebranch.IsChecked.Value) ? string.Empty : leBranch.Text;
                        var tnGroupCode = (chkentireProduct.IsChecked.HasValue && !chkentireProduct.IsChecked.Value) ? -1 : (((GetProductMaster)ccboProductcategory.SelectedItem).NPRODUCTCODE);
                        var tcOutputFileName = cboSlctOtput.TextFileName;
                        var tnLNoOfCopies = (cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) ? Convert.ToInt16(spnNosCopy.SelectedValue) : 1;
                        // This path reads the code from ccboCbcode, while the summary path reads
                        // it from cboCbcode.
                        var tcCbCode = ccboCbcode.Text;  
                        // The mode string is what tells the printer, DOS preview and file paths
                        // apart, since all three call getcashbankDosAsync: "Print" here, "Preview"
                        // for index 1 and "FILE" for index 3.
                        var tcSulgtype = "Print";
                        var tdSTDate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                        var tdEndDate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                        var tnParticularexchangeCB = nchkEntExch;
                        var tnParticularbranchCB = nchkEntBranch;

                        var llNonAccount = copgReportOutput1.IsChecked.GetValueOrDefault() && copgReportOutput1.IsChecked.HasValue ? 1 : 0;
                        // Only this path copies cboFinyear into PreFinancialYear before sending;
                        // the other outputs use the value already stored.
                        PreFinancialYear = cboFinyear.Text;

                        mClient.getcashbankDosAsync(tcCbCode, tdSTDate, tdEndDate, nchkEntExch, tcExchangeCode, tcBranchcode, tnGroupCode, "", tcSulgtype, tcOutputFileName, tnLNoOfCopies, ctxtCashbankname.Text.Trim(), llNonAccount, tnParticularexchangeCB, tnParticularbranchCB, CurrentCompany.Telnofen, nchkEntFirm,"", nchkEntZon,ccboZone.Text,nchkEntRegion,lcRegion.Text,((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION,PreFinancialYear);
                        IsLoading = true;
                        loSlipBookPrint.Close();
                    }
                    if (cboSlctOtput.cboSelectOutput.SelectedIndex == 1)
                    {
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.getcashbankDosCompleted += new EventHandler<getcashbankDosCompletedEventArgs>(mClient_getcashbankDosCompleted);
                        var nchkEntExch = this.nchkEntExch;
                        var tcExchangeCode = (chkentireexchange.IsChecked.HasValue && chkentireexchange.IsChecked.Value) ? string.Empty : ccboExchange.Text;
                        var tcBranchcode = (chkentirebranch.IsChecked.HasValue && chkentirebranch.IsChecked.Value) ? string.Empty : leBranch.Text;
                        var tnGroupCode = (chkentireProduct.IsChecked.HasValue && !chkentireProduct.IsChecked.Value) ? -1 : (((GetProductMaster)ccboProductcategory.SelectedItem).NPRODUCTCODE);
                        var tcOutputFileName = cboSlctOtput.TextFileName;
                        var tnLNoOfCopies = (cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) ? Convert.ToInt16(spnNosCopy.SelectedValue) : 1;
                        var tcCbCode = ccboCbcode.Text;
                        var tcSulgtype = "Preview";
                        var tdSTDate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                        var tdEndDate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                        var tnParticularexchangeCB = nchkEntExch;
                        var tnParticularbranchCB = nchkEntBranch;

                        var llNonAccount = copgReportOutput1.IsChecked.GetValueOrDefault() && copgReportOutput1.IsChecked.HasValue ? 1 : 0;

                        mClient.getcashbankDosAsync(tcCbCode, tdSTDate, tdEndDate, nchkEntExch, tcExchangeCode, tcBranchcode, tnGroupCode, "", tcSulgtype, tcOutputFileName, tnLNoOfCopies, ctxtCashbankname.Text.Trim(), llNonAccount, tnParticularexchangeCB, tnParticularbranchCB, CurrentCompany.Telnofen, nchkEntFirm,"",nchkEntZon, ccboZone.Text, nchkEntRegion, lcRegion.Text, ((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION, PreFinancialYear);
                        IsLoading = true;
                        loSlipBookPrint.Close();

                    }
                    // Window preview calls getcashbankdetailsAsync on a local reports client. The
                    // mode argument is empty and the last argument is fixed to "Preview".
                    if (cboSlctOtput.cboSelectOutput.SelectedIndex == 2)//Window Preview
                    {
                        var reportClient = ServiceFactory.CreateMyReportsClient();
                        reportClient.getcashbankdetailsCompleted += new EventHandler<ReportDataProxy.getcashbankdetailsCompletedEventArgs>(mClient_getcashbankdetailsCompleted);
                        var nchkEntExch = this.nchkEntExch;
                        var tcExchangeCode = (chkentireexchange.IsChecked.HasValue && chkentireexchange.IsChecked.Value) ? string.Empty : ccboExchange.Text;
                        var tcBranchcode = (chkentirebranch.IsChecked.HasValue && chkentirebranch.IsChecked.Value) ? string.Empty : leBranch.Text;
                        var tnGroupCode = (chkentireProduct.IsChecked.HasValue && !chkentireProduct.IsChecked.Value) ? -1 : (((GetProductMaster)ccboProductcategory.SelectedItem).NPRODUCTCODE);
                        var tcOutputFileName = cboSlctOtput.TextFileName;
                        var llNonAccount = copgReportOutput1.IsChecked.GetValueOrDefault() && copgReportOutput1.IsChecked.HasValue ? 1 : 0;
                        var tcCbCode = ccboCbcode.Text;
                        var tdSTDate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                        var tdEndDate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                        var tnLNoOfCopies = (cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) ? Convert.ToInt16(spnNosCopy.SelectedValue) : 1;
                        // Branch, zone and region flags are copied from the nchk fields into
                        // locals, so this path leaves the shared tnEntireZone and tcZonefilter
                        // unchanged.
                        var tnParticularbranchCB = this.nchkEntBranch;
                        var tnEntireZone = this.nchkEntZon;
                        var tcZoneFilter = this.ccboZone.Text;
                        var tnEntireregion = this.nchkEntRegion;
                        var tcRegionfilter = this.lcRegion.Text;
                        var tcSulgtype = string.Empty;

                        reportClient.getcashbankdetailsAsync(tcCbCode, tdSTDate, tdEndDate, nchkEntExch, tcExchangeCode, tnParticularbranchCB, tcBranchcode, tnGroupCode, tnEntireZone, tcZoneFilter, tnEntireregion, tcRegionfilter, tcSulgtype, tcOutputFileName, tnLNoOfCopies, "", llNonAccount, PreFinancialYear, "Preview");
                        IsLoading = true;
                        loSlipBookPrint.Close();
                    }
                    // File output reuses the detail DOS request with mode "FILE" and the same
                    // filters as the printer path.
                    if (cboSlctOtput.cboSelectOutput.SelectedIndex == 3)
                    {
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.getcashbankDosCompleted += new EventHandler<getcashbankDosCompletedEventArgs>(mClient_getcashbankDosCompleted);
                        var nchkEntExch = this.nchkEntExch;
                        var tcExchangeCode = (chkentireexchange.IsChecked.HasValue && chkentireexchange.IsChecked.Value) ? string.Empty : ccboExchange.Text;
                        var tcBranchcode = (chkentirebranch.IsChecked.HasValue && chkentirebranch.IsChecked.Value) ? string.Empty : leBranch.Text;
                        var tnGroupCode = (chkentireProduct.IsChecked.HasValue && !chkentireProduct.IsChecked.Value) ? -1 : (((GetProductMaster)ccboProductcategory.SelectedItem).NPRODUCTCODE);
                        var tcOutputFileName = cboSlctOtput.TextFileName;
                        var tnLNoOfCopies = (cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) ? Convert.ToInt16(spnNosCopy.SelectedValue) : 1;
                        var tcCbCode = ccboCbcode.Text;
                        var tcSulgtype = "FILE";
                        var tdSTDate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                        var tdEndDate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                        var tnParticularexchangeCB = this.nchkEntExch;
                        var tnParticularbranchCB = this.nchkEntBranch;
                        var llNonAccount = copgReportOutput1.IsChecked.GetValueOrDefault() && copgReportOutput1.IsChecked.HasValue ? 1 : 0;

                        mClient.getcashbankDosAsync(tcCbCode, tdSTDate, tdEndDate, nchkEntExch, tcExchangeCode, tcBranchcode, tnGroupCode, "", tcSulgtype, tcOutputFileName, tnLNoOfCopies, ctxtCashbankname.Text.Trim(), llNonAccount, tnParticularexchangeCB, tnParticularbranchCB, CurrentCompany.Telnofen, nchkEntFirm, "", nchkEntZon, ccboZone.Text, nchkEntRegion, lcRegion.Text, ((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION, PreFinancialYear);
                        IsLoading = true;
                        loSlipBookPrint.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Called when the output choice changes. It passes fixed arguments, and IsReadOnlyControls
        /// reads the current selection itself.
        /// </summary>
        void cboSlctOtput_SelectedIndexChangedHandler(object SelectedRecord)
        {
            IsReadOnlyControls(true, "MyControl");
        }

        /// <summary>
        /// Compares the selected item's text with fixed output names. Convert.ToString gives an
        /// empty string for null, so with no selection, or with any unlisted name, no control
        /// changes.
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            // Printer disables the file name and makes it read-only, but leaves the copies spinner
            // editable.
            if (Convert.ToString(cboSlctOtput.SelectedItem) == "Printer")
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "Dos Preview" || Convert.ToString(cboSlctOtput.SelectedItem) == "Window Preview")
            {
                // Both preview kinds lock the copies spinner and reset its text to "1", so any OK
                // path that reads the spinner then sends one copy.
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "File")
            {
                // File enables the file name and makes both the name and the copies spinner
                // editable.
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }
    }
}
