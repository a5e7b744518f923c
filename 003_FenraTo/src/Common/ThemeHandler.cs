/*
 * Recursively walks the visual tree under a container and sets the Foreground of each DevExpress
 * BaseEdit to an application resource brush. The resource key is chosen by whether the theme is
 * "MetropolisDark".
 */
using DevExpress.Xpf.Controls;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;

using System.Net.NetworkInformation;

namespace FenraTo.Common {
    public class ThemeHandler {
        public static void ChangeColor(DependencyObject container) {
            // Finds nothing until the container's visual tree has been built, since an element
            // that is not yet templated reports no children.
            for (int cnt = 0; cnt < VisualTreeHelper.GetChildrenCount(container); cnt++) {
                // A BaseEdit is recolored but not descended into, so editors inside another
                // editor's template are left unchanged.
                if (VisualTreeHelper.GetChild(container, cnt) is BaseEdit) {
                    if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "MetropolisDark") {
                        ((BaseEdit)VisualTreeHelper.GetChild(container, cnt)).Foreground = (Brush)(Application.Current.Resources["ThmBkGrndNrml"] as SolidColorBrush);
                    }
                    else {
                        ((BaseEdit)VisualTreeHelper.GetChild(container, cnt)).Foreground = (Brush)(Application.Current.Resources["ThmBkGrndMtro"] as SolidColorBrush) ;
                    }

                }
                
                else if (VisualTreeHelper.GetChildrenCount(VisualTreeHelper.GetChild(container, cnt)) > 0) {
                    ChangeColor(VisualTreeHelper.GetChild(container, cnt));
                }
            }
        }

        public static void TabColor() {

        }
    } 
}
