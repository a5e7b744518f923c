/*
 * Shows a popup thumbnail gallery for switching between open documents in either a docking
 * DocumentGroup (Container) or a DXTabControl (DXContainer). The two VisibleAndFocusAndMeasure
 * methods collapse the popup when there are no documents. When it is collapsed, they open it, play
 * the move-up animation, walk the documents and attach the shared gallery group. HandleNavigation
 * turns arrow keys into a new index while the popup is open, then updates both the checked gallery
 * item and the container's selection. Hide plays the removal storyboard. Its Completed handlers,
 * wired when a container is assigned, detach the group and collapse the control.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using AppControls;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for MyWindowNavigator.xaml
    /// </summary>
    public partial class MyWindowNavigator : UserControl
    {
        /// <summary>
        /// One group is reused across openings: AddGroup attaches it to the gallery, and
        /// RemoveThumbnails empties and detaches it.
        /// </summary>
        DevExpress.Xpf.Bars.GalleryItemGroup mGalleryItemGroup = null;  //显示窗口缩略图组
        /// <summary>
        /// Remembered so the next selection can uncheck it, which keeps a single item checked
        /// through mGalleryItem_Click and SelectThumbNail.
        /// </summary>
        DevExpress.Xpf.Bars.GalleryItem mLastGalleryItem = null;         //上一次选中的图

        /// <summary>
        /// Looked up once in the constructor; Hide and the Completed handlers use this instance, so
        /// "sbMenuRemove" must resolve at construction time.
        /// </summary>
        Storyboard sbRemove = null;
        /// <summary>
        /// Set to true by MoveUp and to false by Hide; HandleNavigation changes the index only
        /// while it is true.
        /// </summary>
        bool mIsOpen = false;   //是否已打开

        public MyWindowNavigator()
        {
            InitializeComponent();
            mGalleryItemGroup = new DevExpress.Xpf.Bars.GalleryItemGroup();
            this.KeyDown += new KeyEventHandler(MyWindowNavigator_KeyDown);
            // Runs after InitializeComponent, so resources declared in the XAML are already
            // loaded.
            sbRemove = (Storyboard)this.TryFindResource("sbMenuRemove");
            
        }
        private void MyWindowNavigator_KeyDown(object sender, KeyEventArgs e)
        {
        }

        public static readonly DependencyProperty ContainerProperty =
            DependencyProperty.Register("Container", typeof(DevExpress.Xpf.Docking.DocumentGroup),
                typeof(MyWindowNavigator), new PropertyMetadata(null, OnContainerChanged));
        public static readonly DependencyProperty DXContainerProperty =
            DependencyProperty.Register("DXContainer", typeof(DevExpress.Xpf.Core.DXTabControl),
                typeof(MyWindowNavigator), new PropertyMetadata(null,
                    (DependencyObject src, DependencyPropertyChangedEventArgs e) =>
                    {
                        // Same forwarding pattern as ContainerProperty, but it hands the new
                        // DXTabControl to an instance method.
                        MyWindowNavigator tbns = src as MyWindowNavigator;
                        DevExpress.Xpf.Core.DXTabControl dxtab = (DevExpress.Xpf.Core.DXTabControl)e.NewValue;
                        tbns.OnDXContainerChanged(dxtab);
                    }));

        public DevExpress.Xpf.Docking.DocumentGroup Container
        {
            get { return (DevExpress.Xpf.Docking.DocumentGroup)GetValue(ContainerProperty); }
            set { SetValue(ContainerProperty, value); }
        }
        public DevExpress.Xpf.Core.DXTabControl DXContainer
        {
            get { return (DevExpress.Xpf.Core.DXTabControl)GetValue(DXContainerProperty); }
            set { SetValue(DXContainerProperty, value); }
        }

        public bool IsOpen
        {
            get { return mIsOpen; }
            set { mIsOpen = value; }
        }

        public void AddThumbNail(BaseControl vUIElement)
        {
            UIElement element = null;

            ScaleTransform sc = new ScaleTransform();
            sc.ScaleX = 0.1;
            sc.ScaleY = 0.1;
            if (vUIElement != null)
            {
                element = vUIElement.Content as UIElement;
                if (element == null)
                    return;
                
           
            }
        }

        private void mGalleryItem_Click(object sender, EventArgs e)
        {
            DevExpress.Xpf.Bars.GalleryItem galleryItem = sender as DevExpress.Xpf.Bars.GalleryItem;

            ((DevExpress.Xpf.Docking.LayoutGroup)Container).SelectedTabIndex
                = this.mGalleryItemGroup.Items.IndexOf(galleryItem);
            if (mLastGalleryItem != null)
            {
                // The previous item is unchecked before the new one is checked, keeping a single
                // check mark.
                mLastGalleryItem.IsChecked = false;
            }
            mLastGalleryItem = sender as DevExpress.Xpf.Bars.GalleryItem;
            galleryItem.IsChecked = true;
        }

        #region other
        private static void OnContainerChanged(DependencyObject src, DependencyPropertyChangedEventArgs e)
        {
            MyWindowNavigator tbns = src as MyWindowNavigator;
            DevExpress.Xpf.Docking.DocumentGroup dockgroup = (DevExpress.Xpf.Docking.DocumentGroup)e.NewValue;

            // Forwards the new DocumentGroup, which may be null, to OnControlChanged.
            tbns.OnControlChanged(dockgroup);
        }

        #endregion


        /// <summary>
        /// Container and DXContainer may both be null, and this returns early in that case. It
        /// also returns early when only DXContainer is set; VisibleAndFocusAndMeasureAgain covers
        /// that case.
        /// </summary>
        internal void VisibleAndFocusAndMeasure()
        {
            if (Container == null)
                return;
            int itemcount = ((DevExpress.Xpf.Docking.LayoutGroup)Container).Items.Count; //获取窗口数量
            // With no documents there is nothing to navigate, so the popup is hidden rather than
            // opened empty.
            if (itemcount == 0)                       //如果窗口数量为0
            {
                this.Visibility = System.Windows.Visibility.Collapsed;
                return;                               //返回
            }
            bool f = Focus();                              //获取鼠标控制
            int ibeforeselect = ((DevExpress.Xpf.Docking.LayoutGroup)Container).SelectedTabIndex;  //选中的项

            // Thumbnails are built only on the collapsed-to-visible transition; a call while
            // already visible leaves the gallery as it is.
            if (this.Visibility == System.Windows.Visibility.Collapsed)   //如果之前是关闭
            {
                bool hasF = Focus();
                this.Visibility = System.Windows.Visibility.Visible;             //则弹出菜单
                MoveUp();
                int i = 0;
                foreach (DocumentPanel p in ((DevExpress.Xpf.Docking.LayoutGroup)Container).Items)
                {
                    AddThumbNail((p.Content as BaseControl)); //给菜单项添加缩略图
                    i++;
                }
                // Rows at six per row, at least one: 3 items give 3/6 = 0, raised to 1, and 14
                // items give 2 because integer division floors.
                int rowcount = (System.Convert.ToInt32(itemcount) / 6) == 0 ? 1 : System.Convert.ToInt32(itemcount) / 6;             //获取窗口所占行数
                // Attaches the shared group only after the document walk above.
                AddGroup();
            }
        }


        internal void VisibleAndFocusAndMeasureAgain()
        {
            if (DXContainer == null)
                return;
            // Mirrors VisibleAndFocusAndMeasure for DXContainer, reading items through the
            // ItemsControl base.
            int itemcount = ((System.Windows.Controls.ItemsControl)DXContainer).Items.Count; //获取窗口数量
            if (itemcount == 0)                       //如果窗口数量为0
            {
                this.Visibility = System.Windows.Visibility.Collapsed;
                return;                               //返回
            }
            bool f = Focus();                              //获取鼠标控制
            int ibeforeselect = ((DevExpress.Xpf.Core.Native.SelectorBase<DevExpress.Xpf.Core.DXTabControl, DevExpress.Xpf.Core.DXTabItem>)DXContainer).SelectedIndex;  //选中的项

            if (this.Visibility == System.Windows.Visibility.Collapsed)   //如果之前是关闭
            {
                bool hasF = Focus();
                this.Visibility = System.Windows.Visibility.Visible;             //则弹出菜单
                MoveUp();
                int i = 0;
                foreach (DevExpress.Xpf.Core.DXTabItem p in ((System.Windows.Controls.ItemsControl)DXContainer).Items)
                {
                    AddThumbNail((p.Content as BaseControl)); //给菜单项添加缩略图
                    i++;
                }
                int rowcount = (System.Convert.ToInt32(itemcount) / 6) == 0 ? 1 : System.Convert.ToInt32(itemcount) / 6;             //获取窗口所占行数
                AddGroup();
            }
  
        }

        // <summary>
        /// 菜单弹出动画
        /// </summary>
        public void MoveUp()
        {
            // The background is refreshed from the current theme on each opening, so a theme
            // change since the last opening shows up.
            this.gridContent.Background = MyThemeSettings.GetCurrentThemeColor();
            Storyboard sb = (Storyboard)this.TryFindResource("sbMoveUp");
            sb.Begin();
            // IsOpen becomes true when the animation starts, not when it finishes, so arrow keys
            // work during the slide-in.
            IsOpen = true;
        }

        /// <summary>
        /// 清除菜单栏
        /// </summary>
        public void ClearAllThumbNail()
        {
            // Empties the group but leaves it attached to the gallery, unlike RemoveThumbnails.
            this.mGalleryItemGroup.Items.Clear();
          
        }
        public void AddGroup()
        {
            this.mNavigateGallery.Groups.Add(mGalleryItemGroup);
        }



        /// <summary>
        /// 移除菜单
        /// </summary>
        public void RemoveThumbnails()
        {
            // Clearing before removal means the next AddGroup attaches an empty group.
            this.mGalleryItemGroup.Items.Clear();
            this.mNavigateGallery.Groups.Remove(mGalleryItemGroup);
        }

        /// <summary>
        /// 选中点击项
        /// </summary>
        /// <param name="vIndex"></param>
        public void SelectThumbNail(int vIndex)
        {
            // An index at or beyond the item count is ignored. HandleNavigation calls this only
            // with non-negative indices.
            if (mGalleryItemGroup.Items.Count <= vIndex)
                return;
            DevExpress.Xpf.Bars.GalleryItem galleryItem = mGalleryItemGroup.Items[vIndex];
            if (mLastGalleryItem != null)
            {
                mLastGalleryItem.IsChecked = false;
            }
            mLastGalleryItem = galleryItem;
            galleryItem.IsChecked = true;
            // The caption text box mirrors the selected item, and Caption must be non-null for
            // ToString.
            this.tbCaption.Text = mGalleryItemGroup.Items[vIndex].Caption.ToString();
        }

        public void Hide()
        {
            // Collapsing happens in the storyboard's Completed handlers, but IsOpen is cleared
            // immediately, so navigation stops during the slide-out.
            sbRemove.Begin();
            IsOpen = false;
        }



        private void OnControlChanged(DevExpress.Xpf.Docking.DocumentGroup vContainer)
        {
            mNavigateGallery.ItemClick += (object sender, GalleryItemEventArgs arg) =>
            {
            };
            // When the removal animation ends, thumbnails are detached and the control collapsed;
            // this handler is attached only when Container is assigned.
            sbRemove.Completed += (param0, param1) =>
            {
                RemoveThumbnails();
                this.Visibility = System.Windows.Visibility.Collapsed;
            };
        }

        private void OnDXContainerChanged(DevExpress.Xpf.Core.DXTabControl cont)
        {
            mNavigateGallery.ItemClick += new GalleryItemEventHandler((object sender, GalleryItemEventArgs arg) =>
            {

            });

            // Same completion behaviour as in OnControlChanged, attached when DXContainer is
            // assigned.
            sbRemove.Completed += (param0, param1) =>
            {
                RemoveThumbnails();
                this.Visibility = System.Windows.Visibility.Collapsed;
            };
        }
        /// <summary>
        /// 处理上下左右快捷键选项
        /// </summary>
        /// <param name="e"></param>
        public bool HandleNavigation(KeyEventArgs e)
        {
            bool bhandle = false;
            // Returns false, meaning not handled, when neither container is set; Container takes
            // precedence below when both are set.
            if (Container == null && DXContainer == null)
                return bhandle;
            int count = 0;
            if (Container != null) count = ((DevExpress.Xpf.Docking.LayoutGroup)Container).Items.Count;
            else count = ((System.Windows.Controls.ItemsControl)DXContainer).Items.Count;
            // With zero documents the popup collapses and the key is reported unhandled.
            if (count == 0)
            {
                this.Visibility = System.Windows.Visibility.Collapsed;
                return bhandle;
            }
            bool b = Focus();
            int iplus = 0;
            // Navigation starts from the container's current selection.
            if (Container != null) iplus = ((DevExpress.Xpf.Docking.LayoutGroup)Container).SelectedTabIndex;
            else iplus = ((DevExpress.Xpf.Core.Native.SelectorBase<DevExpress.Xpf.Core.DXTabControl, DevExpress.Xpf.Core.DXTabItem>)DXContainer).SelectedIndex;
            switch (e.Key)
            {
                case Key.Up:
                    if (IsOpen)
                    {
                        if (Container != null)
                        {
                            // Up moves back one gallery row; with ColCount 6, index 8 becomes 2,
                            // while index 4 stays 4 because 4 - 6 is negative.
                            iplus = (((DevExpress.Xpf.Docking.LayoutGroup)Container).SelectedTabIndex - mNavigateGallery.ColCount < 0) ?
                                          ((DevExpress.Xpf.Docking.LayoutGroup)Container).SelectedTabIndex : ((DevExpress.Xpf.Docking.LayoutGroup)Container).SelectedTabIndex - mNavigateGallery.ColCount;
                        }
                        else
                        {
                            iplus = (((DevExpress.Xpf.Core.Native.SelectorBase<DevExpress.Xpf.Core.DXTabControl, DevExpress.Xpf.Core.DXTabItem>)DXContainer).SelectedIndex - mNavigateGallery.ColCount < 0) ?
                                          ((DevExpress.Xpf.Core.Native.SelectorBase<DevExpress.Xpf.Core.DXTabControl, DevExpress.Xpf.Core.DXTabItem>)DXContainer).SelectedIndex
                                              : ((DevExpress.Xpf.Core.Native.SelectorBase<DevExpress.Xpf.Core.DXTabControl, DevExpress.Xpf.Core.DXTabItem>)DXContainer).SelectedIndex - mNavigateGallery.ColCount;
                        }


                    }
                    break;
                case Key.Left:
                    if (IsOpen)
                    {
                        // Left wraps: with 5 items, index 0 becomes 4.
                        iplus = iplus == 0 ? count - 1 : iplus - 1;
                    }
                    break;
                case Key.Right:
                    if (IsOpen)
                    {
                        // Right wraps: with 5 items, index 4 becomes 0.
                        iplus = (count - 1) == iplus ? 0 : iplus + 1;
                    }
                    break;
                case Key.Down:
                    if (IsOpen)
                    {
                        if (Container != null)
                        {
                            // Down moves forward one row if it stays in range; with ColCount 6 and
                            // 14 items, index 2 becomes 8, while index 10 stays 10 because 16 >=
                            // 14.
                            iplus = (((DevExpress.Xpf.Docking.LayoutGroup)Container).SelectedTabIndex + mNavigateGallery.ColCount >= count) ?
                                                ((DevExpress.Xpf.Docking.LayoutGroup)Container).SelectedTabIndex : ((DevExpress.Xpf.Docking.LayoutGroup)Container).SelectedTabIndex + mNavigateGallery.ColCount;
                        }
                        else
                        {
                            iplus = (((DevExpress.Xpf.Core.Native.SelectorBase<DevExpress.Xpf.Core.DXTabControl, DevExpress.Xpf.Core.DXTabItem>)DXContainer).SelectedIndex + mNavigateGallery.ColCount >= count) ?
                                                ((DevExpress.Xpf.Core.Native.SelectorBase<DevExpress.Xpf.Core.DXTabControl, DevExpress.Xpf.Core.DXTabItem>)DXContainer).SelectedIndex : ((DevExpress.Xpf.Core.Native.SelectorBase<DevExpress.Xpf.Core.DXTabControl, DevExpress.Xpf.Core.DXTabItem>)DXContainer).SelectedIndex + mNavigateGallery.ColCount;
                        }
                    }
                    break;
                default:
                    // Non-arrow keys return false and leave the selection untouched.
                    return bhandle;
            }
            // Arrow keys are reported handled even while closed, in which case nothing changes.
            bhandle = true;
            // A negative index skips the update; otherwise the gallery check mark and the
            // container selection are set together so they stay in step.
            if (iplus >= 0 && this.mIsOpen)
            {
                SelectThumbNail(iplus);
                if (Container != null) ((DevExpress.Xpf.Docking.LayoutGroup)Container).SelectedTabIndex = iplus;
                else ((DevExpress.Xpf.Core.Native.SelectorBase<DevExpress.Xpf.Core.DXTabControl, DevExpress.Xpf.Core.DXTabItem>)DXContainer).SelectedIndex = iplus;
            }
            return bhandle;
        }
    }


}
