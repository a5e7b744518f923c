/*
 * Lists destinations for print output, pairing each with display text that code can read through
 * its DescriptionAttribute.
 */
namespace FenraTo
{
    using System.ComponentModel;

    /// <summary>
    /// Explicit values 0 to 5 keep each number fixed even if members are reordered.
    /// </summary>
    public enum PrintOutputSC
    {
        [Description("Printer")]
        Printer = 0,
        [Description("File")]
        File = 1,
        [Description("Window Preview")]
        WindowPreview = 2,
        [Description("Dos Preview")]
        DosPreview = 3,
        [Description("Export To PDF")]
        ExportToPDF = 4,
        [Description("Email")]
        Email = 5
    }
}
