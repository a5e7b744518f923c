/*
 * Provides a settings panel whose combo editors choose wallpaper, scroll bar and container types
 * from enum values, and which hosts a ribbon, a bar manager and a document frame. A pending
 * container-type edit is passed to BeforeContainerType subscribers, who can cancel it. Dispose
 * drops all event subscribers, detaches the editor handler, and then empties and nulls the ribbon,
 * bar, document and combo fields along with three template resources.
 */
using System;
using System.Security.Cryptography;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;

using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Ribbon;

namespace AppControls
{
    /// <summary>
    /// MyStyleSettings.xaml에 대한 상호 작용 논리
    /// </summary>
    public partial class MyStyleSettings: UserControl, IDisposable
    {
        #region events

        public event EventHandler<BeforeContainerTypeChangeArg> BeforeContainerType;
        public event EventHandler<AfterContainerTypeChangeArg> AfterContainerType;

        #endregion

        public MyStyleSettings()
        {
            InitializeComponent();

            // This runs after InitializeComponent because the combo fields are only assigned
            // there; each call's type arguments name the enum that supplies that combo's items.
            cColorType.SetupComboBoxEnumItemSource<WallPaperType, WallPaperType>();
            cScrollType.SetupComboBoxEnumItemSource<ScrollBarType, ScrollBarType>();
            cContainerType.SetupComboBoxEnumItemSource<ContainerType, ContainerType>();

        }

        #region event handler

        /// <summary>
        /// Dispose detaches this handler from cContainerType.EditValueChanging. The new value is
        /// passed to subscribers as text, and Convert.ToString turns a null value into an empty
        /// string.
        /// </summary>
        private void eContainerType_EditValueChanging(object sender, EditValueChangingEventArgs e)
        {

            var ct = new BeforeContainerTypeChangeArg(Convert.ToString(e.NewValue));

            BeforeContainerType?.Invoke(this, ct);

            // One flag sets both results. If any subscriber sets IsHandled to true, the edit is
            // cancelled and the editor keeps its old value; otherwise the change goes through.
            // With no subscribers, the outcome depends only on the argument's starting IsHandled
            // value.
            e.IsCancel = e.Handled = ct.IsHandled;

        }

        #endregion


        #region releases

        /// <summary>
        /// Most fields are set to null right after they are emptied, so nothing in this control
        /// should use them once Dispose has run.
        /// </summary>
        public void Dispose()
        {
            BeforeContainerType -= BeforeContainerType;
            AfterContainerType -= AfterContainerType;

            // Assigning null removes every subscriber at once, so this control no longer keeps
            // their targets alive.
            BeforeContainerType = null;
            AfterContainerType = null;

            cContainerType.EditValueChanging -= eContainerType_EditValueChanging;

            // Each side of the status bar is torn down the same way: its item links are cleared,
            // its links source is detached and its items are emptied.
            ribbonStatusBar.LeftItemLinks.Clear();
            ribbonStatusBar.LeftItemLinksSource = null;
            ribbonStatusBar.LeftItems.Clear();

            ribbonStatusBar.RightItemLinks.Clear();
            ribbonStatusBar.RightItemLinksSource = null;
            ribbonStatusBar.RightItems.Clear();

            txtModuleName.Text = null;
            txtModuleName = null;

            // The document host loses its data context and control-box content, and the child
            // frame loses its items source, before the field is released.
            DocumentHost.DataContext = null;
            DocumentHost.ControlBoxContent = null;
            ChildDocFrame.ItemsSource = null;
            ChildDocFrame = null;
            ribbonPageDrawModel.Groups.Clear();
            ribbonPageDrawModel = null;
            contextCategory.Caption = null;
            // Clearing the Color binding stops the context category from holding a reference to
            // its binding source.
            BindingOperations.ClearBinding(contextCategory, RibbonPageCategoryBase.ColorProperty);
            contextCategory.Pages.Clear();
            Ribbon.ToolbarItemLinksSource = null;
            Ribbon.ToolbarItems.Clear();
            Ribbon.Categories.Clear();
            Ribbon = null;
            BarManager.Bars.Clear();
            BarManager.BarsSource = null;
            BarManager = null;
            spUp.Style = null;
            spUp.Template = null;
            spUp.Content = null;
            spUp = null;
            spDown.Style = null;
            spDown.Template = null;
            spDown.Content = null;
            spDown = null;
            // The combo teardowns are guarded because each block nulls its field, and the guard
            // skips any field that is already null.
            if (cSeparatorType != null)
            {
                BindingOperations.ClearBinding(cSeparatorType, BaseEdit.EditValueProperty);
                cSeparatorType.DataContext = null;
                cSeparatorType.ItemsSource = null;
                cSeparatorType.EditValue = null;
                cSeparatorType.DisplayMember = null;
                cSeparatorType.ValueMember = null;
                cSeparatorType = null;
            }
            spSeparator.Style = null;
            spSeparator.Template = null;
            spSeparator.Content = null;
            spSeparator = null;
            if (cSeparatorType != null)
            {
                BindingOperations.ClearBinding(cSeparatorType, BaseEdit.EditValueProperty);
                cSeparatorType.DataContext = null;
                cSeparatorType.ItemsSource = null;
                cSeparatorType.EditValue = null;
                cSeparatorType.DisplayMember = null;
                cSeparatorType.ValueMember = null;
                cSeparatorType = null;
            }
            spThme.Style = null;
            spThme.Template = null;
            spThme.Content = null;
            spThme = null;
            if (cThemeType != null)
            {
                BindingOperations.ClearBinding(cThemeType, BaseEdit.EditValueProperty);
                cThemeType.DataContext = null;
                cThemeType.ItemsSource = null;
                cThemeType.EditValue = null;
                cThemeType.DisplayMember = null;
                cThemeType.ValueMember = null;
                cThemeType = null;
            }
            spContType.Style = null;
            spContType.Template = null;
            spContType.Content = null;
            spContType = null;
            if (cScrollType != null)
            {
                BindingOperations.ClearBinding(cScrollType, BaseEdit.EditValueProperty);
                cScrollType.DataContext = null;
                cScrollType.ItemsSource = null;
                cScrollType.EditValue = null;
                cScrollType.DisplayMember = null;
                cScrollType.ValueMember = null;
                cScrollType = null;
            }
            spColor.Style = null;
            spColor.Template = null;
            spColor.Content = null;
            spColor = null;
            if (cColorType != null)
            {
                BindingOperations.ClearBinding(cColorType, BaseEdit.EditValueProperty);
                cColorType.DataContext = null;
                cColorType.ItemsSource = null;
                cColorType.EditValue = null;
                cColorType.DisplayMember = null;
                cColorType.ValueMember = null;
                cColorType = null;
            }
            // The image selector's items source is detached before its item collection and
            // templates are cleared.
            cbImage.ItemsSource = null;
            cbImage.Items.Clear();
            cbImage.BorderTemplate = null;
            cbImage.ItemsPanel = null;
            cbImage = null;
            spContainer.Style = null;
            spContainer.Content = null;
            spContainer = null;
            // The three template resources are replaced by null under the same keys, so the
            // dictionary no longer holds those templates.
            Resources["templateImageSelector"] = null;
            Resources["templateCTColorSelector"] = null;
            Resources["templateSplitColorSelector"] = null;
            // The layout container is cleared last, once every control above has already been
            // emptied.
            lc1.DataContext = null;
            lc1.Children.Clear();
            lc1 = null;
        }

        #endregion

    }
}
