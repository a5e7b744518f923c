/*
 * Exposes static, read-only string properties named for vendor, number-generator, row-state,
 * supplier and grid-summary texts. Every getter throws NotSupportedException with the one shared
 * message, so reading any of them ends the calling operation with that exception instead of
 * returning text. The class holds no state, so the order of calls does not matter.
 */
using System;

namespace TalteTra
{
    /// <summary>
    /// Stand-in: the project's table of these strings is not part of the source, so every member
    /// throws NotSupportedException. Members and their use are taken from the callers in this
    /// assembly (NumberGenerator, GetGridRowStateTemplateConverter, ExportToExcel.AddCustomSummary).
    /// </summary>
    public static class LDStringManager
    {
        /// <summary>
        /// The message shared by every getter below; because it is a const, editing it changes the
        /// text of all the exceptions at once.
        /// </summary>
        const string NotInSource = "LDStringManager: the hidden string table is not part of the source.";

        /// <summary>
        /// Like every property here, this getter has no backing field and no setter, so it can
        /// never return a value; a caller that needs to carry on must catch NotSupportedException.
        /// </summary>
        public static string VendorNameHeader { get { throw new NotSupportedException(NotInSource); } }
        public static string VendorNameText { get { throw new NotSupportedException(NotInSource); } }
        public static string NumberGenerator0 { get { throw new NotSupportedException(NotInSource); } }
        public static string NumberGenerator2 { get { throw new NotSupportedException(NotInSource); } }
        /// <summary>
        /// All five RowState getters throw the same exception, so no row state gets a label through
        /// this class.
        /// </summary>
        public static string RowStateNormal { get { throw new NotSupportedException(NotInSource); } }
        public static string RowStateWhiteListed { get { throw new NotSupportedException(NotInSource); } }
        public static string RowStateConsignment { get { throw new NotSupportedException(NotInSource); } }
        public static string RowStateEDI { get { throw new NotSupportedException(NotInSource); } }
        public static string RowStateEC { get { throw new NotSupportedException(NotInSource); } }
        public static string SupplierWhiteListHeader { get { throw new NotSupportedException(NotInSource); } }
        public static string SupplierConsignmentHeader { get { throw new NotSupportedException(NotInSource); } }
        public static string SupplierEdiHeader { get { throw new NotSupportedException(NotInSource); } }
        public static string SupplierEcHeader { get { throw new NotSupportedException(NotInSource); } }
        /// <summary>
        /// The five Grid_Summary getters throw as well, so none of the summary parts can be read.
        /// </summary>
        public static string Grid_SummaryHeader { get { throw new NotSupportedException(NotInSource); } }
        public static string Grid_SummarySpacer { get { throw new NotSupportedException(NotInSource); } }
        public static string Grid_SummaryRowHeader { get { throw new NotSupportedException(NotInSource); } }
        public static string Grid_SummaryPreRow { get { throw new NotSupportedException(NotInSource); } }
        public static string Grid_SummaryPostRow { get { throw new NotSupportedException(NotInSource); } }
    }
}
