// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Editors
{
    public partial class TextEdit : DevExpress.Xpf.Editors.TextEditBase
    {
        /// <summary>
        /// Mask and MaskType are only stored; no input masking or formatting happens in this stub,
        /// unlike the library's TextEdit.
        /// </summary>
        public string Mask { get; set; }
        public DevExpress.Xpf.Editors.MaskType MaskType { get; set; }
        public string NullText { get; set; }
        public bool MaskUseAsDisplayFormat { get; set; }
        public bool AllowNullInput { get; set; }
        public bool MaskShowPlaceHolders { get; set; }
        public bool CausesValidation { get; set; }
        public System.Windows.Controls.CharacterCasing CharacterCasing { get; set; }
        public System.Windows.TextAlignment TextAlignment { get; set; }
        public System.Windows.TextWrapping TextWrapping { get; set; }
        public string DisplayFormatString { get; set; }
        /// <summary>
        /// Empty here: Text and EditValue keep their values, where the library's Clear empties the
        /// editor.
        /// </summary>
        public void Clear() { }
        public event DevExpress.Xpf.Editors.SpinEventHandler Spin;
        public void Select(int start, int length) { }
        public bool ShowNullTextForEmptyValue { get; set; }
        public bool UseMaskAsDisplayFormat { get; set; }
        public DevExpress.Xpf.Editors.AutoCompleteType MaskAutoComplete { get; set; }
        public void SelectAll() { }
        /// <summary>
        /// This field, like every other ...Property field in this file, is null rather than a
        /// registered dependency property, so SetValue, GetValue or SetBinding with it throws
        /// ArgumentNullException here.
        /// </summary>
        public static readonly System.Windows.DependencyProperty TextTrimmingProperty = null;
        public bool ValidateOnEnterKeyPressed { get; set; }
        public bool MaskIgnoreBlank { get; set; }
        public static readonly System.Windows.DependencyProperty MaskAutoCompleteProperty = null;
        public static readonly System.Windows.DependencyProperty AllowNullInputProperty = null;
        public bool AcceptsReturn { get; set; }
        public static readonly System.Windows.DependencyProperty TextWrappingProperty = null;
        public static readonly System.Windows.DependencyProperty MaskCultureProperty = null;
        public int CaretIndex { get; set; }
        public static readonly System.Windows.DependencyProperty IsReadOnlyProperty = null;
        public static readonly System.Windows.DependencyProperty MaskProperty = null;
        public char MaskPlaceHolder { get; set; }
        public System.Globalization.CultureInfo MaskCulture { get; set; }
        public static readonly System.Windows.DependencyProperty MaxLengthProperty = null;
        public static readonly System.Windows.DependencyProperty TextDecorationsProperty = null;
        public static readonly System.Windows.DependencyProperty MaskUseAsDisplayFormatProperty = null;
        public static readonly System.Windows.DependencyProperty NullTextProperty = null;
        public bool ValidateOnTextInput { get; set; }
        public static readonly System.Windows.DependencyProperty DisplayFormatStringProperty = null;
        public bool SelectAllOnGotFocus { get; set; }
        public static readonly System.Windows.DependencyProperty MaskTypeProperty = null;
    }

    [System.Windows.Markup.ContentProperty("Items")]
    public partial class ComboBoxEdit : DevExpress.Xpf.Editors.LookUpEditBase
    {
        public System.Collections.ObjectModel.ObservableCollection<object> SelectedItems { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public event System.Windows.RoutedEventHandler PopupOpened;
        public DevExpress.Xpf.Editors.BaseEditStyleSettings StyleSettings { get; set; }
        public DevExpress.Xpf.Editors.ComboBoxEditItemCollection Items { get; } = new DevExpress.Xpf.Editors.ComboBoxEditItemCollection();
        /// <summary>
        /// Empty, as is UnselectAllItems, so SelectedItems is left unchanged, unlike the library,
        /// which selects every item.
        /// </summary>
        public void SelectAllItems() { }
        public System.Windows.DataTemplate ItemTemplate { get; set; }
        public string SeparatorString { get; set; }
        public object SelectedItemValue { get; set; }
        public event DevExpress.Xpf.Editors.OpenPopupEventHandler PopupOpening;
        /// <summary>
        /// Always null here; the library finds the item whose ValueMember value equals the key.
        /// </summary>
        public object GetItemByKeyValue(object key) { return default(object); }
        public void UnselectAllItems() { }
        public bool ShowEditorButtons { get; set; }
        public void CancelPopup(params object[] args) { }
        public event System.Windows.Controls.SelectionChangedEventHandler PopupContentSelectionChanged;
        public event System.EventHandler<DevExpress.Xpf.Editors.EditValueChangingEventArgs> EditValueChanging;
        public object GetDisplayValue(object editValue) { return default(object); }
        public bool AutoComplete { get; set; }
        public static readonly System.Windows.DependencyProperty IncrementalFilteringProperty = null;
        public static readonly System.Windows.DependencyProperty PopupMaxWidthProperty = null;
        public DevExpress.Xpf.Editors.EditorPlacement NullValueButtonPlacement { get; set; }
        public static readonly System.Windows.DependencyProperty SelectedItemProperty = null;
        public bool ShowCustomItems { get; set; }
        public static readonly System.Windows.DependencyProperty PopupWidthProperty = null;
        public static readonly System.Windows.DependencyProperty SelectedIndexProperty = null;
        public int SelectionLength { get; set; }
        public void RefreshData() { }
        public static readonly System.Windows.DependencyProperty DisplayMemberProperty = null;
        public bool ImmediatePopup { get; set; }
        public static readonly System.Windows.DependencyProperty ValueMemberProperty = null;
        public static readonly System.Windows.DependencyProperty PopupMaxHeightProperty = null;
        public static readonly System.Windows.DependencyProperty ImmediatePopupProperty = null;
        public static readonly System.Windows.DependencyProperty AutoCompleteProperty = null;
        public static readonly System.Windows.DependencyProperty PopupHeightProperty = null;
    }

    public partial class CheckEdit : DevExpress.Xpf.Editors.BaseEdit
    {
        /// <summary>
        /// Setting IsChecked raises neither Checked nor Unchecked here, while the library raises
        /// them when the value changes.
        /// </summary>
        public bool? IsChecked { get; set; }
        public event System.Windows.RoutedEventHandler Checked;
        public object Content { get; set; }
        public event System.Windows.RoutedEventHandler Unchecked;
        public string NullText { get; set; }
        public static readonly System.Windows.DependencyProperty IsCheckedProperty = null;
        public object Label { get; set; }
        /// <summary>
        /// This and the other RoutedEvent fields in this file are null, not registered routed
        /// events as in the library, so AddHandler with one throws ArgumentNullException.
        /// </summary>
        public static readonly System.Windows.RoutedEvent UncheckedEvent = null;
        public static readonly System.Windows.RoutedEvent CheckedEvent = null;
        public static readonly System.Windows.DependencyProperty IsThreeStateProperty = null;
    }

    public partial class DateEdit : DevExpress.Xpf.Editors.PopupBaseEdit
    {
        /// <summary>
        /// DateTime and EditValue are separate stored values here, and MinValue and MaxValue are
        /// not enforced, unlike the library's DateEdit.
        /// </summary>
        public System.DateTime DateTime { get; set; }
        public event System.Windows.RoutedEventHandler PopupOpened;
        public System.DateTime? MinValue { get; set; }
        public object NullValue { get; set; }
        public System.DateTime? MaxValue { get; set; }
        public static readonly System.Windows.DependencyProperty DateTimeProperty = null;
        public bool ShowEditorButtons { get; set; }
    }

    [System.Windows.Markup.ContentProperty("Buttons")]
    public partial class ButtonEdit : DevExpress.Xpf.Editors.TextEdit
    {
        public bool AllowDefaultButton { get; set; }
        public DevExpress.Xpf.Editors.ButtonInfoCollection Buttons { get; } = new DevExpress.Xpf.Editors.ButtonInfoCollection();
        public bool IsTextEditable { get; set; }
        public event System.Windows.RoutedEventHandler DefaultButtonClick;
        public bool ShowText { get; set; }
        public bool ShowBorder { get; set; }
    }

    public partial class ClosePopupEventArgs : System.Windows.RoutedEventArgs
    {
        public object EditValue { get; set; }
        public DevExpress.Xpf.Editors.PopupCloseMode CloseMode { get; set; }
    }

    public partial class SpinEdit : DevExpress.Xpf.Editors.ButtonEdit
    {
        /// <summary>
        /// Value is not kept between MinValue and MaxValue, is not linked to EditValue, and
        /// Increment is never applied in this stub.
        /// </summary>
        public decimal Value { get; set; }
        public decimal? MinValue { get; set; }
        public bool IsFloatValue { get; set; }
        public decimal? MaxValue { get; set; }
        public bool ShowEditorButtons { get; set; }
        public decimal Increment { get; set; }
        public event System.EventHandler<DevExpress.Xpf.Editors.EditValueChangingEventArgs> EditValueChanging;
    }

    public enum MaskType { None, RegEx, Numeric, DateTimeAdvancingCaret, DateTime, Regular }

    public delegate void ClosePopupEventHandler(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e);

    public partial class ValidationEventArgs : System.Windows.RoutedEventArgs
    {
        public DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource UpdateSource { get; set; }
        public object Value { get; set; }
        public bool IsValid { get; set; }
        public object ErrorContent { get; set; }
        /// <summary>
        /// Empty here: IsValid and ErrorContent stay as they are, where the library's SetError
        /// marks the value invalid and records the error.
        /// </summary>
        public void SetError(params object[] args) { }
        public DevExpress.XtraEditors.DXErrorProvider.ErrorType ErrorType { get; set; }
    }

    public partial class EditValueChangedEventArgs : System.Windows.RoutedEventArgs
    {
        public object NewValue { get; set; }
        public object OldValue { get; set; }
    }

    public delegate void EditValueChangedEventHandler(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e);

    public partial class LookUpEditBase : DevExpress.Xpf.Editors.PopupBaseEdit
    {
        public object ItemsSource { get; set; }
        public void ClosePopup(params object[] args) { }
        public object SelectedItem { get; set; }
        public static readonly System.Windows.DependencyProperty ItemsSourceProperty = null;
        public int SelectedIndex { get; set; }
        public string ValueMember { get; set; }
        public event System.Windows.RoutedEventHandler SelectedIndexChanged;
        public string DisplayMember { get; set; }
    }

    public partial class ButtonInfo : System.Windows.FrameworkContentElement
    {
        public event System.Windows.RoutedEventHandler Click;
        public DevExpress.Xpf.Editors.GlyphKind GlyphKind { get; set; }
        public object Content { get; set; }
        public bool IsLeft { get; set; }
        public DevExpress.Xpf.Editors.ButtonKind ButtonKind { get; set; }
        public System.Windows.DataTemplate ContentTemplate { get; set; }
    }

    public partial class TextEditBase : DevExpress.Xpf.Editors.BaseEdit
    {
        public static readonly System.Windows.DependencyProperty TextProperty = null;
        /// <summary>
        /// Text, EditValue and DisplayText are independent stored values in this stub, and
        /// EditValueChanged is never raised; the library keeps them in step.
        /// </summary>
        public string Text { get; set; }
        public int MaxLength { get; set; }
    }

    public partial class ProgressBarEdit : DevExpress.Xpf.Editors.RangeBaseEdit
    {
        public DevExpress.Xpf.Editors.BaseEditStyleSettings StyleSettings { get; set; }
        public string DisplayFormatString { get; set; }
        public bool IsIndeterminate { get; set; }
    }

    public partial class BaseEdit : System.Windows.Controls.Control
    {
        public static readonly System.Windows.DependencyProperty EditValueProperty = null;
        public string DisplayText { get; set; }
        public object EditValue { get; set; }
        public event DevExpress.Xpf.Editors.Validation.ValidateEventHandler Validate;
        /// <summary>
        /// Returns false without raising Validate, whereas the library validates the current value
        /// and raises Validate.
        /// </summary>
        public bool DoValidate() { return default(bool); }
        public DevExpress.Xpf.Editors.Validation.BaseValidationError ValidationError { get; set; }
        public bool IsReadOnly { get; set; }
        public bool HasValidationError { get; set; }
        public DevExpress.Xpf.Editors.InvalidValueBehavior InvalidValueBehavior { get; set; }
        public event DevExpress.Xpf.Editors.EditValueChangedEventHandler EditValueChanged;
        public static readonly System.Windows.RoutedEvent EditValueChangedEvent = null;
    }

    public partial class ListBoxEdit : DevExpress.Xpf.Editors.BaseEdit
    {
        public object ItemsSource { get; set; }
        public object SelectedItem { get; set; }
        public string DisplayMember { get; set; }
        public string ValueMember { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> SelectedItems { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public System.Windows.DataTemplate ItemTemplate { get; set; }
        public event System.Windows.RoutedEventHandler SelectedIndexChanged;
        public int SelectedIndex { get; set; }
        public DevExpress.Xpf.Editors.BaseEditStyleSettings StyleSettings { get; set; }
        public DevExpress.Xpf.Editors.ComboBoxEditItemCollection Items { get; } = new DevExpress.Xpf.Editors.ComboBoxEditItemCollection();
        public bool ShowBorder { get; set; }
        public System.Windows.Controls.ControlTemplate BorderTemplate { get; set; }
        public System.Windows.Controls.SelectionMode SelectionMode { get; set; }
        public System.Windows.Controls.ItemsPanelTemplate ItemsPanel { get; set; }
    }

    public partial class ComboBoxEditItem : System.Windows.Controls.ContentControl
    {
        public bool IsSelected { get; set; }
    }

    public partial class CheckedComboBoxStyleSettings : DevExpress.Xpf.Editors.BaseEditStyleSettings
    {
    }

    public partial class PasswordBoxEdit : DevExpress.Xpf.Editors.TextEditBase
    {
    }

    public partial class MemoEdit : DevExpress.Xpf.Editors.PopupBaseEdit
    {
        public bool ShowIcon { get; set; }
        public System.Windows.TextWrapping MemoTextWrapping { get; set; }
    }

    public partial class PopupColorEdit : DevExpress.Xpf.Editors.PopupBaseEdit
    {
        public System.Windows.Media.Color Color { get; set; }
        public event System.Windows.RoutedEventHandler ColorChanged;
    }

    public partial class ProgressBarMarqueeStyleSettings : DevExpress.Xpf.Editors.BaseEditStyleSettings
    {
    }

    public partial class PopupBaseEdit : DevExpress.Xpf.Editors.ButtonEdit
    {
        public bool IsPopupOpen { get; set; }
        /// <summary>
        /// Empty: IsPopupOpen does not change and PopupClosed is never raised, unlike the library,
        /// which opens the popup.
        /// </summary>
        public void ShowPopup() { }
        public event DevExpress.Xpf.Editors.ClosePopupEventHandler PopupClosed;
        public static readonly System.Windows.DependencyProperty PopupContentTemplateProperty = null;
    }

    public partial class ImageEdit : DevExpress.Xpf.Editors.BaseEdit
    {
        public System.Windows.Media.ImageSource Source { get; set; }
        public bool ShowMenu { get; set; }
    }

    public enum GlyphKind { Search, Apply, SpinDown, Left, Right, None, Refresh, Regular }

    public partial class EditValueChangingEventArgs : DevExpress.Xpf.Editors.EditValueChangedEventArgs
    {
        public bool IsCancel { get; set; }
    }

    public enum PopupCloseMode { Normal }

    public enum InvalidValueBehavior { WaitForValidValue, AllowLeaveEditor }

    public enum AutoCompleteType { Optimistic, Strong, None }

    public enum EditorPlacement { Popup, None }

    public partial class OpenPopupEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public partial class TrackBarEdit : DevExpress.Xpf.Editors.RangeBaseEdit
    {
    }

    public enum ButtonKind { Repeat }

    public delegate void OpenPopupEventHandler(object sender, DevExpress.Xpf.Editors.OpenPopupEventArgs e);

    public partial class ListBoxEditItem : System.Windows.Controls.ContentControl
    {
    }

    public partial class RegExpMaskManager
    {
        public RegExpMaskManager() { }
        /// <summary>
        /// All arguments are ignored, IsMatch stays false and SetInitialEditText does nothing, so
        /// no pattern matching happens here, unlike the library's mask manager.
        /// </summary>
        public RegExpMaskManager(string mask, bool reverseDfa, bool isAutoComplete, bool isOptimistic, bool showPlaceHolders, char anySymbolHolder, System.Globalization.CultureInfo culture) { }
        public bool IsMatch { get; set; }
        public void SetInitialEditText(string text) { }
    }

    public partial class RadioComboBoxStyleSettings : DevExpress.Xpf.Editors.BaseEditStyleSettings
    {
    }

    public partial class SpinEventArgs : System.Windows.RoutedEventArgs
    {
    }

    public partial class ButtonClose : System.Windows.Controls.Button
    {
    }

    public static partial class ValidationService
    {
        /// <summary>
        /// Always null here, where the library returns the element's collection of validation
        /// errors.
        /// </summary>
        public static System.Collections.ObjectModel.ReadOnlyObservableCollection<DevExpress.Xpf.Editors.Validation.BaseValidationError> GetValidationErrors(System.Windows.DependencyObject obj) { return default(System.Collections.ObjectModel.ReadOnlyObservableCollection<DevExpress.Xpf.Editors.Validation.BaseValidationError>); }
        public static readonly System.Windows.DependencyProperty IsValidationContainerProperty = null;
    }

    public delegate void SpinEventHandler(object sender, DevExpress.Xpf.Editors.SpinEventArgs e);

    public partial class TextEditCore : System.Windows.Controls.TextBox
    {
        public string Text { get; set; }
    }

    public partial class RadioListBoxEditStyleSettings : DevExpress.Xpf.Editors.BaseEditStyleSettings
    {
    }

    public partial class CheckedListBoxEditStyleSettings : DevExpress.Xpf.Editors.BaseEditStyleSettings
    {
    }

    public partial class BaseEditStyleSettings : System.Windows.FrameworkContentElement
    {
    }

    public partial class RangeBaseEdit : DevExpress.Xpf.Editors.BaseEdit
    {
        public double Value { get; set; }
        public double Maximum { get; set; }
        public double Minimum { get; set; }
    }

    public partial class ButtonInfoCollection : System.Collections.ObjectModel.ObservableCollection<DevExpress.Xpf.Editors.ButtonInfo>
    {
    }

    public partial class ComboBoxEditItemCollection : System.Collections.ObjectModel.ObservableCollection<object>
    {
    }
}

namespace DevExpress.Xpf.Editors.DataPager
{
    public partial class DataPagerPageIndexChangedEventArgs : System.Windows.RoutedEventArgs
    {
        public DataPagerPageIndexChangedEventArgs() { }
        /// <summary>
        /// Both arguments are dropped, so NewValue stays 0, unlike the library's constructor.
        /// </summary>
        public DataPagerPageIndexChangedEventArgs(int oldValue, int newValue) { }
        public int NewValue { get; set; }
    }

    public partial class DataPager : System.Windows.Controls.Control
    {
        public object Source { get; set; }
        /// <summary>
        /// This and the other Move methods only return false here, change nothing and raise no page
        /// events, whereas the library moves the page and raises PageIndexChanging and
        /// PageIndexChanged; PageCount is also just stored, not derived from ItemCount and
        /// PageSize.
        /// </summary>
        public bool MoveToPage(int pageIndex) { return default(bool); }
        public event System.EventHandler<DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangingEventArgs> PageIndexChanging;
        public event System.EventHandler<DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs> PageIndexChanged;
        public bool MoveToFirstPage() { return default(bool); }
        public int PageSize { get; set; }
        public bool MoveToLastPage() { return default(bool); }
        public int ItemCount { get; set; }
        public int PageCount { get; set; }
    }

    public partial class DataPagerPageIndexChangingEventArgs : System.Windows.RoutedEventArgs
    {
    }
}

namespace DevExpress.Xpf.Editors.ExpressionEditor
{
    public enum ExpressionEditorMode { AdvancedUnbound }

    public delegate void ExpressionEditorDialogClosedDelegate(string expression);
}

namespace DevExpress.Xpf.Editors.Helpers
{
    public static partial class ThemeHelper
    {
        public static bool IsBlackTheme(params object[] args) { return default(bool); }
    }
}

namespace DevExpress.Xpf.Editors.Settings
{
    public partial class ComboBoxEditSettings : DevExpress.Xpf.Editors.Settings.LookUpEditSettingsBase
    {
        public string ValueMember { get; set; }
        public string DisplayMember { get; set; }
        public bool AutoComplete { get; set; }
        public bool ImmediatePopup { get; set; }
        public double PopupWidth { get; set; }
        public DevExpress.Xpf.Editors.EditorPlacement NullValueButtonPlacement { get; set; }
        public bool IncrementalFiltering { get; set; }
    }

    public partial class TextEditSettings : DevExpress.Xpf.Editors.Settings.BaseEditSettings
    {
        public string Mask { get; set; }
        public DevExpress.Xpf.Editors.MaskType MaskType { get; set; }
        public bool MaskUseAsDisplayFormat { get; set; }
        public string DisplayFormat { get; set; }
        public int MaxLength { get; set; }
        public System.Globalization.CultureInfo MaskCulture { get; set; }
        public bool AllowNullInput { get; set; }
        public DevExpress.Xpf.Editors.AutoCompleteType MaskAutoComplete { get; set; }
        public string NullText { get; set; }
    }

    public partial class DateEditSettings : DevExpress.Xpf.Editors.Settings.ButtonEditSettings
    {
    }

    public partial class CheckEditSettings : DevExpress.Xpf.Editors.Settings.BaseEditSettings
    {
        public static readonly System.Windows.DependencyProperty IsThreeStateProperty = null;
        public bool IsThreeState { get; set; }
    }

    public partial class ButtonEditSettings : DevExpress.Xpf.Editors.Settings.TextEditSettings
    {
        public event System.Windows.RoutedEventHandler DefaultButtonClick;
        public DevExpress.Xpf.Editors.ButtonInfoCollection Buttons { get; } = new DevExpress.Xpf.Editors.ButtonInfoCollection();
        public bool AllowDefaultButton { get; set; }
        public bool IsTextEditable { get; set; }
    }

    public partial class SpinEditSettings : DevExpress.Xpf.Editors.Settings.ButtonEditSettings
    {
        public decimal Increment { get; set; }
    }

    public partial class LookUpEditSettingsBase : DevExpress.Xpf.Editors.Settings.ButtonEditSettings
    {
        public object ItemsSource { get; set; }
    }

    public partial class BaseEditSettings : System.Windows.FrameworkContentElement
    {
        public object NullValue { get; set; }
    }

    public partial class PasswordBoxEditSettings : DevExpress.Xpf.Editors.Settings.BaseEditSettings
    {
    }

    public partial class MemoEditSettings : DevExpress.Xpf.Editors.Settings.ButtonEditSettings
    {
        public System.Windows.TextWrapping MemoTextWrapping { get; set; }
        public bool ShowIcon { get; set; }
    }

    public partial class ImageEditSettings : DevExpress.Xpf.Editors.Settings.BaseEditSettings
    {
    }
}

namespace DevExpress.Xpf.Editors.Validation
{
    public delegate void ValidateEventHandler(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e);

    public partial class ValidateEventArgs : System.Windows.RoutedEventArgs
    {
        public bool IsValid { get; set; }
        public object ErrorContent { get; set; }
        public object Value { get; set; }
        public string DisplayText { get; set; }
    }

    public partial class BaseValidationError
    {
        public object ErrorContent { get; set; }
        public DevExpress.XtraEditors.DXErrorProvider.ErrorType ErrorType { get; set; }
    }
}

namespace DevExpress.Xpf.Editors.Validation.Native
{
    public enum UpdateEditorSource { LostFocus, ValueChanging, EditFinished, ValueChanged, TextInput, EditValueChanging, EditValue, DataContextChanged, EditorCommit, DoValidate, DataSourceUpdated, EditorLostFocus, EditorTextActualization, EditValueChanged, DataContext, AsYouType, ImmediateUserAction, EditorClosing, EditValueChange, Behavior, Field }
}
