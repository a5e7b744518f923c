/*
 * Lists the validation errors found in the editors of a BaseControl's container and lets the user
 * jump to the control that caused each one. Register walks the container's element tree. It hooks
 * focus handlers on each BaseEdit and binds the editor's ControlHasValidationError to an attached
 * property, whose change callback adds, updates or removes entries in the BaseControl's
 * ValidationCollector and then re-sorts it by TabIndex. EvraNex elements get a similar binding,
 * but that one only shows or hides the inline ValidationControl. ShowValidationPanel plays the
 * view animation and focuses the first entry; HideValidationPanel plays the hide animation, and
 * the collector is cleared only when that animation completes. UnRegister undoes the hooks and
 * resets several attached values, so it should run over the same container that Register used.
 */
using DevExpress.Xpf.Core.Native;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Threading;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for MyValidationPanel.xaml
    /// </summary>
    public partial class MyValidationPanel : UserControl
    {
        #region ---------- Constructor, Properties, Dependency Properties ----------
        /// <summary>
        /// Raised after SelectValidationControl moves focus, carrying the chosen
        /// ValidationSettings; it is only raised when a handler is attached.
        /// </summary>
        public event EventHandler<ValidationPanelArg> ValidationControlSelected;

        /// <summary>
        /// The collector passed in becomes the items source of ic, so the panel's list reflects
        /// this collector object; the hide storyboard's Completed handler is attached once here, so
        /// every hide ends by clearing it.
        /// </summary>
        public MyValidationPanel(ValidationCollector vValidationResult, BaseControl vBaseControl)
        {
            this.InitializeComponent();
            this._ValidationCollector = vValidationResult;
            this.ic.ItemsSource = this._ValidationCollector;
            this.CurrBaseControl = vBaseControl;

            // HideStoryboard must exist in the XAML resources; if the lookup gives null, the next
            // line throws.
            _HideStoryboard = this.Resources["HideStoryboard"] as Storyboard;
            this._HideStoryboard.Completed += new EventHandler(HideStoryboard_Completed);
        }

        /// <summary>
        /// 此為監聽控件 DependencyProperty 的 ControlHasValidationError 值的 DependencyProperty
        /// </summary>
        public static readonly DependencyProperty ListenHasValidationErrorProperty = DependencyProperty.RegisterAttached(
        "ControlHasValidationError", typeof(object), typeof(DevExpress.Xpf.Editors.BaseEdit), new PropertyMetadata(HasValidationErrorChanged));

        /// <summary>
        /// 此為監聽 TableView 的 ControlHasValidationError 值的 DependencyProperty
        /// </summary>
        public static readonly DependencyProperty ListenTableViewErrorProperty = DependencyProperty.RegisterAttached(
        "TableViewHasValidationError", typeof(object), typeof(EvraNex), new PropertyMetadata(HasTableViewErrorChanged));

        /// <summary>
        /// The binding set in Register feeds the editor's ControlHasValidationError into this
        /// attached property, so HasValidationErrorChanged runs each time that value changes.
        /// </summary>
        public static object GetListenHasValidationError(DependencyObject obj) { return obj.GetValue(ListenHasValidationErrorProperty); }

        public static void SetListenHasValidationError(DependencyObject obj, object value) { obj.SetValue(ListenHasValidationErrorProperty, value); }

        /// <summary>
        /// Same pattern for EvraNex elements; here the changes reach HasTableViewErrorChanged.
        /// </summary>
        public static object GetListenTableViewError(DependencyObject obj) { return obj.GetValue(ListenTableViewErrorProperty); }

        public static void SetListenTableViewError(DependencyObject obj, object value) { obj.SetValue(ListenTableViewErrorProperty, value); }

        /// <summary>
        /// Set by ShowValidationPanel and HideValidationPanel; the focus and error callbacks read
        /// it to keep the inline message hidden while the panel is open.
        /// </summary>
        public bool IsOpen { get { return this._IsOpen; } set { this._IsOpen = value; } }
        #endregion ---------- Constructor, Properties, Dependency Properties ----------

        #region ---------- Function ----------

        /// <summary>
        /// 註冊 ValidationSystem 的元件
        /// </summary>
        public void Register() { this.Register(this.CurrBaseControl.CurrBaseContainer); }

        /// <summary>
        /// 註冊 ValidationSystem 的元件
        /// </summary>
        public void Register(FrameworkElement vFrameworkElement)
        {
            // Nothing is hooked in the designer, so no validation handlers run on the design
            // surface.
            if (this.IsInDesignTool()) return;
            // Each BaseEdit gets focus handlers plus a binding, each EvraNex gets only a binding,
            // and other elements are skipped.
            LayoutHelper.ForEachElement(vFrameworkElement, (element) =>
            {
                DevExpress.Xpf.Editors.BaseEdit mBaseEdit = element as DevExpress.Xpf.Editors.BaseEdit;
                if (mBaseEdit != null)
                {
                    // Shows the inline error message when an editor in error gains focus while the
                    // panel is closed.
                    mBaseEdit.GotFocus += new RoutedEventHandler(mBaseEdit_GotFocus);

                    // Checks for an incomplete input mask when focus leaves the editor.
                    mBaseEdit.LostKeyboardFocus += new KeyboardFocusChangedEventHandler(mBaseEdit_LostKeyboardFocus);

                    //註冊DependencyProperty，讓 DependencyProperty 值有異動時可以被Fire
                    Binding mBinding = new Binding("ControlHasValidationError");
                    // The binding source is the editor itself, so the attached value mirrors its
                    // own error value; an editor already in error triggers the callback as soon as
                    // the binding is set.
                    mBinding.Source = mBaseEdit;
                    mBaseEdit.SetBinding(MyValidationPanel.ListenHasValidationErrorProperty, mBinding);

                }
                else if (element is EvraNex)
                {
                    // The same path is bound here, but its changes go to HasTableViewErrorChanged,
                    // which adds nothing to the collector.
                    Binding mBinding = new Binding("ControlHasValidationError");
                    mBinding.Source = element as EvraNex;
                    (element as EvraNex).SetBinding(MyValidationPanel.ListenTableViewErrorProperty, mBinding);
                }
            });
        }

        /// <summary>
        /// 移除 ValidationSystem 的元件
        /// </summary>
        public void UnRegister() { this.UnRegister(this.CurrBaseControl.CurrBaseContainer); }

        /// <summary>
        /// 移除 ValidationSystem 的元件
        /// </summary>
        public void UnRegister(FrameworkElement vFrameworkElement)
        {
            // Mirrors Register over the same tree, detaching what Register attached.
            if (this.IsInDesignTool()) return;
            LayoutHelper.ForEachElement(vFrameworkElement, (element) =>
            {
                DevExpress.Xpf.Editors.BaseEdit mBaseEdit = element as DevExpress.Xpf.Editors.BaseEdit;
                if (mBaseEdit != null)
                {
                    // Removing a freshly created delegate works because delegate removal matches
                    // by target and method, so these lines detach the handlers that Register
                    // added.
                    mBaseEdit.GotFocus -= new RoutedEventHandler(mBaseEdit_GotFocus);
                    mBaseEdit.LostKeyboardFocus -= new KeyboardFocusChangedEventHandler(mBaseEdit_LostKeyboardFocus);

                    // Clearing the attached value drops the binding; if it held an error, the
                    // callback runs with NewValue null and removes that editor's entry from the
                    // collector.
                    mBaseEdit.ClearValue(MyValidationPanel.ListenHasValidationErrorProperty);
                    // Each MyControlManager value is first set to a neutral value and then
                    // cleared, so a change to that neutral value is raised before the local value
                    // goes away.
                    mBaseEdit.SetValue(MyControlManager.IsRequiredProperty, false);
                    mBaseEdit.ClearValue(MyControlManager.IsRequiredProperty);
                    mBaseEdit.SetValue(MyControlManager.StringLengthProperty, string.Empty);
                    mBaseEdit.ClearValue(MyControlManager.StringLengthProperty);
                    mBaseEdit.ClearValue(MyControlManager.IsActiveProperty);
                    mBaseEdit.ClearValue(MyControlManager.UpdateSourceProperty);
                    // Text editors get both Text and EditValue cleared; other editors only get
                    // EditValue cleared.
                    if (element as DevExpress.Xpf.Editors.TextEditBase != null)
                    {
                        (element as DevExpress.Xpf.Editors.TextEditBase).ClearValue(DevExpress.Xpf.Editors.TextEditBase.TextProperty);
                        (element as DevExpress.Xpf.Editors.TextEditBase).ClearValue(DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
                    }
                    else if (element as DevExpress.Xpf.Editors.BaseEdit != null)
                    {
                        (element as DevExpress.Xpf.Editors.BaseEdit).ClearValue(DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);

                    }
                    // Removes the editor's local style, so whatever style applied by default takes
                    // effect again.
                    mBaseEdit.Style = null;

                }
                else if (element is EvraNex)
                {
                    (element as EvraNex).ClearValue(MyValidationPanel.ListenTableViewErrorProperty);
                }

            });
        }

        /// <summary>
        /// The argument is a list TextBlock's Tag or a collector entry; the cast throws if it is
        /// not a ValidationSettings.
        /// </summary>
        private void SelectValidationControl(object control)
        {
            ValidationSettings mValidationResult = (ValidationSettings)control;
            EvraNex mEvraNex = mValidationResult.ValidationControl as EvraNex;
            if (mEvraNex != null)
            {
                // For an EvraNex, the grid is focused, the stored row is selected and the field's
                // editor is opened; a null FocusRowHadle falls back to row 0, while a value of 5
                // selects row 5.
                mEvraNex.Grid.Focus();
                mEvraNex.FocusedRowHandle = mValidationResult.FocusRowHadle != null ? (int)mValidationResult.FocusRowHadle : 0;
                mEvraNex.ShowEditor(mValidationResult.FieldName);
                //有綁定ValidationControlSelected事件才觸發
                if (this.ValidationControlSelected != null)
                    this.ValidationControlSelected(this, new ValidationPanelArg(mValidationResult));
            }
            else
            {
                // For other controls, the nearest UserControl ancestor is made visible before
                // Focus is called, because WPF does not focus an element whose ancestor is hidden.
                Control mControl = mValidationResult.ValidationControl as Control;
                if (mControl != null)
                {
                    var d = LayoutHelper.FindLayoutOrVisualParentObject<UserControl>(mControl);
                    d.Visibility = Visibility.Visible;
                    mControl.Focus();
                }
                //有綁定ValidationControlSelected事件才觸發
                if (this.ValidationControlSelected != null)
                    this.ValidationControlSelected(this, new ValidationPanelArg(mValidationResult));
            }
        }

        /// <summary>
        /// 呼叫顯示 ValidationPanel
        /// </summary>
        public void ShowValidationPanel()
        {
            // If ViewStoryboard is missing, nothing happens and IsOpen stays unchanged.
            Storyboard mStoryboard = this.Resources["ViewStoryboard"] as Storyboard;
            if (mStoryboard != null)
            {
                // Both the panel and the ValidationControl are marked open, and the inline message
                // is hidden, before the animation starts.
                this.IsOpen = true;
                this.CurrBaseControl.ValidationControl.IsOpen = true;
                this.CurrBaseControl.ValidationControl.HideValidationControl();
                mStoryboard.Begin();
                // Entry 0 has the lowest TabIndex because the collector is re-sorted on every
                // change, so showing the panel focuses the first erroneous control in tab order.
                if (this._ValidationCollector != null && this._ValidationCollector.Count > 0)
                {
                    this.SelectValidationControl(this._ValidationCollector[0]);
                }
            }
        }

        /// <summary>
        /// 呼叫隱藏 ValidationPanel
        /// </summary>
        public void HideValidationPanel()
        {
            // The flags clear at once, but the collector is cleared only in
            // HideStoryboard_Completed, so the list keeps its items while it animates out.
            this.IsOpen = false;
            this.CurrBaseControl.ValidationControl.IsOpen = false;
            this._HideStoryboard.Begin();
        }

        /// <summary>
        /// 依據 TabIndex 作 ValidationError 的排序
        /// </summary>
        private static void SortByTabIndex(ValidationCollector vValidationCollector)
        {
            // Each position i is compared with every later j and swapped when the later TabIndex
            // is smaller, so position i ends up holding the smallest remaining value; equal
            // TabIndex values are not swapped. Example: 3,1,2 becomes 1,3,2 and then 1,2,3.
            ValidationSettings mTemp = null;
            int tCount = vValidationCollector.Count;
            //用氣泡排序法(由小到大)
            for (int i = 0; i < tCount - 1; i++)
            {
                for (int j = i + 1; j < tCount; j++)
                {
                    if (vValidationCollector[i].TabIndex > vValidationCollector[j].TabIndex)
                    {
                        mTemp = vValidationCollector[i];
                        vValidationCollector[i] = vValidationCollector[j];
                        vValidationCollector[j] = mTemp;
                    }
                }
            }
        }
        #endregion ---------- Function ----------

        #region ---------- Event ----------
        /// <summary>
        /// Senders that are not BaseEdit, and editors whose parent is a GridCell, are ignored.
        /// </summary>
        void mBaseEdit_GotFocus(object sender, RoutedEventArgs e)
        {
            DevExpress.Xpf.Editors.BaseEdit mBaseEdit = sender as DevExpress.Xpf.Editors.BaseEdit;
            if (mBaseEdit == null || (mBaseEdit.Parent != null && mBaseEdit.Parent.GetType() == typeof(DevExpress.Xpf.Grid.GridCell))) return;

            //當 Panel 沒有 FrameworkElement，且該 BaseEdit 有 Error，代表這個元件進入 TabEnter 狀態
            if (!IsOpen && mBaseEdit.HasValidationError)
            {
                string mError = string.Empty;
                // An object-array ErrorContent supplies its element 1 as the message and a string
                // is used as is; any other content leaves mError empty.
                if (mBaseEdit.ValidationError.ErrorContent is object[])
                {
                    object[] mErrorContent = mBaseEdit.ValidationError.ErrorContent as object[];
                    mError = Convert.ToString(mErrorContent[1]);
                }
                else if (mBaseEdit.ValidationError.ErrorContent is string)
                {
                    mError = Convert.ToString(mBaseEdit.ValidationError.ErrorContent);
                }

                // The raw "Required" value is replaced by a required-field message built from the
                // editor's label, the same rule HasValidationErrorChanged applies.
                if (mError == "Required")
                    mError = string.Format("{0}為必要項目", MyValidationHelper.GetErrorLabel(mBaseEdit));

                // When the panel is open or the editor has no error, the else branch hides the
                // inline message instead.
                CurrBaseControl.ValidationControl.ShowValidationControl(mError);
            }
            else
            {
                //彈出時，將 ValidationControl 關掉
                if (this.CurrBaseControl != null) this.CurrBaseControl.ValidationControl.HideValidationControl();
            }
        }

        /// <summary>
        /// Runs when an editor's bound error value changes. A non-blank value with no entry adds
        /// one, a non-blank value with an entry updates its message, and null with an entry removes
        /// it. Afterwards the panel is hidden if the collector is empty, or else the collector is
        /// re-sorted. A blank but non-null value matches no branch and only triggers that final
        /// step.
        /// </summary>
        private static void HasValidationErrorChanged(object o, DependencyPropertyChangedEventArgs e)
        {
            object mNewValue = e.NewValue;
            ValidationSettings mValidationSettings = null;
            DevExpress.Xpf.Editors.BaseEdit mBaseEdit = o as DevExpress.Xpf.Editors.BaseEdit;
            // Editors with no owning BaseControl are ignored.
            BaseControl mBaseControl = mBaseEdit.GetBaseControl();
            if (mBaseControl == null) return;
            // Collapsed editors and grid-cell editors never add entries.
            if (mBaseEdit == null || mBaseEdit.Visibility == Visibility.Collapsed || (mBaseEdit.Parent != null && mBaseEdit.Parent.GetType() == typeof(DevExpress.Xpf.Grid.GridCell))) return;
            // SingleOrDefault throws if two entries refer to the same editor; the add branch only
            // adds when none exists, which keeps at most one entry per editor.
            var mcollector = mBaseControl.ValidationCollector;
            //Check ValidationResult 中已有這個元件
            mValidationSettings = mcollector.SingleOrDefault(c =>
                (c.ValidationControl as DevExpress.Xpf.Editors.BaseEdit) == mBaseEdit);

            //如果 New Value 不為 Null且目前未有這個元件
            if (mNewValue != null && mValidationSettings == null && !string.IsNullOrWhiteSpace(Convert.ToString(mNewValue)))
            {
                // Example: a value of "Required" on an editor labelled Name becomes the required
                // message for Name; any other value is used unchanged.
                var mMsg = string.Empty;
                if (Convert.ToString(mNewValue) == "Required")
                {
                    mMsg = string.Format("{0}為必要項目", MyValidationHelper.GetErrorLabel(mBaseEdit));
                }
                else
                    mMsg = Convert.ToString(mNewValue);

                mValidationSettings = mBaseControl.AddValidation(mMsg, mBaseEdit);
                // The TabIndex is copied so that SortByTabIndex can order the entries.
                mValidationSettings.TabIndex = mBaseEdit.TabIndex;

                //當 Panel 沒有 FrameworkElement，且該 BaseEdit 有 Error，代表這個元件進入 TabEnter 狀態
                if (!mBaseControl.ValidationPanel.IsOpen && mBaseEdit.IsKeyboardFocusWithin)
                    mBaseControl.ValidationControl.ShowValidationControl(mMsg);
                else
                    //彈出時，將 ValidationControl 關掉
                    mBaseControl.ValidationControl.HideValidationControl();
            }
            //如果 New Value 不為 Null且目前已有這個元件
            else if (mNewValue != null && mValidationSettings != null && !string.IsNullOrWhiteSpace(Convert.ToString(mNewValue)))
            {
                // The raw value is stored here, without the Required rewrite that is done when an
                // entry is added.
                if (mValidationSettings.ErrorMessage != Convert.ToString(mNewValue))
                {
                    mValidationSettings.ErrorMessage = Convert.ToString(mNewValue);
                }
            }
            //如果 New Value 為 Null且目前已有這個元件
            else if (mNewValue == null && mValidationSettings != null)
            {
                // Removing the entry also hides the inline message.
                mcollector.Remove(mValidationSettings);
                mBaseControl.ValidationControl.HideValidationControl();
            }
            // An empty collector closes the panel, which plays the hide animation; otherwise the
            // order is refreshed after the add, update or remove.
            if (mcollector.Count == 0)
            {
                mBaseControl.ValidationPanel.HideValidationPanel();
            }
            else
                SortByTabIndex(mcollector);
        }

        /// <summary>
        /// For an EvraNex, only the inline message changes: it is shown when the panel is closed
        /// and the element has an error, and hidden otherwise.
        /// </summary>
        private static void HasTableViewErrorChanged(object o, DependencyPropertyChangedEventArgs e)
        {
            var d = (EvraNex)o;
            BaseControl element = d.GetBaseControl();
            if (!element.ValidationPanel.IsOpen && d.HasValidationError)
                element.ValidationControl.ShowValidationControl(Convert.ToString(d.ValidationError.ErrorContent));
            else
                element.ValidationControl.HideValidationControl();
        }

        /// <summary>
        /// The check is queued on the dispatcher so it runs after the focus change completes; focus
        /// that moves into a child of the editor is not treated as leaving it.
        /// </summary>
        void mBaseEdit_LostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            var mBaseEdit = sender as DevExpress.Xpf.Editors.BaseEdit;
            var mNewFocusElement = e.NewFocus as DependencyObject;

            Application.Current.Dispatcher.BeginInvoke(() =>
            {
                if (mBaseEdit != null && !LayoutHelper.IsChildElementEx(mBaseEdit, mNewFocusElement))
                {
                    if (mBaseEdit.IsIncompleteMask())
                    {
                        e.Handled = true;
                    }
                }
            });
        }


        /// <summary>
        /// Clearing waits for the end of the hide animation started in HideValidationPanel.
        /// </summary>
        private void HideStoryboard_Completed(object sender, EventArgs e)
        {
            this._ValidationCollector.Clear();
        }

        /// <summary>
        /// Clicking the escape text closes the panel.
        /// </summary>
        private void TxtPressEscape_MouseLeftButtonDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            this.HideValidationPanel();
        }

        /// <summary>
        /// Each list TextBlock's Tag holds its ValidationSettings, so a click on it, or any key
        /// pressed on it, selects that control.
        /// </summary>
        private void TextBlock_MouseLeftButtonDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            imgBarType = sender as TextBlock;
            SelectValidationControl(imgBarType.Tag);
        }

        private void TextBlock_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            imgBarType = sender as TextBlock;
            SelectValidationControl(imgBarType.Tag);
        }

        /// <summary>
        /// The underline marks the list item that has keyboard focus; LostFocus removes it.
        /// </summary>
        private void TextBlock_GotFocus(object sender, RoutedEventArgs e)
        {
            imgBarType = sender as TextBlock;
            imgBarType.TextDecorations = TextDecorations.Underline;
        }

        private void TextBlock_LostFocus(object sender, RoutedEventArgs e)
        {
            imgBarType = sender as TextBlock;
            imgBarType.TextDecorations = null;
        }

        /// <summary>
        /// The sender is a LayoutGroup whose child 0 is the bullet Image and child 1 is the
        /// TextBlock; hovering underlines the text and swaps in the grey bullet, and MouseLeave
        /// restores both.
        /// </summary>
        private void TextBlock_MouseEnter(object sender, System.Windows.Input.MouseEventArgs e)
        {
            DevExpress.Xpf.LayoutControl.LayoutGroup lg = sender as DevExpress.Xpf.LayoutControl.LayoutGroup;
            imgBarType = lg.Children[1] as TextBlock;
            imgBarType.TextDecorations = TextDecorations.Underline;

            imgBullet = lg.Children[0] as Image;
            imgBullet.Source = MySettings.GetImageSource("imgBullet_grey");
        }

        private void TextBlock_MouseLeave(object sender, System.Windows.Input.MouseEventArgs e)
        {
            DevExpress.Xpf.LayoutControl.LayoutGroup lg = sender as DevExpress.Xpf.LayoutControl.LayoutGroup;
            imgBarType = lg.Children[1] as TextBlock;
            imgBarType.TextDecorations = null;

            imgBullet = lg.Children[0] as Image;
            imgBullet.Source = MySettings.GetImageSource("imgBullet");
        }

        /// <summary>
        /// Image sources come from MySettings by key when each image loads.
        /// </summary>
        private void ImgBullet_Loaded(object sender, RoutedEventArgs e)
        {
            (sender as Image).Source = MySettings.GetImageSource("imgBullet");
        }

        private void ImgKeyboardFocus_Loaded(object sender, RoutedEventArgs e)
        {
            (sender as Image).Source = MySettings.GetImageSource("imgKeyboard");
        }
        #endregion ---------- Event ----------

        #region ---------- Element Binding ----------

        /// <summary>
        /// 此ValidationPanel所屬的 BaseControl
        /// </summary>
        public BaseControl CurrBaseControl = null;

        /// <summary>
        /// 目前驗證資訊，各子控件進行資料驗證時，若有錯誤資訊會暫存到此裡面
        /// </summary>
        private ValidationCollector _ValidationCollector = null;

        private bool _IsOpen;
        /// <summary>
        /// These hold the element most recently touched by a handler and serve only as scratch
        /// references.
        /// </summary>
        private TextBlock imgBarType = null;
        private Image imgBullet = null;
        /// <summary>
        /// Looked up once in the constructor so that HideValidationPanel can restart the same
        /// storyboard.
        /// </summary>
        private Storyboard _HideStoryboard = null;
        #endregion ---------- Element Binding ----------
    }
}
