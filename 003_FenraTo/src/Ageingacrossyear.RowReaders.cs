/*
 * Builds the rows of a client ageing report from XML and supplies two small matchers for SMS
 * status and branch records. AgeingRowReader turns one XML row element into a
 * Model.AgeingAcrossYearSC, and it has three builders that share the same read helpers: a missing
 * element becomes a single space, zero or the reader's fallback date. The builders also share the
 * reader's two public fields, which must be set before any row is read. The summary builder fills
 * six period columns plus the hierarchy names, the monthly builder fills twelve periods without
 * names, and the SMS builder fills twelve periods, the names and two SMS fields. SmsStatusMatcher
 * and BranchMatcher each hold one item that their methods compare against or copy from, so that
 * item has to be assigned first.
 */
using AppControls;
using Model;
using System;
using System.ServiceModel;
using System.Windows;
using System.Xml.Linq;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using Xceed.Wpf.Toolkit;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for Ageingacrossyear.xaml
    /// </summary>
    ///
    public partial class Ageingacrossyear : BaseControl, IBaseControl
    {
        private sealed partial class AgeingRowReader
        {
            // The date a row without DOPENINGDATE gets and the active-client threshold the rows are
            // compared with; both are set by whoever makes the reader (the fields were in no piece).
            public DateTime dDummyDate1;
            /// <summary>
            /// The builders use this value in two ways: ReadSummaryRow treats it as a threshold
            /// that the current balance is compared with, while ReadMonthlyRow and
            /// ReadMonthlySmsRow copy it unchanged into Difference on every row.
            /// </summary>
            public double lnActiveClients;

            /// <summary>
            /// A missing element casts to a null string, and the ?? turns that into a single space,
            /// so text fields are never null. An element that is present but empty yields an empty
            /// string, not a space, so callers can see two different blank values.
            /// </summary>
            private static string ReadText(XElement xmldata, string name)
            {
                return (string)xmldata.Element(name) ?? " ";
            }

            /// <summary>
            /// A missing element gives 0, which makes an absent column look the same as a real
            /// zero. A present element goes through XElement's explicit double conversion, which
            /// parses XML number format independent of culture, so text that is empty or not a
            /// number throws FormatException.
            /// </summary>
            private static double ReadNumber(XElement xmldata, string name)
            {
                XElement element = xmldata.Element(name);
                return element == null ? 0d : (double)element;
            }

            /// <summary>
            /// This helper is an instance method rather than static because its fallback comes from
            /// dDummyDate1; a missing element gets that fallback date. A present element is parsed
            /// as an XML date, so content that cannot be parsed throws.
            /// </summary>
            private DateTime ReadDate(XElement xmldata, string name)
            {
                XElement element = xmldata.Element(name);
                return element == null ? dDummyDate1 : (DateTime)element;
            }

            /// <summary>
            /// Builds a summary row with six period columns (1 to 6) and the full set of hierarchy
            /// code and name fields. Stock total comes from NTOTALSTOCK. Inactive and Difference
            /// get the same flag: 1 when NCURRBALANCE is strictly greater than lnActiveClients,
            /// otherwise 0. With a threshold of 1000, a balance of 1500 gives 1 and a balance of
            /// exactly 1000 gives 0. A row with no NCURRBALANCE reads as 0, so it gets the flag
            /// only when the threshold is negative.
            /// </summary>
            public Model.AgeingAcrossYearSC ReadSummaryRow(XElement xmldata)
            {
                // Each helper call looks up its element again, so NCURRBALANCE is read three times
                // for this row; each of those reads applies the same missing-means-zero rule.
                return new Model.AgeingAcrossYearSC
                {
                    ClientCode = ReadText(xmldata, "CCLIENTCODE"),
                    ClientName = ReadText(xmldata, "CCLIENTNAME"),
                    Family = ReadText(xmldata, "CFAMILY"),
                    BranchCode = ReadText(xmldata, "CBRCODE"),
                    SubFamily = ReadText(xmldata, "CSUBCODE"),
                    DealerCode = ReadText(xmldata, "CDEALERCODE"),
                    TeamLeader = ReadText(xmldata, "CTEAMLEADER"),
                    IntroducerCode = ReadText(xmldata, "CINTRODUCERCODE"),
                    RelationshipCode = ReadText(xmldata, "CRELATIONSHIPCODE"),
                    TermCode = ReadText(xmldata, "CTERMCODE"),
                    Mobile = ReadText(xmldata, "CMOBILE"),
                    AcOpeningDate = ReadDate(xmldata, "DOPENINGDATE"),
                    BenStockValue = ReadNumber(xmldata, "NBENSTOCK"),
                    POAStockValue = ReadNumber(xmldata, "NPOASTOCK"),
                    MarginStockValue = ReadNumber(xmldata, "NMARGINSTOCK"),
                    TotalStockValue = ReadNumber(xmldata, "NTOTALSTOCK"),
                    CollateralValue = ReadNumber(xmldata, "NCOLLATERAL"),
                    Currbalance = ReadNumber(xmldata, "NCURRBALANCE"),
                    Netfinaldrcr1 = ReadNumber(xmldata, "NNETFINALDRCR1"),
                    Netfinaldrcr2 = ReadNumber(xmldata, "NNETFINALDRCR2"),
                    Netfinaldrcr3 = ReadNumber(xmldata, "NNETFINALDRCR3"),
                    Netfinaldrcr4 = ReadNumber(xmldata, "NNETFINALDRCR4"),
                    Netfinaldrcr5 = ReadNumber(xmldata, "NNETFINALDRCR5"),
                    Netfinaldrcr6 = ReadNumber(xmldata, "NNETFINALDRCR6"),
                    Netonlydrcr1 = ReadNumber(xmldata, "NNETONLYDRCR1"),
                    Netonlydrcr2 = ReadNumber(xmldata, "NNETONLYDRCR2"),
                    Netonlydrcr3 = ReadNumber(xmldata, "NNETONLYDRCR3"),
                    Netonlydrcr4 = ReadNumber(xmldata, "NNETONLYDRCR4"),
                    Netonlydrcr5 = ReadNumber(xmldata, "NNETONLYDRCR5"),
                    Netonlydrcr6 = ReadNumber(xmldata, "NNETONLYDRCR6"),
                    Inactive = ReadNumber(xmldata, "NCURRBALANCE") > lnActiveClients ? 1d : 0d,
                    Difference = ReadNumber(xmldata, "NCURRBALANCE") > lnActiveClients ? 1d : 0d,
                    Cfamilyname = ReadText(xmldata, "CFAMILYNAME"),
                    Csubfamilyname = ReadText(xmldata, "CSUBFAMILYNAME"),
                    Cdealername = ReadText(xmldata, "CDEALERNAME"),
                    Cteamleadername = ReadText(xmldata, "CTEAMLEADERNAME"),
                    Cintroducername = ReadText(xmldata, "CINTRODUCERNAME"),
                    Crelationshipname = ReadText(xmldata, "CRELATIONSHIPNAME"),
                    Cnationalheadcode = ReadText(xmldata, "CNATIONALHEADCODE"),
                    Cnationalheadname = ReadText(xmldata, "CNATIONALHEADNAME"),
                    Cregionalheadcode = ReadText(xmldata, "CREGIONALHEADCODE"),
                    Cregionalheadname = ReadText(xmldata, "CREGIONALHEADNAME"),
                    Cregionalmanagercode = ReadText(xmldata, "CREGIONALMANAGERCODE"),
                    Cregionalmanagername = ReadText(xmldata, "CREGIONALMANAGERNAME"),
                    Careamanagercode = ReadText(xmldata, "CAREAMANAGERCODE"),
                    Careamanagername = ReadText(xmldata, "CAREAMANAGERNAME"),
                    Cbranchmanagercode = ReadText(xmldata, "CBRANCHMANAGERCODE"),
                    Cbranchmanagername = ReadText(xmldata, "CBRANCHMANAGERNAME"),
                    Cclusterheadcode = ReadText(xmldata, "CCLUSTERHEADCODE"),
                    Cclusterheadname = ReadText(xmldata, "CCLUSTERHEADNAME"),
                    Cteammanagercode = ReadText(xmldata, "CTEAMMANAGERCODE"),
                    Cteammanagername = ReadText(xmldata, "CTEAMMANAGERNAME")
                };
            }

            /// <summary>
            /// Builds a monthly row with twelve period columns. Stock total comes from NNETSTOCKS
            /// here, not NTOTALSTOCK. Inactive is taken straight from NINACTIVE instead of being
            /// computed, and Difference receives lnActiveClients itself. The family, dealer and
            /// hierarchy name fields are not set by this builder.
            /// </summary>
            public Model.AgeingAcrossYearSC ReadMonthlyRow(XElement xmldata)
            {
                // Nothing here depends on field order, but each property is tied to its element
                // name; a renamed column in the XML silently reads as a space or 0 rather than
                // failing.
                return new Model.AgeingAcrossYearSC
                {
                    ClientCode = ReadText(xmldata, "CCLIENTCODE"),
                    ClientName = ReadText(xmldata, "CCLIENTNAME"),
                    Family = ReadText(xmldata, "CFAMILY"),
                    BranchCode = ReadText(xmldata, "CBRCODE"),
                    SubFamily = ReadText(xmldata, "CSUBCODE"),
                    DealerCode = ReadText(xmldata, "CDEALERCODE"),
                    TeamLeader = ReadText(xmldata, "CTEAMLEADER"),
                    IntroducerCode = ReadText(xmldata, "CINTRODUCERCODE"),
                    RelationshipCode = ReadText(xmldata, "CRELATIONSHIPCODE"),
                    TermCode = ReadText(xmldata, "CTERMCODE"),
                    Mobile = ReadText(xmldata, "CMOBILE"),
                    AcOpeningDate = ReadDate(xmldata, "DOPENINGDATE"),
                    BenStockValue = ReadNumber(xmldata, "NBENSTOCK"),
                    POAStockValue = ReadNumber(xmldata, "NPOASTOCK"),
                    MarginStockValue = ReadNumber(xmldata, "NMARGINSTOCK"),
                    TotalStockValue = ReadNumber(xmldata, "NNETSTOCKS"),
                    CollateralValue = ReadNumber(xmldata, "NCOLLATERAL"),
                    Currbalance = ReadNumber(xmldata, "NCURRBALANCE"),
                    Netfinaldrcr1 = ReadNumber(xmldata, "NNETFINALDRCR1"),
                    Netfinaldrcr2 = ReadNumber(xmldata, "NNETFINALDRCR2"),
                    Netfinaldrcr3 = ReadNumber(xmldata, "NNETFINALDRCR3"),
                    Netfinaldrcr4 = ReadNumber(xmldata, "NNETFINALDRCR4"),
                    Netfinaldrcr5 = ReadNumber(xmldata, "NNETFINALDRCR5"),
                    Netfinaldrcr6 = ReadNumber(xmldata, "NNETFINALDRCR6"),
                    Netfinaldrcr7 = ReadNumber(xmldata, "NNETFINALDRCR7"),
                    Netfinaldrcr8 = ReadNumber(xmldata, "NNETFINALDRCR8"),
                    Netfinaldrcr9 = ReadNumber(xmldata, "NNETFINALDRCR9"),
                    Netfinaldrcr10 = ReadNumber(xmldata, "NNETFINALDRCR10"),
                    Netfinaldrcr11 = ReadNumber(xmldata, "NNETFINALDRCR11"),
                    Netfinaldrcr12 = ReadNumber(xmldata, "NNETFINALDRCR12"),
                    Netonlydrcr1 = ReadNumber(xmldata, "NNETONLYDRCR1"),
                    Netonlydrcr2 = ReadNumber(xmldata, "NNETONLYDRCR2"),
                    Netonlydrcr3 = ReadNumber(xmldata, "NNETONLYDRCR3"),
                    Netonlydrcr4 = ReadNumber(xmldata, "NNETONLYDRCR4"),
                    Netonlydrcr5 = ReadNumber(xmldata, "NNETONLYDRCR5"),
                    Netonlydrcr6 = ReadNumber(xmldata, "NNETONLYDRCR6"),
                    Netonlydrcr7 = ReadNumber(xmldata, "NNETONLYDRCR7"),
                    Netonlydrcr8 = ReadNumber(xmldata, "NNETONLYDRCR8"),
                    Netonlydrcr9 = ReadNumber(xmldata, "NNETONLYDRCR9"),
                    Netonlydrcr10 = ReadNumber(xmldata, "NNETONLYDRCR10"),
                    Netonlydrcr11 = ReadNumber(xmldata, "NNETONLYDRCR11"),
                    Netonlydrcr12 = ReadNumber(xmldata, "NNETONLYDRCR12"),
                    Inactive = ReadNumber(xmldata, "NINACTIVE"),
                    Difference = lnActiveClients
                };
            }

            /// <summary>
            /// Matches ReadMonthlyRow in its twelve periods and in how it sets Inactive and
            /// Difference. It differs in three ways: it reads the stock total from NTOTALSTOCK, it
            /// fills all hierarchy names, and it adds the SMS flag and message text.
            /// </summary>
            public Model.AgeingAcrossYearSC ReadMonthlySmsRow(XElement xmldata)
            {
                // SendSMS and SMSMessage go through ReadText, so a row without those columns
                // yields a single space rather than null or an empty string.
                return new Model.AgeingAcrossYearSC
                {
                    ClientCode = ReadText(xmldata, "CCLIENTCODE"),
                    ClientName = ReadText(xmldata, "CCLIENTNAME"),
                    Family = ReadText(xmldata, "CFAMILY"),
                    BranchCode = ReadText(xmldata, "CBRCODE"),
                    SubFamily = ReadText(xmldata, "CSUBCODE"),
                    DealerCode = ReadText(xmldata, "CDEALERCODE"),
                    TeamLeader = ReadText(xmldata, "CTEAMLEADER"),
                    IntroducerCode = ReadText(xmldata, "CINTRODUCERCODE"),
                    RelationshipCode = ReadText(xmldata, "CRELATIONSHIPCODE"),
                    TermCode = ReadText(xmldata, "CTERMCODE"),
                    Mobile = ReadText(xmldata, "CMOBILE"),
                    AcOpeningDate = ReadDate(xmldata, "DOPENINGDATE"),
                    BenStockValue = ReadNumber(xmldata, "NBENSTOCK"),
                    POAStockValue = ReadNumber(xmldata, "NPOASTOCK"),
                    MarginStockValue = ReadNumber(xmldata, "NMARGINSTOCK"),
                    TotalStockValue = ReadNumber(xmldata, "NTOTALSTOCK"),
                    CollateralValue = ReadNumber(xmldata, "NCOLLATERAL"),
                    Currbalance = ReadNumber(xmldata, "NCURRBALANCE"),
                    Netfinaldrcr1 = ReadNumber(xmldata, "NNETFINALDRCR1"),
                    Netfinaldrcr2 = ReadNumber(xmldata, "NNETFINALDRCR2"),
                    Netfinaldrcr3 = ReadNumber(xmldata, "NNETFINALDRCR3"),
                    Netfinaldrcr4 = ReadNumber(xmldata, "NNETFINALDRCR4"),
                    Netfinaldrcr5 = ReadNumber(xmldata, "NNETFINALDRCR5"),
                    Netfinaldrcr6 = ReadNumber(xmldata, "NNETFINALDRCR6"),
                    Netfinaldrcr7 = ReadNumber(xmldata, "NNETFINALDRCR7"),
                    Netfinaldrcr8 = ReadNumber(xmldata, "NNETFINALDRCR8"),
                    Netfinaldrcr9 = ReadNumber(xmldata, "NNETFINALDRCR9"),
                    Netfinaldrcr10 = ReadNumber(xmldata, "NNETFINALDRCR10"),
                    Netfinaldrcr11 = ReadNumber(xmldata, "NNETFINALDRCR11"),
                    Netfinaldrcr12 = ReadNumber(xmldata, "NNETFINALDRCR12"),
                    Netonlydrcr1 = ReadNumber(xmldata, "NNETONLYDRCR1"),
                    Netonlydrcr2 = ReadNumber(xmldata, "NNETONLYDRCR2"),
                    Netonlydrcr3 = ReadNumber(xmldata, "NNETONLYDRCR3"),
                    Netonlydrcr4 = ReadNumber(xmldata, "NNETONLYDRCR4"),
                    Netonlydrcr5 = ReadNumber(xmldata, "NNETONLYDRCR5"),
                    Netonlydrcr6 = ReadNumber(xmldata, "NNETONLYDRCR6"),
                    Netonlydrcr7 = ReadNumber(xmldata, "NNETONLYDRCR7"),
                    Netonlydrcr8 = ReadNumber(xmldata, "NNETONLYDRCR8"),
                    Netonlydrcr9 = ReadNumber(xmldata, "NNETONLYDRCR9"),
                    Netonlydrcr10 = ReadNumber(xmldata, "NNETONLYDRCR10"),
                    Netonlydrcr11 = ReadNumber(xmldata, "NNETONLYDRCR11"),
                    Netonlydrcr12 = ReadNumber(xmldata, "NNETONLYDRCR12"),
                    Inactive = ReadNumber(xmldata, "NINACTIVE"),
                    Difference = lnActiveClients,
                    Cfamilyname = ReadText(xmldata, "CFAMILYNAME"),
                    Csubfamilyname = ReadText(xmldata, "CSUBFAMILYNAME"),
                    Cdealername = ReadText(xmldata, "CDEALERNAME"),
                    Cteamleadername = ReadText(xmldata, "CTEAMLEADERNAME"),
                    Cintroducername = ReadText(xmldata, "CINTRODUCERNAME"),
                    Crelationshipname = ReadText(xmldata, "CRELATIONSHIPNAME"),
                    Cnationalheadcode = ReadText(xmldata, "CNATIONALHEADCODE"),
                    Cnationalheadname = ReadText(xmldata, "CNATIONALHEADNAME"),
                    Cregionalheadcode = ReadText(xmldata, "CREGIONALHEADCODE"),
                    Cregionalheadname = ReadText(xmldata, "CREGIONALHEADNAME"),
                    Cregionalmanagercode = ReadText(xmldata, "CREGIONALMANAGERCODE"),
                    Cregionalmanagername = ReadText(xmldata, "CREGIONALMANAGERNAME"),
                    Careamanagercode = ReadText(xmldata, "CAREAMANAGERCODE"),
                    Careamanagername = ReadText(xmldata, "CAREAMANAGERNAME"),
                    Cbranchmanagercode = ReadText(xmldata, "CBRANCHMANAGERCODE"),
                    Cbranchmanagername = ReadText(xmldata, "CBRANCHMANAGERNAME"),
                    Cclusterheadcode = ReadText(xmldata, "CCLUSTERHEADCODE"),
                    Cclusterheadname = ReadText(xmldata, "CCLUSTERHEADNAME"),
                    Cteammanagercode = ReadText(xmldata, "CTEAMMANAGERCODE"),
                    Cteammanagername = ReadText(xmldata, "CTEAMMANAGERNAME"),
                    SendSMS = ReadText(xmldata, "CSENDSMS"),
                    SMSMessage = ReadText(xmldata, "CSMSMESSAGE")
                };
            }
        }

        /// <summary>
        /// Pairs one report status record with SMS records, so that a caller can find the SMS
        /// entries for the same client and copy the status onto them.
        /// </summary>
        private sealed class SmsStatusMatcher
        {
            /// <summary>
            /// This field must be assigned before either method is called, or both methods throw
            /// NullReferenceException.
            /// </summary>
            public Model.ReportStatus item;

            /// <summary>
            /// Mutates the SMS record that is passed in; the record is changed in place and nothing
            /// is returned.
            /// </summary>
            public void ApplyStatus(Model.SMSSEND sms)
            {
                sms.CSTATUS = item.Status;
            }

            /// <summary>
            /// Both client codes are trimmed before comparing, so " C01 " matches "C01". The
            /// comparison is still case-sensitive, and a null code on either side throws
            /// NullReferenceException.
            /// </summary>
            public bool IsSameClient(Model.SMSSEND sms)
            {
                return sms.CCLIENTCODE.Trim() == item.ClientID.Trim();
            }
        }

        /// <summary>
        /// Holds one branch record so that a caller can test other branch records against it.
        /// </summary>
        private sealed class BranchMatcher
        {
            /// <summary>
            /// This field must be assigned before IsSameBranch runs.
            /// </summary>
            public Model.GetBranchMaster item;

            /// <summary>
            /// Requires both the code and the name to be equal. Unlike SmsStatusMatcher, it does
            /// not trim either value, so surrounding spaces make otherwise equal branches differ.
            /// </summary>
            public bool IsSameBranch(Model.GetBranchMaster branch)
            {
                return branch.BRANCHCODE == item.BRANCHCODE && branch.BRANCHNAME == item.BRANCHNAME;
            }
        }
    }
}
