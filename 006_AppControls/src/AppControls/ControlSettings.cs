/*
 * Holds a boolean active flag and two nullable toggles for data binding, each setter raising a
 * change event through SettingsBase. UpdateMySource and ClearMyFields flip their toggle, so a
 * listener reacts to every call and not to the value.
 */
using System.Collections.Generic;

namespace AppControls
{
    public class ControlSettings : SettingsBase
    {
        private bool _IsActive;
        private bool? _UpdateSource;
        private bool? _ClearFields;

        public ControlSettings()
        { }

        public bool IsActive
        {
            get { return _IsActive; }
            set { _IsActive = value; NotifyPropertyChanged("IsActive"); }
        }

        /// <summary>
        /// Derived from IsActive with no setter and no event of its own, so listeners see only the
        /// "IsActive" notification.
        /// </summary>
        public bool IsReadOnly
        {
            get { return !_IsActive; }
        }

        public bool? UpdateSource
        {
            get { return _UpdateSource; }
            set { _UpdateSource = value; NotifyPropertyChanged("UpdateSource"); }
        }

        public bool? ClearFields
        {
            get { return _ClearFields; }
            set { _ClearFields = value; NotifyPropertyChanged("ClearFields"); }
        }

        /// <summary>
        /// Toggles UpdateSource: null becomes false, then false becomes true and true becomes
        /// false, so the first call from null yields false. ClearMyFields works the same way.
        /// </summary>
        public void UpdateMySource()
        {
            if (UpdateSource == null)
                UpdateSource = false;
            else
                UpdateSource = !UpdateSource.GetValueOrDefault();
        }

        public void ClearMyFields()
        {
            if (ClearFields == null)
                ClearFields = false;
            else
                ClearFields = !ClearFields.GetValueOrDefault();
        }

    }
}
