/*
 * Extends a DevExpress backstage view so that only the selected tab's content is shown and tab
 * items can display shortcut tooltips. On a selection change the content of the tab kept in
 * PreviousTab is collapsed, the new tab's content is shown, and the new tab is kept. Setting
 * ShowShortCuts opens or closes each MyTabItem tooltip and, while on, reopens any that close.
 */
using DevExpress.Xpf.Ribbon;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls.Primitives;
using System.Windows.Input;

namespace AppControls
{
    public class MyBackStage : BackstageViewControl
    {
        /// <summary>
        /// Tab contents that have had focus once; MyTabItem fills it. Written from that caller.
        /// </summary>
        public Dictionary<FrameworkElement, bool> GotFocusTabsList = new Dictionary<FrameworkElement, bool>();
        /// <summary>
        /// The MyTabItem selected last, or null when the last selection was not a MyTabItem; the
        /// selection handler collapses its content on the next change.
        /// </summary>
        public MyTabItem PreviousTab = null;
        private BaseControl _CurrBaseControl;
        /// <summary>
        /// Calls GetBaseControl on first read and caches the result; a null result is not cached,
        /// so the lookup repeats on the next read.
        /// </summary>
        public BaseControl CurrBaseControl
        {
            get
            {
                if (_CurrBaseControl == null)
                {
                    _CurrBaseControl = this.GetBaseControl();
                }
                return _CurrBaseControl;
            }
        }

        internal Dictionary<FrameworkElement, bool> ButtonReadOnly = new Dictionary<FrameworkElement, bool>();
        bool _ShowShortCuts = false;
        public bool ShowShortCuts
        {
            get { return _ShowShortCuts; }
            set
            {
                this._ShowShortCuts = value;
                // Only MyTabItem tabs that have a tooltip are changed; other tabs are skipped.
                foreach (BackstageTabItem vTabItem in this.Tabs)
                {
                    if (vTabItem is MyTabItem)
                    {
                        var vToolTip = ((MyTabItem)vTabItem).ToolTip;
                        if (vToolTip == null)
                            continue;
                        vToolTip.IsOpen = _ShowShortCuts;
                        if (_ShowShortCuts)
                        {
                            // Only a tooltip still showing the default text gets the tab's
                            // position counted from 1, so the third tab shows 3; custom text is
                            // kept.
                            if (Convert.ToString(vToolTip.Content) == MyConstants.DefaultToolTip)
                            { vToolTip.Content = this.GetTabIndex(vTabItem) + 1; }
                            vToolTip.PlacementTarget = vTabItem;
                            // The Closed handler keeps the tooltip open while shortcuts are on;
                            // turning them off detaches it so the tooltip can close.
                            vToolTip.Closed += mToolTip_Closed;
                            vToolTip.Placement = PlacementMode.Right;
                        }
                        else
                            vToolTip.Closed -= mToolTip_Closed;
                    }
                }
            }
        }

        private void mToolTip_Closed(object sender, RoutedEventArgs e)
        {
            var vToolTip = (System.Windows.Controls.ToolTip)sender;
            // Reopens a tooltip that closed, as long as ShowShortCuts is still true.
            if (ShowShortCuts)
                vToolTip.IsOpen = true;
        }

        public MyBackStage()
        {
            SelectedTabChanged += new RibbonPropertyChangedEventHandler(MyBackStage_SelectedTabChanged);
        }

        void MyBackStage_SelectedTabChanged(object sender, RibbonPropertyChangedEventArgs e)
        {
            // Holds the newly selected tab despite its name; a tab that is not a MyTabItem gives
            // null.
            MyTabItem vOldValue = e.NewValue as MyTabItem;
            // Hides the content of the tab being left before the new tab's content is shown.
            if (PreviousTab != null)
            {
                if (PreviousTab != null && PreviousTab.TabContent != null)
                {
                    PreviousTab.TabContent.Visibility = System.Windows.Visibility.Collapsed;
                    PreviousTab = null;
                }
            }

            // Both branches store the new selection in PreviousTab; only a tab with content is
            // made visible.
            if (vOldValue != null && vOldValue.TabContent != null)
            {
                vOldValue.TabContent.Visibility = System.Windows.Visibility.Visible;
                PreviousTab = vOldValue;
            }
            else
                PreviousTab = vOldValue;
        }
        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (e.Key == Key.Up || e.Key == Key.Down)
            {

            }
        }
        protected override void OnSelectedTabChanged(BackstageTabItem oldValue)
        {
            base.OnSelectedTabChanged(oldValue);
        }
    }
}
