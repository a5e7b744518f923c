/*
 * Backstage view control that overrides Tab and general key-down handling with empty bodies and no
 * base call, so the base class's keyboard handling for these never runs.
 */
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Ribbon.Customization;
using AppControls;
using System.Windows;
using System.Windows.Input;

namespace AppControls
{
    public class MyBackStageControl : BackstageViewControl
    {
        public MyBackStageControl()
            : base()
        {
        }

        protected override void OnTabKeyDown()
        {
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
        }

    }
}
