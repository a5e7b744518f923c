using AppControls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.PdfViewer;
using DevExpress.XtraPrinting;
using Model;
using System.Windows;
using System.Windows.Controls;


namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for BankRecoSummary.xaml
    /// </summary>
    public partial class BankRecoSummary : BaseControl
    {
        #region Global variable
        /// <summary>
        /// Field default applies, so lnCommodity reads 0 until something assigns it. Code that
        /// treats it as a count or flag must accept 0 as the starting state.
        /// </summary>
        int lnCommodity;
        /// <summary>
        /// All three are strings, not DateTime, and start as null. Anything that parses or compares
        /// them must handle null first, and text comparison orders by character, not by date.
        /// </summary>
        string PreFinancialYear, DfinancialStartdate, DfinancialEnddate;
        #endregion

    }
}
