/*
 * Builds a XAML-defined control that registers its action control with the base class, reports no
 * title or default focus target, and releases nothing.
 */
using AppControls;
using DevExpress.Xpf.Grid;

namespace FenraTo.DayToDay.BankReconcilationDetails
{
    public partial class CMSSaveGridPreparation : BaseControl, IBaseControl
    {
        public CMSSaveGridPreparation()
        {
            InitializeComponent();
            // This must follow InitializeComponent, because the XAML-named myActCtrl field is only
            // assigned there and would otherwise be null.
            _CurrActionControl = myActCtrl;
        }

        public string GetTitle()
        {
            return null;
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {
        }
    }
}
