using System;
namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// The names TransactionBook compares OptionType, group codes, selections and reply states
    /// with (written from their callers in TransactionBook.ServiceCallbacks.cs; no file of the source holds them).
    /// </summary>
    public static class Enums
    {
        public enum Option
        {
            brCorporateB2678,
            brDematStock829,
            brGeneralDed1746,
            brMISReports583,
            brMainReport2317,
            brMarginPled2937,
            brShareRegis1441,
            brShareRegis1443,
            brShareRegis1488,
            brSystemSupp2402,
            brSystemSupp2403,
            brSystemSupp2427,
            brSystemSupp2859,
            brSystemSupp2922,
            brSystemSupp2933,
            brSystemSupp2934
        }

        public enum Selection
        {
            S
        }

        public enum GroupCode
        {
            OK
        }

        public enum BrokerForm
        {
            Settlement,
            Terminal,
            Scrip,
            Client
        }
    }

    public static class EnumObj
    {
        /// <summary>
        /// The member's name, as OptionType holds it (the callers compare it with OptionType,
        /// as they compare Enums.Option.brMISReports583.ToString()).
        /// </summary>
        public static string EnumToString(Enum value)
        {
            return value.ToString();
        }
    }
}
