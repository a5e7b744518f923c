/*
 * Lists bank upload payment modes, each with a fixed numeric value and a display label in its
 * Description attribute.
 */
using System.ComponentModel;

namespace FenraTo.DraleVik
{
    public enum BankUploadModeSC
    {
        [Description("Cheque")]
        Cheque = 0,
        [Description("PGP")]
        PGP = 1,
        /// <summary>
        /// This display label differs from the member name, unlike the other modes.
        /// </summary>
        [Description("Fund Transfer")]
        Transfer = 2,
        [Description("RTGS")]
        RTGS = 3,
        [Description("NEFT")]
        NEFT = 4
    }
}
