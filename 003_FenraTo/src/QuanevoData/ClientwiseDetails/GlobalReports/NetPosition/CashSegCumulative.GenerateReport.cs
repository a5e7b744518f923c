/*
 * Builds and launches one cash-segment report for the control: it picks a report class from
 * OptionType, fills that report's named parameters from the three filter objects, and hands the
 * report to ReportModel. The ShortTermL2559 and ShortTermL2561 paths share a parameter set built
 * from _objSpecParam, while PersonalAd2566 and the default cost-basis report take company details,
 * a serialized copy of the filter criteria and the date range from _listParam. When ReportType is
 * "Entire PDF", _Counter and the shared _PrintTruckLoader let only the call made while _Counter is
 * 0 open the progress tab and start the report.
 */
using System;
using System.Linq;
using System.Windows;
using System.ServiceModel;
using System.Windows.Markup;
using System.Windows.Controls;
using DevExpress.XtraReports.UI;
using System.Windows.Documents.Serialization;
using DevExpress.Xpf.Docking;
using DevExpress.XtraPrinting.Native;
using System.Windows.Interop;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Office.Utils;
using DevExpress.Pdf;
using System.Windows.Forms;
using Microsoft.VisualBasic.FileIO;
using System.ServiceModel.Channels;
using System.ServiceModel.Security;
using AppControls;


namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    public partial class CashSegCumulative : BaseControl, IBaseControl
    {  
        
        /// <summary>
        /// OptionType picks the report class and its parameters, and _Counter is read for file
        /// names and headings. Both are shared fields, so they must be set before the call.
        /// </summary>
        private void Generatereport(Model.CashSegListParam _listParam, Model.CashSegmentClientEntitySC _objCashSegmentFilterCriteria, Model.ModTurnoverSC _objSpecParam, string FileExt,string tcClientFilter)
        {
            // Defaults used when OptionType matches none of the three checks below, giving the
            // cost-basis report.
            lcReportHeading = "Cost Base -";
            // Declared dynamic because the report classes differ and each is given a different set
            // of parameter names.
            dynamic a = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.NetPosition.CashSegmentCostBasis();
            lcReportName = "FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.NetPosition.CashSegmentCostBasis";
            // This check stands alone, while the next one opens the if/else-if chain for
            // ShortTermL2561 and PersonalAd2566.
            if (OptionType == "ShortTermL2559")
            {
                a = new FenraTo.Web.Reports.ShortLongTermCapitalGains();
                lcReportName = "FenraTo.Web.Reports.ShortLongTermCapitalGains";
                lcReportHeading = "Short/Long Term";
            }
            if (OptionType == "ShortTermL2561")
            {                
                a = new FenraTo.Web.Reports.ShortLongTermSummRpt();
                lcReportName = "FenraTo.Web.Reports.ShortLongTermSummRpt";
                lcReportHeading = "Short/Long Term Summary";

            }
            else if (OptionType == "PersonalAd2566")
            {
                a = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.NetPosition.PortfolioPositionRpt();
                lcReportName = "FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.NetPosition.PortfolioPositionRpt";
                lcReportHeading = "Portfolio Position -";
            }
            // A missing code list becomes an empty array, so the Count checks below see zero and
            // the three-item summary is not built.
            var exchId = _listParam.tcEXchangeCode?.Split(',') ?? new string[0];
            var booKId = _listParam.tcBooktypeCode?.Split(',') ?? new string[0];
            if (OptionType == "ShortTermL2559")
            {                
                // Collapses a doubled extension, so "x.txt.txt" becomes "x.txt".
                lnCashSegmentClientEntitySC.EntirePDFFileName = FileExt.Replace(".txt.txt", ".txt");
                // With more than three book types only the first three are shown, so "A,B,C,D"
                // displays as "A, B, C...". An entire-book-type flag of 1 shows "All".
                a.Parameters["tcBookType"].Value = _objSpecParam.tnEntirebooktype == 1 ? "All" : booKId.Count() > 3 ? $"{booKId[0]}, {booKId[1]}, {booKId[2]}..." : _objSpecParam.tcExchangecode;
                a.Parameters["tcExchange"].Value = _objSpecParam.tnEntireexchange == 1 ? "All" : exchId.Count() > 3 ? $"{exchId[0]}, {exchId[1]}, {exchId[2]}..." : _objSpecParam.tcExchangecode;
                a.Parameters["tcOptionType"].Value = OptionType;

                a.Parameters["tdFromdate"].Value = _objSpecParam.tdStartdate.ToString("dd/MM/yyyy");
                a.Parameters["tdTodate"].Value = _objSpecParam.tdEnddate.ToString("dd/MM/yyyy");
                // Joins option type, counter and file name with pipes, for example
                // "ShortTermL2559|0|name.txt".
                a.Parameters["XMLCLIENTSPEC"].Value = $"{OptionType}|{_Counter}|{FileExt}.txt";
                // PageSkip is a member of the control, not of the filter objects.
                a.Parameters["tlPageSkip"].Value = PageSkip;
                a.Parameters["tcReportType"].Value = _objCashSegmentFilterCriteria.ReportType;
                a.Parameters["tcTermcode"].Value = _objCashSegmentFilterCriteria.CTERMCODE;
                a.Parameters["tcBranchcode"].Value = _objCashSegmentFilterCriteria.BrCode;


            }
            else if(OptionType == "ShortTermL2561")
            {
                lnCashSegmentClientEntitySC.EntirePDFFileName = FileExt.Replace(".txt.txt", ".txt");
                // Same rule as the ternary in the ShortTermL2559 branch, written out as if/else:
                // "All" when the entire flag is 1, else the first three codes plus "..." or the
                // single fallback.
                string getbooktype = "";
                if (_objSpecParam.tnEntirebooktype == 1)
                {
                    getbooktype = "All";
                }
                else
                {
                    if (booKId.Count() > 3)
                        getbooktype = booKId[0] + ", " + booKId[1] + ", " + booKId[2] + "...";
                    else
                        getbooktype = _objSpecParam.tcExchangecode;


                }
                a.Parameters["tcBookType"].Value = getbooktype;

                // Follows the same "All" / first-three / fallback rule for exchange codes.
                string ErrorExchangeList = "";
                if (_objSpecParam.tnEntireexchange == 1)
                {
                    ErrorExchangeList = "All";
                }
                else
                {
                    if (exchId.Count() > 3)
                        ErrorExchangeList = exchId[0] + ", " + exchId[1] + ", " + exchId[2] + "...";
                    else
                        ErrorExchangeList = _objSpecParam.tcExchangecode;
                }
                a.Parameters["tcExchange"].Value = ErrorExchangeList;

               
                a.Parameters["tcOptionType"].Value = OptionType;                

                a.Parameters["tdFromdate"].Value = _objSpecParam.tdStartdate.ToString("dd/MM/yyyy");
                a.Parameters["tdTodate"].Value = _objSpecParam.tdEnddate.ToString("dd/MM/yyyy");
                a.Parameters["XMLCLIENTSPEC"].Value = $"{OptionType}|{_Counter}|{FileExt}.txt";
                a.Parameters["tlPageSkip"].Value = PageSkip;
                a.Parameters["tcReportType"].Value = _objCashSegmentFilterCriteria.ReportType;
                // AngleSelection 91 reports charges as excluded, and any other value shows "Yes".
                a.Parameters["tcInclCharges"].Value = _objCashSegmentFilterCriteria.AngleSelection == 91 ? "No" : "Yes";
            }
            else
            {
                // Here the PDF name is built from option type, counter and file name joined by
                // underscores, not derived from FileExt.
                lnCashSegmentClientEntitySC.EntirePDFFileName = $"{OptionType}_{_Counter}_{FileExt}.txt";
                a.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                a.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                a.Parameters["CompanyAdd1"].Value = CurrentCompany.address1.Trim();
                a.Parameters["CompanyAdd2"].Value = CurrentCompany.address2.Trim();
                // The whole filter-criteria object travels to the report as one Base64 string in
                // CustomeParameter, next to the single fields.
                byte[] bytes = Serialization.Server.Serialize(_objCashSegmentFilterCriteria);
                a.Parameters["CustomeParameter"].Value = System.Convert.ToBase64String(bytes);
                a.Parameters["tcFileName"].Value = FileExt;
                a.Parameters["tcOptionType"].Value = OptionType;
                a.Parameters["tcReportType"].Value = _objCashSegmentFilterCriteria.ReportType;
                // The counter goes into a parameter named tcFileExt, while the file name goes into
                // tcFileName.
                a.Parameters["tcFileExt"].Value = _Counter.ToString();
                // In this branch the entire-exchange and entire-book-type flags and the dates come
                // from _listParam, not from _objSpecParam.
                var exchange = _listParam.tnEntireExchange != 1 ? exchId.Count() > 3 ? $"{exchId[0]}, {exchId[1]}, {exchId[2]}..." : _objSpecParam.tcExchangecode : "All";
                a.Parameters["tcExchange"].Value = exchange;
                var getbooktype = _listParam.tnEntirebooktype != 1 ? booKId.Count() > 3 ? $"{booKId[0]}, {booKId[1]}, {booKId[2]}..." : _objSpecParam.tcExchangecode : "All";
                a.Parameters["tcBookType"].Value = getbooktype;
                a.Parameters["tdFromdate"].Value = _listParam.tdStartdate.ToString("dd/MM/yyyy");
                a.Parameters["tdTodate"].Value = _listParam.tdEnddate.ToString("dd/MM/yyyy");

            }
            // A client code that is blank or longer than ten characters is replaced by
            // tcClientFilter. Nothing changes when the filter is blank too.
            if (string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE) || _objCashSegmentFilterCriteria.OOWNCODE.Length > 10)
            {
                if (!string.IsNullOrWhiteSpace(tcClientFilter))
                {
                    _objCashSegmentFilterCriteria.OOWNCODE = tcClientFilter;
                    // The account-code box is only updated while enabled, so a disabled box keeps
                    // its old value.
                    if (ctxtAccCode.IsEnabled)
                        ctxtAccCode.EditValue = _objCashSegmentFilterCriteria.OOWNCODE;
                }
            }
            // Non-PDF reports open at once. For ShortTermL2559 the heading has no counter, and
            // other headings append it, so "Cost Base -" with counter 0 becomes "Cost Base -0".
            if (_objCashSegmentFilterCriteria.ReportType != "Entire PDF")
            {
                new ReportModel(a, this, OptionType == "ShortTermL2559" ? lcReportHeading : lcReportHeading + _Counter);              
            }
            else
            {
                #region Loading Cache Files
              
                    // In "Entire PDF" mode only the call made while _Counter is 0 sets up the
                    // loader and starts the report. Increasing _Counter afterwards makes later
                    // calls skip this whole block.
                    if (_Counter == 0)
                    {
                        _PrintTruckLoader = new FenraTo.CustomControl.PrintLoader();
                        // The progress bar has 8 steps when all accounts are included and 1 step
                        // otherwise.
                        int lnPrintMax = _objCashSegmentFilterCriteria.EntireAccounts == 1 ? 8 : 1;

                        _PrintTruckLoader.ProgressMaximum = lnPrintMax;
                        // The progress handler is attached before the report starts, so
                        // WritingProgress events raised while it generates reach
                        // CashSegCumulative_WritingProgress.
                        WritingProgress += CashSegCumulative_WritingProgress;
                        #region 2nd Step


                        base.AddTabItem(_PrintTruckLoader, _PrintTruckLoader.ReportTabHeader);
                        #endregion
                        new ReportModel(a, this, OptionType == "ShortTermL2559" ? lcReportHeading : lcReportHeading + _Counter);
                        // Raising the counter here stops a second loader tab on the next call and
                        // changes the counter used for later file names and headings.
                        _Counter++;
                    }
               
                #endregion
            }
        }
    }
}
