/*
 * Holds the bindable state of one button and reports each change through INotifyPropertyChanged so
 * bound WPF views refresh. Every setter stores its value and then raises PropertyChanged under the
 * property's name through the shared base helper. There is no equality check, so assigning the
 * same value again still notifies. Disabling a button also dims it by changing Opacity. SetGylph
 * builds the image from Name, so Name needs to be set before it is called.
 */
using System;
using System.Windows.Controls;
using System.Windows.Media;
using System.ComponentModel;
using System.Resources;
using System.Windows;
using System.Windows.Controls.Primitives;
using System.Windows.Threading;
using System.Windows.Interactivity;

namespace FenraTo.CustomControl
{
    public class SettingsBase : INotifyPropertyChanged
    {
        /// <summary>
        /// With no subscribers, nothing is raised. Bound views match on the name passed in, so it
        /// has to equal the property name exactly.
        /// </summary>
        public void NotifyPropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }
        public event PropertyChangedEventHandler PropertyChanged;
    }

    public class ButtonSettings:SettingsBase
    {
        ButtonType _ButtonType;

        public ButtonType ButtonType
        {
            get
            {
                return _ButtonType;
            }
            set
            {
                _ButtonType = value;
                NotifyPropertyChanged("ButtonType");
            }
        }

        string _Name;

        public string Name
        {
            get { return _Name; }
            set { _Name = value;
            NotifyPropertyChanged("Name");
            }
        }

        double _Opacity = 1;

        public double Opacity
        {
            get { return _Opacity; }
            set { _Opacity = value;
            NotifyPropertyChanged("Opacity");
            }
        }

        int _Index;

        public int Index
        {
            get { return _Index; }
            set { _Index = value;
            NotifyPropertyChanged("Index");
            }
        }

        ImageSource _Gylph;

        public ImageSource Gylph
        {
            get { return _Gylph; }
            set { _Gylph = value;
            NotifyPropertyChanged("Gylph");
            }
        }

        /// <summary>
        /// Starts enabled, which agrees with the default Opacity of 1.
        /// </summary>
        bool _IsEnabled = true;

        public bool IsEnabled
        {
            get { return _IsEnabled; }
            // Opacity is set first, so listeners get the Opacity change before the IsEnabled
            // notification. For example, false gives an Opacity of 0.4.
            set { _IsEnabled = value; if (value)Opacity = 1; else Opacity = 0.4;
            NotifyPropertyChanged("IsEnabled");
            }
        }
        object _ToolTip;

        public object ToolTip
        {
            get { return _ToolTip; }
            set { _ToolTip = value;
            NotifyPropertyChanged("ToolTip");
            }
        }
        Image _ButtonContent;

        public Image ButtonContent
        {
            get { return _ButtonContent; }
            set { _ButtonContent = value; 
            NotifyPropertyChanged("ButtonContent");
            }
        }
        /// <summary>
        /// Backs ButtonShortCut, and notifications use that property name rather than this field's
        /// name.
        /// </summary>
        ToolTip _ButtonToolTip;

        public ToolTip ButtonShortCut
        {
            get { return _ButtonToolTip; }
            set { _ButtonToolTip = value; 
            NotifyPropertyChanged("ButtonShortCut");
            }
        }
        Visibility _isVisible = Visibility.Visible;

        public Visibility isVisible
        {
            get { return _isVisible; }
            set { _isVisible = value;
            NotifyPropertyChanged("isVisible");
            }
        }

        internal void SetGylph()
        {
            // The lookup uses whatever Name holds when this is called. Assigning through the
            // property raises a Gylph notification.
            Gylph = MySettings.GetImageSource(Name);
        }
    }
}
