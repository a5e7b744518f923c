/*
 * Scales the child's layout to its full width but 90 percent of its height once the decorator is
 * loaded, by setting a frozen ScaleTransform as the decorator's LayoutTransform.
 */
using System.Windows;
using System.Windows.Automation.Provider;
using System.Windows.Controls;
using System.Windows.Media;

namespace DPIHelper
{
    public class DpiDecorator : Decorator
    {
        public DpiDecorator()
        {
            // Runs after the element joins the visual tree, where PresentationSource.FromVisual
            // can find its presentation source.
            Loaded += (s, e) =>
            {
                Matrix m = PresentationSource.FromVisual(this).CompositionTarget.TransformToDevice;
                ScaleTransform dpiTransform = new ScaleTransform(1, 0.9);
                // Freezing makes the transform read-only, so WPF need not track changes to it.
                if (dpiTransform.CanFreeze)
                    dpiTransform.Freeze();
                // LayoutTransform is applied before layout, so the child is measured and arranged
                // at the scaled size; for example, a 100-pixel-high child takes 90 pixels.
                LayoutTransform = dpiTransform;
            };
        }

        private void DpidecoratorLoaded(object s, RoutedEventArgs e)
        {
            Matrix m = PresentationSource.FromVisual(this).CompositionTarget.TransformToDevice;
            ScaleTransform dpiTransform = new ScaleTransform(1, 0.9);
            if (dpiTransform.CanFreeze)
                dpiTransform.Freeze();
            LayoutTransform = dpiTransform;
        }
    }
}
