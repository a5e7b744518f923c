/*
 * Backstage tab item that wires a content element to the tab and keeps the two in step. Setting
 * TabContent runs BindTabView, which binds each element once: it subscribes focus and key
 * handlers, tags the content with the tab, gives the tab a tooltip, and binds the content's
 * Visibility to a helper property. That property's callback selects the tab in its MyBackStage
 * when the content becomes visible. Tab presses inside the content go to a lookup of the next
 * enabled tab-stop control, and the first focus of a non-default tab's content is recorded in the
 * backstage's GotFocusTabsList.
 */
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Spreadsheet;
using AppControls;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Input;

namespace AppControls
{
    public class MyTabItem : BackstageTabItem
    {
        private BaseControl m_BaseControl = null;
        private static int RandomName = 0;
       

        public ToolTip ToolTip { get; set; }
        private Panel Container { get; set; }

        /// <summary>
        /// Fetched from GetBaseControl on first read and then cached; a null result is fetched
        /// again on the next read.
        /// </summary>
        public BaseControl CurrBaseControl
        {
            get
            {
                if (m_BaseControl == null)
                    m_BaseControl = this.GetBaseControl();

                return m_BaseControl;
            }
        }

        #region "Properties"

        /// <summary>
        /// Each new value triggers OnTabContentChanged and so BindTabView.
        /// </summary>
        public static readonly DependencyProperty TabContentProperty =
        DependencyProperty.Register("TabContent", typeof(FrameworkElement), typeof(MyTabItem),
            new PropertyMetadata(null, new PropertyChangedCallback(OnTabContentChanged)));

        public FrameworkElement TabContent
        {
            get
            {
                return (FrameworkElement)GetValue(TabContentProperty);
            }

            set
            {
                SetValue(TabContentProperty, value);
            }
        }

        /// <summary>
        /// Helper property registered with UserControl as owner; it exists to receive a binding to
        /// the content's Visibility so the callback runs on each change.
        /// </summary>
        public static readonly DependencyProperty VisibilityChangedProperty =
        DependencyProperty.Register("VisibilityChanged", typeof(object),
        typeof(UserControl), new PropertyMetadata(null,
        new PropertyChangedCallback(
        (o, e) =>
        {
            VisiblityChanged((Visibility)e.NewValue, (FrameworkElement)o);
        })));

        public object VisibilityChanged
        {
            get { return GetValue(VisibilityChangedProperty); }
            set { SetValue(VisibilityChangedProperty, value); }
        }

        /// <summary>
        /// Same helper for LayoutGroup content; BindTabView picks which of the two to bind by
        /// content type.
        /// </summary>
        public static readonly DependencyProperty VisibilityLayoutGroupChangedProperty =
        DependencyProperty.Register("VisibilityLayoutGroupChanged", typeof(object),
        typeof(LayoutGroup), new PropertyMetadata(null,
        new PropertyChangedCallback(
        (o, e) =>
        {
            VisiblityChanged((Visibility)e.NewValue, (FrameworkElement)o);
        })));

        public object VisibilityLayoutGroupChanged
        {
            get { return GetValue(VisibilityLayoutGroupChangedProperty); }
            set { SetValue(VisibilityLayoutGroupChangedProperty, value); }
        }

        /// <summary>
        /// Only a change to Visible acts. o.Tag must hold the owning MyTabItem, which BindTabView
        /// sets before binding, and its Backstage must be a MyBackStage, or the cast or member
        /// access fails.
        /// </summary>
        private static void VisiblityChanged(Visibility newValue, FrameworkElement o)
        {
            if (newValue == Visibility.Visible)
            {
                MyTabItem TabItem = (MyTabItem)o.Tag;
                MyBackStage backStage = TabItem.Backstage as MyBackStage;
                backStage.SelectedTab = TabItem;
            }
        }

        /// <summary>
        /// Marks the tab to be shown and selected at binding time; default tabs are also left out
        /// of GotFocusTabsList.
        /// </summary>
        public static readonly DependencyProperty IsDefaultTabProperty =
        DependencyProperty.Register("IsDefaultTab", typeof(bool), typeof(MyTabItem),
            new PropertyMetadata(false));

        public bool IsDefaultTab
        {
            get { return (bool)GetValue(IsDefaultTabProperty); }
            set { SetValue(IsDefaultTabProperty, value); }
        }

        #endregion "Properties"

        #region "Methods"

        #endregion "Methods"

        #region "EventHandlers"

        private void MyTabItem_KeyDown(object sender, KeyEventArgs e)
        {
            // Shift+Tab is left to default handling. Plain Tab asks for the next enabled tab-stop
            // control after the reference and marks the key handled only when one is found.
            if (Keyboard2.IsShiftPressed && e.Key == Key.Tab)
            {
            }
            else if (e.Key == Key.Tab)
            {
                Control c = new Control { };
                Control c1 = MyGetFirsFocusableChildOfParent(c);
                if (c1 != null)
                {
                    c1.Focus();

                    e.Handled = true;
                }
                else
                {
                    MyBackStage backstage = this.Backstage as MyBackStage;
                }
            }
        }

        private void TabContent_GotFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // The handler is detached while the body runs and reattached at the end; if
                // anything throws first, the message box shows and the handler stays detached.
                FrameworkElement el = sender as FrameworkElement;

                //unregister the event
                el.GotFocus -= TabContent_GotFocus;

                MyBackStage backstage = this.Backstage as MyBackStage;

                // Records each content element once, keyed by element, with ContainsKey guarding
                // the Add against a repeated key; reading CurrBaseControl fills its cache on this
                // first focus.
                if (!this.IsDefaultTab && !backstage.GotFocusTabsList.ContainsKey(el))
                {
                    BaseControl control = CurrBaseControl;
                    backstage.GotFocusTabsList.Add(el, true);
                }

                //register back
                el.GotFocus += TabContent_GotFocus;
            }
            catch (Exception ex)
            {
                MessageBoxResult result = MessageBox.Show("Error in Got.Focus: " + ex);
            }
        }

        protected override void OnIsSelectedChanged(bool oldValue)
        {
            base.OnIsSelectedChanged(oldValue);
        }

        #endregion "EventHandlers"
        /// <summary>
        /// First enabled tab-stop control anywhere under this tab item, used when no reference
        /// control is given.
        /// </summary>
        private Control MyGetFirsFocusableChildOfParent2()
        {
            return LayoutHelper.FindElement(this, c => IsChildFocusableAndTabstop(c)) as Control;
        }
        /// <summary>
        /// Unlike the stack panel's version, this searches only TabContent and returns null when
        /// nothing follows the reference control, with no wrap to the first.
        /// </summary>
        private Control MyGetFirsFocusableChildOfParent(Control control)
        {
            Control el = null;
            if (control == null)
                return MyGetFirsFocusableChildOfParent2();

            Control prev = null;
            el = LayoutHelper.FindElement(
                           this.TabContent,
                           c =>
                           {
                               // After the reference control has been visited, prev stays equal to
                               // it, so each later element is tested until an enabled tab-stop
                               // control appears.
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
            return el;
        }

        private bool IsChildFocusableAndTabstop(object c)
        {
            // Also requires IsEnabled, so disabled controls are skipped.
            return c is Control && ((Control)c).IsTabStop && ((Control)c).IsEnabled;
        }


        private void BindTabView()
        {
            // A non-null Tag means the element was already bound, by this tab or another, so
            // handlers are not added twice; Tag is set to this further down.
            if (TabContent != null && TabContent.Tag == null)
            {
                TabContent.GotFocus += TabContent_GotFocus;

                // Container is LayoutGroup content itself or the Panel a UserControl content
                // holds, and the Tab handler is attached only when one was found.
                if (TabContent is LayoutGroup)
                    Container = (LayoutGroup)TabContent;
                else if (TabContent is UserControl)
                    Container = (TabContent as UserControl).Content as Panel;

                if (Container != null)
                {
                    TabContent.KeyDown += MyTabItem_KeyDown;
                }

                TabContent.Tag = this;
                ToolTip = new ToolTip();
                // An existing tooltip is reduced to its string, and empty or whitespace text gets
                // a placeholder; the new ToolTip is placed to the left of the tab.
                string tltip = Convert.ToString(ToolTipService.GetToolTip(this));
                if (string.IsNullOrWhiteSpace(tltip))
                {
                    ToolTip.Content = "No Tool tip has been set";
                }
                else
                {
                    ToolTip.Content = tltip;
                }

                ToolTipService.SetToolTip(this, ToolTip);
                ToolTipService.SetPlacement(this, PlacementMode.Left);

                try
                {
                    // Binds the content's own Visibility into the helper property matching its
                    // type; content that is neither a LayoutGroup nor a UserControl gets no
                    // binding and never selects the tab on becoming visible.
                    Binding binding = new Binding("Visibility") { Source = TabContent };
                    if (TabContent is LayoutGroup)
                    {
                        TabContent.SetBinding(MyTabItem.VisibilityLayoutGroupChangedProperty, binding);
                    }
                    else if (TabContent is UserControl)
                        TabContent.SetBinding(MyTabItem.VisibilityChangedProperty, binding);
                }
                catch (Exception)
                {

                    throw;
                }
            }

            // Runs on every TabContent change, already-bound content included: a default tab makes
            // its content visible and selects itself.
            if (IsDefaultTab)
            {
                TabContent.Visibility = System.Windows.Visibility.Visible;
                this.IsSelected = true;
            }
        }

        private static void OnTabContentChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
        {
            MyTabItem tabItem = (MyTabItem)o;
            tabItem.BindTabView();
        }
    }
}
