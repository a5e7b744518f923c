/*
 * Shared base that raises INotifyPropertyChanged events for the settings classes.
 */
using System;
using System.ComponentModel;

namespace AppControls
{
    public class SettingsBase : INotifyPropertyChanged
    {
        public event PropertyChangedEventHandler PropertyChanged;
        public SettingsBase()
        { }
        public void NotifyPropertyChanged(String propertyName)
        { 
            // With no subscribers, the call does nothing.
            if(PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
