namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    /// <summary>
    /// The menu options NotionalProfitLossDerScreen branches on (its tcOptionType); each value is
    /// the option's own name, as the screen's other pieces compare it ("brClientWise218" ...).
    /// </summary>
    internal static class TraceControl
    {
        public const string brClientWise211 = "brClientWise211";
        public const string brClientWise218 = "brClientWise218";
        public const string brScripWiseD264 = "brScripWiseD264";
        public const string brScripWiseD273 = "brScripWiseD273";
        public const string brStockExcha165 = "brStockExcha165";
    }
}
