/*
 * Handles the completion of the asynchronous cash and bank summary request made through the
 * mWindowRep proxy and turns its zipped result into a printable report. The handler detaches
 * itself from the proxy event, clears the loading flag, and then either shows the returned error
 * or unpacks the result as XML. For the matching menu key it builds a monthly or a daily
 * DevExpress report, fills its hidden parameters from this form's filter controls, and passes it
 * to ReportModel with this control. It shares state with the rest of the partial class through
 * fields such as PreFinancialYear, lcFile, MenuName and tcDailyMnth.
 */
#region USING CLAUSES

using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using AppControls;
using Model;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Printing;
using System.Windows.Forms;

#endregion

namespace FenraTo.MainReports
{
    public partial class InCashBank_Op_Sel : BaseControl
    {
        /// <summary>
        /// Runs once per request. Because it unsubscribes itself, the code that starts a request
        /// has to subscribe it again each time, or the next completion goes unhandled.
        /// </summary>
        void mWindowRep_getCashBankSummarySCCompleted(object sender, ReportDataProxy.getCashBankSummarySCCompletedEventArgs e)
        {

            IsLoading = false;
            // Removing the handler here means a fresh subscription before the next request does
            // not make this method run twice for one completion.
            mWindowRep.getCashBankSummarySCCompleted -= new EventHandler<ReportDataProxy.getCashBankSummarySCCompletedEventArgs>(mWindowRep_getCashBankSummarySCCompleted);

            IsLoading = false;
            int p_lnreport_no = 0;

            // On failure the error goes to MessageHelper and no report is built. The loading flag
            // was already cleared above, so the form does not stay in its loading state.
            if (e.Error != null)
                MessageHelper.Show(e.Error);

            else
            {               

                FenraTo.Web.Reports.CBankSummaryRPT oBatchRp;
                FenraTo.Web.Reports.CBankSmaryDaily oBatchRP1;
                // The financial year text is taken from the combo box here and reused by the
                // monthly report. The daily report reads CurrentCompany.FinancialYear instead.
                PreFinancialYear = cboFinyear.Text;
                // lcFile keeps the output type returned with the result in a field of the class.
                lcFile = e.p_OutputType;

                if (chkentireexchange.IsChecked == true || chkentirebranch.IsChecked == true) p_lnreport_no = 109; else p_lnreport_no = 109;

                // The result is unpacked with the ".xml" extension before any report is created,
                // because each report later receives the zip name without ".zip" in its xmlFile
                // parameter.
                DeCompressor.UnZipFile(e.Result, ".xml", false); 

                // Only this menu key leads to a report. For any other MenuName the result is
                // unpacked and the handler ends.
                if (MenuName == "brCashBankDe942")
                {
                    // The exact string "Monthly" selects CBankSummaryRPT. Any other value of
                    // tcDailyMnth, null included, selects the daily CBankSmaryDaily report.
                    if (tcDailyMnth == "Monthly")
                    {
                        oBatchRp = new FenraTo.Web.Reports.CBankSummaryRPT();
                        oBatchRp.Parameters["FinYear"].Value = PreFinancialYear = PreFinancialYear;
                        oBatchRp.Parameters["FinYear"].Visible = false;

                        // Both address lines are joined with one space, so an empty second line
                        // leaves a trailing space.
                        oBatchRp.Parameters["Add1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        oBatchRp.Parameters["Add1"].Visible = false;

                        // The period is the display text of the two date editors joined by " To ",
                        // so it follows whatever format those editors show.
                        oBatchRp.Parameters["DtStart"].Value = dtxtStartdate.DisplayText.ToString() + " To " + dtxtEnddate.DisplayText.ToString();
                        oBatchRp.Parameters["DtStart"].Visible = false;

                        // Trim drops leading and trailing spaces from the cash or bank code before
                        // it reaches the report.
                        oBatchRp.Parameters["CbCode"].Value = tcCashbankcode.Trim();
                        oBatchRp.Parameters["CbCode"].Visible = false;
                        oBatchRp.Parameters["CbName"].Value = ctxtCashbankname.Text;
                        oBatchRp.Parameters["CbName"].Visible = false;
                        // Long selections are shortened for the header. With branch text
                        // "B1,B2,B3,B4" the split gives four parts and the value becomes "B1, B2,
                        // B3...". With three or fewer parts the text passes unchanged, and empty
                        // text splits into one empty part and stays empty. When the entire-branch
                        // box is checked the value is "All" instead.
                        string[] bra = leBranch.Text.Split(',');
                        oBatchRp.Parameters["BRANCHCODE"].Value = chkentirebranch.IsChecked == true ? "All" : bra.Count() <= 3 ? leBranch.Text : bra[0] + ", " + bra[1] + ", " + bra[2] + "...";
                        
                        oBatchRp.Parameters["BRANCHCODE"].Visible = false;

                        // Exchanges are separated by semicolons. "A;B" has two parts and becomes
                        // "A,B", while four or more parts are cut to the first three followed by
                        // "...".
                        string[] exch = ccboExchange.Text.Split(';');
                        oBatchRp.Parameters["EXCHCODE"].Value = chkentireexchange.IsChecked == true ? "All" : exch.Count() <= 3 ? ccboExchange.Text.Replace(";", ",") : exch[0] + ", " + exch[1] + ", " + exch[2] + "...";
                        
                        oBatchRp.Parameters["EXCHCODE"].Visible = false;

                        oBatchRp.Parameters["FinYear"].Visible = false;

                        oBatchRp.Parameters["Add1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        oBatchRp.Parameters["Add1"].Visible = false;

                        oBatchRp.Parameters["DtStart"].Value = dtxtStartdate.DisplayText.ToString() + " To " + dtxtEnddate.DisplayText.ToString();
                        oBatchRp.Parameters["DtStart"].Visible = false;

                        oBatchRp.Parameters["CbCode"].Value = tcCashbankcode.Trim();
                        oBatchRp.Parameters["CbCode"].Visible = false;
                        oBatchRp.Parameters["CbName"].Value = ctxtCashbankname.Text;
                        oBatchRp.Parameters["CbName"].Visible = false;
                        string[] braa = leBranch.Text.Split(',');
                        oBatchRp.Parameters["BRANCHCODE"].Value = chkentirebranch.IsChecked == true ? "All" : braa.Count() <= 3 ? leBranch.Text : braa[0] + ", " + braa[1] + ", " + braa[2] + "...";


                        oBatchRp.Parameters["BRANCHCODE"].Visible = false;

                        string[] exchh = ccboExchange.Text.Split(';');
                        oBatchRp.Parameters["EXCHCODE"].Value = chkentireexchange.IsChecked == true ? "All" : exchh.Count() <= 3 ? ccboExchange.Text.Replace(";", ",") : exchh[0] + ", " + exch[1] + ", " + exch[2] + "...";

                        oBatchRp.Parameters["EXCHCODE"].Visible = false;

                        // Zone and region text use commas and follow the same rule: "All" when
                        // their entire box is checked, the text as it is for up to three parts,
                        // otherwise the first three parts and "...".
                        string[] pchz = ccboZone.Text.Split(',');
                        oBatchRp.Parameters["Zone"].Value = chkentirezone.IsChecked == true ? "All" : pchz.Count() <= 3 ? ccboZone.Text : pchz[0] + ", " + pchz[1] + ", " + pchz[2] + "...";

                        oBatchRp.Parameters["Zone"].Visible = false;

                        string[] rd = lcRegion.Text.Split(',');
                        oBatchRp.Parameters["Region"].Value = chkentireRegion.IsChecked == true ? "All" : rd.Count() <= 3 ? lcRegion.Text : rd[0] + ", " + rd[1] + ", " + rd[2] + "...";

                        oBatchRp.Parameters["Region"].Visible = false;

                        // When the product box is checked, SelectedItem must be a
                        // GetProductMaster. A null selection throws when CPRODUCTDESCRIPTION is
                        // read, and an item of another type makes the cast throw. When the box is
                        // unchecked the value is "All".
                        oBatchRp.Parameters["ProductCode"].Value = chkentireProduct.IsChecked == true ? (((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION) : "All";
                       
                        oBatchRp.Parameters["ProductCode"].Visible = false;
                        // The report number is written as the literal 109, independent of
                        // p_lnreport_no.
                        oBatchRp.Parameters["ReportNo"].Value = 109;
                        oBatchRp.Parameters["ReportNo"].Visible = false;
                        // The xmlFile value drops ".zip" from the zip name, so "abc.zip" becomes
                        // "abc". Replace removes every ".zip" in the name, not only the one at the
                        // end.
                        oBatchRp.Parameters["xmlFile"].Value = e.Result.ZipName.Replace(".zip", "");
                        // The report is handed to ReportModel together with this control. The
                        // ReportModel instance itself is not stored anywhere.
                        new ReportModel(oBatchRp, this, null, true);

                        string[] pchzz = ccboZone.Text.Split(',');
                        oBatchRp.Parameters["Zone"].Value = chkentirezone.IsChecked == true ? "All" : pchzz.Count() <= 3 ? ccboZone.Text : pchzz[0] + ", " + pchzz[1] + ", " + pchzz[2] + "...";

                        oBatchRp.Parameters["Zone"].Visible = false;

                        string[] rdd = lcRegion.Text.Split(',');
                        oBatchRp.Parameters["Region"].Value = chkentireRegion.IsChecked == true ? "All" : rdd.Count() <= 3 ? lcRegion.Text : rdd[0] + ", " + rdd[1] + ", " + rdd[2] + "...";

                        oBatchRp.Parameters["Region"].Visible = false;

                        oBatchRp.Parameters["ProductCode"].Value = chkentireProduct.IsChecked == true ? (((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION) : "All";
                        
                        oBatchRp.Parameters["ProductCode"].Visible = false;
                        oBatchRp.Parameters["ReportNo"].Value = 109;
                        oBatchRp.Parameters["ReportNo"].Visible = false;
                        oBatchRp.Parameters["xmlFile"].Value = e.Result.ZipName.Replace(".zip", "");
                    }
                    else
                    {
                        // The daily layout receives the same set of hidden parameters as the
                        // monthly one, but its financial year comes from the current company.
                        oBatchRP1 = new FenraTo.Web.Reports.CBankSmaryDaily();
                        oBatchRP1.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                        oBatchRP1.Parameters["FinYear"].Visible = false;

                        oBatchRP1.Parameters["Add1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        oBatchRP1.Parameters["Add1"].Visible = false;

                        oBatchRP1.Parameters["DtStart"].Value = dtxtStartdate.DisplayText.ToString() + " To " + dtxtEnddate.DisplayText.ToString();
                        oBatchRP1.Parameters["DtStart"].Visible = false;

                        oBatchRP1.Parameters["CbCode"].Value = tcCashbankcode.Trim() ;
                        oBatchRP1.Parameters["CbCode"].Visible = false;
                        oBatchRP1.Parameters["CbName"].Value = ctxtCashbankname.Text;
                        oBatchRP1.Parameters["CbName"].Visible = false;

                        string[] bra = leBranch.Text.Split(',');
                        // Uses the same three-part truncation as the monthly branch, so
                        // "B1,B2,B3,B4" again becomes "B1, B2, B3...".
                        oBatchRP1.Parameters["BRANCHCODE"].Value = chkentirebranch.IsChecked == true ? "All" : bra.Count() <= 3 ? leBranch.Text : bra[0] + ", " + bra[1] + ", " + bra[2] + "...";

                        oBatchRP1.Parameters["BRANCHCODE"].Visible = false;

                        string[] exch = ccboExchange.Text.Split(';');
                        // Semicolon-separated exchange text is rewritten with commas when it has
                        // at most three parts, as in the monthly report.
                        oBatchRP1.Parameters["EXCHCODE"].Value = chkentireexchange.IsChecked == true ? "All" : exch.Count() <= 3 ? ccboExchange.Text.Replace(";", ",") : exch[0] + ", " + exch[1] + ", " + exch[2] + "...";

                        oBatchRP1.Parameters["EXCHCODE"].Visible = false;

                        oBatchRP1.Parameters["FinYear"].Visible = false;

                        oBatchRP1.Parameters["Add1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        oBatchRP1.Parameters["Add1"].Visible = false;

                        oBatchRP1.Parameters["DtStart"].Value = dtxtStartdate.DisplayText.ToString() + " To " + dtxtEnddate.DisplayText.ToString();
                        oBatchRP1.Parameters["DtStart"].Visible = false;

                        oBatchRP1.Parameters["CbCode"].Value = tcCashbankcode.Trim();
                        oBatchRP1.Parameters["CbCode"].Visible = false;
                        oBatchRP1.Parameters["CbName"].Value = ctxtCashbankname.Text;
                        oBatchRP1.Parameters["CbName"].Visible = false;

                        string[] brac = leBranch.Text.Split(',');
                        oBatchRP1.Parameters["BRANCHCODE"].Value = chkentirebranch.IsChecked == true ? "All" : brac.Count() <= 3 ? leBranch.Text : brac[0] + ", " + brac[1] + ", " + brac[2] + "...";

                        oBatchRP1.Parameters["BRANCHCODE"].Visible = false;

                        string[] exchd = ccboExchange.Text.Split(';');
                        oBatchRP1.Parameters["EXCHCODE"].Value = chkentireexchange.IsChecked == true ? "All" : exchd.Count() <= 3 ? ccboExchange.Text.Replace(";", ",") : exchd[0] + ", " + exchd[1] + ", " + exchd[2] + "...";

                        oBatchRP1.Parameters["EXCHCODE"].Visible = false;

                        string[] pchz = ccboZone.Text.Split(',');
                        oBatchRP1.Parameters["Zone"].Value = chkentirezone.IsChecked == true ? "All" : pchz.Count() <= 3 ? ccboZone.Text : pchz[0] + ", " + pchz[1] + ", " + pchz[2] + "...";

                        oBatchRP1.Parameters["Zone"].Visible = false;

                        string[] rd = lcRegion.Text.Split(',');
                        oBatchRP1.Parameters["Region"].Value = chkentireRegion.IsChecked == true ? "All" : rd.Count() <= 3 ? lcRegion.Text : rd[0] + ", " + rd[1] + ", " + rd[2] + "...";

                        oBatchRP1.Parameters["Region"].Visible = false;

                        // Needs the same GetProductMaster selection in the product combo box
                        // whenever the product box is checked.
                        oBatchRP1.Parameters["ProductCode"].Value = chkentireProduct.IsChecked == true ? (((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION) : "All";
                       
                        oBatchRP1.Parameters["ProductCode"].Visible = false;
                        oBatchRP1.Parameters["ReportNo"].Value = 109;
                        oBatchRP1.Parameters["ReportNo"].Visible = false;
                        // Takes the same file name derived from the zip name, so both layouts
                        // point at data produced by the unpacking step above.
                        oBatchRP1.Parameters["xmlFile"].Value = e.Result.ZipName.Replace(".zip", "");
                        // The daily report is handed to ReportModel with this control, in the same
                        // way as the monthly one.
                        new ReportModel(oBatchRP1, this, null, true);

                        string[] pchzz = ccboZone.Text.Split(',');
                        oBatchRP1.Parameters["Zone"].Value = chkentirezone.IsChecked == true ? "All" : pchzz.Count() <= 3 ? ccboZone.Text : pchzz[0] + ", " + pchzz[1] + ", " + pchzz[2] + "...";

                        oBatchRP1.Parameters["Zone"].Visible = false;

                        string[] rdd = lcRegion.Text.Split(',');
                        oBatchRP1.Parameters["Region"].Value = chkentireRegion.IsChecked == true ? "All" : rdd.Count() <= 3 ? lcRegion.Text : rdd[0] + ", " + rdd[1] + ", " + rdd[2] + "...";

                        oBatchRP1.Parameters["Region"].Visible = false;

                        oBatchRP1.Parameters["ProductCode"].Value = chkentireProduct.IsChecked == true ? (((GetProductMaster)ccboProductcategory.SelectedItem).CPRODUCTDESCRIPTION) : "All";
                       
                        oBatchRP1.Parameters["ProductCode"].Visible = false;
                        oBatchRP1.Parameters["ReportNo"].Value = 109;
                        oBatchRP1.Parameters["ReportNo"].Visible = false;
                        oBatchRP1.Parameters["xmlFile"].Value = e.Result.ZipName.Replace(".zip", "");
                    }

                }
            }
        }
    }
}
