/*
 * Argument classes for search editor events. SearchEditArgs can wrap a DevExpress
 * ValidationEventArgs. While Validation is set, its properties read from and write to that object;
 * while it is null, they use the class's own fields. SimpleSearchEditArgs only pairs a clicked
 * button with the editor's text.
 */
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation.Native;
using System;

namespace AppControls
{
    public class SearchEditArgs : System.EventArgs
    {
        public SearchEditArgs()
        {

        }

        private string _value;
        private bool _isValid;
        private object _errorContent;

        private ValidationEventArgs _validation;
        public ValidationEventArgs Validation { get => _validation; set => _validation = value; }

        public string Value
        {
            get
            {
                if (Validation == null)
                {
                    return _value;
                }
                else
                {
                    // Convert.ToString turns a null validation value into an empty string rather
                    // than null.
                    return Convert.ToString(Validation.Value);
                }
            }
            // Always writes the field, so while Validation is set, an assigned Value is not
            // visible until Validation is cleared again.
            set { _value = value; }
        }

        public bool IsValid
        {
            get
            {

                if (Validation == null)
                {
                    return _isValid;
                }
                else
                {
                    return Validation.IsValid;
                }
            }
            set
            {
                // The setters follow the same switch as the getters, so field values set earlier
                // come back when Validation is set to null.
                if (Validation == null)
                {
                    _isValid = value;
                }
                else
                {
                    Validation.IsValid = value;
                }
            }
        }

        public object ErrorContent
        {
            get
            {
                if (Validation == null)
                {
                    return _errorContent;
                }
                else
                {
                    return Validation.ErrorContent;
                }
            }
            set
            {
                if (Validation == null)
                {
                    _errorContent = value;
                }
                else
                {
                    Validation.ErrorContent = value;
                }
            }
        }

        public UpdateEditorSource UpdateSource
        {
            get
            {
                if (Validation == null)
                {
                    // Without validation args, this falls back to UpdateEditorSource.Behavior.
                    return UpdateEditorSource.Behavior;
                }
                else
                {
                    return Validation.UpdateSource;
                }
            }
        }
    }

    public class SimpleSearchEditArgs : System.EventArgs
    {
        public SimpleSearchEditArgs(ButtonInfo vButtonInfo, string vValue)
        {
            ButtonInfo = vButtonInfo;
            Value = vValue;
        }

        private string _value;
        private ButtonInfo _buttonInfo;
        public ButtonInfo ButtonInfo
        {
            get { return _buttonInfo; }
            set { _buttonInfo = value; }
        }

        public string Value
        {
            get { return _value; }
            set { _value = value; }
        }
    }
}
