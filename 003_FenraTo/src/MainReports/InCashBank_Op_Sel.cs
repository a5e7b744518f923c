/*
 * Handles the completions of asynchronous service calls for a cash/bank report screen and turns
 * each result into a report preview or a file output. Each handler clears IsLoading and passes
 * e.Error through DeCompressor.ErrorHandle. Data results are unpacked from ListContainer payloads
 * into fields such as loCashBankData. The handlers then fill the hidden header parameters of a
 * report from the screen's filter controls before showing it; zip results instead go to
 * PrintFactory according to the selected output index. Most handlers detach themselves on
 * completion, so they must be attached again before each request. GetTitle, GetTabHeading and
 * DefaultFocusableControl choose the tab title and the focus control from the menu code.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using FenraTo;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using FenraTo.Web.Reports;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for InCashBank_Op_Sel.xaml
    /// </summary>
    public partial class InCashBank_Op_Sel : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Builds a summary preview from a getCashBankSummarySC result; if the list comes back
        /// empty, nothing is shown and no message is given.
        /// </summary>
        private void objQuanevo_getCashBankSummarySCCompleted(object sender, FenraTo.QueryDataProxy.getCashBankSummarySCCompletedEventArgs e)
        {
            IsLoading = false;
            objQuanevo.getCashBankSummarySCCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashBankSummarySCCompletedEventArgs>(objQuanevo_getCashBankSummarySCCompleted);
            IsLoading = false;
            // Continues when either an error or a result is present; when both are null the
            // handler does nothing further.
            if (e.Error != null || e.Result != null)
            {
                List<ListContainer> loListContains = null;
                // The error check runs before decompression, and both must succeed before any
                // header is built. A failed call shows the service message; a failed call or an
                // unreadable payload leaves the screen as it is.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loListContains))
                {
                    // lcFile is a field, so the output name stays set after the handler returns
                    // and is passed below as the xmlFile parameter.
                    lcFile = e.p_OutputType;
                    // The first container must exist; an empty container list would throw on index
                    // 0. The unpacked rows are kept in the loCashBankData field, which the
                    // register handler also writes.
                    loCashBankData = DeCompressor.Execute<List<GetCashBankDetail>>(loListContains[0].ListItem);

                    if (loCashBankData.Count > 0)
                    {
                        string[] st, sz, slr, sl;

                        // The report is built only when at least one row came back; every header
                        // parameter below is hidden so it shows in the report heading rather than
                        // as a prompt.
                        var mDocumentEmployee = new ReportPreviewModel
                        {
                            ReportName = "LDMain.Web.Reports.CBankSummaryRPT",
                            ServiceClientFactory = ReportServiceFactory.Instance
                        };

                        // The report reads its data through the output name that the service
                        // returned, not through the rows unpacked above, which are used only for
                        // the count check.
                        mDocumentEmployee.Parameters["xmlFile"].Value = lcFile;

                        mDocumentEmployee.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        mDocumentEmployee.Parameters["pcTelnoFen"].Visible = false;
                        mDocumentEmployee.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                        mDocumentEmployee.Parameters["FinYear"].Visible = false;
                        mDocumentEmployee.Parameters["Add1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        mDocumentEmployee.Parameters["Add1"].Visible = false;
                        // Uses the editors' display text, so the heading shows the dates exactly
                        // as the user sees them, joined as "start To end".
                        mDocumentEmployee.Parameters["DtStart"].Value = dtxtStartdate.DisplayText.ToString() + " To " + dtxtEnddate.DisplayText.ToString();
                        mDocumentEmployee.Parameters["DtStart"].Visible = false;
                        mDocumentEmployee.Parameters["CbCode"].Value = ccboCbcode.Text;
                        mDocumentEmployee.Parameters["CbCode"].Visible = false;
                        mDocumentEmployee.Parameters["CbName"].Value = ctxtCashbankname.Text;
                        mDocumentEmployee.Parameters["CbName"].Visible = false;

                        // Branch text is split on commas; three or fewer parts pass through
                        // unchanged, while four parts such as "A,B,C,D" become "A, B, C...". Empty
                        // text splits into one empty part and passes through as is. A null
                        // checkbox state counts as not checked, so "All" appears only for a true
                        // state.
                        st = leBranch.Text.Split(',');
                        mDocumentEmployee.Parameters["BRANCHCODE"].Value =
                            (chkentirebranch.IsChecked == true) ? "All" : ((st.Count() <= 3) ? leBranch.Text : st[0] + ", " + st[1] + ", " + st[2] + "...");
                        mDocumentEmployee.Parameters["BRANCHCODE"].Visible = false;

                        // Exchange codes are split on semicolons; for "X;Y" the count is 2 and the
                        // value becomes "X,Y", while "X;Y;Z;W" becomes "X, Y, Z...".
                        sz = ccboExchange.Text.Split(';');
                        mDocumentEmployee.Parameters["EXCHCODE"].Value =
                        (chkentireexchange.IsChecked == true) ? "All" : ((sz.Count() <= 3) ? ccboExchange.Text.Replace(";", ",") : sz[0] + ", " + sz[1] + ", " + sz[2] + "...");
                        mDocumentEmployee.Parameters["EXCHCODE"].Visible = false;

                        slr = ccboZone.Text.Split(',');
                        mDocumentEmployee.Parameters["Zone"].Value =
                        (chkentirezone.IsChecked == true) ? "All" : ((slr.Count() <= 3) ? ccboZone.Text : slr[0] + ", " + slr[1] + ", " + slr[2] + "...");
                        mDocumentEmployee.Parameters["Zone"].Visible = false;

                        sl = lcRegion.Text.Split(',');
                        mDocumentEmployee.Parameters["Region"].Value =
                        (chkentireRegion.IsChecked == true) ? "All" : ((sl.Count() <= 3) ? lcRegion.Text : sl[0] + ", " + sl[1] + ", " + sl[2] + "...");
                        mDocumentEmployee.Parameters["Region"].Visible = false;

                        // When chkentireProduct is checked, the selected item is cast to
                        // GetProductMaster and its description is used; a null selection would
                        // throw on the property access. When it is not checked, "All" is sent.
                        mDocumentEmployee.Parameters["ProductCode"].Value = (chkentireProduct.IsChecked == true) ? ((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION : "All";
                        mDocumentEmployee.Parameters["ProductCode"].Visible = false;

                        // This handler passes the report number as an integer, while the other two
                        // handlers pass it as a string.
                        mDocumentEmployee.Parameters["ReportNo"].Value = 109;
                        mDocumentEmployee.Parameters["ReportNo"].Visible = false;

                        // Shows the preview with this control as its owner.
                        ReportProgressBar.ShowReport(mDocumentEmployee, this);
                    }
                }
            }
        }

        /// <summary>
        /// This handler and objQuanevo_getCBankSummaryDosCompleted both handle
        /// getCBankSummaryDosCompleted. Each detaches only itself, so whichever is attached for a
        /// request decides between preview and file output.
        /// </summary>
        private void objQuanevo_getCBankSummary(object sender, getCBankSummaryDosCompletedEventArgs e)
        {
            // Clears the flag before the checks so the screen is no longer busy, whatever the
            // outcome.
            IsLoading = false;
            objQuanevo.getCBankSummaryDosCompleted -= new EventHandler<getCBankSummaryDosCompletedEventArgs>(objQuanevo_getCBankSummary);
            List<ListContainer> loListContains = null;
            // As elsewhere, ErrorHandle runs first and the payload is unpacked only when there is
            // no error.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loListContains))
            {
                // The rows go into loCBankSummary, a field separate from loCashBankData.
                loCBankSummary = DeCompressor.Execute<List<GetCashBankDetail>>(loListContains[0].ListItem);

                if (loCBankSummary.Count > 0)
                {
                    int reportNo;
                    // Picks 208 when either the entire-exchange box or the entire-branch box is
                    // unchecked, or is null since false and null both differ from true. Only when
                    // both are true does it pick 123.
                    if (chkentireexchange.IsChecked == false || chkentirebranch.IsChecked == false)
                        reportNo = 208;
                    else
                        reportNo = 123;

                    // Uses a report name different from the one in the summary handler above, and
                    // it sends no xmlFile or CbName parameter.
                    var mDocumentEmployee = new ReportPreviewModel
                    {
                        ReportName = "LDMain.Web.CBankSummaryRPT",
                        ServiceClientFactory = ReportServiceFactory.Instance
                    };

                    mDocumentEmployee.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    mDocumentEmployee.Parameters["pcTelnoFen"].Visible = false;
                    mDocumentEmployee.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                    mDocumentEmployee.Parameters["FinYear"].Visible = false;
                    mDocumentEmployee.Parameters["Add1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    mDocumentEmployee.Parameters["Add1"].Visible = false;
                    mDocumentEmployee.Parameters["DtStart"].Value = dtxtStartdate.DisplayText.ToString() + " To " + dtxtEnddate.DisplayText.ToString();
                    mDocumentEmployee.Parameters["DtStart"].Visible = false;
                    mDocumentEmployee.Parameters["CbCode"].Value = ccboCbcode.Text;
                    mDocumentEmployee.Parameters["CbCode"].Visible = false;

                    string[] st, sz, slr, sl;

                    // In this handler the branch text is split on semicolons, so a comma-separated
                    // branch list counts as a single part and passes through unshortened.
                    st = leBranch.Text.Split(';');
                    mDocumentEmployee.Parameters["BRANCHCODE"].Value =
                        (chkentirebranch.IsChecked == true) ? "All" : ((st.Count() <= 3) ? leBranch.Text : st[0] + ", " + st[1] + ", " + st[2] + "...");
                    mDocumentEmployee.Parameters["BRANCHCODE"].Visible = false;

                    sz = ccboExchange.Text.Split(';');
                    mDocumentEmployee.Parameters["EXCHCODE"].Value =
                    (chkentireexchange.IsChecked == true) ? "All" : ((sz.Count() <= 3) ? ccboExchange.Text.Replace(";", ",") : sz[0] + ", " + sz[1] + ", " + sz[2] + "...");
                    mDocumentEmployee.Parameters["EXCHCODE"].Visible = false;

                    slr = ccboZone.Text.Split(',');
                    mDocumentEmployee.Parameters["Zone"].Value =
                    (chkentirezone.IsChecked == true) ? "All" : ((slr.Count() <= 3) ? ccboZone.Text : slr[0] + ", " + slr[1] + ", " + slr[2] + "...");
                    mDocumentEmployee.Parameters["Zone"].Visible = false;

                    sl = lcRegion.Text.Split(',');
                    mDocumentEmployee.Parameters["Region"].Value =
                    (chkentireRegion.IsChecked == true) ? "All" : ((sl.Count() <= 3) ? lcRegion.Text : sl[0] + ", " + sl[1] + ", " + sl[2] + "...");
                    mDocumentEmployee.Parameters["Region"].Visible = false;

                    mDocumentEmployee.Parameters["Product"].Value = (chkentireProduct.IsChecked == true) ? ((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION : "All";
                    mDocumentEmployee.Parameters["Product"].Visible = false;

                    // The number chosen above is sent as a string.
                    mDocumentEmployee.Parameters["ReportNo"].Value = reportNo.ToString();
                    mDocumentEmployee.Parameters["ReportNo"].Visible = false;

                    ReportProgressBar.ShowReport(mDocumentEmployee, this);
                }
                else
                {
                    // Shown only when the call succeeded but returned no rows; the message is
                    // anchored to ccboCbcode.
                    MessageHelper.Show("No Data Exist for the Period Selected by You", "Incorrect Data Input", ccboCbcode);
                }
            }
        }

        /// <summary>
        /// Handles the file variant of the summary: the result carries a zip name and stream rather
        /// than rows.
        /// </summary>
        private void objQuanevo_getCBankSummaryDosCompleted(object sender, FenraTo.QueryDataProxy.getCBankSummaryDosCompletedEventArgs e)
        {
            IsLoading = false;
            objQuanevo.getCBankSummaryDosCompleted -= new EventHandler<getCBankSummaryDosCompletedEventArgs>(objQuanevo_getCBankSummaryDosCompleted);
            // The zip is handed over only when ErrorHandle accepts the error state; a null result
            // after a clean call shows the no-data message instead.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    // Maps output index 0 to mode 1, 1 to 2 and 3 to 4; index 2 or any other index
                    // prints nothing and gives no message.
                    if (cboSlctOtput.cboSelectOutput.SelectedIndex == 0)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, ccboCbcode);
                    }
                    else if (cboSlctOtput.cboSelectOutput.SelectedIndex == 1)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, ccboCbcode);
                    }
                    else if (cboSlctOtput.cboSelectOutput.SelectedIndex == 3)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, ccboCbcode);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input", ccboCbcode);
                }
            }
        }

        /// <summary>
        /// Builds the cash/bank register preview from two lists: the detail rows and an
        /// opening-balance row. Unlike the other handlers, it does not detach itself here.
        /// </summary>
        private void mClient_getcashbankdetailsCompleted(object sender, FenraTo.ReportDataProxy.getcashbankdetailsCompletedEventArgs e)
        {
            IsLoading = false;
            // Convert.ToString turns a null user state into an empty string, so only requests
            // tagged "Preview" are processed and all others are ignored.
            if (Convert.ToString(e.UserState) == "Preview")
            {
                List<ListContainer> loListContains = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loListContains))
                {
                    // These locals hide the lcFile field set by the summary handler; here lcFile
                    // holds the opening-balance label and lcXml holds the amount text.
                    string lcFile = string.Empty;
                    string lcXml = string.Empty;
                    loCashBankData = DeCompressor.Execute<List<GetCashBankDetail>>(loListContains[0].ListItem);
                    // Assumes the payload has at least two containers; the second one holds the
                    // opening-balance rows.
                    loCashBankData1 = DeCompressor.Execute<List<GetCashBankDetail1>>(loListContains[1].ListItem);

                    // The label and amount are chosen only when there are detail rows and at least
                    // one opening-balance row; otherwise both stay empty.
                    if (loCashBankData.Count > 0)
                    {
                        if (loCashBankData1.Count > 0)
                        {
                            // Only the first opening-balance row counts. With FINOPEN of -500, the
                            // label is "By Opening Balance B/F " and the amount is "-500"; with
                            // 500, the label is "To Opening Balance B/F" and the amount is "500".
                            // A zero balance leaves both strings empty.
                            if (loCashBankData1.FirstOrDefault().FINOPEN < 0)
                            {
                                lcFile = "By Opening Balance B/F ";
                                lcXml = loCashBankData1.FirstOrDefault().FINOPEN.ToString();
                            }
                            else if (loCashBankData1.FirstOrDefault().FINOPEN > 0)
                            {
                                lcFile = "To Opening Balance B/F";
                                lcXml = loCashBankData1.FirstOrDefault().FINOPEN.ToString();
                            }
                        }

                        // Same rule as in the summary preview: 208 unless both the entire-exchange
                        // and entire-branch boxes are true, then 123.
                        int reportNo;
                        if (chkentireexchange.IsChecked == false || chkentirebranch.IsChecked == false)
                            reportNo = 208;
                        else
                            reportNo = 123;

                        // Formats the start date as two-digit day/month/two-digit year for the
                        // DateFin parameter, independent of the editor's display format.
                        string Startdate = dtxtStartdate.DateTime.ToString("dd/MM/yy");
                        // The output name returned by the service names the XML data file that the
                        // local report reads.
                        string xmlFile = e.p_OutputType;

                        mWindowRep = ServiceFactory.CreateMyReportsClient();

                        // Fetches "<name>.xml" through a new reports client before the name is
                        // checked for blank; the download and rename happen only when the name is
                        // not blank and a zip came back.
                        clsZipFile LoZip = mWindowRep.DownloadFile(xmlFile + ".xml");
                        if (!String.IsNullOrWhiteSpace(xmlFile))
                        {
                            if (LoZip != null)
                            {
                                DeCompressor.UnZipFile(LoZip, ".xml");
                                // After unzipping, the file named after the zip (with ".xml"
                                // replaced by ".zip") is renamed in the download folder to
                                // "<name>.xml". For the name "abc" and a zip named "abc.xml", it
                                // moves abc.zip to abc.xml. File.Move throws if that target
                                // already exists.
                                System.IO.File.Move(bllBase.getDownloadPath() + LoZip.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + xmlFile + ".xml");
                            }
                        }

                        // Unlike the other two previews, this one builds a local CashB report and
                        // points its CBNORMALREG parameter at the XML name.
                        CashB xtraReport = new CashB();
                        xtraReport.Parameters["CBNORMALREG"].Value = xmlFile;
                        xtraReport.Parameters["CBNORMALREG"].Visible = false;
                        xtraReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        xtraReport.Parameters["pcTelnoFen"].Visible = false;
                        xtraReport.Parameters["lcFinancialYear"].Value = PreFinancialYear = PreFinancialYear;
                        xtraReport.Parameters["lcFinancialYear"].Visible = false;
                        xtraReport.Parameters["Add1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        xtraReport.Parameters["Add1"].Visible = false;
                        xtraReport.Parameters["DtStart"].Value = dtxtStartdate.DisplayText.ToString() + " To " + dtxtEnddate.DisplayText.ToString();
                        xtraReport.Parameters["DtStart"].Visible = false;
                        xtraReport.Parameters["CbCode"].Value = ccboCbcode.Text;
                        xtraReport.Parameters["CbCode"].Visible = false;
                        xtraReport.Parameters["CbName"].Value = ctxtCashbankname.Text;
                        xtraReport.Parameters["CbName"].Visible = false;
                        // Carries the opening-balance label chosen above, which is empty when
                        // there were no opening rows or the balance was zero.
                        xtraReport.Parameters["OpeningB"].Value = lcFile.ToString();
                        xtraReport.Parameters["OpeningB"].Visible = false;

                        string[] st, sz, slr, sl;

                        st = leBranch.Text.Split(',');
                        xtraReport.Parameters["BRANCHCODE"].Value =
                            (chkentirebranch.IsChecked == true) ? "All" : ((st.Count() <= 3) ? leBranch.Text : st[0] + ", " + st[1] + ", " + st[2] + "...");
                        xtraReport.Parameters["BRANCHCODE"].Visible = false;

                        sz = ccboExchange.Text.Split(';');
                        xtraReport.Parameters["EXCHCODE"].Value =
                        (chkentireexchange.IsChecked == true) ? "All" : ((sz.Count() <= 3) ? ccboExchange.Text.Replace(";", ",") : sz[0] + ", " + sz[1] + ", " + sz[2] + "...");
                        xtraReport.Parameters["EXCHCODE"].Visible = false;

                        slr = ccboZone.Text.Split(',');
                        xtraReport.Parameters["Zone"].Value =
                        (chkentirezone.IsChecked == true) ? "All" : ((slr.Count() <= 3) ? ccboZone.Text : slr[0] + ", " + slr[1] + ", " + slr[2] + "...");
                        xtraReport.Parameters["Zone"].Visible = false;

                        sl = lcRegion.Text.Split(',');
                        xtraReport.Parameters["Region"].Value =
                        (chkentireRegion.IsChecked == true) ? "All" : ((sl.Count() <= 3) ? lcRegion.Text : sl[0] + ", " + sl[1] + ", " + sl[2] + "...");
                        xtraReport.Parameters["Region"].Visible = false;

                        xtraReport.Parameters["Product"].Value = (chkentireProduct.IsChecked == true) ? ((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION : "All";
                        xtraReport.Parameters["Product"].Visible = false;

                        xtraReport.Parameters["ReportNo"].Value = reportNo.ToString();
                        xtraReport.Parameters["ReportNo"].Visible = false;

                        // DateFin gets the day/month/year string built above.
                        xtraReport.Parameters["DateFin"].Value = Startdate.ToString();
                        xtraReport.Parameters["DateFin"].Visible = false;
                        // The signed opening amount as text; it is empty under the same cases as
                        // the label.
                        xtraReport.Parameters["OPENINGAMT"].Value = lcXml.ToString();
                        xtraReport.Parameters["OPENINGAMT"].Visible = false;

                        // The ReportModel is created with the report and this control, and the
                        // result is not kept.
                        new ReportModel(xtraReport, this);

                    }
                    else
                    {
                        MessageHelper.Show("No Data Exist for the Period Selected by You", "Incorrect Data Input", ccboCbcode);
                    }
                }
            }
        }

        /// <summary>
        /// File output for the register: the same index-to-mode mapping as the summary file
        /// handler, applied to the getcashbankDos result.
        /// </summary>
        private void mClient_getcashbankDosCompleted(object sender, FenraTo.MainReportProxy.getcashbankDosCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getcashbankDosCompleted -= new EventHandler<FenraTo.MainReportProxy.getcashbankDosCompletedEventArgs>(mClient_getcashbankDosCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    if (cboSlctOtput.cboSelectOutput.SelectedIndex == 0)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, ccboCbcode);
                    }
                    else if (cboSlctOtput.cboSelectOutput.SelectedIndex == 1)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, ccboCbcode);
                    }
                    else if (cboSlctOtput.cboSelectOutput.SelectedIndex == 3)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, ccboCbcode);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input", ccboCbcode);
                    // Returning here skips the second IsLoading reset below, which runs only after
                    // a non-null result.
                    return;
                }
                IsLoading = false;
            }
        }

        /// <summary>
        /// Maps the three menu codes to titles and also writes TabHeader. An unknown code leaves
        /// _Title at its previous value, and that value is returned.
        /// </summary>
        public string GetTitle()
        {
            if (MenuName == "brcashbkreg1160")
                _Title = "Cash/Bank Register";
            else if (MenuName == "brCashBankDe942")
                _Title = "Cash Bank Summary";
            else if (MenuName == "brCashBankDe944")
                _Title = "Cash Flow";
            TabHeader = _Title;
            return _Title;
        }

        /// <summary>
        /// Does the same mapping from a passed code instead of MenuName, and returns nothing.
        /// </summary>
        private void GetTabHeading(string pOptionType)
        {
            if (pOptionType == "brcashbkreg1160")
                _Title = "Cash/Bank Register";
            else if (pOptionType == "brCashBankDe942")
                _Title = "Cash Bank Summary";
            else if (pOptionType == "brCashBankDe944")
                _Title = "Cash Flow";
            TabHeader = _Title;
        }


        /// <summary>
        /// Chooses the first control to focus from MenuName.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {

                // The register code focuses ccboCbcode and the summary code focuses cboCbcode; any
                // other code, including the cash-flow one, focuses the start-date editor.
                if (MenuName == "brcashbkreg1160")
                    return ccboCbcode;
                else if (MenuName == "brCashBankDe942")
                    return cboCbcode;
                else
                    return dtxtStartdate;
            }
        }
    }
}
