/*
 * Turns a grid cell into the list of options for its row, picked by the row's report code. Convert
 * reads the cell's row as Model.Reportdetails and compares its ReportCode with nine fixed codes.
 * It returns the matching ComboBoxSource field. Each field starts empty and is filled on the first
 * request for its code, then handed back unchanged on later calls, so the fields act as a
 * per-instance cache shared by every cell converted through the same converter object. ConvertBack
 * is not usable, so the binding must be one-way.
 */
using DevExpress.XtraReports.UI;
using Model;
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Shapes;
using AppControls;
using System.Net.Mail;
using DevExpress.Spreadsheet;
using DevExpress.Pdf.Native;
using DevExpress.Office.Utils;
using TalteTra;
using DevExpress.XtraEditors;
using DevExpress.XtraTreeList.Nodes;
using DevExpress.Utils.Extensions;

using DevExpress.Xpf.Editors.ExpressionEditor;
using System.Windows.Controls.Primitives;using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.TreeList;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Data;

using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Data;

namespace FenraTo.MainReport
{
    /// <summary>
    /// Supplies the option list for a settings-grid cell, chosen by the ReportCode of the row the
    /// cell belongs to. Each report code has its own field, so a code always gets back the same
    /// collection instance.
    /// </summary>
    public class MyItemsSourceConverter : IValueConverter
    {
        /// <summary>
        /// One cache per report code, all empty at construction. An empty field is the signal that
        /// its list has not been built yet. Nothing here ever clears or rebuilds a list once it has
        /// items.
        /// </summary>
        ComboBoxSource financialstatement = new ComboBoxSource();
        ComboBoxSource dailycontract = new ComboBoxSource();
        ComboBoxSource clientbill = new ComboBoxSource();
        ComboBoxSource dematholding = new ComboBoxSource();
        ComboBoxSource InitialMarginStatement = new ComboBoxSource();
        ComboBoxSource FinancialDematHolding = new ComboBoxSource();
        ComboBoxSource Form10db = new ComboBoxSource();
        ComboBoxSource MarginStatusStatement = new ComboBoxSource();
        ComboBoxSource SebiMTF = new ComboBoxSource();
        /// <summary>
        /// The value is expected to be a GridCellData. Any other non-null type fails the cast and
        /// throws InvalidCastException.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // A null cell, or a cell with no row, yields null, which the grid treats as having no
            // options.
            if (value == null)
                return null;
            // This empty default is always overwritten before use, because the return below exits
            // first when there is no row.
            string sectioncode = string.Empty;
            // Casting a null Row to Reportdetails yields null, so a missing row returns null here.
            // A row of any other type throws InvalidCastException on this cast instead.
            if ((Model.Reportdetails)((GridCellData)value).RowData.Row == null)
                return null;
            // The report code is compared exactly, with case and spacing as given. A code not
            // listed below falls through and gets null.
            sectioncode = ((Model.Reportdetails)((GridCellData)value).RowData.Row).ReportCode;
            // The branch order does not matter, because every branch tests a distinct literal
            // code.
            if (sectioncode == "RPT-000004")
            {
                // A non-empty list is returned as it is. Without this guard each conversion would
                // append another eight items, so the second call would give 16 entries and the
                // third 24.
                if (financialstatement.Count > 0)
                    return financialstatement;
                // The order of the Add calls is the order the options are listed in. The first
                // fill gives eight entries.
                financialstatement.Add(new ComboBoxData() { DisplayMember = "Merge Financial Margin A/c" });
                financialstatement.Add(new ComboBoxData() { DisplayMember = "Only E-Confirmation Clients" });
                financialstatement.Add(new ComboBoxData() { DisplayMember = "Exclude E-Confirmation" });
                financialstatement.Add(new ComboBoxData() { DisplayMember = "Single Line Narration" });
                financialstatement.Add(new ComboBoxData() { DisplayMember = "Print Accounts Without Transactions" });
                financialstatement.Add(new ComboBoxData() { DisplayMember = "Financial Confirmation" });
                financialstatement.Add(new ComboBoxData() { DisplayMember = "Only Client" });
                financialstatement.Add(new ComboBoxData() { DisplayMember = "Print Accounts Only Transactions" });
                
                return financialstatement;
            }
            else if (sectioncode == "RPT-000005")
            {
                // The list has ten or eleven items depending on the check below. That check runs
                // only while the list is empty, so its first result is kept for the life of this
                // converter, even if the licence value or Helper.MyCondition() changes later.
                if (dailycontract.Count > 0)
                    return dailycontract;
                dailycontract.Add(new ComboBoxData() { DisplayMember = "Alternate Colour" });
                dailycontract.Add(new ComboBoxData() { DisplayMember = "Ignore Institution" });
                dailycontract.Add(new ComboBoxData() { DisplayMember = "Merge Contract" });
                dailycontract.Add(new ComboBoxData() { DisplayMember = "Mutual Fund" });
                dailycontract.Add(new ComboBoxData() { DisplayMember = "Only E-Confirmation Clients" });
                dailycontract.Add(new ComboBoxData() { DisplayMember = "GST Implementation" });
                dailycontract.Add(new ComboBoxData() { DisplayMember = "Commodity Merged Contract" });
                dailycontract.Add(new ComboBoxData() { DisplayMember = "Include B/F" });
                dailycontract.Add(new ComboBoxData() { DisplayMember = "Single Page Header" });
                dailycontract.Add(new ComboBoxData() { DisplayMember = "Enable Clear Corp" });
                // This extra contract-note option appears only when the application's licence
                // value is "ACM-000001" or Helper.MyCondition() is true. Otherwise the list ends
                // at "Enable Clear Corp".
                if (((App)Application.Current).lcLicVal == "ACM-000001" || Helper.MyCondition())
                {
                    // When added, this becomes the eleventh and last entry, after "Enable Clear
                    // Corp".
                    dailycontract.Add(new ComboBoxData() { DisplayMember = "Without Other Levies" });
                }
               
                return dailycontract;
            }
            else if (sectioncode == "RPT-000006")
            {
                // The same fill-once rule applies to each code below. Only the option texts and
                // their count differ; here there are three.
                if (clientbill.Count > 0)
                    return clientbill;
                clientbill.Add(new ComboBoxData() { DisplayMember = "All Clients" });
                clientbill.Add(new ComboBoxData() { DisplayMember = "Only E-Confirm" });
                clientbill.Add(new ComboBoxData() { DisplayMember = "Non E-Confirm" });
                
                return clientbill;
            }
            else if (sectioncode == "RPT-000008")
            {
                if (dematholding.Count > 0)
                    return dematholding;
                // Text such as "Only E-Confirmation Clients" repeats across several codes. Each
                // list still builds its own ComboBoxData objects, so changing an item in one list
                // leaves the others alone.
                dematholding.Add(new ComboBoxData() { DisplayMember = "Demat Confirmation" });
                dematholding.Add(new ComboBoxData() { DisplayMember = "Only E-Confirmation Clients" });
                dematholding.Add(new ComboBoxData() { DisplayMember = "Exclude E-Confirmation" });
                
                return dematholding;
            }
            else if (sectioncode == "RPT-000014")
            {
                // Six options for this code, built once.
                if (InitialMarginStatement.Count > 0)
                    return InitialMarginStatement;
                InitialMarginStatement.Add(new ComboBoxData() { DisplayMember = "Print Transactions" });
                InitialMarginStatement.Add(new ComboBoxData() { DisplayMember = "Print Net O/S Summary" });
                InitialMarginStatement.Add(new ComboBoxData() { DisplayMember = "Print Bullish-Bearish Position" });
                InitialMarginStatement.Add(new ComboBoxData() { DisplayMember = "Print Scrip Span Breakup" });
                InitialMarginStatement.Add(new ComboBoxData() { DisplayMember = "Only Approved Scrip" });
                InitialMarginStatement.Add(new ComboBoxData() { DisplayMember = "Ignore Illiquid Scrips" });
                
                return InitialMarginStatement;
            }
            else if (sectioncode == "RPT-000022")
            {
                if (FinancialDematHolding.Count > 0)
                    return FinancialDematHolding;
                // Some of these six texts also appear in the RPT-000004 list, but in a different
                // order and with "Include InActive Clients" only here.
                FinancialDematHolding.Add(new ComboBoxData() { DisplayMember = "Financial Confirmation" });
                FinancialDematHolding.Add(new ComboBoxData() { DisplayMember = "Exclude E-Confirmation" });
                FinancialDematHolding.Add(new ComboBoxData() { DisplayMember = "Merge Financial Margin A/c" });
                FinancialDematHolding.Add(new ComboBoxData() { DisplayMember = "Print Accounts Without Transactions" });
                FinancialDematHolding.Add(new ComboBoxData() { DisplayMember = "Include InActive Clients" });
                FinancialDematHolding.Add(new ComboBoxData() { DisplayMember = "Only Client" });
               
                return FinancialDematHolding;
            }

            else if (sectioncode == "RPT-009998")
            {
                // The smallest list, with two options.
                if (Form10db.Count > 0)
                    return Form10db;
                Form10db.Add(new ComboBoxData() { DisplayMember = "Ignore E-Confirmation" });
                Form10db.Add(new ComboBoxData() { DisplayMember = "Only E-Confirmation Clients" });
                
                return Form10db;
            }
            else if (sectioncode == "RPT-009999")
            {
                // The longest list, with 21 options, all added on the first request for
                // RPT-009999.
                if (MarginStatusStatement.Count > 0)
                    return MarginStatusStatement;
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Print Only Bounced" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Print Only Failures" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Custom Report" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Hair-Cut Apply" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Include POA Stocks" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Exclude E-Confirmation" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Only E-Confirmation" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Scrip Var Margin" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "P-POA" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Latest Circular" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "T+1 Clear Balance" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Ignore Institution Trade" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Expose Margin as Additional" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Master Stock Position" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Report Header Colour" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Master as Additional" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Ben to Pool Actual" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Ignore CUSA Account" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Include LAS Client" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Personal Val. Factor" });
                MarginStatusStatement.Add(new ComboBoxData() { DisplayMember = "Use Agreement Number" });
               
                return MarginStatusStatement;
            }
            else if (sectioncode == "RPT-000027")
            {
                // Seven options for RPT-000027. "Use Agreement Number" is last here, as it is in
                // the RPT-009999 list, but each list holds its own item object.
                if (SebiMTF.Count > 0)
                    return SebiMTF;
                SebiMTF.Add(new ComboBoxData() { DisplayMember = "Include Margin A/c" });
                SebiMTF.Add(new ComboBoxData() { DisplayMember = "Include FO Balance" });
                SebiMTF.Add(new ComboBoxData() { DisplayMember = "Transfer Mode Clearance" });
                SebiMTF.Add(new ComboBoxData() { DisplayMember = "Clear Balance" });
                SebiMTF.Add(new ComboBoxData() { DisplayMember = "Funded Stock at Cost" });
                SebiMTF.Add(new ComboBoxData() { DisplayMember = "Ignore ELM" });
                SebiMTF.Add(new ComboBoxData() { DisplayMember = "Use Agreement Number" });
               
                return SebiMTF;
            }
            // Codes that matched nothing leave every cache field untouched.
            return null;
        }

        /// <summary>
        /// The options are only read by the grid, so converting back is not supported and throws.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Any binding that writes back through this converter fails here at run time, not at
            // compile time.
            throw new NotImplementedException();
        }
    }
}
