/*
 * Static helpers for a WPF client built on DevExpress editors: they read session values from the
 * App object, CurrentCompany and CurrentUser, validate dates against setup bounds, and format
 * numbers, codes and dates. Many methods follow one path: take a multi-select LookUpEdit's
 * ItemsSource, keep the rows whose NSelect is true, then build a SQL WHERE fragment, a delimited
 * code list or display text, often writing that text back into the editor's Text. Validators show
 * their problem through MessageHelper, tied to the given control, and return false or an empty
 * string. Quotes in values placed inside SQL literals are doubled by SqlValue or SqlText. Dates
 * are exchanged as dd/MM/yyyy strings parsed with the en-GB culture.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Model;
using AppControls;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Collections;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using System.Text.RegularExpressions;
using System.ServiceModel.Description;
using System.Runtime.Serialization;
using System.ServiceModel.Channels;
using System.ServiceModel;
using System.Data.SqlClient;
using System.IO;
using AppControls;
using System.Globalization;
using DevExpress.Xpf.Core.Native;

namespace FenraTo
{
    /// <summary>
    /// Holds only static members, plus the nested static LogEntry class; it keeps no state of its
    /// own, so every call reads the current App, CurrentCompany and CurrentUser values afresh.
    /// </summary>
    public class Helper
    {
        /// <summary>
        /// Builds a new modUser on each call from the App's login fields and the current company
        /// and user settings; the two sender email fields are always empty strings here.
        /// </summary>
        public static Model.modUser CurrentUserObj()
        {
            Model.modUser obsLogin = new Model.modUser
            {
                UserName = ((App)Application.Current).gcUserid,
                DataString = ((App)Application.Current).gcDataString,
                Password = ((App)Application.Current).gcUserPass,
                FirmNumber = ((App)Application.Current).gcFirmnumber,
                FinancialYear = ((App)Application.Current).gcFinancialYear,
                CINNumber = CurrentCompany.CiNumber,
                BranchID = CurrentCompany.BranchId,
                CompanyAddress1 = CurrentCompany.address1,
                CompanyAddress2 = CurrentCompany.address2,
                TelnoFen = CurrentCompany.Telnofen,
                FromEmailAddress = "",
                FromEmailDisplayName = "",
                OleClass = CurrentUser.OleClass,
                ShowRunDate = CurrentCompany.ShowRunDate,
                ShowRunTime = CurrentCompany.ShowRunTime,
                IgnoreDecimal = CurrentCompany.IgnoreDecimal

            };
            return obsLogin;
        }
        /// <summary>
        /// Doubles every single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
        /// becomes O''Neil; null passes through as null and, unlike SqlText, no trimming happens.
        /// </summary>
        private static string SqlValue(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }
        /// <summary>
        /// Turns the selected settlement rows of a LookUpEdit into a SQL fragment of the form " And
        /// ((...) Or (...)) ", one bracket per row matching Exchcode, Egroup and Vallan. The out
        /// parameters are filled from the rows inside the loop. The option decides the result: "",
        /// "POAPAYIN" and "Delcheck" return the SQL fragment, and any other value returns the
        /// display text instead.
        /// </summary>
        public static string ExchBookSettle(LookUpEdit ExchBookSett, out string Exchange, out string Booktype, out int settle, string lcoption = "")
        {
            Exchange = string.Empty; Booktype = string.Empty; settle = 0;
            int lnCnt = 0; string strwhere = string.Empty;
            string lcdisText = string.Empty;

            // A null ItemsSource returns an empty string without a message and leaves the editor's
            // Text as it is.
            if (ExchBookSett.ItemsSource != null)
            {
                // The cast expects a List<getSettlementMaster>, and the query narrows it to the
                // rows the user ticked through NSelect.
                var itemSource = ExchBookSett.ItemsSource as List<Model.getSettlementMaster>;
                itemSource = (from item in itemSource where item.NSelect == true select item).ToList();

                if (itemSource.Count > 0)
                {
                    foreach (Model.getSettlementMaster item in itemSource)
                    {
                        if (lnCnt == 0) { Exchange = item.EXCHCODE; Booktype = item.GROUPCODE; settle = item.VALLAN; }

                        // These four group codes switch the table alias to FoSauda for that row
                        // only; each row starts again from Sauda. With "Delcheck" the alias stays
                        // Sauda for all rows.
                        string str = "Sauda";
                        if (item.GROUPCODE == "FU" || item.GROUPCODE == "YA" || item.GROUPCODE == "YF" || item.GROUPCODE == "FB")
                        {
                            if (lcoption != "Delcheck") str = "FoSauda";
                        }

                        if ((str == "FoSauda" && lcoption != "Delcheck") || str == "Sauda")
                        {
                            // Example: a row with EXCHCODE "E1", GROUPCODE "FU" and VALLAN 5
                            // appends "(FoSauda.Exchcode='E1'  And FoSauda.Egroup='FU' and
                            // FoSauda.Vallan=5) Or ". VALLAN goes in unquoted as a number, while
                            // the two codes are quoted and escaped.
                            strwhere = strwhere + "(" + str + ".Exchcode='" + SqlValue(item.EXCHCODE) + "'  And " + str + ".Egroup='" + SqlValue(item.GROUPCODE) + "' and " + str + ".Vallan=" + item.VALLAN + ") Or ";
                        }

                        // Display text is "EXCH - GROUP - VALLAN;" for the three plain options;
                        // any other option also appends "-GROUPNAME" and a space after each
                        // semicolon.
                        if (lcoption == "" || lcoption == "POAPAYIN" || lcoption == "Delcheck") { lcdisText = lcdisText + item.EXCHCODE + " - " + item.GROUPCODE + " - " + item.VALLAN + ";"; }
                        else { lcdisText = lcdisText + item.EXCHCODE + " - " + item.GROUPCODE + " - " + item.VALLAN + "-" + item.GROUPNAME + "; "; }  //added Groupname for reports dropdown in arcmonitoring 
                    }
                }
                else
                {
                    // With nothing ticked the user is told, the editor text is cleared and an
                    // empty string goes back, so callers must treat "" as "stop".
                    AppControls.MessageHelper.Show("Exchange Booktype and Settlement has not been selected", "", ExchBookSett); ExchBookSett.Text = string.Empty; return "";
                }

                // Cuts the last three characters, i.e. the "Or " of the final clause, leaving
                // "(...) (...) " with a trailing space; example "(A) Or (B) Or " becomes "(A) Or
                // (B) ".
                if (strwhere.Length > 3) strwhere = strwhere.Substring(0, strwhere.Length - 3);
                else { AppControls.MessageHelper.Show("Exchange Booktype and Settlement Details are not valid", "", ExchBookSett); ExchBookSett.Text = string.Empty; return ""; }
                // Wraps the alternatives in one bracket so the fragment can be appended to an
                // existing WHERE clause without upsetting operator precedence.
                strwhere = " And (" + strwhere + ") ";

                // "POAPAYIN" returns the SQL but leaves the editor text untouched; "" and
                // "Delcheck" also show the display text. Other options overwrite Exchange with the
                // display text and return that text, not SQL.
                if (lcoption == "" || lcoption == "POAPAYIN" || lcoption == "Delcheck") { if (lcoption != "POAPAYIN") ExchBookSett.Text = lcdisText; return strwhere; }
                else { Exchange = lcdisText; return Exchange; }
            }
            else
            {
                return string.Empty;
            }
        }
        /// <summary>
        /// Returns true only when the App's licence value equals one of a fixed set of literal
        /// strings; the test is an exact, case-sensitive comparison.
        /// </summary>
        public static bool ClientAddEditChk()
        {
            string d = ((App)Application.Current).lcLicVal;
            if (d == "TBS-000001" || d == "TBS-000001" || d == "REN-000001" || d == "REN-000001" || d == "REN-000001" || d == "NSB-000001" || d == "NSB-000001" || d == "NSB-000001" || d == "NSB-000001" || d == "NSB-000001" ||d == "PUR-000001" || d == "ASK-000001" || d == "ASK-000001" || d == "LMS-000001" || d == "ASK-000001" || d == "ASK-000001" || d == "LMS-000001" || d == "LMS-000001" || d =="GEPL-00001" || d == "LMS-000001" || d =="SRS-000001" || d =="SRS-000001" || d =="LKP-000001" || d =="IND-000001" || d =="IND-000001" || d =="PCS-000001" || d=="PCS-000001" || d =="MKK-000001")
            { return true; }
            else
            { return false; }
        }
        /// <summary>
        /// True only when both the App's DBId equals one fixed literal and the licence value is in
        /// the long list below; Current_Url is read but takes no part in the result.
        /// </summary>
        public static bool EntPriseCond()
        {
            string d = ((App)Application.Current).lcLicVal;
            string dbt = ((App)Application.Current).DBId;
            string url_hdr = ((App)Application.Current).Current_Url;
            // The DBId test gates the whole list: with any other DBId the licence value is never
            // compared.
            if (dbt == "1471#59~357")
            {
                if (d == "WELTEZA-000001"
                 || d == "WELTEZA-000002"
                 || d == "WELTEZA-000003"
                 || d == "WELTEZA-000004"
                 || d == "ACML-00001"
                 || d == "AFL-000001"
                 || d == "ARI-000001"
                 || d == "AKJ-000001"
                 || d == "ASK-000001"
                 || d == "ASK-000002"
                 || d == "ASK-000005"
                 || d == "BAJ-000001"
                 || d == "BOB-000001"
                 || d == "BASA-00001"
                 || d == "BPL-000004"
                 || d == "BCBL-00001"
                 || d == "BPL-000001"
                 || d == "BPL-000002"
                 || d == "SFL-000001"
                 || d == "BDP-000001"
                 || d == "BMF-000001"
                 || d == "BBP-000001"
                 || d == "AFSL-00001"
                 || d == "BMT-000001"
                 || d == "BARB-00001"
                 || d == "BDD-000001"
                 || d == "BBT-000001"
                 || d == "DTK-000001"
                 || d == "FGCL-00001"
                 || d == "FGSB-00001"
                 || d == "FGSL-00001"
                 || d == "FRRSS-0001"
                 || d == "HEMB-00001"
                 || d == "HEMN-00001"
                 || d == "BMC-000001"
                 || d == "INF-000001"
                 || d == "PCI-000001"
                 || d == "IFO-000001"
                 || d == "IFSL-00001"
                 || d == "PIPL-00001"
                 || d == "IND-000001"
                 || d == "INC-000001"
                 || d == "INV-000001"
                 || d == "INCL-00001"
                 || d == "INFC-00001"
                 || d == "IBL-000001"
                 || d == "CUB-000001"
                 || d == "IRS-000001"
                 || d == "LMS-000001"
                 || d == "LMSF-00001"
                 || d == "LMSC-00001"
                 || d == "LMFS-00001"
                 || d == "VCO-000001"
                 || d == "AASM-00001"
                 || d == "AAS-000002"
                 || d == "AAS-000001"
                 || d == "RCA-000001"
                 || d == "LKP-000001"
                 || d == "LKP-000002"
                 || d == "LKPND-0001"
                 || d == "LKPD-00001"
                 || d == "LKPW-00001"
                 || d == "ACE-000001"
                 || d == "REN-000001"
                 || d == "KCP-000001"
                 || d == "DFS-000001"
                 || d == "SHD-000001"
                 || d == "NSB-000001"
                 || d == "NSC-000001"
                 || d == "RMC-000001"
                 || d == "RSC-000001"
                 || d == "TIR-000001"
                 || d == "NBS-000001"
                 || d == "NBC-000001"
                 || d == "NDF-000001"
                 || d == "SOV-000001"
                 || d == "BEB-000001"
                 || d == "PCS-000001"
                 || d == "PCSM-00006"
                 || d == "PCP-000001"
                 || d == "FOR-000001"
                 || d == "FCL-000002"
                 || d == "FFL-000001"
                 || d == "RCM-000001"
                 || d == "SRS-000001"
                 || d == "SRC-000001"
                 || d == "TBS-000001"
                 || d == "TBC-000001"
                 || d == "VCK-000001"
                 || d == "VCK-000002"
                 || d == "SAM-000001"
                 || d == "GSS-000001"
                 || d == "GCP-000001"
                 || d == "GSS-000002"
                 || d == "GSS-000003"
                 || d == "GSS-000004"
                 || d == "GFP-000001"
                 || d == "GSI-000001"
                 || d == "GSD-000001"
                 || d == "NSD-000001"
                 || d == "NS-0000001"
                 || d == "CBSL-00001"
                 || d == "UTI-000001"
                 || d == "UPS-000001"
                 || d == "THI-000001"
                 || d == "PUR-000001"
                 || d == "MCS-000001"
                 || d == "SFSPL-0001"
                 || d == "SFS-000001"
                 || d == "ISF-000001"
                 || d == "GSL-000001"
                 || d == "MUL-000001"
                 || d == "HEP-000001"
                 || d == "MET-000001"
                 || d == "SSL-000001"
                 || d == "GLT-000001"
                 || d == "MKK-000001"
                 || d == "CSL-000001"
                 || d == "ACM-000001"
                 || d == "BSS-000001"
                 || d == "TOT-000001"
                 || d == "PLHO-00001"
                 || d == "NMV-000001"
                 || d == "RAU-000001"
                 || d == "ALM-000001"
                 || d == "PAD-000001"
                 || d == "GEPL-00001"
                 || d == "ASB-000001"
                 || d == "SSP-000001"
                 || d == "CCL-000001"
                 || d == "MLS-000001"
                 || d == "JCS-000001"
                 || d == "WFS-000001"
                 || d == "IFC-000001"
                 || d == "FIR-000001"
                 || d == "QIE-000001"
                 || d == "AMG-000001"
                 || d == "SRG-000001"
                 || d == "OHM-000001"
                 || d == "RAG-000001"
                 || d == "MUN-000001"
                 || d == "SFL-000001"
                 || d == "TSS-000001"
                 || d == "SUG-000001"
                 || d == "DJSD-00001"
                 || d == "FRR-000001"
                 || d == "MAL-000001"
                 || d == "RKG-000001"
                 || d == "ADS-000001"
                 || d == "VIN-000001"
                 || d == "UCS-000001"
                 || d == "SKB-000001"
                 || d == "VBS-000001"
                 || d == "GCS-000001"
                 || d == "RSPL-00001"
                 || d == "ANS-000001"
                 || d == "ICC-000001"
                 || d == "SSV-000001"
                 || d == "LST-000001"
                 || d == "TCA-000001"
                 || d == "SWS-000001"
                 || d == "WFL-000001"
                 || d == "TCT-000001"
                 || d == "FIN-000001"
                 || d == "FML-000001"
                 || d == "SMI-000001"
                 || d == "APX-000001"
                 || d == "DAM-000001"
                 || d == "ELI-000001"
                 || d == "GET-000001"
                )
                { return true; }
                else
                { return false; }
            }
            else
            {
                // Reached for every DBId other than the one literal above, whatever the licence
                // value.
                return false;
            }
        }
        /// <summary>
        /// True only when the App's DBId equals one fixed literal, using exact string comparison.
        /// </summary>
        public static bool MyCondition()
        {
            string dbt = ((App)Application.Current).DBId;
            if (dbt == "3578965234#258")
            { return true; }
            else { return false; }
        }
        /// <summary>
        /// Roles holds add, edit and delete flags as strings in positions 0, 1 and 2. With null or
        /// fewer than three entries the buttons keep their current state.
        /// </summary>
        public static void RoleButton(AppControls.Operations crud, List<string> Roles)
        {
            if (Roles != null && Roles.Count > 2)
            {
                // Convert.ToBoolean on a string accepts "True" or "False" in any case and throws
                // FormatException for anything else, such as "1".
                bool bAdd = Convert.ToBoolean(Roles[0]);
                bool bEdit = Convert.ToBoolean(Roles[1]);
                bool bDelete = Convert.ToBoolean(Roles[2]);
                crud.SetEnable(ButtonType.Add, bAdd);
                crud.SetEnable(ButtonType.Edit, bEdit);
                crud.SetEnable(ButtonType.Delete, bDelete);
            }
        }
        /// <summary>
        /// Checks the range against the company's MinStartdate and MaxEnddate, which must be
        /// dd/MM/yyyy strings. Only the date parts are compared. Both checks run, so a range
        /// outside both bounds shows two messages before returning false.
        /// </summary>
        public static bool datecheckwithmindt(DateTime StartDate, DateTime EndDate, Control _Ctrl = null)
        {
            bool Chk = true;
            CultureInfo _Cul = new CultureInfo("en-GB");
            // ParseExact throws if the company setting is empty or in another format, before any
            // check runs.
            DateTime _Start = DateTime.ParseExact(CurrentCompany.MinStartdate, "dd/MM/yyyy", _Cul); _Start = _Start.Date;
            DateTime _End = DateTime.ParseExact(CurrentCompany.MaxEnddate, "dd/MM/yyyy", _Cul); _End = _End.Date;
            if (DateTime.Compare(_Start, StartDate.Date) > 0)
            {
                AppControls.MessageHelper.Show("Date cannot be less than Setup Start Date", "Transaction Date problem", _Ctrl);
                Chk = false;
            }
            if (DateTime.Compare(EndDate.Date, _End) > 0)
            {
                AppControls.MessageHelper.Show("Date cannot be greater than Setup End Date", "Transaction Date problem", _Ctrl);
                Chk = false;
            }
            return Chk;
        }
        /// <summary>
        /// Validates one DateEdit against setup bounds passed as dd/MM/yyyy strings and stops at
        /// the first failure. The bounds are parsed before the empty-text test, so bad bounds throw
        /// even when the editor is blank.
        /// </summary>
        public static bool DateCheck(DateEdit StartDate, string _LDStartDate, string _LDEndDate, Control _Ctrl = null)
        {
            CultureInfo _Cul = new CultureInfo("en-GB");
            DateTime _Start = DateTime.ParseExact(_LDStartDate, "dd/MM/yyyy", _Cul); _Start = _Start.Date;
            DateTime _End = DateTime.ParseExact(_LDEndDate, "dd/MM/yyyy", _Cul); _End = _End.Date;
            if (StartDate.Text == "")
            {
                AppControls.MessageHelper.Show("Date can not be left Empty", "Transaction Date problem", _Ctrl);
                return false;
            }
            // Compare > 0 means the setup start is later than the entered date, i.e. the date
            // falls before the allowed range; equal dates pass.
            if (DateTime.Compare(_Start, StartDate.DateTime.Date) > 0)
            {
                AppControls.MessageHelper.Show("Date cannot be less than Setup Start Date", "Transaction Date problem", _Ctrl);
                return false;
            }
            if (DateTime.Compare(StartDate.DateTime.Date, _End) > 0)
            {
                AppControls.MessageHelper.Show("Date cannot be greater than Setup End Date", "Transaction Date problem", _Ctrl);
                return false;
            }
            return true;
        }
        /// <summary>
        /// Validates a from/to pair in a fixed order: setup strings present, editors not blank,
        /// start not after end, start within the setup start, end within the setup end. The first
        /// failure shows its message and returns false.
        /// </summary>
        public static bool DateCheck(DateEdit StartDate, DateEdit EndDate, string _LDStartDate, string _LDEndDate, Control _Ctrl = null, bool Message = true)
        {
            // Blank or whitespace bounds are caught here, so ParseExact below only sees non-blank
            // text, which must still be in dd/MM/yyyy form.
            if (String.IsNullOrWhiteSpace(_LDStartDate))
            {
                AppControls.MessageHelper.Show("Invalid Start date.", "Transaction Date problem", _Ctrl); return false;
            }
            if (String.IsNullOrWhiteSpace(_LDEndDate))
            {
                AppControls.MessageHelper.Show("Invalid End date.", "Transaction Date problem", _Ctrl); return false;
            }

            CultureInfo _Cul = new CultureInfo("en-GB");
            DateTime _Start = DateTime.ParseExact(_LDStartDate, "dd/MM/yyyy", _Cul); _Start = _Start.Date;
            DateTime _End = DateTime.ParseExact(_LDEndDate, "dd/MM/yyyy", _Cul); _End = _End.Date;

            // Message = false skips only the two blank-text checks; the order and range checks
            // below still run and still show their messages.
            if (Message && StartDate.Text == "")
            {
                AppControls.MessageHelper.Show("From date can not be left Empty", "Transaction Date problem", _Ctrl); return false;
            }

            if (Message && EndDate.Text == "")
            {
                AppControls.MessageHelper.Show("End date can not be left Empty", "Transaction Date problem", _Ctrl); return false;
            }

            // Equal start and end dates pass; only a start strictly after the end fails.
            if (DateTime.Compare(StartDate.DateTime.Date, EndDate.DateTime.Date) > 0)
            {
                AppControls.MessageHelper.Show("End Date Should be Greater than Start Date", "Transaction Date problem", _Ctrl); return false;
            }
            if (DateTime.Compare(_Start, StartDate.DateTime.Date) > 0)
            {
                AppControls.MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", _Ctrl); return false;
            }
            if (DateTime.Compare(EndDate.DateTime.Date, _End) > 0)
            {
                AppControls.MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", _Ctrl); return false;
            }
            return true;
        }
        /// <summary>
        /// An eight-character "dd/MM/yy" string is widened to four digits, e.g. "05/03/24" becomes
        /// "05/03/2024"; blank or whitespace text yields today's date; any other text comes back
        /// unchanged.
        /// </summary>
        public static string year4Dig(string _Date)
        { if (_Date.Length == 8) return DateTime.ParseExact(_Date, "dd/MM/yy", new CultureInfo("en-GB")).ToString("dd/MM/yyyy"); else if (String.IsNullOrWhiteSpace(_Date)) return DateTime.Today.ToString("dd/MM/yyyy"); else return _Date; }

        /// <summary>
        /// Returns an error message instead of showing it, and "" when the range is valid. The
        /// start is checked before the end, so only the first problem is reported.
        /// </summary>
        public static string DateCheckReturnString(DateTime startDate, DateTime endDate, string finstartdate, string finenddate)
        {
            CultureInfo _Cul = new CultureInfo("en-GB");
            DateTime _Start = DateTime.ParseExact(finstartdate, "dd/MM/yyyy", _Cul);
            DateTime _End = DateTime.ParseExact(finenddate, "dd/MM/yyyy", _Cul);
            // TimeSpan.Days truncates toward zero, so a start twelve hours before the setup start
            // gives 0 days and passes; it must be at least one full day earlier to fail.
            if ((startDate - _Start).Days < 0) { return "Start date does not fall within the dates specified in Setup Parameters"; }

            if ((endDate - _End).Days > 0) { return "End date does not fall within the dates specified in Setup Parameters"; }
            return "";
        }
        /// <summary>
        /// Like ExchBookSettle, but for exchange/book-type rows: clauses use the "Demat" alias and
        /// match only Exchcode and Egroup, with no settlement number. The display text is "EXCH -
        /// BOOKTYPE;" per row, and the SQL fragment is always the return value.
        /// </summary>
        public static string ExchBook(LookUpEdit ExchBookSett, out string Exchange, out string Booktype, out string GroupCode)
        {
            Exchange = string.Empty; Booktype = string.Empty; GroupCode = string.Empty;
            string str = string.Empty; int lnCnt = 0;
            string lcdisText = string.Empty; string cFileName = "Demat";
            var itemSource = ExchBookSett.ItemsSource as List<Model.getExchBookType>;
            itemSource = (from item in itemSource where item.NSelect == true select item).ToList();
            if (itemSource.Count > 0)
            {
                foreach (Model.getExchBookType item in itemSource)
                {
                    if (lnCnt == 0) { Exchange = item.EXCHCODE; GroupCode = item.GROUPCODE; Booktype = item.BOOKTYPE; }
                    // Example: EXCHCODE "E1" with GROUPCODE "G1" adds "(Demat.Exchcode='E1'  And
                    // Demat.Egroup='G1') Or ".
                    str = str + "(" + cFileName + ".Exchcode='" + SqlValue(item.EXCHCODE) + "'  And " + cFileName + ".Egroup='" + SqlValue(item.GROUPCODE) + "') Or ";
                    lcdisText = lcdisText + item.EXCHCODE + " - " + item.BOOKTYPE + ";";
                }
            }
            else
            {
                AppControls.MessageHelper.Show("Exchange Booktype and Settlement has not been selected", "", ExchBookSett); ExchBookSett.Text = string.Empty; return "";
            }
            if (str.Length > 3) str = str.Substring(0, str.Length - 3);
            else { AppControls.MessageHelper.Show("Exchange Booktype and Settlement Details are not valid", "", ExchBookSett); ExchBookSett.Text = string.Empty; return ""; }
            str = " And (" + str + ") ";

            // Overwrites the editor text with the display list only on success; the failure paths
            // above have already cleared it.
            ExchBookSett.Text = lcdisText;
            return str;
        }
        /// <summary>
        /// Builds only the display text, "EXCH - GROUP - VALLAN;" per ticked row. It shows no
        /// message, does not touch the editor, and returns "" when nothing is ticked.
        /// </summary>
        public static string ExchBookStr(LookUpEdit ExchBookSett)
        {
            string strwhere = string.Empty;
            var itemSource = ExchBookSett.ItemsSource as List<Model.getSettlementMaster>;
            itemSource = (from item in itemSource where item.NSelect == true select item).ToList();
            if (itemSource.Count > 0)
            {
                foreach (Model.getSettlementMaster item in itemSource)
                    strwhere = strwhere + item.EXCHCODE + " - " + item.GROUPCODE + " - " + item.VALLAN + ";";
            }


            return strwhere;

        }
        /// <summary>
        /// Builds the same combined fragment as ExchBookSettle and also splits the clauses into
        /// CashString, using the Sauda alias, and FoString, using the FoSauda alias, each wrapped
        /// as " And (...)". A side with no rows stays an empty string. The option chooses between
        /// the SQL and the display text as in ExchBookSettle.
        /// </summary>
        public static string ExchBookSettleSepCashFO(LookUpEdit ExchBookSett, out string Exchange, out string Booktype, out int settle, out string CashString, out string FoString, string lcoption = "")
        {
            Exchange = string.Empty; Booktype = string.Empty; CashString = string.Empty; FoString = string.Empty; settle = 0;
            string str = "Sauda"; int lnCnt = 0; string strwhere = string.Empty;
            string lcdisText = string.Empty;
            var itemSource = ExchBookSett.ItemsSource as List<Model.getSettlementMaster>;
            itemSource = (from item in itemSource where item.NSelect == true select item).ToList();

            if (itemSource.Count > 0)
            {
                foreach (Model.getSettlementMaster item in itemSource)
                {
                    if (lnCnt == 0) { Exchange = item.EXCHCODE; Booktype = item.GROUPCODE; settle = item.VALLAN; }
                    // The four group codes send the clause to both strwhere and FoString under
                    // FoSauda; str is then reset so the next row starts from Sauda again.
                    if (item.GROUPCODE == "FU" || item.GROUPCODE == "YA" || item.GROUPCODE == "YF" || item.GROUPCODE == "FB")
                    { str = "FoSauda"; strwhere = strwhere + "(" + str + ".Exchcode='" + SqlValue(item.EXCHCODE) + "'  And " + str + ".Egroup='" + SqlValue(item.GROUPCODE) + "' And " + str + ".Vallan=" + item.VALLAN + ") Or "; FoString = FoString + "(" + str + ".Exchcode='" + SqlValue(item.EXCHCODE) + "'  And " + str + ".Egroup='" + SqlValue(item.GROUPCODE) + "' And " + str + ".Vallan=" + item.VALLAN + ") Or "; str = "Sauda"; }
                    else { strwhere = strwhere + "(" + str + ".Exchcode='" + SqlValue(item.EXCHCODE) + "'  And " + str + ".Egroup='" + SqlValue(item.GROUPCODE) + "' And " + str + ".Vallan=" + item.VALLAN + ") Or "; CashString = CashString + "(" + str + ".Exchcode='" + SqlValue(item.EXCHCODE) + "'  And " + str + ".Egroup='" + SqlValue(item.GROUPCODE) + "' And " + str + ".Vallan=" + item.VALLAN + ") Or "; }

                    if (lcoption == "" || lcoption == "POAPAYIN") { lcdisText = lcdisText + item.EXCHCODE + " - " + item.GROUPCODE + " - " + item.VALLAN + ";"; }
                    else { lcdisText = lcdisText + item.EXCHCODE + " - " + item.GROUPCODE + " - " + item.VALLAN + "-" + item.GROUPNAME + "; "; }  //added Groupname for reports dropdown in arcmonitoring 
                }
            }
            else
            {
                AppControls.MessageHelper.Show("Exchange Booktype and Settlement has not been selected", "", ExchBookSett); ExchBookSett.Text = string.Empty; return "";
            }

            if (strwhere.Length > 3) strwhere = strwhere.Substring(0, strwhere.Length - 3);
            else { AppControls.MessageHelper.Show("Exchange Booktype and Settlement Details are not valid", "", ExchBookSett); ExchBookSett.Text = string.Empty; return ""; }
            // Unlike strwhere, these wrapped strings have no trailing space, and an empty side is
            // left as "" instead of producing an error.
            if (CashString.Length > 3)
            {
                CashString = CashString.Substring(0, CashString.Length - 3);
                CashString = " And (" + CashString + ")";
            }
            if (FoString.Length > 3)
            {
                FoString = FoString.Substring(0, FoString.Length - 3);
                FoString = " And (" + FoString + ")";
            }

            // The combined fragment is wrapped only after the cash and FO parts, and is what
            // callers get for the "" and "POAPAYIN" options.
            strwhere = " And (" + strwhere + ") ";

            // Only "" and "POAPAYIN" return SQL; here "Delcheck" counts as an other option and
            // returns the display text with group names.
            if (lcoption == "" || lcoption == "POAPAYIN") { if (lcoption != "POAPAYIN") ExchBookSett.Text = lcdisText; return strwhere; }
            else { Exchange = lcdisText; return Exchange; }
        }
        /// <summary>
        /// Walks the visual tree depth-first and yields every descendant of type T, not d itself,
        /// in pre-order; a match's own children are searched too. The iteration is lazy, so the
        /// tree is read as the caller enumerates.
        /// </summary>
        public static IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            var count = VisualTreeHelper.GetChildrenCount(d);
            for (var i = 0; i < count; i++)
            {
                var child = VisualTreeHelper.GetChild(d, i);

                // Matching does not stop the descent: a T nested inside another T is yielded after
                // its parent.
                if (child is T) yield return child as T;

                //to go deeper, recursively:
                foreach (var childOfChild in GetChildren<T>(child))
                    yield return childOfChild;
            }
        }
        /// <summary>
        /// Returns 1 when the combo text contains the given string anywhere, else 0; this is a
        /// substring test, so "AB" matches "A".
        /// </summary>
        public static int ComboSelectedItem(ComboBoxEdit _ComboBoxEdit, string _selected)
        {
            if (_ComboBoxEdit.Text.Contains(_selected)) return 1; else return 0;
        }
        /// <summary>
        /// Blank or whitespace gives 0; other text goes to Convert.ToInt32, which throws on
        /// non-numeric input.
        /// </summary>
        public static int ConverInt(string Val)
        {
            if (String.IsNullOrWhiteSpace(Val)) return 0; else return Convert.ToInt32(Val);
        }
        /// <summary>
        /// Returns 1 when any selected item's content text equals the string exactly, else 0.
        /// </summary>
        public static int ListBoxSelectedItem(ListBoxEdit _ComboBoxEdit, string _selected)
        {
            foreach (ListBoxEditItem item in _ComboBoxEdit.SelectedItems) if (item.Content.ToString() == _selected) return 1;
            return 0;
        }
        /// <summary>
        /// IsChecked is a nullable bool; Convert.ToBoolean of null returns false, so both unchecked
        /// and indeterminate give 0.
        /// </summary>
        public static short CheckBoxValue(CheckEdit _CheckEdit)
        {
            return Convert.ToBoolean(_CheckEdit.IsChecked) ? (short)1 : (short)0;
        }
        /// <summary>
        /// Returns the distinct codes of the ticked rows joined with commas and shows them in the
        /// editor. When nothing is ticked it returns "" but closes the popup and shows the first
        /// row's code, so the displayed and returned values differ.
        /// </summary>
        public static string BranchCode(LookUpEdit leBranch)
        {
            var itemSource = leBranch.ItemsSource as List<Model.GetBranchMaster>;
            string temp = string.Empty;
            // Distinct drops repeated codes before joining, e.g. ticked rows B1, B2, B1 give
            // "B1,B2".
            temp = string.Join(",", (from x in itemSource where x.NSelect.Equals(true) select x.BRANCHCODE).Distinct().ToArray());

            if (temp.Length > 0)
            {
                leBranch.Text = temp;
            }
            else
            {
                // ElementAt(0) needs at least one row in the list to run this fallback.
                leBranch.ClosePopup();
                leBranch.Text = itemSource.ElementAt(0).BRANCHCODE;
            }

            return temp;
        }
        /// <summary>
        /// Same pattern as BranchCode for zone rows, using CZOCODE.
        /// </summary>
        public static string ZoneCode(LookUpEdit leZone)
        {
            var itemSource = leZone.ItemsSource as List<Model.GetZonalMaster>;
            string temp = string.Empty;
            temp = string.Join(",", (from x in itemSource where x.NSelect.Equals(true) select x.CZOCODE).Distinct().ToArray());

            if (temp.Length > 0)
            {
                leZone.Text = temp;
            }
            else
            {
                leZone.ClosePopup();
                leZone.Text = itemSource.ElementAt(0).CZOCODE;
            }

            return temp;
        }
        /// <summary>
        /// Same pattern as BranchCode for region rows, using CROCODE.
        /// </summary>
        public static string RegionCode(LookUpEdit leRegion)
        {
            var itemSource = leRegion.ItemsSource as List<Model.GetRegionMaster>;
            string temp = string.Empty;
            temp = string.Join(",", (from x in itemSource where x.NSelect.Equals(true) select x.CROCODE).Distinct().ToArray());

            if (temp.Length > 0)
            {
                leRegion.Text = temp;
            }
            else
            {
                leRegion.ClosePopup();
                leRegion.Text = itemSource.ElementAt(0).CROCODE;
            }

            return temp;
        }
        /// <summary>
        /// Same pattern for product rows; the product code is converted to a string only for the
        /// fallback text.
        /// </summary>
        public static string ProductCode(LookUpEdit leProduct)
        {
            var itemSource = leProduct.ItemsSource as List<Model.GetProductMaster>;
            string temp = string.Empty;
            temp = string.Join(",", (from x in itemSource where x.NSelect.Equals(true) select x.NPRODUCTCODE).Distinct().ToArray());
            if (temp.Length > 0)
            {
                leProduct.Text = temp;
            }
            else
            {
                leProduct.ClosePopup();
                leProduct.Text = itemSource.ElementAt(0).NPRODUCTCODE.ToString();
            }
            return temp;
        }
        /// <summary>
        /// Same pattern for firm rows, using CUSERFIRMCODE.
        /// </summary>
        public static string FirmCode(LookUpEdit leFirm)
        {
            var itemSource = leFirm.ItemsSource as List<Model.GetFirmMaster>;
            string temp = string.Empty;
            temp = string.Join(",", (from x in itemSource where x.NSelect.Equals(true) select x.CUSERFIRMCODE).Distinct().ToArray());

            if (temp.Length > 0)
            {
                leFirm.Text = temp;
            }
            else
            {
                leFirm.ClosePopup();
                leFirm.Text = itemSource.ElementAt(0).CUSERFIRMCODE;
            }

            return temp;
        }
        /// <summary>
        /// Returns the ticked rows' DP codes and passes their DP IDs out, each as a distinct comma
        /// list; with nothing ticked the out list is also "".
        /// </summary>
        public static string DPCodeDPIP(LookUpEdit LeDpCode, out string leDPID)
        {
            leDPID = string.Empty;
            var itemSource = LeDpCode.ItemsSource as List<Model.GetBenMaster>;
            string temp = string.Empty;
            temp = string.Join(",", (from x in itemSource where x.NSelect.Equals(true) select x.CBENDPCODE).Distinct().ToArray());
            // Distinct runs on each list separately, so the two lists can differ in length and
            // their positions need not line up row by row.
            leDPID = string.Join(",", (from x in itemSource where x.NSelect.Equals(true) select x.CBENDPID).Distinct().ToArray());
            if (temp.Length > 0)
            {
                LeDpCode.Text = temp;
            }
            else
            {
                LeDpCode.ClosePopup();
                LeDpCode.Text = itemSource.ElementAt(0).CBENDPCODE;
            }

            return temp;
        }
        /// <summary>
        /// Finds the first ScrollContentPresenter under the sender through LayoutHelper and scrolls
        /// it back to the left edge; it always returns true.
        /// </summary>
        public static bool ComboStartPosition(object sender, RoutedEventArgs e)
        {
            ScrollContentPresenter presenter = LayoutHelper.FindElementByType(sender as FrameworkElement, typeof(ScrollContentPresenter)) as ScrollContentPresenter;
            if (presenter != null) presenter.SetHorizontalOffset(0);
            return true;
        }
        /// <summary>
        /// Spells 1 to 99 in English words; values below 1 give "". For three or more digits only
        /// the last two are used, e.g. 345 becomes "Forty Five".
        /// </summary>
        public static string GetDigitInWords(int i)
        {
            if (i < 1) return "";
            string words = "";
            if (i.ToString().Length > 2)
            {
                // Example: 107 keeps "07", which converts to 7 and reads "Seven".
                i = Convert.ToInt32(i.ToString().Substring(i.ToString().Length - 2, 2));
            }
            string[] ones = { "", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen" };
            string[] tens = { "", "", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety" };
            // Below 20 is a direct lookup; otherwise the tens word and the ones word are joined,
            // so 20 gives "Twenty " with a trailing space.
            if (i < 20) words = ones[i];
            else
            {
                string tensDigit = i.ToString().Substring(0, 1);
                words = tens[Convert.ToInt32(tensDigit)];
                string unitDigit = i.ToString().Substring(1, 1);
                words = words + " " + ones[Convert.ToInt32(unitDigit)];
            }
            return words;
        }
        /// <summary>
        /// Spells an amount in the Indian grouping: kharab, arab, crore, lac, thousand, hundred,
        /// units, then paise, ending with "Only.". Worked example 123456.78: the digits pad to
        /// "0000000123456", giving lac 01, thousand 23, hundred 4, units 56, and paise 78. The
        /// result reads "One Lac Twenty Three Thousands Four Hundreds Fifty Six  and Seventy Eight
        /// Paises Only.".
        /// </summary>
        public static string GetNoInWords(double d)
        {
            string words = "";
            // The cast to long drops the fraction; paise are taken separately from the formatted
            // text below.
            string number = ((long)d).ToString();
            if (number.Length > 13)
            {
                number = number.Substring(number.Length - 13, 13);
            }
            // After padding or cutting, the string is always 13 digits, so the fixed slices below
            // each read a 2-2-2-2-2-1-2 group; digits beyond 13 are dropped.
            if (number.Length < 13) number = number.PadLeft(13, '0');
            string kharabs = number.Substring(0, 2);
            string arabs = number.Substring(2, 2);
            string crores = number.Substring(4, 2);
            string lacs = number.Substring(6, 2);
            string thousands = number.Substring(8, 2);
            string hundreds = number.Substring(10, 1);
            string units = number.Substring(11, 2);
            string paise;
            // Paise come from the two-decimal form of the number, which rounds, e.g. 10.456 gives
            // "46"; this assumes the culture writes "." as the decimal point.
            if (d.ToString().Contains(".")) paise = string.Format("{0:n2}", d).Substring(string.Format("{0:n2}", d).IndexOf('.') + 1); else paise = "0";
            if (paise.Length > 2) paise = paise.Substring(0, 2);

            // Each group of zero is skipped, and a value above 1 takes the plural word, so 2 gives
            // "Two Crores" and 1 gives "One Crore".
            int value = Convert.ToInt16(kharabs);
            if (value > 0) words = GetDigitInWords(value) + (value > 1 ? " Kharabs " : " Kharab ");
            value = Convert.ToInt16(arabs);
            if (value > 0) words = words + GetDigitInWords(value) + (value > 1 ? " Arabs " : " Arab ");
            value = Convert.ToInt16(crores);
            if (value > 0) words = words + GetDigitInWords(value) + (value > 1 ? " Crores " : " Crore ");
            value = Convert.ToInt16(lacs);
            if (value > 0) words = words + GetDigitInWords(value) + (value > 1 ? " Lacs " : " Lac ");
            value = Convert.ToInt16(thousands);
            if (value > 0) words = words + GetDigitInWords(value) + (value > 1 ? " Thousands " : " Thousand ");
            value = Convert.ToInt16(hundreds);
            if (value > 0) words = words + GetDigitInWords(value) + (value > 1 ? " Hundreds " : " Hundred ");
            value = Convert.ToInt16(units);
            if (value > 0) words = words + GetDigitInWords(value) + " ";
            value = Convert.ToInt16(paise);
            if (value > 0) words = words + " and " + GetDigitInWords(value) + (value > 1 ? " Paises " : " Paise ");
            words += "Only.";
            return words;
        }
        /// <summary>
        /// Returns the ticked scrip codes each followed by a semicolon and shows them in the
        /// editor. With nothing ticked it shows a message and returns "", leaving the previous
        /// editor text in place. A null ItemsSource returns "" silently.
        /// </summary>
        public static string ScripCodeDetails(LookUpEdit ScripDetails)
        {
            string scripCodes = string.Empty;
            if (ScripDetails.ItemsSource != null)
            {
                if (ScripDetails.ItemsSource != null)
                {
                    var itemSource = ScripDetails.ItemsSource as List<Model.Scriplist>;
                    itemSource = (from item in itemSource where item.NSelect == true select item).ToList();
                    if (itemSource.Count > 0)
                    {
                        foreach (Model.Scriplist item in itemSource)
                        {
                            scripCodes = scripCodes + item.SCRIPCODE + ";";
                        }
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("Scrip Code has not been selected", "", ScripDetails); return "";
                    }
                }
                ScripDetails.Text = scripCodes;
                return scripCodes;
            }
            else
            {
                return string.Empty;
            }
        }
        /// <summary>
        /// The isCheckedList argument only selects this overload for Scriplistcheck rows and their
        /// CSCRIPCODE; its value is never read.
        /// </summary>
        public static string ScripCodeDetails(LookUpEdit ScripDetails, bool isCheckedList)
        {
            string scripCodes = string.Empty;
            if (ScripDetails.ItemsSource != null)
            {
                if (ScripDetails.ItemsSource != null)
                {
                    var itemSource = ScripDetails.ItemsSource as List<Model.Scriplistcheck>;
                    itemSource = (from item in itemSource where item.NSelect == true select item).ToList();
                    if (itemSource.Count > 0)
                    {
                        foreach (Model.Scriplistcheck item in itemSource)
                        {
                            scripCodes = scripCodes + item.CSCRIPCODE + ";";
                        }
                    }
                    else
                    {
                        // Unlike the first overload, the editor text is cleared here when nothing
                        // is ticked.
                        AppControls.MessageHelper.Show("Scrip Code has not been selected", "", ScripDetails); ScripDetails.Text = scripCodes;
                        return "";
                    }
                }
                ScripDetails.Text = scripCodes;
                return scripCodes;
            }
            else
            {
                return string.Empty;
            }
        }
        /// <summary>
        /// Same pattern as the checked scrip overload for Clientlist rows, returning "CODE;" per
        /// ticked client and clearing the text when none is ticked.
        /// </summary>
        public static string ClientCodeDetails(LookUpEdit ClientCodeDetails)
        {
            string scripCodes = string.Empty;
            if (ClientCodeDetails.ItemsSource != null)
            {
                if (ClientCodeDetails.ItemsSource != null)
                {
                    var itemSource = ClientCodeDetails.ItemsSource as List<Model.Clientlist>;
                    itemSource = (from item in itemSource where item.NSelect == true select item).ToList();
                    if (itemSource.Count > 0)
                    {
                        foreach (Model.Clientlist item in itemSource)
                        {
                            scripCodes = scripCodes + item.CLIENTCODE + ";";
                        }
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("Client Code has not been selected", "", ClientCodeDetails); ClientCodeDetails.Text = scripCodes;
                        return "";
                    }
                }
                ClientCodeDetails.Text = scripCodes;
                return scripCodes;
            }
            else
            {
                return string.Empty;
            }
        }
        /// <summary>
        /// Same pattern for getClientlisttable rows, joining OOWNCODE values with trailing
        /// semicolons.
        /// </summary>
        public static string getClientListDetails(LookUpEdit getClientListDetails)
        {
            string scripCodes = string.Empty;
            if (getClientListDetails.ItemsSource != null)
            {
                if (getClientListDetails.ItemsSource != null)
                {
                    var itemSource = getClientListDetails.ItemsSource as List<Model.getClientlisttable>;
                    itemSource = (from item in itemSource where item.NSelect == true select item).ToList();
                    if (itemSource.Count > 0)
                    {
                        foreach (Model.getClientlisttable item in itemSource)
                        {
                            scripCodes = scripCodes + item.OOWNCODE + ";";
                        }
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("Client Code has not been selected", "", getClientListDetails); getClientListDetails.Text = scripCodes;
                        return "";
                    }
                }
                getClientListDetails.Text = scripCodes;
                return scripCodes;
            }
            else
            {
                return string.Empty;
            }
        }
        /// <summary>
        /// Builds BaseDirectory + "Download\" + the optional subfolder and creates it if absent,
        /// including any missing parent folders; with the default "" the path ends in "Download\".
        /// </summary>
        public static string getDownloadPath(string CreateFolder = "")
        {
            string lcPath = string.Format(@"{0}Download\{1}", AppDomain.CurrentDomain.BaseDirectory, CreateFolder);
            if (Directory.Exists(lcPath) == false) Directory.CreateDirectory(lcPath);
            return lcPath;
        }
        /// <summary>
        /// True only for five capital letters, four digits and one capital letter, e.g.
        /// "ABCDE1234F"; lowercase letters fail because no IgnoreCase option is set.
        /// </summary>
        public static bool Panvalidation(string lcPancheck)
        {
            bool flag = false;
            Regex objPattern = new Regex("^[A-Z]{5}[0-9]{4}[A-Z]{1}$");

            Match objMatcher = objPattern.Match(lcPancheck);
            if (!objMatcher.Success)
            {
                flag = false;
            }
            else
            {
                flag = true;
            }
            return flag;
        }
        /// <summary>
        /// Validates one address, or several separated by semicolons, against a case-insensitive
        /// pattern. Any exception, such as a null input, yields false.
        /// </summary>
        public static bool EmailValidation(string lcEmail)
        {
            try
            {
                string lcPattern = @"^(?!\.)(""([^""\r\\]|\\[""\r\\])*""|([-a-z0-9!#$%&'*+/=?^_`{|}~]|(?<!\.)\.)*)(?<!\.)@[a-z0-9][\w\.-]*[a-z0-9]\.[a-z][a-z\.]*[a-z]$";
                
                Regex lcEmailPattern = new Regex(lcPattern, RegexOptions.IgnoreCase);

                // Splitting happens only when a semicolon appears after the first character; a
                // leading ";" sends the whole string to the single-address match, which fails.
                if (lcEmail.IndexOf(';') > 0)
                {
                    string[] lcEmails = lcEmail.Split(';');
                    if (lcEmails.Count() > 0)
                    {
                        for (int i = 0; i <= lcEmails.Count() - 1; i++)
                        {
                            if (!String.IsNullOrWhiteSpace(lcEmails[i]) && !lcEmailPattern.IsMatch(lcEmails[i].Trim())) return false;
                        }
                        return true;
                    }
                }

                // A single address is matched without trimming, so surrounding spaces make it
                // fail.
                return lcEmailPattern.IsMatch(lcEmail);

            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Gives "True" or "False"; Convert.ToString of a null IsChecked returns "".
        /// </summary>
        public static string ChktoString(CheckEdit _CheckEdit) { return Convert.ToString(_CheckEdit.IsChecked); }
        /// <summary>
        /// Formats the editor's date as dd/MM/yyyy, the same pattern that DateAssign and the date
        /// checks parse back.
        /// </summary>
        public static string DateFormat(DateEdit _DateEdit)
        {
            if (_DateEdit.DateTime == null) return DateTime.Today.ToString("dd/MM/yyyy");
            bool isEngFormat = false; if (isEngFormat == true) return _DateEdit.DateTime.ToString("MM/dd/yyyy"); else return _DateEdit.DateTime.ToString("dd/MM/yyyy");
        }
        /// <summary>
        /// Formats a DateTime as dd/MM/yyyy, matching DateFormat for values that are not in an
        /// editor.
        /// </summary>
        public static string DateTimeFormat(DateTime _DateEdit)
        {
            bool isEngFormat = false; if (isEngFormat == true) return _DateEdit.ToString("MM/dd/yyyy"); else return _DateEdit.ToString("dd/MM/yyyy");
        }
        /// <summary>
        /// Missing keys give "" rather than throwing, so the setters below can run on partial
        /// dictionaries.
        /// </summary>
        public static string getDicVal(IDictionary<string, string> loDic, string KeyName) { if (loDic.ContainsKey(KeyName)) return loDic[KeyName]; else return ""; }
        public static void getDicTextEdit(IDictionary<string, string> loDic, string KeyName, TextEdit _TextEdit) { _TextEdit.Text = getDicVal(loDic, KeyName); }
        /// <summary>
        /// A blank or missing value leaves the spin editor unchanged; text that is not an integer
        /// sets it to 0, because TryParse leaves iVal at 0.
        /// </summary>
        public static void getDicSpinEdit(IDictionary<string, string> loDic, string KeyName, SpinEdit _SpinEdit)
        {
            string strVal = getDicVal(loDic, KeyName);
            if (!string.IsNullOrWhiteSpace(strVal))
            {
                int iVal = 0;
                int.TryParse(strVal, out iVal);
                _SpinEdit.Value = iVal;
            }
        }
        /// <summary>
        /// Checks the box only for "true" in any case; any other text, including a missing key,
        /// unchecks it.
        /// </summary>
        public static void getDicCheckEdit(IDictionary<string, string> loDic, string KeyName, CheckEdit _CheckEdit)
        {
            if (getDicVal(loDic, KeyName).ToUpper() == "TRUE") _CheckEdit.IsChecked = true; else _CheckEdit.IsChecked = false;
        }
        /// <summary>
        /// Blank text leaves the editor as it is; otherwise the value must be exact dd/MM/yyyy or
        /// ParseExact throws FormatException.
        /// </summary>
        public static void DateAssign(DateEdit _DateEdit, string lcDate) { if (!string.IsNullOrWhiteSpace(lcDate)) _DateEdit.DateTime = DateTime.ParseExact(lcDate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date; }
        /// <summary>
        /// Packs layout details for one report into a new LayoutSC and stamps it with the current
        /// user's id from the App.
        /// </summary>
        public static Model.LayoutSC setLayout(string cSoftwaretype, int NReportCode, string LayoutName, string Status, byte[] LayoutStream)
        {
            Model.LayoutSC _LayoutSC = new LayoutSC();
            _LayoutSC.cSoftwaretype = cSoftwaretype;
            _LayoutSC.gcUserName = ((App)Application.Current).gcUserid;
            _LayoutSC.NReportCode = NReportCode;
            _LayoutSC.LayoutName = LayoutName;
            _LayoutSC.Status = Status;
            _LayoutSC.LayoutStream = LayoutStream;
            return _LayoutSC;
        }

        /// <summary>
        /// Offers a save dialog for zip bytes and writes them to the chosen file. It then asks a
        /// Yes/No question, and the No answer hands the saved file to DeCompressor.UnZipFileOpen;
        /// cancelling the dialog does nothing.
        /// </summary>
        public static void SaveFileDialog(byte[] mZipFile, string mZipName)
        {
            SaveFileDialog dlg = new SaveFileDialog();
            dlg.DefaultExt = "*.zip"; 
            dlg.Filter = "All files (*.zip)|*.zip";
            // The suggested name drops the folder and any ".xml" or ".dat" text before adding
            // ".zip", e.g. "C:\out\report.xml" suggests "report.zip".
            dlg.DefaultFileName = Path.GetFileName(mZipName).Replace(".xml", "").Replace(".dat", "") + ".zip";
            dlg.FilterIndex = 1;
            if (dlg.ShowDialog() == true)
            {
                // The writer is closed right after writing, which also closes the stream from
                // OpenFile before the message box appears.
                BinaryWriter writer = new BinaryWriter(dlg.OpenFile());
                writer.Write(mZipFile);
                writer.Close();
                writer = null;
                AppControls.ErrorWindow.Result _rslt = AppControls.MessageHelper.Show("File Downloaded Successfully ", "Export Completed", AppControls.MsgBoxBtnType.YesNo);

                if (_rslt == AppControls.ErrorWindow.Result.No) { DeCompressor.UnZipFileOpen(dlg.FileName); }
            }
        }

        /// <summary>
        /// Forwards an exception's message and stack trace, with the operation name, to
        /// LDErrorWriter.WriteToErrorLog.
        /// </summary>
        public static class LogEntry
        {
            public static void Error(string operation, Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, operation);
            }
        }

        /// <summary>
        /// Trims the value and doubles its single quotes for use inside a SQL literal; unlike
        /// SqlValue it needs a non-null value.
        /// </summary>
        public static string SqlText(string _Value)
        {
            return _Value.Trim().Replace("'", "''");
        }

        /// <summary>
        /// Returns the value as a SQL number when it parses as a long, else the literal NULL; e.g.
        /// " 042 " gives "42" and "4.5" gives "NULL".
        /// </summary>
        public static string SqlNumber(string _Value)
        {
            long lnValue;
            return long.TryParse(_Value.Trim(), out lnValue) ? lnValue.ToString() : "NULL";
        }
    }
}
