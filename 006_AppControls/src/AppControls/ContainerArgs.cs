/*
 * Event argument classes for container-type changes, theme changes, Excel settings, search item
 * selection, check changes and validation panels. Each one only carries values from the code that
 * raises the event to its handlers. None holds logic beyond storing its constructor arguments. The
 * Before/After pairs add an IsHandled flag that a handler can set and any code holding the same
 * instance can read back.
 */
using System.Windows;

namespace AppControls
{
    /// <summary>
    /// Argument for a container type change; the base RoutedEventArgs is built with no routed event
    /// or source.
    /// </summary>
    public class BeforeContainerTypeChangeArg : RoutedEventArgs
    {
        /// <summary>
        /// Kept in its own field, apart from the Handled property inherited from RoutedEventArgs,
        /// so setting one leaves the other unchanged.
        /// </summary>
        bool _isHandled;
        public BeforeContainerTypeChangeArg(string vContainerType)
            : base()
        {

        }

        /// <summary>
        /// Gets or sets a value that determines whether the event has already been handled.
        /// </summary>
        public bool IsHandled
        {
            get { return _isHandled; }
            set { _isHandled = value; }
        }
    }

    public class AfterContainerTypeChangeArg : RoutedEventArgs
    {
        bool _isHandled;
        public AfterContainerTypeChangeArg(string vContainerType)
            : base()
        {

        }

        /// <summary>
        /// Gets or sets a value that determines whether the event has already been handled.
        /// </summary>
        public bool IsHandled
        {
            get { return _isHandled; }
            set { _isHandled = value; }
        }
    }

    /// <summary>
    /// Carries the ExcelSettings value passed at construction, and the public setter lets a handler
    /// replace it.
    /// </summary>
    public class ExcelSettingArgs : System.EventArgs
    {
        public ExcelSettingArgs(ExcelSettings vExcelSettings)
        {
            ExcelSettings = vExcelSettings;
        }

        private ExcelSettings _ExcelSettings;

        public ExcelSettings ExcelSettings
        {
            get { return _ExcelSettings; }
            set { _ExcelSettings = value; }
        }
    }

    /// <summary>
    /// The selected row arrives as an untyped object, so any cast to a row type is up to the
    /// handler.
    /// </summary>
    public class SearchItemSelectedArgs : System.EventArgs
    {
        public SearchItemSelectedArgs(object GridSelectedItem)
        {
            this.GridSelectedItem = GridSelectedItem;
        }

        private object _gridSelectedItem;
        public object GridSelectedItem
        {
            get { return _gridSelectedItem; }
            set { _gridSelectedItem = value; }
        }
    }

    /// <summary>
    /// The theme name goes to the DevExpress ThemeChangedRoutedEventArgs base, and IsHandled stays
    /// separate from the base's routed Handled flag.
    /// </summary>
    public class BeforeThemeChangeArg : DevExpress.Xpf.Core.ThemeChangedRoutedEventArgs
    {
        bool _isHandled;

        public BeforeThemeChangeArg(string vThemeName)
            : base(vThemeName)
        {
        }

        /// <summary>
        /// Gets or sets a value that determines whether the event has already been handled.
        /// </summary>
        public bool IsHandled
        {
            get { return _isHandled; }
            set { _isHandled = value; }
        }
    }

    public class AfterThemeChangeArg : DevExpress.Xpf.Core.ThemeChangedRoutedEventArgs
    {
        bool _isHandled;
        public AfterThemeChangeArg(string vThemeName)
            : base(vThemeName)
        {
        }

        /// <summary>
        /// Gets or sets a value that determines whether the event has already been handled.
        /// </summary>
        public bool IsHandled
        {
            get { return _isHandled; }
            set { _isHandled = value; }
        }
    }

    public class CheckChangedArgs : System.EventArgs
    {
        public CheckChangedArgs(bool IsChecked)
        {
            this.IsChecked = IsChecked;
        }

        private bool _isChecked;
        public bool IsChecked
        {
            get { return _isChecked; }
            set { _isChecked = value; }
        }

    }

    public class ValidationPanelArg : System.EventArgs
    {
        /// <summary>
        /// Copies four values out of the settings once, so later changes to vValidationSettings are
        /// not seen here; a null argument throws NullReferenceException on the first read.
        /// </summary>
        public ValidationPanelArg(ValidationSettings vValidationSettings)
        {
            ValidationControl = vValidationSettings.ValidationControl;
            ErrorMessage = vValidationSettings.ErrorMessage;
            FocusRowHadle = vValidationSettings.FocusRowHadle;
            TabIndex = vValidationSettings.TabIndex;
        }

        private object _validationControl;
        private string _errorMessage;
        /// <summary>
        /// Nullable, so a null row handle in the settings is copied through as null.
        /// </summary>
        private int? _focusRowHandle;

        public object ValidationControl { get => _validationControl; set => _validationControl = value; }
        public string ErrorMessage { get => _errorMessage; set => _errorMessage = value; }
        public int? FocusRowHadle { get => _focusRowHandle; set => _focusRowHandle = value; }

        private int _tabIndex;
        public int TabIndex { get => _tabIndex; set => _tabIndex = value; }
    }
}
