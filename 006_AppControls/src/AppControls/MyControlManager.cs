/*
 * Attached properties that let XAML drive DevExpress and WPF editors from outside them. They set
 * whether a control can be edited, push edited values back to their binding sources, and hook
 * required, number and length validation. They also build decimal input masks, open popups with
 * the space key, redirect keyboard focus and make grid columns commit while the user types.
 * Setting Source on a control binds its IsActive one way and its UpdateSource two ways to one
 * shared ControlSettings object, so IsEnabled(form, key, value) on that resource reaches every
 * control that uses it. The other properties each attach or detach event handlers in their change
 * callbacks, so the handlers run only while the property holds a non-default value.
 */
using AppControls;
using AppControls;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;


namespace AppControls
{
    /// <summary>
    /// Derives from DependencyObject only so the instance AttachEvents wrapper can call GetValue
    /// and SetValue; every other member is a static attached-property accessor or callback.
    /// </summary>
    public class MyControlManager : DependencyObject
    {
        #region 註冊屬性
        /// <summary>
        /// Plain storage with no change callback, so setting RowState has no side effect here.
        /// </summary>
        public static readonly DependencyProperty RowStateProperty = DependencyProperty.RegisterAttached("RowState", typeof(RowState?), typeof(MyControlManager), new PropertyMetadata(null));

        #region IsActive 判斷是否可編輯
        /// <summary>
        /// 判斷是否可編輯的IsActiveProperty,改變時會設置控制項的IsEnabled或IsReadOnly屬性
        /// </summary>
        public static readonly DependencyProperty IsActiveProperty = DependencyProperty.RegisterAttached("IsActive", typeof(bool), typeof(MyControlManager), new PropertyMetadata(false, IsActiveChanged));

        /// <summary>
        /// 判斷是否可編輯IsActive的繫結原始檔 UpdateSourceProperty,當有改變時，會往控制項繫結的來源更新
        /// </summary>
        public static readonly DependencyProperty UpdateSourceProperty = DependencyProperty.RegisterAttached("UpdateSource", typeof(bool?), typeof(MyControlManager), new PropertyMetadata(null, UpdateSourceChanged));

        /// <summary>
        /// 判斷是否可編輯IsActive的繫結原始檔 SourceProperty
        /// </summary>
        public static readonly DependencyProperty SourceProperty = DependencyProperty.RegisterAttached("Source", typeof(ControlSettings), typeof(MyControlManager), new PropertyMetadata(null, SetSourceChanged));
        #endregion

        #region EditValue

        /// <summary>
        /// 下拉輸入框按空白鍵時開啟下拉選單
        /// </summary>
        public static readonly DependencyProperty AttachEventsProperty = DependencyProperty.RegisterAttached("AttachEvents", typeof(bool), typeof(PopupBaseEdit), new PropertyMetadata(false, OnAttachEventsChanged));

        //DependencyProperty BaseControlProperty
        public static readonly DependencyProperty BaseControlProperty = DependencyProperty.RegisterAttached("BaseControl", typeof(BaseControl), typeof(MyControlManager), new PropertyMetadata(null));

        //必填驗證
        public static readonly DependencyProperty IsRequiredProperty = DependencyProperty.RegisterAttached("IsRequired", typeof(bool), typeof(MyControlManager), new PropertyMetadata(false,
            new PropertyChangedCallback(delegate (DependencyObject src, DependencyPropertyChangedEventArgs d)
            {
                // Forwards to OnIsRequiredChanged, which runs only when the stored bool actually
                // changes, as with any dependency property callback.
                MyControlManager.OnIsRequiredChanged(src, d);
            })));

        /// <summary>
        /// Defaults to an empty string and has no callback, so setting it only stores the text.
        /// </summary>
        public static readonly DependencyProperty RequiredLabelProperty = DependencyProperty.RegisterAttached("RequiredLabel", typeof(string), typeof(MyControlManager), new PropertyMetadata(string.Empty));

        //數字 Validation
        public static readonly DependencyProperty IsRequiredNumberProperty = DependencyProperty.RegisterAttached("IsRequiredNumber", typeof(bool), typeof(MyControlManager), new PropertyMetadata(false, MyControlManager.RequiredNumberChangedCallback));

        //字串長度 Validation 0,5
        public static readonly DependencyProperty StringLengthProperty = DependencyProperty.RegisterAttached("StringLength", typeof(string), typeof(MyControlManager), new PropertyMetadata(string.Empty, RequiredStringLengthChangedCallback));

        //nextelement
        public static readonly DependencyProperty NextElementProperty = DependencyProperty.RegisterAttached("NextElement", typeof(Control), typeof(MyControlManager), new PropertyMetadata(null, new PropertyChangedCallback(OnNextElementPropertyChanged)));

        //Grid欄位值改變時立即提交
        public static readonly DependencyProperty CommitOnValueChangedProperty = DependencyProperty.RegisterAttached("CommitOnValueChanged", typeof(bool), typeof(MyControlManager), new PropertyMetadata(new PropertyChangedCallback(CommitOnValueChangedPropertyChanged)));
        #endregion
        #endregion

        #region Member
        #region APP RowState
        /// <summary>
        /// RowState屬性獲取值
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public static RowState? GetRowState(DependencyObject obj)
        {
            return (RowState?)obj.GetValue(MyControlManager.RowStateProperty);
        }

        /// <summary>
        /// RowState屬性設置值
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="value"></param>
        public static void SetRowState(DependencyObject obj, RowState? value)
        {
            obj.SetValue(MyControlManager.RowStateProperty, value);
        }

        /// <summary>
        /// 設置整組的Enabled屬性
        /// </summary>
        /// <param name="Form"></param>
        /// <param name="GroupName"></param>
        /// <param name="vValue"></param>
        public static void IsEnabled(FrameworkElement Form, string GroupName, bool vValue)
        {
            // Resources[GroupName] yields null for a missing key, which leads to the exception
            // below; a resource of another type makes this cast throw InvalidCastException
            // instead.
            ControlSettings ControlSettings = (ControlSettings)Form.Resources[GroupName];
            if (ControlSettings == null)
            {
                throw new ArgumentNullException("無法取得ForceActive屬性,請檢查該屬性是否已設置");
            }
            // Controls pick this up through the one-way IsActive binding that SetSourceChanged
            // creates against this object.
            ControlSettings.IsActive = vValue;
        }

        /// <summary>
        /// 強迫觸發UpdateSource的屬性
        /// </summary>
        /// <param name="Form"></param>
        /// <param name="GroupName"></param>
        public static void UpdateMySource(FrameworkElement Form, string GroupName)
        {
            // Unlike IsEnabled, a missing resource is ignored here rather than raising an error.
            ControlSettings ControlSettings = (ControlSettings)Form.Resources[GroupName];
            if (ControlSettings != null)
            {
                ControlSettings.UpdateMySource();
            }
        }
        #endregion 
        #region IsActive
        /// <summary>
        /// 判斷是否可編輯
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public static bool GetIsActive(DependencyObject obj)
        {
            return (bool)obj.GetValue(IsActiveProperty);
        }
        /// <summary>
        /// 判斷是否可編輯
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="value"></param>
        public static void SetIsActive(DependencyObject obj, bool value)
        {
            obj.SetValue(IsActiveProperty, value);
        }
        /// <summary>
        /// 當IsActive屬性被改變時觸發這個事件
        /// </summary>
        /// <param name="o"></param>
        /// <param name="e"></param>
        protected static void IsActiveChanged(object o, DependencyPropertyChangedEventArgs e)
        {
            bool val = (bool)e.NewValue;
            // Unboxes once here so the overload below can be called with a plain bool.
            IsActiveChanged(o, val);
        }

        private static void IsActiveChanged(object o, bool val)
        {
            #region Control
            
            Control control = o as Control;
            if (control != null)
            {
                // If IsEnabled is already bound, the binding owns it, so this method falls through
                // to the editor-specific branches instead of overwriting it.
                BindingExpression be = control.GetBindingExpression(UIElement.IsEnabledProperty);
                if (be == null)
                {
                    // A BaseEdit whose IsEnabled is unbound is also a Control and stops here, so
                    // it is disabled rather than made read-only.
                    control.IsEnabled = val;
                    return;
                }
            } 
            #endregion
            #region BaseEdit
            BaseEdit baseEdit = o as BaseEdit;
            if (baseEdit != null)
            {
                // Reached only when IsEnabled is bound; the editor stays enabled but refuses input
                // while val is false.
                baseEdit.IsReadOnly = !val;
                return;
            } 
            #endregion

            #region MySearchEdit
            MySearchEdit mSearchEdit = o as MySearchEdit;
            if (mSearchEdit != null)
            {
                // Reached only when neither branch above returned.
                mSearchEdit.IsEnabled = val;
                return;
            } 
            #endregion

        }

        #endregion
        #region UpdateSource
        /// <summary>
        /// 判斷是否可編輯IsActive的繫結原始檔
        /// </summary>
        /// <param name="obj"></param>
        public static bool? GetUpdateSource(DependencyObject obj)
        {
            return (bool?)obj.GetValue(UpdateSourceProperty);
        }
        /// <summary>
        /// 判斷是否可編輯IsActive的繫結原始檔
        /// </summary>
        public static void SetUpdateSource(DependencyObject obj, bool? value)
        {
            obj.SetValue(UpdateSourceProperty, value);
        }
        /// <summary>
        /// 當UpdateSource屬性被改變時觸發這個事件
        /// </summary>
        /// <param name="o"></param>
        /// <param name="e"></param>
        protected static void UpdateSourceChanged(object o, DependencyPropertyChangedEventArgs e)
        {
            try
            {

                // Any non-null value, true or false, triggers a push; the callback fires only on a
                // real change, so the same value set twice pushes once.
                if (e.NewValue != null)
                {
                    Control control = o as Control;
                    DependencyProperty dp = null;

                    #region 各物件判斷

                    // Types are compared exactly or one inheritance level up, so a class two
                    // levels below these editors gets no property and nothing is pushed.
                    if (o.GetType() == typeof(TextEdit) || o.GetType().BaseType == typeof(TextEdit))
                    {
                        dp = TextEdit.TextProperty;
                    }
                    else if (o.GetType() == typeof(DateEdit))
                    {
                        dp = DateEdit.EditValueProperty;
                    }
                    else if (o.GetType() == typeof(ComboBoxEdit) || o.GetType().BaseType == typeof(ComboBoxEdit))
                    {
                        dp = ComboBoxEdit.EditValueProperty;
                    }
                    else if (o.GetType() == typeof(MemoEdit))
                    {
                        dp = MemoEdit.TextProperty;
                    }
                    else if (o.GetType() == typeof(ButtonEdit) || o.GetType().BaseType == typeof(ButtonEdit))
                    {
                        dp = ButtonEdit.TextProperty;
                    }
                    else if (o.GetType() == typeof(LookUpEdit) || o.GetType().BaseType == typeof(LookUpEdit))
                    {
                        dp = LookUpEdit.EditValueProperty;
                    }
                    #endregion

                    // UpdateSource writes the editor's current value into the bound source
                    // property, even when the binding would otherwise wait for lost focus.
                    if (dp != null && control.GetBindingExpression(dp) != null)
                        control.GetBindingExpression(dp).UpdateSource();

                }
            }

            catch (Exception ex)
            {
                // Errors are shown to the user and swallowed, so a failed push never breaks the
                // property change.
                var result = MessageHelper.Show(ex);
            }
        } 
        #endregion
        #region EditValue

        #region Source
        public static ControlSettings GetSource(DependencyObject obj)
        {
            return (ControlSettings)obj.GetValue(SourceProperty);
        }
        public static void SetSource(DependencyObject obj, ControlSettings value)
        {
            obj.SetValue(SourceProperty, value);
        }
        #endregion

        #region AttachEvents
        //輸入框添加事件
        private static void mLookUpEdit_KeyDown(object sender, KeyEventArgs e)
        {
            // Opens the dropdown when Space is pressed; the key is not marked handled, so the
            // editor still receives it.
            if (e.Key == Key.Space) ((LookUpEdit)sender).IsPopupOpen = true;
        }
        //輸入框添加事件
        private static void mPopupBaseEdit_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space) ((PopupBaseEdit)sender).IsPopupOpen = true;
        }

        //當該物件的AttachEventsProperty改變時
        private static void OnAttachEventsChanged(DependencyObject src, DependencyPropertyChangedEventArgs e)
        {
            PopupBaseEdit popupBaseEdit = src as PopupBaseEdit;
            if (popupBaseEdit != null)
            {
                // Adding on true and removing on false keeps at most one subscription per change,
                // because the callback runs only when the value flips.
                if ((bool)e.NewValue) popupBaseEdit.KeyDown += mPopupBaseEdit_KeyDown;
                else popupBaseEdit.KeyDown -= mPopupBaseEdit_KeyDown;
            }
            // An object that is both a PopupBaseEdit and a LookUpEdit gets both handlers; each
            // only sets IsPopupOpen to true, so the effect is the same.
            LookUpEdit lookUpEdit = src as LookUpEdit;
            if (lookUpEdit != null)
            {
                if ((bool)e.NewValue) lookUpEdit.KeyDown += mLookUpEdit_KeyDown;
                else lookUpEdit.KeyDown -= mLookUpEdit_KeyDown;
            }
        }
        #endregion

        #region SetSourceChanged
        protected static void SetSourceChanged(object o, DependencyPropertyChangedEventArgs e)
        {
            var mValue = (ControlSettings)e.NewValue;
            var element = o as FrameworkElement;

            // In a design tool no bindings are made, so the designer never reads a ControlSettings
            // object.
            if (element.IsInDesignTool())
                return;
            // One way: the shared ControlSettings drives IsActive, and IsActiveChanged then
            // applies it to the control.
            element.SetBinding(IsActiveProperty, new Binding("IsActive") { Source = mValue, Mode = BindingMode.OneWay });
            // Default binding mode, so a change to UpdateSource on the shared object reaches
            // UpdateSourceChanged on every control bound to it.
            var be = element.SetBinding(UpdateSourceProperty, new Binding("UpdateSource") { Source = mValue });
        }
        #endregion

        public bool AttachEvents
        {
            // Instance wrapper over the attached property registered with PopupBaseEdit as owner;
            // XAML uses the static-style attachment on editors.
            get { return (bool)this.GetValue(MyControlManager.AttachEventsProperty); }
            set { SetValue(MyControlManager.AttachEventsProperty, value); }
        }
        #endregion

        #region BaseControl

        public static BaseControl GetBaseControl(DependencyObject obj)
        {
            return (BaseControl)obj.GetValue(BaseControlProperty);
        }

        public static void SetBaseControl(DependencyObject obj, BaseControl value)
        {
            obj.SetValue(BaseControlProperty, value);
        }
        #endregion

        #region 必填滎為紅色為空不可進行存檔
        public static bool GetIsRequired(DependencyObject obj)
        {
            return (bool)obj.GetValue(IsRequiredProperty);
        }

        public static void SetIsRequired(DependencyObject obj, bool value)
        {
            obj.SetValue(IsRequiredProperty, value);
        }
        #region TApr

        private static void OnIsRequiredChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
        {
            // Tag receives the flag as well, so styles or triggers can key off Tag.
            if (obj == null) return;
            var newValue = (bool)e.NewValue;
            var element = obj as FrameworkElement;
            if (element != null) element.Tag = newValue;
            if (obj is BaseEdit edit)
            {
                if (newValue)
                {
                    // Removing before adding keeps exactly one subscription even if the property
                    // is set true again after being reset.
                    edit.Validate -= MyControlManager_Validate;
                    edit.Validate += MyControlManager_Validate;
                    var result = edit.DoValidate();
                }
                else
                {
                    // Validates while still subscribed: inside the callback GetIsRequired already
                    // returns false, so the handler marks the value valid and clears any earlier
                    // error before being detached.
                    var result = edit.DoValidate();
                    edit.Validate -= MyControlManager_Validate;
                }
            }
            else if (obj is GridColumn)
            {
                GridColumn column = (GridColumn)obj;
                if (newValue)
                {
                    // Grid columns are only (un)subscribed; no immediate validation runs for
                    // existing rows.
                    column.Validate -= mGridColumn_Validate;
                    column.Validate += mGridColumn_Validate;
                }
                else
                {
                    column.Validate -= mGridColumn_Validate;
                }
            }
        }

        private static void mGridColumn_Validate(object sender, GridCellValidationEventArgs e)
        {
            GridColumn mGridColumn = (GridColumn)sender;
            // Convert.ToString turns a null cell value into an empty string, so null, empty and
            // whitespace are all rejected alike.
            var val = Convert.ToString(e.Value);

            if (GetIsRequired(mGridColumn) && string.IsNullOrWhiteSpace(val))
            {
                e.IsValid = false;
                // Example: a column with Header "Name" and a blank cell reports "Name未填寫".
                e.ErrorContent = mGridColumn.Header + "未填寫";
                e.Handled = true;
            }
        }

        private static void MyControlManager_Validate(object sender, ValidationEventArgs e)
        {
            // Clears the error type first so a previous run's type does not carry over into this
            // result.
            e.ErrorType = DevExpress.XtraEditors.DXErrorProvider.ErrorType.None;

            // Guards against a handler still attached after the flag is off, such as during the
            // clearing validation in OnIsRequiredChanged.
            if (!GetIsRequired((DependencyObject)sender))
            {
                e.IsValid = true;
                e.ErrorContent = null;
                return;
            }
            // MyValidationHelper decides validity; this method only supplies the message, built
            // from the control's error label.
            if (!MyValidationHelper.IsValidString(e, "")) e.ErrorContent = MyValidationHelper.GetErrorLabel((DependencyObject)sender) + "未填寫";
        }
        #endregion

        #endregion

        #region 必填必填紅框
        public static string GetRequiredLabel(DependencyObject obj)
        {
            return (string)obj.GetValue(RequiredLabelProperty);
        }

        public static void SetRequiredLabel(DependencyObject obj, string value)
        {
            obj.SetValue(RequiredLabelProperty, value);
        }
        #endregion

        #region IsRequiredNumber
        public static bool GetIsRequiredNumber(DependencyObject obj)
        {
            return (bool)obj.GetValue(IsRequiredNumberProperty);
        }

        public static void SetIsRequiredNumber(DependencyObject obj, bool value)
        {
            obj.SetValue(IsRequiredNumberProperty, value);
        }

        private static void RequiredNumberChangedCallback(DependencyObject src, DependencyPropertyChangedEventArgs e)
        {
            if (src == null) return;
            // Tag mirrors the flag, as in OnIsRequiredChanged.
            if (e.NewValue == null) return;
            var element = src as FrameworkElement;
            element.Tag = (bool)e.NewValue;
            if (src is BaseEdit)
            {
                BaseEdit edit = (BaseEdit)src;
                if ((bool)e.NewValue)
                {
                    // Added without a prior removal, unlike the IsRequired handler.
                    edit.Validate += MyControlManager_RequiredNumberValidate;
                    edit.DoValidate();
                }
                else
                {
                    // Runs validation first so the handler, now seeing false, clears the number
                    // error before it is detached.
                    var result = edit.DoValidate();
                    edit.Validate -= MyControlManager_RequiredNumberValidate;
                }
            }
        }

        private static void MyControlManager_RequiredNumberValidate(object sender, ValidationEventArgs e)
        {
            var val = Convert.ToString(e.Value);
            // The stored flag is read again so a still-attached handler does nothing once the flag
            // is off.
            if (!GetIsRequiredNumber((DependencyObject)sender))
            {
                e.IsValid = true;
                e.ErrorContent = null;
                return;
            }

            // Validity comes from MyValidationHelper.IsValidNumber; this line only sets the
            // message.
            if (!MyValidationHelper.IsValidNumber(e, "")) e.ErrorContent = MyValidationHelper.GetErrorLabel((DependencyObject)sender) + "未填寫";


        }

        #endregion

        #region 驗證文字輸入長度(輸入字串長度必須等於XX)
        public static string GetStringLength(DependencyObject obj)
        {
            return (string)obj.GetValue(StringLengthProperty);
        }

        public static void SetStringLength(DependencyObject obj, string value)
        {
            obj.SetValue(StringLengthProperty, value);
        }

        private static void RequiredStringLengthChangedCallback(DependencyObject src, DependencyPropertyChangedEventArgs e)
        {
            try
            {
                string value = (string)e.NewValue;
                // The test is for a backslash followed by a dot, as in "99\.99"; such values are
                // mask patterns, and any other text is a "min,max" or "max" length limit.
                if (value.Contains(@"\."))
                {
                    if (string.IsNullOrWhiteSpace(value)) return;
                    if (src is TextEdit)
                    {
                        SetMaskTextEdit((TextEdit)src, value);
                    }
                    else if (src is GridColumn)
                    {
                        SetMaskGridColumn((GridColumn)src, value);
                    }
                }
                else
                {
                    // Length limits are hooked only on BaseEdit; a GridColumn with a plain length
                    // value gets nothing.
                    if (src is BaseEdit)
                    {
                        BaseEdit edit = (BaseEdit)src;
                        if (!string.IsNullOrWhiteSpace(value))
                        {
                            // Removing first keeps a single KeyDown subscription across repeated
                            // sets.
                            edit.RemoveHandler(UIElement.KeyDownEvent, new KeyEventHandler(MyControlManager_KeyDown));
                            // handledEventsToo is true, so MyControlManager_KeyDown still runs for
                            // keys the editor itself has already handled.
                            edit.AddHandler(UIElement.KeyDownEvent, new KeyEventHandler(MyControlManager_KeyDown), true);
                            edit.Validate -= mBaseEdit_Validate;
                            edit.Validate += mBaseEdit_Validate;
                        }
                        else
                        {
                            // An empty or whitespace value removes both handlers and turns off
                            // length checking.
                            edit.RemoveHandler(UIElement.KeyDownEvent, new KeyEventHandler(MyControlManager_KeyDown));
                            edit.Validate -= mBaseEdit_Validate;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors in the setting are shown with a title and swallowed.
                ErrorWindow.Result result = MessageHelper.Show(Convert.ToString(ex), "字串長度設定錯誤");
            }
        }

        #region TApr

        private static void mBaseEdit_Validate(object sender, ValidationEventArgs e)
        {
            BaseEdit me = (BaseEdit)sender;
            string val = Convert.ToString(e.Value);

            int min = 0;
            int max = 0;
            // The bool result is unused here; the handler is attached only when StringLength is
            // non-empty.
            bool mink = IsValidateLenth(me, out min, out max);

            // Checks run only for an enabled editor and only while typing or on lost focus, so
            // other update sources pass unchecked.
            if (me.IsEnabled && (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging || e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus))
            {

                // Empty input passes this check; requiring a value is left to IsRequired.
                if (val.Length == 0)
                {
                    me.InvalidValueBehavior = InvalidValueBehavior.WaitForValidValue;
                    e.Handled = false;

                }
                else if (val.Length < min)
                {
                    me.InvalidValueBehavior = InvalidValueBehavior.WaitForValidValue;
                    e.IsValid = false;
                    // Example with StringLength "2,8": input "a" fails with "字串長度至少為2字組".
                    e.ErrorContent = "字串長度至少為" + min + "字組";
                    e.Handled = true;
                }
                else if (val.Length > max)
                {
                    me.InvalidValueBehavior = InvalidValueBehavior.WaitForValidValue;
                    e.IsValid = false;
                    // With "2,8", a nine-character value fails here.
                    e.ErrorContent = "輸入長度過長";
                    e.Handled = true;
                }
                else
                {
                    // Every branch sets WaitForValidValue, so an invalid value keeps focus in the
                    // editor until it is corrected.
                    me.InvalidValueBehavior = InvalidValueBehavior.WaitForValidValue;
                    e.Handled = false;
                }
            }

        }
        #endregion


        //BaseEdit文字輸入的驗證
        private static void MyControlManager_KeyDown(object sender, KeyEventArgs e)
        {
            BaseEdit myTBaseEdit = (BaseEdit)sender;

            if (e.Key == System.Windows.Input.Key.Back || e.Key == System.Windows.Input.Key.Delete)
            {
                // Clearing the text with Back or Delete resets EditValue to null instead of
                // leaving an empty string.
                if (string.IsNullOrWhiteSpace(myTBaseEdit.DisplayText)) myTBaseEdit.EditValue = null;
            }

            int min = 0;
            int max = 0;
            // Reads the same StringLength limits as mBaseEdit_Validate.
            if (IsValidateLenth(myTBaseEdit, out min, out max))
            {
                // Tab, Escape and Space are always let through, whatever the length.
                if (e.Key == Key.Tab ||
                    e.Key == Key.Escape ||
                    e.Key == Key.Space) { return; }
                // Below max the key proceeds; at or over max every other key, Back and Delete
                // included, is marked handled.
                if (myTBaseEdit.DisplayText.Length < max)
                {
                    return;
                }
                else e.Handled = true;
            }
        }

        /// <summary>
        /// Parses StringLength as "min,max"; a single number is the max, with a min of 1.
        /// </summary>
        private static bool IsValidateLenth(DependencyObject pDptEdit, out int pMin, out int pMax)
        {
            object value = pDptEdit.GetValue(StringLengthProperty);
            // Example: "5" splits to ["5"], becomes ["1","5"] below, giving min 1 and max 5; "2,8"
            // gives min 2 and max 8.
            var obj = Convert.ToString(value).Split(',').ToList();

            if (obj.Count() == 1)
            {
                obj.Insert(0, "1");
            }

            // A non-numeric part makes Convert.ToInt32 throw FormatException, and so does an empty
            // setting, which leaves one empty part.
            pMin = Convert.ToInt32(obj[0]);
            pMax = Convert.ToInt32(obj[1]);

            // True only when a limit is configured; the out values are filled either way.
            return !string.IsNullOrWhiteSpace(Convert.ToString(value));
        }
        #endregion

        #region 限制底下多少小數點
        private static void SetMaskTextEdit(TextEdit pTextEdit, string pStrEditMask)
        {
            try
            {
                string strPattern = string.Empty;
                string strEdit = string.Empty;

                string strDo = string.Empty;

                // Counts every character before the first dot, including the backslash of the
                // pattern.
                int indexOf = pStrEditMask.IndexOf('.');
                // Number of characters after the dot.
                int total = pStrEditMask.Substring(pStrEditMask.IndexOf('.'), pStrEditMask.Length - pStrEditMask.IndexOf('.')).Length - 1;

                // For "99\.99" this builds the regular mask (\d{1,3})\.(\d{2}).
                pTextEdit.Mask = @"(\d{1," + indexOf + @"})\.(\d{" + total + "})";
                pTextEdit.MaskType = MaskType.Regular;
                pTextEdit.MaskUseAsDisplayFormat = true;
                pTextEdit.MaskShowPlaceHolders = true;
                pTextEdit.MaskIgnoreBlank = true;

                // Lets the user leave the editor with a value that does not match the mask.
                pTextEdit.InvalidValueBehavior = InvalidValueBehavior.AllowLeaveEditor;
            }
            catch (Exception)
            {
                ErrorWindow.Result result = MessageHelper.Show("【" + pStrEditMask + "】未符合驗證類型(ValidationType )");
            }
        }

        private static void SetMaskGridColumn(GridColumn pGridColumn, string pStrEditMask)
        {
            try
            {
                GridColumn gridColumn = pGridColumn;

                // 欄位的EditSettings為空則new；若不為空，則轉型
                TextEditSettings edit = null;
                // Reuses the column's settings when present; if they are not TextEditSettings,
                // edit is null, the assignment at the end throws, and the catch shows the mask
                // message.
                if (gridColumn.EditSettings != null)
                {
                    edit = gridColumn.EditSettings as TextEditSettings;
                }
                else
                {
                    edit = new TextEditSettings();
                    gridColumn.EditSettings = edit;
                }

                string strPattern = string.Empty;

                // Example "99\.99": indexOf is 3 and total is 2, so the loops build \d\d\d\.\d\d.
                int indexOf = pStrEditMask.IndexOf('.');
                int total = pStrEditMask.Substring(pStrEditMask.IndexOf('.'), pStrEditMask.Length - pStrEditMask.IndexOf('.')).Length - 1;
                for (int i = 0; i < indexOf; i++)
                {
                    strPattern = strPattern + @"\d";
                }
                // With exactly one character after the dot, no decimal part is added; "99\.9"
                // yields \d\d\d.
                if (!(total == 1))
                {
                    strPattern = strPattern + @"\.";
                    for (int i = 0; i < total; i++)
                    {
                        strPattern = strPattern + @"\d";
                    }
                }
                // A regular-expression mask with a fixed digit count, unlike the ranged {1,n} mask
                // on TextEdit.
                edit.Mask = strPattern;
                edit.MaskType = MaskType.Regular;

            }
            catch (Exception)
            {
                ErrorWindow.Result result = MessageHelper.Show("【" + pStrEditMask + "】未符合驗證類型(ValidationType )");
            }
        }

        #endregion

        #region NextElement

        public static Control GetNextElement(DependencyObject obj)
        {
            return (Control)obj.GetValue(NextElementProperty);
        }

        public static void SetNextElement(DependencyObject obj, Control value)
        {
            obj.SetValue(NextElementProperty, value);
        }

        private static void OnNextElementPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            Control control = d as Control;

            // Clearing NextElement unsubscribes, and setting it subscribes; the callback runs only
            // on a real change.
            if (e.NewValue == null) control.PreviewGotKeyboardFocus -= control_PreviewGotKeyboardFocus;
            else control.PreviewGotKeyboardFocus += control_PreviewGotKeyboardFocus;
        }

        /// <summary>
        /// Redirects any incoming keyboard focus from this control to its NextElement.
        /// </summary>
        private static void control_PreviewGotKeyboardFocus(object sender, System.Windows.Input.KeyboardFocusChangedEventArgs e)
        {
            (GetNextElement((DependencyObject)sender)).Focus();
            // Marking the preview event handled cancels focus landing on the original control, so
            // it never holds keyboard focus itself.
            e.Handled = true;
        }
        #endregion

        #region CommitOnValueChanged

        public static void SetCommitOnValueChanged(GridColumn element, bool value)
        {
            ((DependencyObject)element).SetValue(CommitOnValueChangedProperty, value);
        }
        public static bool GetCommitOnValueChanged(GridColumn element)
        {
            return (bool)((DependencyObject)element).GetValue(CommitOnValueChangedProperty);
        }

        private static void CommitOnValueChangedPropertyChanged(DependencyObject source, DependencyPropertyChangedEventArgs e)
        {
            GridColumn column = source as GridColumn;
            // While the column is not yet in a view, setup is queued on the dispatcher so it runs
            // after the grid has attached it.
            if (column.View == null)
                column.Dispatcher.BeginInvoke(new Action(() => ConfigureAttachToValueChanged(column, (bool)e.NewValue)));
            else
                ConfigureAttachToValueChanged(column, (bool)e.NewValue);
        }

        static void ConfigureAttachToValueChanged(GridColumn column, bool value)
        {
            // Only TableView exposes CellValueChanging here; other view types are left unchanged.
            TableView tv = column.View as TableView;
            if (tv == null)
                return;
            // The handler is attached to the whole view, not the column, so it fires for every
            // column's edits.
            if (value)
                tv.CellValueChanging += view_CellValueChanging;
            else
                tv.CellValueChanging -= view_CellValueChanging;
        }

        static void view_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            TableView tableView = sender as TableView;
            // Filters by the edited cell's own column flag, then PostEditor commits the
            // in-progress value to the row at once rather than when the cell is left.
            if ((bool)((DependencyObject)e.Column).GetValue(MyControlManager.CommitOnValueChangedProperty)) tableView.PostEditor();
        }
        #endregion
        #endregion
    }
}
