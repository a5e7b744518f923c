/*
 * Bank upload payment modes with explicit values 0–4. Transfer carries "Fund Transfer" as its
 * Description text.
 */
using System.ComponentModel;

namespace FenraTo.DayToDay
{
    public enum BankUploadModeSC
    {
        [Description("Cheque")]
        Cheque = 0,
        [Description("PGP")]
        PGP = 1,
        [Description("Fund Transfer")]
        Transfer = 2,
        [Description("RTGS")]
        RTGS = 3,
        [Description("NEFT")]
        NEFT = 4
    }
}
