using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;
using DevExpress.Xpf.Core;

namespace AppControls
{
    /// <summary>
    /// Written from its callers; the original class is not in the source. ApplicationSettings calls
    /// SetTheme when CurrentTheme changes, MyWindowNavigator paints with GetCurrentThemeColor, and
    /// 003's MenuPage creates an instance and listens to BeforeThemeChange (setting IsHandled
    /// holds the change back) and AfterThemeChange. MenuPage also shows it in its theme tab, sets a
    /// theme through an instance, and disposes it.
    /// </summary>
    public class MyThemeSettings : System.Windows.Controls.UserControl, IDisposable
    {
        static readonly List<MyThemeSettings> Instances = new List<MyThemeSettings>();

        public event EventHandler<BeforeThemeChangeArg> BeforeThemeChange;
        public event EventHandler<AfterThemeChangeArg> AfterThemeChange;

        public MyThemeSettings()
        {
            Instances.Add(this);
        }

        public void SetTheme(object vThemeName)
        {
            SetTheme(Convert.ToString(vThemeName));
        }

        /// <summary>
        /// The theme tab's pictures of the themes are not in the source, so there is nothing to show.
        /// </summary>
        public void GetThemeImage()
        {
        }

        public void Dispose()
        {
            Instances.Remove(this);
        }

        public static void SetTheme(string vThemeName)
        {
            foreach (var settings in Instances.ToArray())
            {
                var before = new BeforeThemeChangeArg(vThemeName);
                if (settings.BeforeThemeChange != null)
                    settings.BeforeThemeChange(settings, before);
                if (before.IsHandled)
                    return;
            }
            ThemeManager.ApplicationThemeName = vThemeName;
            foreach (var settings in Instances.ToArray())
            {
                if (settings.AfterThemeChange != null)
                    settings.AfterThemeChange(settings, new AfterThemeChangeArg(vThemeName));
            }
        }

        /// <summary>
        /// The application resource "ThemeColor_" + the current theme name, as 003 reads it
        /// elsewhere; null when the resource is missing.
        /// </summary>
        public static Brush GetCurrentThemeColor()
        {
            return Application.Current.Resources["ThemeColor_" + ThemeManager.ApplicationThemeName] as Brush;
        }
    }

    /// <summary>
    /// Written from ApplicationSettings.FontFamilies, which adds the system font families by name.
    /// </summary>
    internal static class FontManager
    {
        internal static IEnumerable<string> GetFontFamilyNames()
        {
            foreach (FontFamily family in Fonts.SystemFontFamilies)
                yield return family.Source;
        }
    }
}
