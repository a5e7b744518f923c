/*
 * Settings for one toolbar button, exposed as bindable properties that each raise a change event
 * through SettingsBase. The defaults start a button visible, enabled and fully opaque. Setting
 * IsEnabled also sets Opacity, so the two stay paired unless Opacity is set directly afterwards.
 * GetImageSource fills the glyph from the Name value, so Name must be set before it is called.
 */
using AppControls;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
namespace FenraTo.CustomControl
{
     public class ButtonSettings : SettingsBase
    {   
            private ButtonType _ButtonType;
            private string _Name;
            /// <summary>
            /// Starts at 1.0 to match _IsEnabled starting true, the same pairing the IsEnabled
            /// setter keeps.
            /// </summary>
            private double _Opacity = 1.0;
            private int _Index;
            private ImageSource _Gylph;
            private bool _IsEnabled = true;
            private object _ToolTip;
            private Image _ButtonContent;
            private ToolTip _ButtonShortCut;

            /// <summary>
            /// Starts Visible, so a button shows unless isVisible is set otherwise.
            /// </summary>
            private Visibility _Visibility = Visibility.Visible;

        /// <summary>
        /// ButtonType is a type declared outside this class, and this property only stores and
        /// announces it.
        /// </summary>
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
               public string Name
                    {
                        get
                        {
                            return _Name;
                        }
                        set
                        {
                            _Name = value;
                            NotifyPropertyChanged("Name");
                        }
                    }
               public double Opacity
                           {
                               get
                               {
                                   return _Opacity;
                               }
                               set
                               {
                                   _Opacity = value;
                                   NotifyPropertyChanged("Opacity");
                               }
                           }
               public int Index
                     {
                         get
                         {
                             return _Index;
                         }
                         set
                         {
                             _Index = value;
                             NotifyPropertyChanged("Index");
                         }
                     }
               /// <summary>
               /// Holds the image that GetImageSource assigns, and the change event lets bound
               /// views pick up the new image.
               /// </summary>
               public ImageSource Gylph
                     {
                         get
                         {
                             return _Gylph;
                         }
                         set
                         {
                             _Gylph = value;
                             NotifyPropertyChanged("Gylph");
                         }
                     }
               public bool IsEnabled
                                  {
                                      get
                                      {
                                          return _IsEnabled;
                                      }
                                      set
                                      {
                                          _IsEnabled = value;
                                          // Opacity goes through its property setter, so an
                                          // "Opacity" event fires before the "IsEnabled" one. For
                                          // example, setting false gives Opacity 0.4, and setting
                                          // true restores 1.0.
                                          if (value)
                                              Opacity = 1.0;
                                          else
                                              Opacity = 0.4;
                          // Raised on every set, even when the enabled state is unchanged.
                          NotifyPropertyChanged("IsEnabled");
                                      }
                                  }
               public object ToolTip
                       {
                           get
                           {
                               return _ToolTip;
                           }
                           set
                           {
                               _ToolTip = value;
                               NotifyPropertyChanged("ToolTip");
                           }
                       }
               public Image ButtonContent
                       {
                           get
                           {
                               return _ButtonContent;
                           }
                           set
                           {
                               _ButtonContent = value;
                               NotifyPropertyChanged("ButtonContent");
                           }
                       }
        
            public ToolTip ButtonShortCut
                       {
                           get
                           {
                               return _ButtonShortCut;
                           }
                           set
                           {
                               _ButtonShortCut = value;
                               NotifyPropertyChanged("ButtonShortCut");
                           }
                       }
            /// <summary>
            /// The event name is "isVisible", lower-case first letter, matching this property's
            /// name, because bindings match the name string exactly.
            /// </summary>
            public Visibility isVisible
                       {
                           get
                           {
                               return _Visibility;
                           }
                           set
                           {
                               _Visibility = value;
                               NotifyPropertyChanged("isVisible");
                           }
                       }




        /// <summary>
        /// Passes the current Name to MySettings.GetImageSource and stores the result through the
        /// Gylph setter, so a "Gylph" event follows. A null Name is passed on unchanged.
        /// </summary>
        internal void GetImageSource()
        {
           
                Gylph =   MySettings.GetImageSource(Name);
        }

        /// <summary>
        /// ButtonCollection calls this before it sets ToolTip and ButtonShortCut; the source holds
        /// no body for it, and those two properties need nothing more to be set.
        /// </summary>
        internal void CreateToolTipProperty()
        {
        }
    }
}
