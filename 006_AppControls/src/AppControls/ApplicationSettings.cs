/*
 * Holds the application's appearance settings as one bindable object that the rest of the program
 * reaches through the "Settings" entry in the application resources. Most setters store a value
 * and then pass the property's own name to NotifyPropertyChanged. The theme and scrollbar setters
 * also push the new value into MyThemeSettings and MyStyleManager. Fonts are kept as strings in
 * FontFamily and become WPF FontFamily objects on each read of CurrentFontFamily, resolved through
 * the FontFamilies table. Themes are SettingsSC entries in which a CurrentTheme flag marks the
 * active one, and the CurrentTheme property reads and moves that flag.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Configuration;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using DevExpress.Utils.Internal;
using DevExpress.Xpf.Core;

namespace AppControls
{
    /// <summary>
    /// Derives from SettingsBase, which supplies the NotifyPropertyChanged used below. GridLayouts
    /// is the only settable property here that sends no notification.
    /// </summary>
    public class ApplicationSettings: SettingsBase
    {
        private string _currentTheme;
        private bool _hasBlurEffect;
        private ControlTemplate _currentTextEditTemplate;
        private ControlTemplate _scrollTemplate;
        private ControlTemplate _currentButtonEditTemplate;
        private Style _messageWindowStyle;
        private MandatoryStyle _mandatoryStyle;
        private WallPaperType _wallPaperType;
        private string _formEffect;
        private string _fontFamily;
        private ScrollBarType _scrollBarType;
        private LogoutType _logoutType;
        private ContainerType _containerType;


        /// <summary>
        /// Created once per instance. Adding or removing items is reported by the collection
        /// itself, while replacing it goes through the RecentFiles setter.
        /// </summary>
        ObservableCollection<SettingsSC> _recentFiles = new ObservableCollection<SettingsSC>();
        /// <summary>
        /// ThemesCollection builds a new list on every read, so each instance owns its own entries
        /// and their CurrentTheme flags.
        /// </summary>
        private List<SettingsSC> _themes = ThemesCollection;
        private List<string> _formEffects = FormEffectsCollection;

        /// <summary>
        /// Keyed by string with untyped values. The setter swaps the dictionary without notifying.
        /// </summary>
        private Dictionary<string, object> _gridLayouts = new Dictionary<string, object>();
        public ApplicationSettings() { }
        public static ApplicationSettings Current
        {
            // Uses as, so this yields null when the resource under "Settings" is not an
            // ApplicationSettings.
            get { return System.Windows.Application.Current.Resources["Settings"] as ApplicationSettings; }
        }
        public Dictionary<string, object> GridLayouts
        {
            get { return _gridLayouts; }
            set { _gridLayouts = value; }
        }
        /// <summary>
        /// Recomputed on every read, which is why the FontFamily setter also notifies this name.
        /// </summary>
        public FontFamily CurrentFontFamily
        {
            get
            {
                FontFamily ff = null;
                string font;
                try
                {
                    if (FontFamily == null)
                    {
                        var str = "pack://application:,,,/{0}/Fonts/#{1}";
                        var fontName = MySettings.fontDirectory;
                        var fontDir = FontFamilies.First().Key;
                        font = string.Format(str, fontName, fontDir);
                        ff = new FontFamily(new Uri(font), "./Fonts/#" + FontFamilies.First().Key);
                    }
                    else
                    {
                        // Stored pack paths are split on '/' with empty parts dropped. The first
                        // two segments build the base URI, and the family name comes from the
                        // FontFamilies key whose value equals the stored string.
                        if (FontFamily.Contains("/ViewConfig;component/Fonts/"))
                        {
                            var str = "pack://application:,,,/{0}/Fonts/#{1}";
                            var fontName = FontFamily.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries)[0];
                            var fontDir = FontFamily.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries)[1];
                            font = string.Format(str, fontName, fontDir);
                            // When no value matches, fo is the default pair with a null Key, and
                            // the family name becomes just "./Fonts/#".
                            var fo = FontFamilies.FirstOrDefault(o => o.Value == FontFamily);
                            ff = new FontFamily(new Uri(font), "./Fonts/#" + fo.Key);
                        }
                        else
                            ff = new FontFamily(FontFamily);

                    }
                }
                catch (Exception ex) { ff = new FontFamily(); MessageBox.Show("Invalid font path...\n" + ex.Message); }

                return ff;
            }
        }
        /// <summary>
        /// Builds a new dictionary on every read, so each call also queries FontManager again.
        /// Bundled fonts are keyed by file name and map to pack URIs. Installed fonts map to
        /// themselves. Dictionary.Add throws ArgumentException on a duplicate key, so an installed
        /// name equal to a bundled key makes this getter throw.
        /// </summary>
        public static Dictionary<string, string> FontFamilies
        {
            get
            {
                var ffs = new Dictionary<string, string>();
                ffs.Add("DejaVuSans.ttf", string.Format("pack://application:,,,/{0}/Fonts/#{1}", MySettings.fontDirectory, "DejaVuSans.ttf"));
                ffs.Add("DejaVuSansCondensed.ttf", string.Format("pack://application:,,,/{0}/Fonts/#{1}", MySettings.fontDirectory, "DejaVuSansCondensed.ttf"));
                ffs.Add("DejaVuSansCondensedBold.ttf", string.Format("pack://application:,,,/{0}/Fonts/#{1}", MySettings.fontDirectory, "DejaVuSansCondensedBold.ttf"));
                ffs.Add("DejaVuSansCondensedBoldOblique.ttf", string.Format("pack://application:,,,/{0}/Fonts/#{1}", MySettings.fontDirectory, "DejaVuSansCondensedBoldOblique.ttf"));
                ffs.Add("DejaVuSansCondensedOblique.ttf", string.Format("pack://application:,,,/{0}/Fonts/#{1}", MySettings.fontDirectory, "DejaVuSansCondensedOblique.ttf"));
                ffs.Add("DejaVuSansMonoBoldOblique.ttf", string.Format("pack://application:,,,/{0}/Fonts/#{1}", MySettings.fontDirectory, "DejaVuSansMonoBoldOblique.ttf"));
                ffs.Add("DejaVuSansMonoBold.ttf", string.Format("pack://application:,,,/{0}/Fonts/#{1}", MySettings.fontDirectory, "DejaVuSansMonoBold.ttf"));
                ffs.Add("DejaVuSansMonoOblique.ttf", string.Format("pack://application:,,,/{0}/Fonts/#{1}", MySettings.fontDirectory, "DejaVuSansMonoOblique.ttf"));
                ffs.Add("DejaVuSansMono.ttf", string.Format("pack://application:,,,/{0}/Fonts/#{1}", MySettings.fontDirectory, "DejaVuSansMono.ttf"));
                foreach (var fontName in FontManager.GetFontFamilyNames())
                {
                    ffs.Add(fontName.ToString(), fontName.ToString());
                }
                return ffs;
            }
        }
        public string FontFamily
        {
            get { return _fontFamily; }
            // A null value is stored but not notified, so bindings keep showing the previous font
            // until the next non-null assignment.
            set
            {
                _fontFamily = value;
                if (_fontFamily != null)
                {
                    this.NotifyPropertyChanged("FontFamily");
                    this.NotifyPropertyChanged("CurrentFontFamily");
                }
            }
        }
        public ControlTemplate CurrentTextEditTemplate
        {
            get { return _currentTextEditTemplate; }
            set { _currentTextEditTemplate = value; NotifyPropertyChanged("CurrentTextEditTemplate"); }
        }
        public ControlTemplate ScrollTemplate
        {
            get { return _scrollTemplate; }
            set { _scrollTemplate = value; NotifyPropertyChanged("ScrollTemplate"); }
        }
        public ControlTemplate CurrentButtonEditTemplate
        {
            get { return _currentButtonEditTemplate; }
            set { _currentButtonEditTemplate = value; NotifyPropertyChanged("CurrentButtonEditTemplate"); }
        }
        public Style MessageWindowStyle
        {
            get { return _messageWindowStyle; }
            set { _messageWindowStyle = value; NotifyPropertyChanged("MessageWindowStyle"); }
        }
        public string FormEffect
        {
            get { return _formEffect; }
            set { _formEffect = value; NotifyPropertyChanged("FormEffect"); }
        }


        /// <summary>
        /// Maps a family name back to the string kept in FontFamily. "./Fonts/#DejaVuSansMono.ttf"
        /// loses its prefix, becomes key "DejaVuSansMono.ttf" and returns that entry's pack URI. An
        /// installed name returns itself. An unknown name returns null, because TryGetValue writes
        /// the default on a miss. Blank input returns string.Empty.
        /// </summary>
        public string GetFontForSaving(string vFontFamily)
        {
            FontFamily currentFontFamily = null;
            string fontName = string.Empty;
            if(string.IsNullOrWhiteSpace(vFontFamily))
            {
               currentFontFamily = new FontFamily(FontFamilies.First().Value); //Default
            }
            else
            {
                var fontKey = vFontFamily.Replace("./Fonts/#", "");
                FontFamilies.TryGetValue(fontKey, out fontName);

            }
            return fontName;
        }
        public MandatoryStyle MandatoryStyle
        {
            get { return _mandatoryStyle; }
            set { _mandatoryStyle = value; NotifyPropertyChanged("MandatoryStyle"); }
        }
        public WallPaperType WallPaperType
        {
            get { return _wallPaperType; }
            set { _wallPaperType = value; NotifyPropertyChanged("WallPaperType"); }
        }
        public ContainerType ContainerType
        {
            get { return _containerType; }
            set { _containerType = value; NotifyPropertyChanged("ContainerType"); }
        }
        /// <summary>
        /// Lists the names of the TransitionEffect values in enum order, with "NoEffect" appended
        /// last. A new list is built on every read.
        /// </summary>
        public static List<string> FormEffectsCollection
        {
            get
            {
                List<string> styles = null;
                var values = Enum.GetValues(typeof(TransitionEffect)).Cast<TransitionEffect>().ToList();
                styles = values.Select(x => x.ToString()).ToList();
                styles.Add("NoEffect");
                return styles;
            }
        }
        public bool HasBlurEffect
        {
            get { return _hasBlurEffect; }
            set { _hasBlurEffect = value; NotifyPropertyChanged("HasBlurEffect"); }
        }
        public LogoutType LogoutType
        {
            get { return _logoutType; }
            set { _logoutType = value; NotifyPropertyChanged("LogoutType"); }
        }
        public string CurrentTheme
        {
            get
            {
                // SingleOrDefault throws InvalidOperationException if more than one entry is
                // flagged. With none flagged, the getter returns null.
                var flagged = Themes.Where(o => o.CurrentTheme).SingleOrDefault();
                _currentTheme = flagged != null ? flagged.Theme : null; return _currentTheme;
            }
            set
            {
                _currentTheme = value;

                // Clearing the old flag before setting the new one keeps at most one entry
                // flagged. Assigning the current theme again clears its flag and then sets it
                // back.
                var se = Themes.Where(o => o.CurrentTheme).SingleOrDefault();
                if (se != null)
                    se.CurrentTheme = false;
                // A name missing from Themes leaves no entry flagged. The getter then returns
                // null, even though SetTheme below still received the name.
                var se2 = Themes.Where(o => o.Theme == _currentTheme).SingleOrDefault();
                if (se2 != null)
                    se2.CurrentTheme = true;
                // Applies the theme before notifying, so listeners see the change already in
                // effect.
                MyThemeSettings.SetTheme(_currentTheme);
                NotifyPropertyChanged("CurrentTheme");
            }
        }
        public ScrollBarType ScrollBarType
        {
            get { return _scrollBarType; }
            // Applies the scrollbar type through MyStyleManager before raising the notification.
            set { _scrollBarType = value; MyStyleManager.SetScrollBarType(_scrollBarType); NotifyPropertyChanged("ScrollBarType"); }
        }
        public ObservableCollection<SettingsSC> RecentFiles
        {
            get { return _recentFiles; }
            // Replacing the collection notifies bindings. Edits to its items are reported by
            // ObservableCollection itself.
            set { _recentFiles = value; NotifyPropertyChanged("RecentFiles"); }
        }
        public List<SettingsSC> Themes
        {
            get { return _themes; }
            set { _themes = value; this.NotifyPropertyChanged("Themes"); }
        }
        public List<string> FormEffects
        {
            get { return _formEffects; }
            set { _formEffects = value; this.NotifyPropertyChanged("FormEffects"); }
        }
        // Returns an array of font sizes to choose from.
        public static int?[] FontSizes
        {
            get
            {
                // The first entry is null, so anything consuming this array must accept a null
                // size. Sizes step by 1 from 3 to 20, by 2 from 20 to 40, and end at 44. A new
                // array is returned on each read.
                return new int?[]
                {
                   null,
                   3,
                   4,
                   5,
                   6,
                   7,
                   8,
                   9,
                   10,
                   11,
                   12,
                   13,
                   14,
                   15,
                   16,
                   17,
                   18,
                   19,
                   20,
                   22,
                   24,
                   26,
                   28,
                   30,
                   32,
                   34,
                   36,
                   38,
                   40,
                   44
                };
            }
        }

        /// <summary>
        /// Builds 24 entries, and only the first is flagged CurrentTheme. A fresh instance
        /// therefore reports "Office2013LightGray" as its theme. The Theme string is the value that
        /// the CurrentTheme setter matches and that is passed to GetImageSourceFormat.
        /// </summary>
        private static List<SettingsSC> ThemesCollection
        {
            get
            {
                List<SettingsSC> themes = new List<SettingsSC>();
                themes.Add(new SettingsSC { CurrentTheme = true, Caption = "Office 2013 Light Gray", Theme = "Office2013LightGray", Glyph = MySettings.GetImageSourceFormat("Office2013LightGray") });
                themes.Add(new SettingsSC { Caption = "Office 2013 Dark Gray", Theme = "Office2013DarkGray", Glyph = MySettings.GetImageSourceFormat("Office2013DarkGray") });
                themes.Add(new SettingsSC { Caption = "Office 2013 White", Theme = "Office2013White", Glyph = MySettings.GetImageSourceFormat("Office2013White") });
                themes.Add(new SettingsSC { Caption = "Office2010 Black", Theme = "Office2010Black", Glyph = MySettings.GetImageSourceFormat("Office2010Black") });
                themes.Add(new SettingsSC { Caption = "Office2010 Blue", Theme = "Office2010Blue", Glyph = MySettings.GetImageSourceFormat("Office2010Blue") });
                themes.Add(new SettingsSC { Caption = "Office2010 Silver", Theme = "Office2010Silver", Glyph = MySettings.GetImageSourceFormat("Office2010Silver") });
                themes.Add(new SettingsSC { Caption = "Office2007 Black", Theme = "Office2007Black", Glyph = MySettings.GetImageSourceFormat("Office2007Black") });
                themes.Add(new SettingsSC { Caption = "Office2007 Blue", Theme = "Office2007Blue", Glyph = MySettings.GetImageSourceFormat("Office2007Blue") });
                themes.Add(new SettingsSC { Caption = "Office2007 Silver", Theme = "Office2007Silver", Glyph = MySettings.GetImageSourceFormat("Office2007Silver") });
                themes.Add(new SettingsSC { Caption = "Office2007 White", Theme = "Office2007White", Glyph = MySettings.GetImageSourceFormat("Office2007White") });
                themes.Add(new SettingsSC { Caption = "Seven", Theme = "Seven", Glyph = MySettings.GetImageSourceFormat("Seven") });
                themes.Add(new SettingsSC { Caption = "Office2016 Black", Theme = "Office2016Black", Glyph = MySettings.GetImageSourceFormat("Office2016Black") });
                themes.Add(new SettingsSC { Caption = "Office2016 Colorful", Theme = "Office2016Colorful", Glyph = MySettings.GetImageSourceFormat("Office2016Colorful") });
                themes.Add(new SettingsSC { Caption = "Office2016 DarkGray", Theme = "Office2016DarkGray", Glyph = MySettings.GetImageSourceFormat("Office2016DarkGray") });
                themes.Add(new SettingsSC { Caption = "VS2010", Theme = "VS2010", Glyph = MySettings.GetImageSourceFormat("VS2010") });
                themes.Add(new SettingsSC { Caption = "MoneyTwins", Theme = "MoneyTwins", Glyph = MySettings.GetImageSourceFormat("MoneyTwins") });
                themes.Add(new SettingsSC { Caption = "LightGray", Theme = "LightGray", Glyph = MySettings.GetImageSourceFormat("LightGray") });
                themes.Add(new SettingsSC { Caption = "AeroLite", Theme = "AeroLite", Glyph = MySettings.GetImageSourceFormat("AeroLite") });
                themes.Add(new SettingsSC { Caption = "Office2013", Theme = "Office2013", Glyph = MySettings.GetImageSourceFormat("Office2013") });
                themes.Add(new SettingsSC { Caption = "DeveloperExpress", Theme = "DeveloperExpress", Glyph = MySettings.GetImageSourceFormat("DeveloperExpress") });
                themes.Add(new SettingsSC { Caption = "MetropolisLight", Theme = "MetropolisLight", Glyph = MySettings.GetImageSourceFormat("MetropolisLight") });
                themes.Add(new SettingsSC { Caption = "VS2013Light", Theme = "VS2013Light", Glyph = MySettings.GetImageSourceFormat("VS2013Light") });
                themes.Add(new SettingsSC { Caption = "Office365", Theme = "Office365", Glyph = MySettings.GetImageSourceFormat("Office365") });
                themes.Add(new SettingsSC { Caption = "Office2016Dark", Theme = "Office2016Dark", Glyph = MySettings.GetImageSourceFormat("Office2016Dark") });
                return themes;
            }
        }
    }
}
