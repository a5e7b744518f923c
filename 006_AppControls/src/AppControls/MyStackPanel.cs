/*
 * Takes over the Tab key: on Tab it finds the next descendant Control whose IsTabStop is set,
 * after the focused control, and wraps to the first such control when none follows. Focus() moves
 * focus to the first tab-stop control. The searches use LayoutHelper.FindElement with a predicate,
 * and WarnIfParentIsDifferent tracks through a ref variable whether the reference control has been
 * visited.
 */
namespace AppControls
{
    using DevExpress.Xpf.Core.Native;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;

    public class MyStackPanel : StackPanel
    {

        public MyStackPanel()
        {
            this.NavigationMode = NavigationMode.Cycle;
            this.KeyDown += MyStackPanel_KeyDown;
        }

        private NavigationMode _NavigationMode;
        public NavigationMode NavigationMode { get => _NavigationMode; set => _NavigationMode = value; }

        public void Focus()
        {
           Control component = this.GetFocusComponent();
            if (component != null)
            {
                bool f =  component.Focus();
            }
        }

        private Control GetFocusComponent()
        {
            // Returns null when no descendant is a tab-stop Control.
            return (Control)LayoutHelper.FindElement(this, element => IsUIFocusableSimpleCondition(element));
        }

        private Control GetFocusComponent(Control ControlReference)
        {
            if (ControlReference == null)
                return GetFocusComponent();

            Control parentControl = null;
            // parentControl becomes the reference once that control is visited, and the predicate
            // then accepts the next tab-stop Control. E.g. with tab stops A, B and C and B
            // focused, C is returned; with C focused nothing follows, so the fallback returns A.
            Control component = LayoutHelper.FindElement(this, element => WarnIfParentIsDifferent(element, ref parentControl, ControlReference) && IsUIFocusableSimpleCondition(element)) as Control;
            if (component == null)
                return GetFocusComponent();
            return component;
        }

        /// <summary>
        /// Once parentControl equals the reference it returns before reassigning, so every later
        /// tab stop is accepted; before that it records the element as a Control, or null for other
        /// elements, and returns false.
        /// </summary>
        private bool WarnIfParentIsDifferent(FrameworkElement element, ref Control parentControl, Control controlReference)
        {
            if (parentControl == controlReference)
            {
                if (IsUIFocusableSimpleCondition(element))
                    return true;
                else
                    return false;
            }

            parentControl = element as Control;

            return false;

        }

        private bool IsUIFocusableSimpleCondition(FrameworkElement element)
        {
            return element is Control && ((Control)element).IsTabStop;
        }

        private int GetElementAbsoluteIndex()
        {
            DependencyObject element = new DependencyObject();
            if (element == null)
            {
                return -1;
            }
            for (int i = 0; i < this.Children.Count; i++)
            {
                if (this.Children[i] == element || LayoutHelper.IsChildElement(this.Children[i], element))
                    return i;
            }
            return -1;
        }

        private void MyStackPanel_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
            {
                // The search starts after the control that currently has keyboard focus.
                Control focusedElement = Keyboard.FocusedElement as Control;
                var nextComponent = this.GetFocusComponent(focusedElement);
                if (nextComponent != null)
                {
                    nextComponent.Focus();
                    // Marking the event handled stops default Tab navigation; with no tab-stop
                    // control the key passes on unhandled.
                    e.Handled = true;
                }
            }
        }

    }
}
