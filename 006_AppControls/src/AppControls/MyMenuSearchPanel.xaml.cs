/*
 * A slide-in menu search panel that fires MyMenuSearchPanelOpened with its MenuListBox when it
 * shows, so subscribers can fill the list, and raises SelectedMenu when the user picks an item.
 * The pick can come from Enter on the list, Enter on a tile, or a mouse click on a tile, and all
 * of these go through Execute. Showing and hiding run the ShowSearchPanelStoryboard and
 * HideSearchPanelStoryboard resources. The IsOpen flag, which only these two methods change, keeps
 * a second show from running while the panel is open. Each handler catches its own exceptions and
 * reports them with MyMessageHelper.ShowError.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Security.Policy;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using FenraTo.Common;
using DevExpress.Xpf.LayoutControl;

namespace AppControls
{
    /// <summary>
    /// MyMenuSearchPanel.xaml 的互動邏輯
    /// </summary>
    public partial class MyMenuSearchPanel 
    {
        /// <summary>
        /// The default is a single white SolidColorBrush held in the property metadata, so every
        /// instance that never sets Theme shares that one brush object.
        /// </summary>
        public static readonly DependencyProperty ThemeProperty = DependencyProperty.Register("Theme", typeof(Brush), typeof(MyMenuSearchPanel), new PropertyMetadata(new SolidColorBrush(Colors.White)));
        /// <summary>
        /// 是否顯示
        /// </summary>
        public Boolean IsOpen { get; set; }
        public Brush Theme
        {
            get { return (Brush)GetValue(ThemeProperty); }
            set { SetValue(ThemeProperty, value); }
        }
        public IList _MenuList = null;
        public event EventHandler<MenuSelectedEventArgs> SelectedMenu;
        public event EventHandler<MyMenuSearchPanelOpenedArgs> MyMenuSearchPanelOpened;
        public MyMenuSearchPanel()
        {
            try
            {
                InitializeComponent();
                ChangeColor();
                // This is wired in code rather than markup, so the list itself turns Enter into a
                // selection of whatever item is highlighted.
                this.MenuListBox.KeyDown += new KeyEventHandler(MenuListBox_KeyDown);
            }
            catch (Exception ex)
            {
                MyMessageBox msg = MyMessageHelper.ShowError(ex);
            }
        }

        void MenuListBox_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Enter)
            {
                // SelectedItem is null when nothing is highlighted, and Execute then raises
                // SelectedMenu with a null menu value.
                this.Execute(this.MenuListBox.SelectedItem);
            }
        }

        #region -- 改變外觀 --
        public void ChangeColor()
        {
        }
        #endregion

        #region -- ShowMenuSearchPanel,HideMenuSearchPanel --
        /// <summary>
        /// 顯示
        /// </summary>
        public void ShowMenuSearchPanel()
        {
            try
            {
                // A call made while the panel is already open does nothing, so neither the event
                // nor the animation repeats.
                if (!IsOpen)
                {
                    if (MyMenuSearchPanelOpened != null)
                    {
                        // The event fires before the animation starts, so handlers can fill
                        // MenuListBox before it becomes visible.
                        MyMenuSearchPanelOpened(this, new MyMenuSearchPanelOpenedArgs(MenuListBox));
                    }

                    Storyboard ShowSearchPanelStoryboard = this.Resources["ShowSearchPanelStoryboard"] as Storyboard;
                    if (ShowSearchPanelStoryboard != null)
                    {
                        // IsOpen turns true only when the storyboard resource exists; without it
                        // the Opened event still fires on every call, because the flag stays
                        // false.
                        IsOpen = true;
                        ShowSearchPanelStoryboard.Begin();
                        TxtSearch.Focus();
                    }
                }
            }
            catch (Exception ex)
            {
                MyMessageBox msg = MyMessageHelper.ShowError(ex);
            }
        }
        /// <summary>
        /// 隱藏
        /// </summary>
        public void HideMenuSearchPanel()
        {
            try
            {
                Storyboard HideSearchPanelStoryboard = this.Resources["HideSearchPanelStoryboard"] as Storyboard;
                if (HideSearchPanelStoryboard != null)
                {
                    // The list is emptied before the hide animation starts, so a closed panel
                    // holds no items until the next Opened handler fills it again.
                    MenuListBox.ItemsSource = null;//千萬別刪掉
                    IsOpen = false;
                    HideSearchPanelStoryboard.Begin();
                    this.TxtSearch.Focus();
                }
            }
            catch (Exception ex)
            {
                MyMessageBox msg = MyMessageHelper.ShowError(ex);
            }
        }
        #endregion
        
        #region -- MouseEnter --
        /// <summary>
        /// user control滑鼠經過
        /// </summary>
        private void UserControl_MouseEnter(object sender, MouseEventArgs e)
        {
            // Hovering over the control opens the panel, and the IsOpen guard stops repeated enter
            // events from opening it again.
            ShowMenuSearchPanel();
        }
        #endregion

        #region -- MouseDown --
        /// <summary>
        /// tile滑鼠按下
        /// </summary>
        private void StackPanel_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // The sender is the clicked tile element, and Execute passes on its Tag when it is a
            // LayoutGroup.
            this.Execute(sender);
       }
        #endregion

        #region -- KeyDown --
        /// <summary>
        /// tile按下鍵盤
        /// </summary>
        private void StackPanel_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Enter)
            {
                this.Execute(this.MenuListBox.SelectedItem);
            }
        }
        private void TxtSearch_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Up || e.Key == Key.Down)
            {
                // Up or Down in the search box moves keyboard focus into the result list so the
                // arrows can walk the items.
                BaseControl.SetFocus(this.MenuListBox);
            }
        }
        #endregion

        #region -- Execute --
        /// <summary>
        /// 執行Click事件
        /// </summary>
        public void Execute(Object vObject)
        {
            try
            {
                // A LayoutGroup tile carries its menu data in Tag, so that value is sent instead
                // of the group itself.
                LayoutGroup grid = vObject as LayoutGroup;
                MenuSelectedEventArgs args = null;

                if (grid != null)
                {
                    args = new MenuSelectedEventArgs(grid.Tag);
                }
                else
                {
                    // Any other object, for example a list's SelectedItem, is passed through
                    // unchanged.
                    args = new MenuSelectedEventArgs(vObject);
                }


                // With no subscribers the selection is dropped silently.
                if (SelectedMenu != null)
                {
                    SelectedMenu(this, args);
                }
            }
            catch (Exception ex)
            {
                MyMessageBox msg = MyMessageHelper.ShowError(ex);
            }
        }
        #endregion

        private void MPanel_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            ShowMenuSearchPanel();
            // Marking the click handled stops it from bubbling further up the visual tree after
            // the panel opens.
            e.Handled = true;
        }
    }
}
