/*
 * Describes one validation error: its message, the control it refers to, an optional row handle
 * and field name, a tab index and a keyboard-focus flag. Each property setter stores its value,
 * then calls NotifyPropertyChanged from SettingsBase with the property's name. ValidationCollector
 * is an observable collection of these.
 */
using System.Windows.Controls;

namespace AppControls
{
    public class ValidationSettings : SettingsBase
    {
        /// <summary>
        /// This field is public and starts as false, so writing it directly skips the notification
        /// that the IsKeyboardFocusWithin setter raises.
        /// </summary>
        public bool _IsKeyboardFocusWithin = false;

        /// <summary>
        /// Leaves FieldName null, and the row handle defaults to null when omitted. Values go
        /// through the property setters, so each assignment notifies during construction.
        /// </summary>
        public ValidationSettings(string vErrorContent, object vValidationControl, int? vFocusRowHadle = null)
        {
            ValidationControl = vValidationControl;
            ErrorMessage = vErrorContent;
            FocusRowHadle = vFocusRowHadle;
        }

        /// <summary>
        /// Same as the other constructor but also sets FieldName. Here the row handle must be
        /// passed, though it may be null.
        /// </summary>
        public ValidationSettings(string vErrorContent, object vValidationControl, int? vFocusRowHadle, string vFieldName)
        {
            ValidationControl = vValidationControl;
            ErrorMessage = vErrorContent;
            FocusRowHadle = vFocusRowHadle;
            FieldName = vFieldName;
        }

        protected object validationControl;
        public object ValidationControl
        {
            get
            {
                return validationControl;
            }
            set
            {
                validationControl = value;
                NotifyPropertyChanged("ValidationControl");
            }
        }

        protected string errorMessage;
        public string ErrorMessage
        {
            get
            {
                return errorMessage;
            }
            set
            {
                errorMessage = value;
                NotifyPropertyChanged("ErrorMessage");
            }
        }

        protected string fieldName;
        public string FieldName
        {
            get
            {
                return fieldName;
            }
            set
            {
                fieldName = value;
                NotifyPropertyChanged("FieldName");
            }
        }

        protected int? focusRowHadle;
        public int? FocusRowHadle
        {
            get
            {
                return focusRowHadle;
            }
            set
            {
                focusRowHadle = value;
                NotifyPropertyChanged("FocusRowHadle");
            }
        }

        /// <summary>
        /// Neither constructor sets this, so it stays 0 until assigned.
        /// </summary>
        protected int tabIndex;
        public int TabIndex
        {
            get
            {
                return tabIndex;
            }
            set
            {
                tabIndex = value;
                NotifyPropertyChanged("TabIndex");
            }
        }

        public bool IsKeyboardFocusWithin
        {
            get
            {
                return _IsKeyboardFocusWithin;
            }
            set
            {
                _IsKeyboardFocusWithin = value;
                NotifyPropertyChanged("IsKeyboardFocusWithin");
            }
        }
    }
}
