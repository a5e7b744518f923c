/*
 * Backstage tab item that moves keyboard focus into its control pane each time its selection state
 * changes. Other key handling is passed on to the base class.
 */
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Ribbon;
using System.Windows;
using System.Windows.Input;

namespace AppControls
{
    public class BackStageTabItem : BackstageTabItem
    {
        public BackStageTabItem()
            : base()
        {
        }

        protected override void OnIsSelectedChanged(bool oldValue)
        {
            base.OnIsSelectedChanged(oldValue);
            // ControlPane must be a MyBackStageStackPanel or the cast throws; the pane's Focus
            // picks its first tab-stop control, on both selection and deselection.
            if (this.ControlPane != null)
                ((MyBackStageStackPanel)this.ControlPane).Focus();
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
        }
    }
}
