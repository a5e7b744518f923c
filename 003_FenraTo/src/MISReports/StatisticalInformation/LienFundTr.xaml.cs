/*
 * Shows one of several client statistical reports in a grid, chosen by the option string given to
 * the constructor, and exports, previews or prints it through asynchronous service clients. The
 * constructor stores the option and then sets up the tab header, role check, toolbar callbacks,
 * shortcut list, grid columns and default date range, in that order; every later method branches
 * on the same OptionName string. Refresh fills the grid from the MIS reports client. Excel exports
 * what the grid holds and logs the action in option history. Print opens a dialog whose OK button
 * calls getReport, which either previews a report window or sends the output to file, printer or
 * DOS preview.
 */
#region NameSpaces
using System;
using System.Collections.Generic;
using System.Linq;

using System.Windows;
using System.Windows.Controls;

using AppControls;
using DevExpress.Xpf.Core;

using Model;
using DevExpress.Xpf.Editors;
using System.Globalization;
using System.Windows.Markup;
using DevExpress.Xpf.Grid;
#endregion NameSpaces

namespace FenraTo.MISReports.StatisticalInformation
{
    #region LienFundTr
    /// <summary>
    /// Interaction logic for LienFundTr.xaml
    /// </summary>
    public partial class LienFundTr : BaseControl, IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// Recreated on every Refresh; the completion handler compares its sender with this field
        /// to drop replies from earlier requests.
        /// </summary>
        FenraTo.MISReportProxy.MISReportsServiceClient mClient = null;
        /// <summary>
        /// Report client used by getReport for both window preview and DOS-style output; Dispose
        /// detaches both of its handlers.
        /// </summary>
        FenraTo.ReportDataProxy.MyServiceClient mReport = null;
        /// <summary>
        /// Shared by the role check in the constructor and the option-history log in Excel_Click,
        /// which replaces it with a new client.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Print dialog window built by Print_Click; getReport and the DOS completion handler close
        /// it, so it must exist before either runs.
        /// </summary>
        BaseDXWindow dxBillPrint = null;
        /// <summary>
        /// Column generator that turns the pipe-separated column lists below into grid columns.
        /// </summary>
        SearchBox grColumnGen = null;
        /// <summary>
        /// Rows returned by the last successful Refresh, which also become the grid's ItemsSource.
        /// </summary>
        List<LienFundSC> lstDetails = null;
        /// <summary>
        /// Filled only while ShortCutBind runs and set to null afterwards.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Temporary copy of the print output choices, used while "Screen" entries are filtered
        /// out.
        /// </summary>
        List<tblld> _MainList = null;
        /// <summary>
        /// Option key that selects the report; every branch in this class compares against it.
        /// </summary>
        String OptionName = "";
        /// <summary>
        /// Scratch strings for export (file name, header, result) and for grid column generation;
        /// each method that uses them resets them first.
        /// </summary>
        string lcFileName = "", lcHeader = "", rslt = "", lcFileHeader = "", lcFieldNames = "",
                 lnWidth = "", lcDataType = "", lcVisible = "", lcColSumm = "";
        /// <summary>
        /// Order-by text sent to the report service, built in PrintOK_Click.
        /// </summary>
        string tcOutput = "";
        /// <summary>
        /// Menu name and numeric id sent with the option-history log after an Excel export.
        /// </summary>
        string lcMenuName = "";
        int lnMenuUniqueID = 0;
        #endregion

        #region LienFundTr
        /// <summary>
        /// OptName picks the report, and only the five options handled in GetTitle have columns,
        /// exports and headers; any other value leaves the grid without columns.
        /// </summary>
        public LienFundTr(String OptName)
        {
            //Loading all controls
            if (OptName.Equals("brclistats1847"))
                base.TabHeader = "Client DP ID Creation";

            else if (OptName.Equals("brclistats1317"))
            base.TabHeader = "Trading Statistics";
            else if (OptName.Equals("brclistats1333"))
            { base.TabHeader = "Client Internal Trades"; }
            // Controls created by the XAML are null until InitializeComponent runs, so every
            // control access must come after it.
            InitializeComponent();
            // OptionName must be set before CheckRole, ShortCutBind, ActionFunction and
            // GridColumnGenerator, because each of them branches on it.
            OptionName = OptName;
            CheckRole();
            // Registers this tab's toolbar as the current action control so its buttons and
            // shortcut keys act on this report.
            this._CurrActionControl = ActionControl;
            // The internal-trades option gets no print callback and its Print button is hidden;
            // every other option prints through Print_Click.
            if (!OptName.Equals("brclistats1333")) ActionControl.PrintFunc = new Func<bool>(() => { Print_Click(); return true; });
            else ActionControl.ShowPrint = false;
            // Shortcut list, callbacks and columns are set up before the dates so the toolbar is
            // ready when the tab appears.
            ShortCutBind();
            ActionFunction();
            GridColumnGenerator();
            lstDetails = new List<LienFundSC>();

            // Internal trades default to the company start and end dates, the other options to the
            // financial-year dates.
            if (OptName.Equals("brclistats1333"))
            {
                // Takes the first ten characters of the company date, for example "01/04/2023 ..."
                // gives "01/04/2023", and parses them as day/month/year; a shorter or differently
                // ordered string throws here.
                deStartDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate.Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                deEndDate.EditValue = DateTime.ParseExact(CurrentCompany.Enddate.Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            else
            {
                deStartDate.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate.Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                deEndDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate.Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }

            // The date editors start disabled; chkEntireDate_EditValueChanged enables them only
            // when the entire-date box is unchecked.
            deStartDate.IsEnabled = deEndDate.IsEnabled = false;

            // The DP ID creation report filters on time as well as date, so its editors show
            // hours, minutes and seconds and are widened to fit them.
            if (OptionName == "brclistats1847")
            {
                deStartDate.Mask = "dd/MM/yyyy hh:mm:ss tt";

                deStartDate.Width = 160;

                deEndDate.Mask = "dd/MM/yyyy hh:mm:ss tt";
                deEndDate.Width = 160;
            }

            // The extra checkbox panel is shown only for the PAN and trading-statistics options;
            // its checked state reaches the service as both the missing-PAN flag and the
            // across-segment flag.
            if (OptionName.Equals("brclistats1316") || OptionName.Equals("brclistats1317"))
            {
                LayMissingPan.Visibility = System.Windows.Visibility.Visible;
                // For trading statistics the same checkbox is relabelled "Across Segment".
                if (OptName.Equals("brclistats1317"))
                    LayMissingPan.Label = "Across Segment";
            }
        }
        #endregion LienFundTr

        #region ActionFunction
        /// <summary>
        /// Binds Excel, Refresh and Info toolbar buttons to this tab's methods; each callback
        /// returns true to the toolbar whether or not it did any work.
        /// </summary>
        private void ActionFunction()
        {
            ActionControl.ExportToExcelFunc = new Func<bool>(Excel_Click);
            ActionControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActionControl.InfoFunc = new Func<bool>(Info_Click);

            // The print dialog's OK button is wired only for options that can print, matching the
            // hidden Print button for internal trades.
            if (OptionName != "brclistats1333")
                crud.OkFunc = new Func<bool>(PrintOK_Click);
        }
        #endregion

        #region ShortCutBind
        /// <summary>
        /// Fills the shortcut help grid with Excel, Refresh and Print entries; the Refresh entry
        /// carries the role key for the two options that CheckRole also queries.
        /// </summary>
        private void ShortCutBind()
        {
            //Adding the Shortcut keys to the _CurrparctionControl to bind the Keys
            //For DataBinding the List is needed only once that's why we here setting it to null
            //To minimize the size of the Application
            lstShortcutInfo = new List<tbllds>();
            // Excel and Print entries are the same for every option; only the Refresh entry
            // varies.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });

            // The fourth value matches the role key CheckRole uses for the same option.
            if (OptionName == "brclistats1799")
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "LIENFUNDTRANSFER" });
            else if (OptionName.Equals("brclistats1847"))
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "ONLINEDPIDCREATION" });
            else lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });

            // The grid takes its data from the list at this point, so the field can be released
            // right after.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
            lstShortcutInfo = null;
        }
        #endregion

        #region ActionControl Button Functions
        /// <summary>
        /// Shows the shortcut key help panel filled by ShortCutBind.
        /// </summary>
        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Clears the grid, reads and validates the date range, then starts an asynchronous fetch
        /// whose result is handled in mClient_getLienFundTrCompleted.
        /// </summary>
        private bool Refresh_Click()
        {
            //clear the grid data
            grConLienFund.ItemsSource = null;

            //Main Part
            DateTime lStart, lEnd;

            // DP ID creation keeps the time part of both dates; TryParseExact leaves the value at
            // DateTime.MinValue when the text does not match, and the result is not checked.
            if (OptionName == "brclistats1847")
            {
                DateTime.TryParseExact(Convert.ToString(deStartDate.DateTime), "dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, out lStart);
                DateTime.TryParseExact(Convert.ToString(deEndDate.DateTime), "dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, out lEnd);
            }
            else
            {
                // For other options only the date part is used: the first ten characters of the
                // culture-formatted DateTime are parsed as dd/MM/yyyy, which throws if the current
                // short date format differs.
                lStart = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                lEnd = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }

            // An inverted range stops here with a message and no service call; true is still
            // returned so the toolbar treats the click as handled.
            if (lStart > lEnd)
            {
                AppControls.MessageHelper.Show("Start Date cannot be greater than End Date", "Transaction Date Problem", deStartDate);
                return true;
            }

            // Checkbox states become 0/1 flags because the service takes integers; a null
            // (indeterminate) checkbox counts as 0.
            int lEntireDate = (chkEntireDate.IsChecked == true) ? 1 : 0;
            int lAcrossSegment = (chkMissingPan.IsChecked == true) ? 1 : 0;

            // A fresh client replaces any earlier one, so a slower reply from a previous Refresh
            // is ignored by the sender check in the completion handler.
            mClient = FenraTo.ServiceFactory.CreateMISReportsClient();
            // The loading flag and the flipper animation are switched off in the completion
            // handler.
            IsLoading = true;
            //Start the Animation symbol
            myFlipper.StartTimer();
            // The handler is attached before the call so the completion cannot be missed.
            mClient.getLienFundTrCompleted += new EventHandler<FenraTo.MISReportProxy.getLienFundTrCompletedEventArgs>(mClient_getLienFundTrCompleted);
            // The missing-PAN flag comes from Convert.ToInt32 on the nullable checkbox state and
            // the across-segment flag from the same checkbox, so both carry the same value.
            mClient.getLienFundTrAsync(lEntireDate, lStart, lEnd, OptionName, Convert.ToInt32(chkMissingPan.IsChecked), lAcrossSegment);

            return true;
        }

        /// <summary>
        /// Exports the grid's current rows to Excel with a file name, sheet name and header chosen
        /// by option, then logs the export through option history.
        /// </summary>
        private bool Excel_Click()
        {
            lcFileName = ""; lcHeader = ""; rslt = "";
            // Nothing is exported or logged until a Refresh has filled the grid.
            if (grConLienFund.ItemsSource == null)
            {
                AppControls.MessageHelper.Show("No Data Found For Exporting to Excel !!!", "Export to Excel", chkEntireDate);
                return true;
            }

            //Main Part

            DateTime lStart, lEnd;

            // Date-only range used for the general headers; the DP ID branch re-parses with time
            // below.
            lStart = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            lEnd = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            // Each branch sets the history label and id, builds the file name from a prefix plus
            // today's date in yyyyddMM form, and names the sheet after the same prefix.
            if (OptionName == "brclistats1799")
            {
                lcMenuName = "Client Statistical Information - Lien Funds Transfer Details - Excel Click";
                lnMenuUniqueID = 1799;
                lcFileName = "LienFundDet" + System.DateTime.Today.ToString("yyyyddMM");
                lcHeader = GetReportHeader(OptionName);
                // The highlight column list and the colour list have the same number of
                // pipe-separated entries here and in every other branch.
                rslt = TalteTra.ExportToExcel.ExportDataGrid(grConLienFund, lcFileName, "LienFundDet", lcHeader, CurrentCompany.Telnofen, "CLIENTNAME|PRODDESC", "Yellow|Cyan", AppResources.XLVersion, 0);
            }
            else if (OptionName == "brclistats1333")
            {
                lcMenuName = "Client Statistical Information - Client Internal Trades - Excel Click";
                lnMenuUniqueID = 1333;
                lcFileName = "CliIntTrd" + System.DateTime.Today.ToString("yyyyddMM");
                lcHeader = GetReportHeader(OptionName);
                rslt = TalteTra.ExportToExcel.ExportDataGrid(grConLienFund, lcFileName, "CliIntTrd", lcHeader, CurrentCompany.Telnofen, "CSOLDNAME|CSCRIPNAME|CBOUGHTNAME", "Cyan|Yellow|Cyan", AppResources.XLVersion, 0);

            }
            else if (OptionName == "brclistats1317")
            {
                lcMenuName = "Client Statistical Information - Trading Statistics - Excel Click";
                lnMenuUniqueID = 1317;
                lcFileName = "TrdStatistics" + System.DateTime.Today.ToString("yyyyddMM");
                lcHeader = GetReportHeader(OptionName);
                rslt = TalteTra.ExportToExcel.ExportDataGrid(grConLienFund, lcFileName, "TrdStatistics", lcHeader, CurrentCompany.Telnofen, "CCLIENTNAME|NTRADEDAYS", "Yellow|Cyan", AppResources.XLVersion, 0);
            }
            else if (OptionName == "brclistats1316")
            {
                lcMenuName = "Client Statistical Information - PAN Missing Details - Excel Click";
                lnMenuUniqueID = 1316;
                lcFileName = "PANDet" + System.DateTime.Today.ToString("yyyyddMM");
                lcHeader = GetReportHeader(OptionName);
                rslt = TalteTra.ExportToExcel.ExportDataGrid(grConLienFund, lcFileName, "PANDet", lcHeader, CurrentCompany.Telnofen, "CCLIENTNAME", "Cyan", AppResources.XLVersion, 0);
            }
            else if (OptionName == "brclistats1847")
            {
                lcMenuName = "Client Statistical Information - Client DP ID Creation Details - Excel Click";
                lnMenuUniqueID = 1847;

                // Re-parses both editors with their time part so the DP ID header can show hours,
                // minutes and seconds, unlike GetReportHeader.
                DateTime.TryParseExact(Convert.ToString(deStartDate.DateTime), "dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, out lStart);
                DateTime.TryParseExact(Convert.ToString(deEndDate.DateTime), "dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, out lEnd);

                lcFileName = "DPIDCreation" + System.DateTime.Today.ToString("yyyyddMM");
                // Header is built here rather than by GetReportHeader because that method prints
                // dates without a time.
                lcHeader = "DPID Created Statement For F.Y. " + CurrentCompany.FinancialYear + "|Dates : " + lStart.ToString("dd/MM/yyyy HH:mm:ss") + " To " + lEnd.ToString("dd/MM/yyyy HH:mm:ss");

                rslt = TalteTra.ExportToExcel.ExportDataGrid(grConLienFund, lcFileName, "DPIDCreation", lcHeader, CurrentCompany.Telnofen, "CCLIENTNAME", "Cyan", AppResources.XLVersion, 0);
            }

            // The option history call runs after whichever branch matched, and lcMenuName is not
            // reset at the start of this method; its completion handler only detaches itself, so
            // the result is never checked.
            mOptionHistory = FenraTo.ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("MISReports", lcMenuName, lnMenuUniqueID);

            // File name and header are cleared once the export call has used them.
            lcFileName = null; lcHeader = null;

            // A success message appears only when the export returned a non-empty result string;
            // otherwise the method returns silently.
            if (!string.IsNullOrEmpty(rslt))
                AppControls.MessageHelper.Show("Export Done", "Success", chkEntireDate);

            rslt = null;

            return true;
        }
        #endregion

        #region Grid Column Generation
        /// <summary>
        /// Builds the grid's columns for the current option from six pipe-separated strings:
        /// headers, field names, visibility, widths, data types and summary flags.
        /// </summary>
        public void GridColumnGenerator()
        {
            // A new generator is made on each call; the scratch strings are cleared so an
            // unmatched option passes nothing stale.
            grColumnGen = new AppControls.SearchBox();

            lcFileHeader = "";
            lcFieldNames = "";
            lnWidth = "";
            lcDataType = "";
            lcVisible = "";
            lcColSumm = "";

            //Grid Column Generation

            if (OptionName == "brclistats1799")
            {
                // The lists are aligned by position, so the Nth header labels the Nth field;
                // adding or removing a column means editing all six strings at the same position.
                lcFileHeader = "Transaction Number|Transaction Date|Client Code|Client Name|Bank Code|Bank Name|Bank A/c No.|Bank Branch|Required Amount|Free Balance|Product Desc|Response Desc|Family Code|Subfamily Code|Teamleader Code|Introducer Code|Relationship Code|Term Code|Dealer Code|Terminal Code|Region Code|Region Name|Zonal Code|Zonal Name|Family Name|Subfamily Name|DealerName|TeamleaderName|IntroducerName|RelationshipName|BranchCode|BranchName|NationalheadCode|NationalheadName|RegionalheadCode|RegionalheadName|RegionalmanagerCode|RegionalmanagerName|AreamanagerCode|AreamanagerName|BranchmanagerCode|BranchmanagerName|ClusterheadCode|ClusterheadName|TeammanagerCode|TeammanagerName";
                lcFieldNames = "TRNUMBER|TRDATE|CLIENTCODE|CLIENTNAME|BANKCODE|BANKNAME|ACCNUMBER|BANKBRANCH|REQUIREDAMT|FREEBAL|PRODDESC|RESDESC|CFAMILYCODE|CSUBFAMILY|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CTERMCODE|CDEALERCODE|CTERMINALCODE|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILY|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CBRANCHCODE|CBRANCHNAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                lnWidth = "80|90|80|200|80|150|100|80|90|120|200|90|90|90|90|90|90|90|90|90|90|150|90|150|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // N2 marks the amount columns REQUIREDAMT and FREEBAL; all other columns are C.
                lcDataType = "C|C|C|C|C|C|C|C|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Only the leading transfer columns are Y; the family, dealer and management
                // hierarchy columns that follow are N.
                lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Every summary flag is N, so no column has a summary in this report.
                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Columns are generated into grConLienFund; the row objects need properties with
                // these field names for the columns to show data.
                grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConLienFund);

            }
            else if (OptionName == "brclistats1333")
            {
                // Buyer-side columns carry a "B." prefix and seller-side columns an "S." prefix;
                // their fields use CBOUGHT/CREC and CSOLD/CGIV names respectively.
                lcFileHeader = "Exchange|BookType|Settlement|Sold Date|Trade Number|Sold Code|Sold Name|Sell Qty|Br. Code|Scrip Code|Security Name|Price|OT|Brought Code|Brought Name|Buy Qty|Br. Code|Buy Market Rate|B. Family Code|B. Subfamily Code|B. Teamleader Code|B. Introducer Code|B. Relationship Code|B. Term Code|B. Dealer Code|S. Family Code|S. Subfamily Code|S. Teamleader Code|S. Introducer Code|S. Relationship Code|S. Term Code|S. Dealer Code|B. Familyname|B. Subfamilyname|B. Dealername|B. Teamleadername|B. Introducername|B. Relationshipname|B. Nationalheadcode|B. Nationalheadname|B. Regionalheadcode|B. Regionalheadname|B. Regionalmanagercode|B. Regionalmanagername|B. Areamanagercode|B. Areamanagername|B. Branchmanagercode|B. Branchmanagername|B. Clusterheadcode|B. Clusterheadname|B. Teammanagercode|B. Teammanagername|B. Branchname|B. Rocode|B. Zocode|B. Roname|B. Zoname|S. Familyname|S. Subfamilyname|S. Dealername|S. Teamleadername|S. Introducername|S. Relationshipname|S. Nationalheadcode|S. Nationalheadname|S. Regionalheadcode|S. Regionalheadname|S. Regionalmanagercode|S. Regionalmanagername|S. Areamanagercode|S. Areamanagername|S. Branchmanagercode|S. Branchmanagername|S. Clusterheadcode|S. Clusterheadname|S. Teammanagercode|S. Teammanagername|S. Branchname|S. Rocode|S. Zocode|S. Roname|S. Zoname";
                lcFieldNames = "CEXCHCODE|CBOOKTYPE|NVALLAN|DSOLDDATE|CTRADENUMBER|CSOLDCODE|CSOLDNAME|NSELLQUANTITY|CSALEBRANCHCODE|CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|COPTIONTYPE|CBOUGHTCODE|CBOUGHTNAME|NBUYQUANTITY|CBOUGHTBRANCHCODE|NBUYMARKETRATE|CBOUGHTFAMILY|CBOUGHTSUBFAMILY|CBOUGHTTEAMLEADER|CBOUGHTINTRODUCERCODE|CBOUGHTRELATIONSHIPCODE|CBOUGHTTERMCODE|CBOUGHTDEALERCODE|CSOLDFAMILY|CSOLDSUBFAMILY|CSOLDTEAMLEADER|CSOLDINTRODUCERCODE|CSOLDRELATIONSHIPCODE|CSOLDTERMCODE|CSOLDDEALERCODE|CRECfamilyname|CRECsubfamilyname|CRECdealername|CRECteamleadername|CRECintroducername|CRECrelationshipname|CRECnationalheadcode|CRECnationalheadname|CRECregionalheadcode|CRECregionalheadname|CRECregionalmanagercode|CRECregionalmanagername|CRECareamanagercode|CRECareamanagername|CRECbranchmanagercode|CRECbranchmanagername|CRECclusterheadcode|CRECclusterheadname|CRECteammanagercode|CRECteammanagername|CRECbranchname|CRECROCODE|CRECZOCODE|CRECRONAME|CRECZONAME|CGIVfamilyname|CGIVsubfamilyname|CGIVdealername|CGIVteamleadername|CGIVintroducername|CGIVrelationshipname|CGIVnationalheadcode|CGIVnationalheadname|CGIVregionalheadcode|CGIVregionalheadname|CGIVregionalmanagercode|CGIVregionalmanagername|CGIVareamanagercode|CGIVareamanagername|CGIVbranchmanagercode|CGIVbranchmanagername|CGIVclusterheadcode|CGIVclusterheadname|CGIVteammanagercode|CGIVteammanagername|CGIVbranchname|CGIVROCODE|CGIVZOCODE|CGIVRONAME|CGIVZONAME";
                lnWidth = "70|90|80|90|80|90|200|90|70|80|160|90|70|80|200|90|80|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Quantity, price and rate columns are N2; all others are C.
                lcDataType = "C|C|C|C|C|C|C|N2|C|C|C|N2|C|C|C|N2|C|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Same generator call as the other branches, with the internal-trades column set.
                grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConLienFund);

            }
            else if (OptionName == "brclistats1317")
            {
                // Field names are set before headers here, which changes nothing because Generate
                // receives all six strings together.
                lcFieldNames = "CCLIENTCODE|CCLIENTNAME|CSEGMENT|CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILYCODE|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CEMAIL|CMOBILENO|DMINDATE|DMAXDATE|NTRADEDAYS|CFAMILY|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CTERMCODE";
                lcFileHeader = "Client Code|Client Name|Segment|Branch Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Family Code|Sub Code|Sub Family Code|Dealer Code|Teamleader Code|Introducer Code|Relationship Code|Email|Mobile No|First Trade Date|Last Trade Date|No. Of Days|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Terminal Code";
                lnWidth = "80|200|100|80|200|80|200|80|200|80|80|80|80|80|80|80|80|80|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Visible columns are client code, name, segment, branch code, contact details,
                // first and last trade dates and number of days.
                lcVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Same generator call as the other branches, with the trading-statistics column
                // set.
                grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConLienFund);
            }
            else if (OptionName == "brclistats1316")
            {
                // The PAN report shows client code, name, terminal code and PAN details;
                // everything after is hierarchy data.
                lcFileHeader = "Client Code|Client Name|Terminal Code|PAN Details|Branch Code|Family Code|Subfamily Code|Teamleader Code|Introducer Code|Relationship Code|Dealer Code|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Sub Code|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                lcFieldNames = "CCLIENTCODE|CCLIENTNAME|CTERMINALCODE|CPANDETAILS|CBRANCHCODE|CFAMILYCODE|CSUBFAMILY|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CDEALERCODE|CFAMILY|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CSUBCODE|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                lnWidth = "80|200|80|100|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Only the first four entries are Y.
                lcVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Same generator call as the other branches, with the PAN column set.
                grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConLienFund);
            }
            else if (OptionName == "brclistats1847")
            {
                // DP ID rows show creation date and creator next to client and DP identifiers.
                lcFileHeader = "Client Code|Client Name|DP-ID|DP Code|Date Created|Created By|Terminal Code|Branch Code|Family Code|Subfamily Code|Teamleader Code|Introducer Code|Relationship Code|Dealer Code|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                lcFieldNames = "CCLIENTCODE|CCLIENTNAME|CDPID|CDPCODE|TDPIDCREATIONDATE|CDPIDCREATEDBY|CTERMINALCODE|CBRANCHCODE|CFAMILYCODE|CSUBFAMILY|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CDEALERCODE|CFAMILY|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                lnWidth = "80|200|80|80|140|150|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // The first six columns, up to Created By, are Y; the rest are N.
                lcVisible = "Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Same generator call as the other branches, with the DP ID column set.
                grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConLienFund);
            }
        }
        #endregion

        #region Print Buttons - OK - Cancel

        /// <summary>
        /// Runs from the print dialog's OK button; builds the sort text and passes the dialog's
        /// file name, copy count and selected output to getReport.
        /// </summary>
        private bool PrintOK_Click()
        {
            tcOutput = cboOrderBy.Text.ToString().Trim();
            // Unchecking ascending appends " Desc", so ordering by "CCLIENTCODE" becomes
            // "CCLIENTCODE Desc".
            if (chkAsc.IsChecked == false) tcOutput = tcOutput + " Desc";
            // Copies come from the spinner's selected value; Convert.ToInt32 throws if that value
            // is not numeric.
            getReport(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), cboSlctOtput.SelectedItem.ToString(), tcOutput);
            return true;
        }

        #endregion

        #region Report Functions
        /// <summary>
        /// Sets up and opens the modal print dialog for the four printable options; the
        /// internal-trades option has no print path.
        /// </summary>
        private void Print_Click()
        {
            if (OptionName == "brclistats1799" || OptionName.Equals("brclistats1316")
                || OptionName.Equals("brclistats1847") || OptionName.Equals("brclistats1317"))

            {
                // A new dialog is built on every Print click, but it always shows the same
                // lytPrint layout and crud buttons.
                dxBillPrint = new AppControls.BaseDXWindow();
                dxBillPrint.Title = "Print Option";
                dxBillPrint.Content = lytPrint;

                // Makes the dialog's crud buttons the active actions, so its OK reaches
                // PrintOK_Click.
                dxBillPrint._CurrActionControl = crud;

                if (OptionName.Equals("brclistats1847"))
                    dxBillPrint.Title = "Client DP ID Printing";
                else if (OptionName.Equals("brclistats1316"))
                    dxBillPrint.Title = "PAN Missing Details Printing";
                else if (OptionName.Equals("brclistats1317"))
                    dxBillPrint.Title = "Client Trading Statistics Printing";
                else dxBillPrint.Title = "Lien Funds Transfer Details";

                // Removes the "Screen" choice from the output list; the cast assumes the
                // ItemsSource is a List of tblld, and a second Print click filters the already
                // filtered list with no change.
                if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
                {
                    _MainList = new List<tblld>();
                    _MainList = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                    _MainList = _MainList.Where(obj => obj.Str1 != "Screen").ToList();
                    cboSlctOtput.cboSelectOutput.ItemsSource = _MainList;
                    _MainList = null;
                }

                // The file name box is switched on but made read-only, so the default name below
                // is used.
                cboSlctOtput.IsEnableFileName = cboSlctOtput.ReadOnlyTextFile = true;
                // Preselects the second remaining output entry.
                cboSlctOtput.ComboSelectedIndex = 1;
                // Default output file names: TradeStat, LIENFTRF, DPIDLST, or PANDETL for the PAN
                // report.
                if (OptionName.Equals("brclistats1317"))
                    cboSlctOtput.TextFileName = "TradeStat";
                else
                  cboSlctOtput.TextFileName = (OptionName.Equals("brclistats1799")) ? "LIENFTRF" : (OptionName.Equals("brclistats1847")) ? "DPIDLST" : "PANDETL";
                cboSlctOtput.cboSelectOutput.Focus();
                // Blocks until the dialog closes; getReport or the DOS completion handler closes
                // it.
                dxBillPrint.ShowDialog();
            }
        }

        /// <summary>
        /// Sends the report request in one of two ways: window preview through getLienFundTrAsync,
        /// or file, printer or DOS output through getDOSLienFundAsync.
        /// </summary>
        private void getReport(string tcOutputFileName, int tnNoOfCopies, string tcAction, string tcOrderBy)
        {
            DateTime lStart, lEnd;

            // Date-only range; unlike Refresh, the DP ID option also loses its time part here.
            lStart = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            lEnd = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            int lEntireDate = (chkEntireDate.IsChecked == true) ? 1 : 0;
            int lAcrossSegment = (chkMissingPan.IsChecked == true) ? 1 : 0;

            // All five option keys pass this check, including internal trades, although that
            // option cannot reach here without a print dialog.
            if (OptionName == "brclistats1799" || OptionName.Equals("brclistats1316") || OptionName.Equals("brclistats1847") || OptionName.Equals("brclistats1317") || OptionName.Equals("brclistats1333"))
            {
                // tcAction is the selected output text; only "Window Preview" takes this branch.
                if (tcAction == "Window Preview")
                {

                    // The dialog closes before the request, and its completion handler builds the
                    // preview window.
                    dxBillPrint.Close();
                    IsLoading = true;
                    // The preview marker rides on the order text, so "CCLIENTCODE Desc" is sent as
                    // "CCLIENTCODE Desc|Window Preview".
                    tcOrderBy = tcOrderBy + "|Window Preview";
                    mReport = FenraTo.ServiceFactory.CreateMyReportsClient();
                    mReport.getLienFundTrCompleted += new EventHandler<FenraTo.ReportDataProxy.getLienFundTrCompletedEventArgs>(mReport_getLienFundTrCompleted);
                    mReport.getLienFundTrAsync(lEntireDate, lStart, lEnd, tcOrderBy, OptionName, Convert.ToInt32(chkMissingPan.IsChecked), lAcrossSegment);
                }
                else
                {
                    // File, printer and DOS preview send the file name, copy count, action and a
                    // "rundate|runtime" pair; the dialog stays open until
                    // mReport_getDOSLienFundCompleted closes it.
                    mReport = FenraTo.ServiceFactory.CreateMyReportsClient();
                    mReport.getDOSLienFundCompleted += new EventHandler<FenraTo.ReportDataProxy.getDOSLienFundCompletedEventArgs>(mReport_getDOSLienFundCompleted);
                    mReport.getDOSLienFundAsync(tcOutputFileName, tnNoOfCopies, tcAction, CurrentCompany.CRUNDATE + "|" + CurrentCompany.CRUNTIME, lEntireDate, lStart, lEnd, tcOrderBy, OptionName, Convert.ToInt32(chkMissingPan.IsChecked), lAcrossSegment);

                    IsLoading = true;
                }
            }
        }
        #endregion Report Functions

        #region Check Role
        /// <summary>
        /// For the lien fund and DP ID options only, asks the role service whether printing is
        /// allowed; the answer arrives in mOptionHistory_GetRolesDetailsCompleted, which enables or
        /// disables Print.
        /// </summary>
        private void CheckRole()
        {
            if (OptionName == "brclistats1799" || OptionName.Equals("brclistats1847"))
            {
                string optName = "LIENFUNDTRANSFER";
                // Role keys match the fourth value of the Refresh shortcut entry in ShortCutBind.
                if (OptionName.Equals("brclistats1847")) optName = "ONLINEDPIDCREATION";
                // The client is created only if none exists yet; at construction time none does.
                if (mOptionHistory == null) mOptionHistory = FenraTo.ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory.GetRolesDetailsAsync(optName, "", "");
            }
        }

        #endregion Check Role

        #region Checkbox/Other Events

        /// <summary>
        /// Keeps the date editors disabled while entire-date is checked, since that state sends the
        /// entire-date flag as 1 to the services.
        /// </summary>
        private void chkEntireDate_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (chkEntireDate.IsChecked == true)
            {
                deStartDate.IsEnabled = deEndDate.IsEnabled = false;
            }
            else
            {
                deStartDate.IsEnabled = deEndDate.IsEnabled = true;
            }
        }

        #region wndPrintOptions_Loaded
        /// <summary>
        /// Sets the dialog's field states for the chosen output: Printer and File open the copy
        /// count, File also opens the file name, and the two previews fix copies at 1 with both
        /// locked.
        /// </summary>
        private void wndPrintOption_LostFocus(object sender, RoutedEventArgs e)
        {
            // SelectedItem is compared with text values; a null selection would throw here.
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.IsTabStop = false;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") | cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.IsEnableFileName = false;
                // Previews always use a single copy.
                spnNosCopy.spnNoCpy.Text = "1";
                spnNosCopy.IsTabStop = true;
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.IsTabStop = false;
            }
        }

        /// <summary>
        /// Applies the same output-dependent states when the copy spinner loses focus, without
        /// changing tab stops.
        /// </summary>
        private void spnNosCopy_LostFocus(object sender, RoutedEventArgs e)
        {
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.IsEnableFileName = false;
                // Resets the copy count to 1 for previews even if the user typed another value.
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = false;
            }
        }
        #endregion wndPrintOptions_Loaded

        #endregion Checkbox/Other Events

        #region mOptionHistory_OptionHistoryCompleted
        /// <summary>
        /// Only detaches itself; the history log's outcome is not used.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        #endregion mOptionHistory_OptionHistoryCompleted

        #region mClient_getLienFundTrCompleted

        /// <summary>
        /// Receives Refresh data; detaches from the sender first so each finished client releases
        /// the handler, even one replaced by a later Refresh.
        /// </summary>
        void mClient_getLienFundTrCompleted(object sender, FenraTo.MISReportProxy.getLienFundTrCompletedEventArgs e)
        {
            ((FenraTo.MISReportProxy.MISReportsServiceClient)sender).getLienFundTrCompleted -= new EventHandler<FenraTo.MISReportProxy.getLienFundTrCompletedEventArgs>(mClient_getLienFundTrCompleted);
            // Stale replies stop here, before the loading state and animation are changed for the
            // current request.
            if (!ReferenceEquals(sender, mClient)) return;
            IsLoading = false;
            myFlipper.StopTimer();

            // ErrorHandle returns true when the call succeeded; any failure ends in the same "No
            // details" message.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // Execute unpacks the compressed result into the row list, replacing lstDetails
                // whether or not rows came back.
                if (DeCompressor.Execute<List<LienFundSC>>(e.Result, out lstDetails))
                {
                    if (lstDetails != null)
                    {
                        // An empty list is reported like a failure, and the grid stays cleared
                        // from Refresh.
                        if (lstDetails.Count > 0)
                        {
                            grConLienFund.ItemsSource = lstDetails;
                            // The grid header is set only when rows are shown.
                            grVwLienTundTr.CustomReportHeader = GetReportHeader(OptionName);
                            return;
                        }
                        else AppControls.MessageHelper.Show("No details Exist for this criteria", "No Data", chkEntireDate);
                    }
                    else AppControls.MessageHelper.Show("No details Exist for this criteria", "No Data", chkEntireDate);
                }
                else AppControls.MessageHelper.Show("No details Exist for this criteria", "No Data", chkEntireDate);
            }
            else AppControls.MessageHelper.Show("No details Exist for this criteria", "No Data", chkEntireDate);
        }

        #endregion mClient_getLienFundTrCompleted

        #region GetReportHeader
        /// <summary>
        /// Returns the report title for an option and also stores it in lcHeader; an unknown option
        /// returns an empty string and leaves lcHeader unchanged.
        /// </summary>
        private string GetReportHeader(string OptionName)
        {
            // Both dates are parsed from the first ten characters of the culture-formatted text,
            // so the same format rule as Refresh applies.
            DateTime lStart = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime lEnd = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            if (OptionName == "brclistats1799")
            {
                // The lien fund title names only the financial year, with no date range.
                return lcHeader = "Lien Fund Transfer Details For F.Y. " + CurrentCompany.FinancialYear;
            }
            else if (OptionName == "brclistats1333")
            {
                // lStart.ToString() follows the current culture, and its first ten characters form
                // the printed date.
                return lcHeader = "Client Internal Trades Details For F.Y. " + CurrentCompany.FinancialYear + "|Dates : " + lStart.ToString().Substring(0, 10) + " To " + lEnd.ToString().Substring(0, 10);
            }
            else if (OptionName == "brclistats1317")
            {
                return lcHeader = "Client Wise Trading Statistics For F.Y. " + CurrentCompany.FinancialYear + "|Dates : " + lStart.ToString().Substring(0, 10) + " To " + lEnd.ToString().Substring(0, 10);
            }
            else if (OptionName == "brclistats1316")
            {
                return lcHeader = "Client PAN Verificiation Details For F.Y. " + CurrentCompany.FinancialYear + "|Dates : " + lStart.ToString().Substring(0, 10) + " To " + lEnd.ToString().Substring(0, 10);
            }
            else if (OptionName == "brclistats1847")
            {
                // DP ID dates are formatted explicitly as dd/MM/yyyy, independent of culture.
                return lcHeader = "DPID Created Statement For F.Y. " + CurrentCompany.FinancialYear + "|Dates : " + lStart.ToString("dd/MM/yyyy") + " To " + lEnd.ToString("dd/MM/yyyy");
            }
            else
                return "";
        }
        #endregion

        #region mReport_getLienFundTrCompleted
        /// <summary>
        /// Builds and shows the preview report once the preview data arrives.
        /// </summary>
        void mReport_getLienFundTrCompleted(object sender, FenraTo.ReportDataProxy.getLienFundTrCompletedEventArgs e)
        {
            mReport.getLienFundTrCompleted -= new EventHandler<FenraTo.ReportDataProxy.getLienFundTrCompletedEventArgs>(mReport_getLienFundTrCompleted);

            DateTime lStart = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime lEnd = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            IsLoading = false;

            // Errors are shown directly here, unlike the other handlers, which use ErrorHandle.
            if (e.Error != null) AppControls.MessageHelper.Show(e.Error);
            else
            {
                // The dialog's output selection is read again, so it must still be "Window
                // Preview" when the reply arrives.
                if (cboSlctOtput.SelectedItem.ToString().Equals("Window Preview"))
                {
                    if (OptionName.Equals("brclistats1799"))
                    {
                        // Each branch unpacks the returned archive as XML, then fills the matching
                        // report's parameters by name.
                        DeCompressor.UnZipFile(e.Result, ".xml");
                        SolvoRa.Report.Report.MISReports.LienFundTr report = new SolvoRa.Report.Report.MISReports.LienFundTr();
                        report.Parameters["cStartDate"].Value = deStartDate.DateTime.ToString("dd/MM/yyyy");
                        report.Parameters["cEndDate"].Value = deEndDate.DateTime.ToString("dd/MM/yyyy");
                        report.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        // The report file name is the archive name without ".zip", so "abc.zip"
                        // becomes "abc".
                        report.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");


                        // Constructing ReportModel with this control is enough to display the
                        // report.
                        new ReportModel(report, this);
                    }
                    else if (OptionName.Equals("brclistats1316"))
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml");
                        FenraTo.Web.Reports.RPTMissingPANDetails report = new FenraTo.Web.Reports.RPTMissingPANDetails();
                        report.Parameters["cStartDate"].Value = deStartDate.DateTime.ToString("dd/MM/yyyy");
                        report.Parameters["cEndDate"].Value = deEndDate.DateTime.ToString("dd/MM/yyyy");
                        // Passes the checkbox state as "True" or "False" text; a null state
                        // becomes an empty string.
                        report.Parameters["MissingPAN"].Value = Convert.ToString(chkMissingPan.IsChecked);
                        report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        report.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        report.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                        report.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);

                        new ReportModel(report, this);
                    }
                    else if (OptionName.Equals("brclistats1317"))
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml");
                        FenraTo.Web.Reports.RPTTradingStatistics report = new FenraTo.Web.Reports.RPTTradingStatistics();
                        report.Parameters["cStartDate"].Value = deStartDate.DateTime.ToString("dd/MM/yyyy");
                        report.Parameters["cEndDate"].Value = deEndDate.DateTime.ToString("dd/MM/yyyy");
                        report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        report.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        report.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                        report.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);

                        new ReportModel(report, this);
                    }
                    else if (OptionName.Equals("brclistats1847"))
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml");
                        FenraTo.Web.Reports.RPTClientIDCreate report = new FenraTo.Web.Reports.RPTClientIDCreate();
                        // This report's parameters are named StartDate, EndDate and FileName, not
                        // the cStartDate, cEndDate and lcFileName used by the others.
                        report.Parameters["StartDate"].Value = deStartDate.DateTime.ToString("dd/MM/yyyy");
                        report.Parameters["EndDate"].Value = deEndDate.DateTime.ToString("dd/MM/yyyy");
                        report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        report.Parameters["FileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        report.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                        report.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                        // Only the DP ID report receives the entire-date flag.
                        report.Parameters["EntireDate"].Value = Convert.ToString(chkEntireDate.IsChecked);
                        new ReportModel(report, this);
                    }
                    else if (OptionName == "brclistats1333") { }
                }
            }
        }
        #endregion

        #region mReport_getDOSLienFundCompleted
        /// <summary>
        /// Finishes file, printer and DOS preview output: closes the print dialog, clears loading
        /// and passes the returned archive to the print factory.
        /// </summary>
        void mReport_getDOSLienFundCompleted(object sender, FenraTo.ReportDataProxy.getDOSLienFundCompletedEventArgs e)
        {
            dxBillPrint.Close();
            IsLoading = false;
            mReport.getDOSLienFundCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDOSLienFundCompletedEventArgs>(mReport_getDOSLienFundCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (cboSlctOtput.SelectedItem.ToString().Equals("Dos Preview") || cboSlctOtput.SelectedItem.ToString().Equals("File") || cboSlctOtput.SelectedItem.ToString().Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        // Destination codes: File gives 2, Printer gives 1, and Dos Preview falls
                        // through to 4.
                        int lPrintDestination = (cboSlctOtput.SelectedItem.ToString().Equals("File")) ? 2 : (cboSlctOtput.SelectedItem.ToString().Equals("Printer")) ? 1 : 4;
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lPrintDestination);
                    }
                }
            }
        }
        #endregion

        #region mOptionHistory_GetRolesDetailsCompleted
        /// <summary>
        /// The first returned value, converted to bool, decides whether the Print button is
        /// enabled; an empty or null result leaves it unchanged.
        /// </summary>
        void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);

            if (e.Error != null) MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                ActionControl.EnableButton(ButtonType.Print, Convert.ToBoolean(e.Result[0]));
        }
        #endregion

        #region GetTitle
        /// <summary>
        /// Tab title per option; an unknown option gets an empty title.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brclistats1799") return "Lien Fund Transfer";
            else if (OptionName == "brclistats1333") return "Client Internal Trades";
            else if (OptionName == "brclistats1317") return "Client Trading Statistics";
            else if (OptionName == "brclistats1316") return "Client PAN Details";
            else if (OptionName == "brclistats1847") return "DPID Created Statement";
            else return "";
        }
        #endregion

        #region DefaultFocusableControl
        /// <summary>
        /// Focus goes to the entire-date checkbox when the tab is activated.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return chkEntireDate;
            }
        }
        #endregion

        #region Dispose
        /// <summary>
        /// Aborts every live service client, detaches its completion handlers, and releases lists,
        /// strings and control references so the closed tab holds nothing.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // Abort runs before the handler is detached, then the field is cleared so a later
                // Dispose skips this block.
                mClient.Abort();
                mClient.getLienFundTrCompleted -= new EventHandler<FenraTo.MISReportProxy.getLienFundTrCompletedEventArgs>(mClient_getLienFundTrCompleted);
                mClient = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }

            if (mReport != null)
            {
                mReport.Abort();
                mReport.getLienFundTrCompleted -= new EventHandler<FenraTo.ReportDataProxy.getLienFundTrCompletedEventArgs>(mReport_getLienFundTrCompleted);
                mReport.getDOSLienFundCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDOSLienFundCompletedEventArgs>(mReport_getDOSLienFundCompleted);
                mReport = null;
            }

            // Detaches the XAML-wired event handlers before the controls are set to null below.
            chkEntireDate.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEntireDate_EditValueChanged);
            spnNosCopy.LostFocus -= new RoutedEventHandler(spnNosCopy_LostFocus);

            lstDetails = null; lstShortcutInfo = null; _MainList = null;
            OptionName = null; lcFileName = null; lcHeader = null; rslt = null;
            lcFileHeader = null; lcFieldNames = null;
            lnWidth = null; lcDataType = null; lcVisible = null; lcColSumm = null;
            tcOutput = null; lcMenuName = null;
            dxBillPrint = null; grColumnGen = null;
            // After this the control no longer shows content or exposes its toolbar.
            _CurrActionControl = null; DataContext = null; Content = null;

            MainLayout = null; chkEntireDate = null; deStartDate = null; deEndDate = null;
            ActionControl = null; grConLienFund = null;
            grVwLienTundTr = null; cboOrderBy.ItemsSource = null; cboOrderBy.ItemsSource = null; cboOrderBy = null;
            cboSlctOtput = null;
            chkAsc = null; chkMissingPan = null; spnNosCopy = null; crud = null;
            lytNosCopy = lytRepSlctn = LayMissingPan = null; lytPrint = layoutFlip = null;
            myFlipper = null; wndPrintOption = null;
        }
        #endregion Dispose
    }
    #endregion LienFundTr
}
