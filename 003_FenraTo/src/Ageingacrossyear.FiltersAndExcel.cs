/*
 * Holds the filter checkbox handlers, date and company lookups, Excel export and title logic for a
 * DevExpress grid screen that ages debtor and creditor balances. The select-all handlers set or
 * clear the Inactive flag only on rows the grid currently shows, then rebind the grid so it
 * redraws. FillCompany sends a financial-year date query to a service asynchronously, and the
 * result comes back through the registered completion handler. GetDates reads an end date from a
 * compressed XML response. ExcelClick picks between a direct grid export and a refresh in Excel
 * mode, depending on tcOption.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Model;
using System.Reflection;
using System.Data;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports;
using DevExpress.XtraReports.UI;
using System.Text;
using System.ServiceModel.Channels;
using System.ServiceModel;
using System.Windows.Documents;
using System.Windows.Controls.Primitives;
using AppControls;

using System.Xml.Linq;
using ICSharpCode.SharpZipLib.Zip;
using System.Windows.Threading;
using FenraTo.DayToDay.NoDelivery;
using System.Diagnostics;
using System.Data.Common;

using System.Xml.Serialization;

namespace FenraTo
{
    public partial class Ageingacrossyear : BaseControl, IBaseControl
    {
        /// <summary>
        /// Clears Inactive (sets it to 0) on every row the grid currently shows, leaving
        /// filtered-out rows as they were.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                // The `as` cast gives null if the grid is bound to anything other than a List of
                // AgeingAcrossYearSC, and the null check below then skips all work.
                AgeingAcrossYearlst = grdDebtCredtAnalysis.ItemsSource as List<AgeingAcrossYearSC>;
                if (AgeingAcrossYearlst != null)
                {
                    AgeingAcrossYearTemp = new List<AgeingAcrossYearSC>();

                    // VisibleRowCount and GetRow count only rows that pass the grid's active
                    // filter, so a filtered grid affects just that subset.
                    for (int i = 0; i < grdDebtCredtAnalysis.VisibleRowCount; i++)
                    {
                        var rowData = grdDebtCredtAnalysis.GetRow(i) as AgeingAcrossYearSC;
                        AgeingAcrossYearTemp.Add(rowData);
                    }

                    (from x in AgeingAcrossYearlst select x)
                                      .ToList()
                                      .ForEach(y => y.Inactive = (AgeingAcrossYearTemp.Contains(y) ? 0 : y.Inactive));
                    // Clearing ItemsSource before assigning the same list again makes the grid
                    // rebind and show the changed flags, since the list instance itself is
                    // unchanged.
                    grdDebtCredtAnalysis.ItemsSource = null;
                    grdDebtCredtAnalysis.ItemsSource = AgeingAcrossYearlst;
                }
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Mirror of the unchecked handler: sets Inactive to 1 on every visible row and leaves
        /// hidden rows untouched.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                AgeingAcrossYearlst = grdDebtCredtAnalysis.ItemsSource as List<AgeingAcrossYearSC>;
                if (AgeingAcrossYearlst != null)
                {
                    AgeingAcrossYearTemp = new List<AgeingAcrossYearSC>();

                    for (int i = 0; i < grdDebtCredtAnalysis.VisibleRowCount; i++)
                    {
                        var rowData = grdDebtCredtAnalysis.GetRow(i) as AgeingAcrossYearSC;
                        AgeingAcrossYearTemp.Add(rowData);
                    }

                    (from x in AgeingAcrossYearlst select x)
                                      .ToList()
                                      .ForEach(y => y.Inactive = (AgeingAcrossYearTemp.Contains(y) ? 1 : y.Inactive));
                    grdDebtCredtAnalysis.ItemsSource = null;
                    grdDebtCredtAnalysis.ItemsSource = AgeingAcrossYearlst;
                }
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unzips the named entry from ZipStream, parses it as XML, and returns a one-item list
        /// holding a modDates. Edate comes from Ldtbl/LDENDDATE and Sdate is today's date.
        /// </summary>
        public List<object> GetDates(byte[] ZipStream, string lcFileName)
        {
            try
            {
                loResult = new List<object>();
                // Any failure is logged and null is returned instead of a list. This covers a
                // missing entry, bad XML, or a missing Ldtbl or LDENDDATE element, since the
                // DateTime cast cannot handle a null element.
                var document = XDocument.Load(DeCompressor.getStreamResource(ZipStream, lcFileName));
                XElement loResponseMsg = document.Root;
                XElement LdtblXML = loResponseMsg.Element("Ldtbl");
                var g = new modDates()
                {
                    Edate = (DateTime)LdtblXML.Element("LDENDDATE"),

                    Sdate = DateTime.Today
                };
                loResult.Add(g);
                return loResult;
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Starts the lookup of the current firm's financial-year start and end dates. It only
        /// sends the request; the rows arrive later in loSvc1_LD_DatatableCompleted.
        /// </summary>
        public void FillCompany()
        {
            try
            {
                lcSQL = string.Empty;

                lcSQL += " SELECT ";
                // Both dates are formatted as mm/dd/yyyy text on the database side, so whoever
                // reads the result gets strings rather than date values.
                lcSQL += " to_Char(Dldstartdate,'mm/dd/yyyy') as LDStartdate,to_char(Dldenddate,'mm/dd/yyyy') as LDEnddate ";
                lcSQL += " FROM tblSetupparameters ";
                // Single quotes in the firm number and year are doubled so each value stays inside
                // its SQL string literal. Appending "" turns a null value into an empty string
                // before Replace is called.
                lcSQL += " where cFirmnumber='" + (CurrentCompany.Firmnumber + "").Replace("'", "''") + "' and cFayear='" + (CurrentCompany.FinancialYear + "").Replace("'", "''") + "' ";
                loSvc1 = ServiceFactory.CreateService1Client();
                // A handler is added every time this method runs. Because loSvc1 is replaced just
                // above, each new client gets its own subscription.
                loSvc1.LD_DatatableCompleted += new EventHandler<ServiceReference1.LD_DatatableCompletedEventArgs>(loSvc1_LD_DatatableCompleted);
                // The query text is sent as UTF-16 bytes. The "GetDate" argument is passed back to
                // the completion handler along with the result.
                loSvc1.LD_DatatableAsync(System.Text.Encoding.Unicode.GetBytes(lcSQL), p_Error, "GetDate");
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void nchkEntireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            // Keeps the loaded editor in a field so the Checked and Unchecked handlers can read
            // its state.
            nchkEntireExch = (CheckEdit)sender;
            // Applies the saved lbnchkEntireExch value to the freshly loaded checkbox.
            nchkEntireExch.IsChecked = lbnchkEntireExch;
            // Unsubscribes so the saved value is applied only on the first load and is not
            // reapplied if the control loads again.
            nchkEntireExch.Loaded -= new RoutedEventHandler(nchkEntireExchange_Loaded);
        }

        private void nchkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // When the whole exchange is chosen, picking single exchanges is disabled.
                if (nchkEntireExch.IsChecked == true)
                {
                    ccboExchange.IsEnabled = false;
                }
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void nchkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireExch.IsChecked == false) ccboExchange.IsEnabled = true;
        }

        private void nchkEntireBranch_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireBr.IsChecked == true) leBranch.IsEnabled = false;
        }

        private void nchkProduct_Checked(object sender, RoutedEventArgs e)
        {
            // The product flag works the opposite way from the branch and exchange flags: ticking
            // it enables the category picker instead of disabling it.
            if (nchkProd.IsChecked == true) ccboProdCat.IsEnabled = true;
        }

        private void nchkEntireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireBr.IsChecked == false) leBranch.IsEnabled = true;
        }

        private void nchkProduct_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkProd.IsChecked == false) ccboProdCat.IsEnabled = false;
        }

        /// <summary>
        /// For "brclistats2968" the grid is exported straight to Excel. For any other option the
        /// column headers are built and a refresh is run in Excel mode, but only when
        /// lRefreshedClicked is false.
        /// </summary>
        private void ExcelClick()
        {
            if (tcOption == "brclistats2968")
            {

                // The wait cursor stays up for the whole export. It is set back to the arrow only
                // after ExportDataGrid returns.
                this.Cursor = Cursors.Wait;

                DevExpress.Xpf.Grid.GridControl grdDataPrint = null;
                string tcReportDocumentTitle = string.Empty;
                string tcColumnFilterExcel = string.Empty;
                string tcDefaultFileName = string.Empty;
                string boldFieldList = string.Empty;
                string boldBGColorList = string.Empty;

                grdDataPrint = this.grdDebtCredtAnalysis;
                tcReportDocumentTitle = "SEBI Creditors Fund Release For F.Y. : " + CurrentCompany.FinancialYear + "|" + "Transaction As On Date: " + dtxtFinDate.DateTime.ToString("dd/MM/yyyy");
                boldFieldList = "SEBICreditorsFundRelease.xml";
                tcDefaultFileName = "SEBICreditorsFundRelease";
                tcColumnFilterExcel = "CCLIENTCODE";
                boldBGColorList = "Yellow";

                // ExportDataGrid returns a message string. A blank string means there is nothing
                // to show the user, and any other text is displayed in the box below.
                string isValidSave = ExportToExcel.ExportDataGrid(grdDataPrint, boldFieldList, tcDefaultFileName, tcReportDocumentTitle, CurrentCompany.Telnofen, tcColumnFilterExcel, boldBGColorList, AppResources.XLVersion);

                if (!string.IsNullOrWhiteSpace(isValidSave))
                    MessageHelper.Show(isValidSave, "Excel");

                this.Cursor = Cursors.Arrow;

            }
            else
            {
                if (lRefreshedClicked == false)
                {
                    // Each blank bucket heading falls back to a default day offset in steps of 15
                    // after T - 7. For example, an empty lcSpinHead3 becomes "T - 30", while a
                    // user-entered heading is kept as it is.
                    lcSpinHead1 = (string.IsNullOrWhiteSpace(lcSpinHead1)) ? "T - 7" : lcSpinHead1;
                    lcSpinHead2 = (string.IsNullOrWhiteSpace(lcSpinHead2)) ? "T - 15" : lcSpinHead2;
                    lcSpinHead3 = (string.IsNullOrWhiteSpace(lcSpinHead3)) ? "T - 30" : lcSpinHead3;
                    lcSpinHead4 = (string.IsNullOrWhiteSpace(lcSpinHead4)) ? "T - 45" : lcSpinHead4;
                    lcSpinHead5 = (string.IsNullOrWhiteSpace(lcSpinHead5)) ? "T - 60" : lcSpinHead5;
                    lcSpinHead6 = (string.IsNullOrWhiteSpace(lcSpinHead6)) ? "T - 75" : lcSpinHead6;
                    lcSpinHead7 = (string.IsNullOrWhiteSpace(lcSpinHead7)) ? "T - 90" : lcSpinHead7;
                    lcSpinHead8 = (string.IsNullOrWhiteSpace(lcSpinHead8)) ? "T - 105" : lcSpinHead8;
                    lcSpinHead9 = (string.IsNullOrWhiteSpace(lcSpinHead9)) ? "T - 120" : lcSpinHead9;
                    lcSpinHead10 = (string.IsNullOrWhiteSpace(lcSpinHead10)) ? "T - 135" : lcSpinHead10;
                    lcSpinHead11 = (string.IsNullOrWhiteSpace(lcSpinHead11)) ? "T - 150" : lcSpinHead11;
                    lcSpinHead12 = (string.IsNullOrWhiteSpace(lcSpinHead12)) ? "T - 165" : lcSpinHead12;

                    if (tcOption == "brDebtorsCre1837")
                    {
                        // tcColHeader is a pipe-separated list of column headings that ends with a
                        // trailing pipe. The debtors-with-minimum-balance layout adds dealer and
                        // hierarchy columns ahead of the twelve buckets.
                        tcColHeader = "ClientCode|ClientName|Family|BranchCode|Terminal|Dealer|TeamLeader|Introducer|Relationship|SubFamily|Currbalance|" +
                            lcSpinHead1 + "|" +
                            lcSpinHead2 + "|" +
                            lcSpinHead3 + "|" +
                            lcSpinHead4 + "|" +
                            lcSpinHead5 + "|" +
                            lcSpinHead6 + "| " +
                            lcSpinHead7 + "|" +
                            lcSpinHead8 + "|" +
                            lcSpinHead9 + "|" +
                            lcSpinHead10 + "|" +
                            lcSpinHead11 + "|" +
                            lcSpinHead12 + "|";
                    }
                    else
                    {
                        // The default layout adds account opening date before the buckets and five
                        // stock and collateral value columns after them.
                        tcColHeader = "ClientCode|ClientName|AcOpeningDate|BranchCode|Family|SubFamily|Currbalance|" +
                            lcSpinHead1 + "|" +
                            lcSpinHead2 + "|" +
                            lcSpinHead3 + "|" +
                            lcSpinHead4 + "|" +
                            lcSpinHead5 + "|" +
                            lcSpinHead6 + "| " +
                            lcSpinHead7 + "|" +
                            lcSpinHead8 + "|" +
                            lcSpinHead9 + "|" +
                            lcSpinHead10 + "|" +
                            lcSpinHead11 + "|" +
                            lcSpinHead12 + "|" +
                            "BenStockValue|POAStockValue|MarginStockValue|TotalStockValue|CollateralValue|";
                    }
                    // The "Excel" argument passes the export mode on to RefreshClick, which uses
                    // tcColHeader for the output.
                    RefreshClick("Excel");
                }
            }
        }

        public string GetTitle()
        {

            // Maps each known tcOption code to its report title. Any other code gets the general
            // debtors-creditors ageing title.
            if (tcOption == "brDebtorsCre1837") return "Debtors Ageing With Minimum Balance";
            else if (tcOption == "brNOWFrontEn2573") return "Ageing Block Template";
            else if (tcOption == "brclistats2968") return "SEBI Creditors Funds Release";
            else return "Debtors - Creditors Ageing Analysis";
        }

        /// <summary>Sets the Focus to a control/</summary>
        public Control DefaultFocusableControl
        {
            get
            {
                // The financial-date editor is the control that receives default focus.
                return dtxtFinDate;
            }
        }
    }
}
