using System;

namespace LD.Report
{
    /// <summary>
    /// Stand-in: CheckboxRangeUDS takes its property name and its two option values from this
    /// string table, which is not part of the source, so every member throws NotSupportedException.
    /// </summary>
    internal static class ReportGeneral
    {
        const string NotInSource = "LD.Report.ReportGeneral: the hidden string table is not part of the source.";

        internal static string str { get { throw new NotSupportedException(NotInSource); } }
        internal static string str2 { get { throw new NotSupportedException(NotInSource); } }
        internal static string str3 { get { throw new NotSupportedException(NotInSource); } }
    }
}
