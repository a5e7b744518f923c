/*
 * Holds the display settings of one selectable item as bindable properties: caption, description,
 * theme name, glyphs, a sort index and attached data. Every setter stores the value in its backing
 * field first. It then passes the property's own name to NotifyPropertyChanged from SettingsBase,
 * so anything reading the property in response already sees the new value. No setter compares the
 * old and new values, so assigning the same value still notifies.
 */
using System.Collections.Generic;

namespace AppControls
{
    public class SettingsSC : SettingsBase
    {
        public SettingsSC()
        {

        }

        protected int sortIndex;
        public int SortIndex
        {
            get
            {
                return sortIndex;
            }
            // Every setter here follows this pattern: assign, then notify with a name that must
            // match the property name exactly, or listeners keyed on that name miss the change.
            set
            {
                sortIndex = value;
                NotifyPropertyChanged("SortIndex");
            }
        }

        protected string caption;
        public string Caption
        {
            get
            {
                return caption;
            }
            set
            {
                caption = value;
                NotifyPropertyChanged("Caption");
            }
        }

        protected string theme;
        public string Theme
        {
            get
            {
                return theme;
            }
            set
            {
                theme = value;
                NotifyPropertyChanged("Theme");
            }
        }

        protected string description;
        public string Description
        {
            get
            {
                return description;
            }
            set
            {
                description = value;
                NotifyPropertyChanged("Description");
            }
        }

        protected string glyph;
        public string Glyph
        {
            get
            {
                return glyph;
            }
            set
            {
                glyph = value;
                NotifyPropertyChanged("Glyph");
            }
        }

        protected bool currentTheme;
        public bool CurrentTheme
        {
            get
            {
                return currentTheme;
            }
            set
            {
                currentTheme = value;
                NotifyPropertyChanged("CurrentTheme");
            }
        }


        protected string previewGlyph;
        public string PreviewGlyph
        {
            get
            {
                return previewGlyph;
            }
            set
            {
                previewGlyph = value;
                NotifyPropertyChanged("PreviewGlyph");
            }
        }

        protected object data;
        public object Data
        {
            get
            {
                return data;
            }
            set
            {
                data = value;
                NotifyPropertyChanged("Data");
            }
        }

        /// <summary>
        /// This field is public, so assigning it directly changes the list without notifying. The
        /// GlyphCollection setter notifies only when the whole list is replaced, not when items are
        /// added or removed.
        /// </summary>
        public List<string> _GlyphCollection;
        public List<string> GlyphCollection
        {
            get
            {
                return _GlyphCollection;
            }
            set
            {
                _GlyphCollection = value;
                NotifyPropertyChanged("GlyphCollection");
            }
        }


        /// <summary>
        /// Like _GlyphCollection, this field is public and silent when written directly, and adding
        /// byte arrays to the existing list does not notify.
        /// </summary>
        public List<byte[]> _ImageColl;
        public List<byte[]> ImageColl
        {
            get
            {
                return _ImageColl;
            }
            set
            {
                _ImageColl = value;
                NotifyPropertyChanged("ImageColl");
            }
        }

    }
}
