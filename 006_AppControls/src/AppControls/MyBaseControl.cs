/*
 * User control that takes a single LayoutControl as its content and shows it in a two-column grid.
 * Content written in XAML goes to UserContent, which stores the value in a ContentPresenter,
 * checks its type, and then replaces the control's own Content with a new grid holding the layout.
 * Failures at each step are shown in a message box instead of being thrown.
 */
using DevExpress.Xpf.LayoutControl;
using System;
using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
    [System.Windows.Markup.ContentProperty("UserContent")]
    public class MyBaseControl : System.Windows.Controls.UserControl
    {
        private ContentPresenter _UserContentPresenter = null;
        internal LayoutControl _layout = null;
        private Grid grid = null;

        public MyBaseControl()
            : base()
        {
            try
            {
                _UserContentPresenter = new ContentPresenter();
            }
            catch (Exception ex)
            {
                MessageBoxResult result = MessageBox.Show("Error setting data: " + ex.Message);
            }
        }

        public object UserContent
        {
            get
            {
                // Returns whatever was last assigned, including a value rejected below for not
                // being a LayoutControl.
                return _UserContentPresenter.Content;
            }
            set
            {
                try
                {
                    _UserContentPresenter.Content = value;

                    if (_UserContentPresenter != null)
                    {
                        _layout = _UserContentPresenter.Content as LayoutControl;
                        // A value that is not a LayoutControl stays in the presenter, but the
                        // shown grid is not rebuilt and _layout becomes null.
                        if (_layout == null)
                        {
                            MessageBoxResult result = MessageBox.Show("Content of the (BaseControl) needs to be (LayoutControl)");
                            return;
                        }

                        AddLayoutWithScrollBar(_layout);
                    }
                }
                catch (Exception ex)
                {
                    MessageBoxResult result = MessageBox.Show("Error setting data: " + ex.Message);
                }
            }
        }

        private void AddLayoutWithScrollBar(UIElement element)
        {
            try
            {
                // Each call builds a fresh grid and replaces Content, so assigning UserContent
                // again discards the previous grid; the element lands in the star-sized first
                // column by default.
                grid = new Grid();
                grid.ColumnDefinitions.Add(new ColumnDefinition { Width = new GridLength(1, GridUnitType.Star) });
                grid.ColumnDefinitions.Add(new ColumnDefinition { Width = GridLength.Auto });
                this.Content = grid;
                grid.Children.Add(element);
            }
            catch (Exception ex)
            {
                MessageBoxResult result = MessageBox.Show("Error adding child: " + ex.Message);
            }
        }
    }
}
