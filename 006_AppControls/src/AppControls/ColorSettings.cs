/*
 * Holds the brushes a theme applies to shared controls and raises change notifications so bindings
 * to them refresh. One instance is looked up in application resources through Current. Each brush
 * property raises PropertyChanged when set, and CurrentThemeColor derives a header brush from the
 * active DevExpress theme name on every read.
 */
using System.Windows;
using System.Windows.Media;
using System.ComponentModel;

namespace AppControls
{
    public class ColorSettings : INotifyPropertyChanged
    {
        public ColorSettings() { }

        /// <summary>
        /// Resolves the instance stored under the application resource key _ColorSettings; the
        /// as-cast yields null when that key is absent or holds another type, so callers get null
        /// rather than an exception.
        /// </summary>
        public static ColorSettings Current
        {
            get { return Application.Current.Resources["_ColorSettings"] as ColorSettings; }
        }

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Checks for subscribers first, since invoking the event with no handlers attached would
        /// throw a NullReferenceException.
        /// </summary>
        private void OnPropertyChanged(string info)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(info));
        }

        private SolidColorBrush myTextBlockF;
        private SolidColorBrush myBaseControlGridB;
        private SolidColorBrush mySearchPanelB;
        private LinearGradientBrush myOperationsB;
        private LinearGradientBrush myActionB;
        private LinearGradientBrush myActionMouseHover;

        public SolidColorBrush TextBlockF
        {
            get { return myTextBlockF; }
            // Raises PropertyChanged on every assignment, even when the same brush is assigned
            // again; the other brush setters follow the same pattern.
            set
            {
                myTextBlockF = value;
                OnPropertyChanged("TextBlockF");
            }
        }

        public SolidColorBrush BaseControlGridB
        {
            get { return myBaseControlGridB; }
            set
            {
                myBaseControlGridB = value;
                OnPropertyChanged("BaseControlGridB");
            }
        }

        public SolidColorBrush SearchPanelB
        {
            get { return mySearchPanelB; }
            set
            {
                mySearchPanelB = value;
                OnPropertyChanged("SearchPanelB");
            }
        }

        public LinearGradientBrush OperationsB
        {
            get { return myOperationsB; }
            set
            {
                myOperationsB = value;
                OnPropertyChanged("OperationsB");
            }
        }

        public LinearGradientBrush ActionB
        {
            get { return myActionB; }
            set
            {
                myActionB = value;
                OnPropertyChanged("ActionB");
            }
        }

        public LinearGradientBrush ActionMouseHover
        {
            get { return myActionMouseHover; }
            set
            {
                myActionMouseHover = value;
                OnPropertyChanged("ActionMouseHover");
            }
        }

        /// <summary>
        /// Computed on each read and never announced through PropertyChanged, so bindings pick up a
        /// theme change only when re-evaluated. For theme Office2010Black it returns a new white
        /// brush; for any other theme name T it reads resource _HeaderButtonB_T, which gives null
        /// if that key is missing.
        /// </summary>
        public SolidColorBrush CurrentThemeColor
        {
            get
            {
                if (DevExpress.Xpf.Core.ApplicationThemeHelper.ApplicationThemeName == "Office2010Black")
                    return new SolidColorBrush(Colors.White);
                else
                    return Application.Current.Resources["_HeaderButtonB_" + DevExpress.Xpf.Core.ApplicationThemeHelper.ApplicationThemeName] as SolidColorBrush;
            }
        }

    }

    
}
