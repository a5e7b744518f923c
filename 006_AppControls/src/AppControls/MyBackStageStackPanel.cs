/*
 * Stack panel that runs its own Tab-key cycle through the tab-stop controls inside it. The KeyDown
 * handler takes the focused control and finds the next tab-stop control after it, in the order
 * LayoutHelper.FindElement visits the tree, wrapping to the first one when none follows. The
 * public Focus method uses the same first-control lookup and is what BackStageTabItem calls to
 * enter the pane.
 */
using DevExpress.Xpf.Core.Native;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace AppControls
{
    public class MyBackStageStackPanel : StackPanel
    {
        public NavigationMode NavigationMode { get; set; }

        public MyBackStageStackPanel()
        {
            this.NavigationMode = NavigationMode.Cycle;
            this.KeyDown += MyStackPanel_KeyDown;
        }

        /// <summary>
        /// Hides UIElement.Focus: moves focus to the first tab-stop control in the panel's tree,
        /// does nothing when there is none, and discards the success flag from Control.Focus.
        /// </summary>
        public void Focus()
        {
            Control c = GetFirsFocusableChildOfParent();

            if (c == null)
                return;

            bool b = c.Focus();
        }

        private Control GetFirsFocusableChildOfParent()
        {
            return LayoutHelper.FindElement(this, c => IsChildFocusableAndTabstop(c)) as Control;
        }
        /// <summary>
        /// Example: with tab-stop buttons A, B and C, focus on B returns C; with focus on C nothing
        /// follows, so the fallback returns A, which gives the cycle. A null control also starts
        /// from the first.
        /// </summary>
        private Control GetFirsFocusableChildOfParent(Control control)
        {
            
            Control el = null;
            if (control == null)
                return GetFirsFocusableChildOfParent();

            Control prev = null;
            el = LayoutHelper.FindElement(
                           this,
                           c =>
                           {
                               // Once the previously visited element is the given control, prev
                               // stops updating, so every later element is tested until a tab-stop
                               // control turns up.
                               if (prev == control)
                               {
                                   if (IsChildFocusableAndTabstop(c))
                                       return true;
                                   else
                                       return false;
                               }

                               prev = c as Control;
                               return false;
                           }) as Control;

            if (el == null)
            {
                return GetFirsFocusableChildOfParent();
            }
            return el;
        }

        private bool IsChildFocusableAndTabstop(object c)
        {
            // Only IsTabStop is checked here, unlike the tab item's version, which also requires
            // IsEnabled.
            return c is Control && ((Control)c).IsTabStop;
        }

        private int GetIndexOfchildWithKeyboardFocus()
        {
            DependencyObject element = new DependencyObject();

            if (element == null)
                return -1;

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
                // Any Tab press, with or without Shift, moves forward. A focused element that is
                // not a Control gives null and so starts from the first control, and the key stays
                // unhandled only when no tab-stop control exists.
                Control c = Keyboard.FocusedElement as Control;
                Control c1 = GetFirsFocusableChildOfParent(c);
                if (c1 != null)
                {
                    bool s = c1.Focus();
                    e.Handled = true;
                }
            }
        }
    }
}
