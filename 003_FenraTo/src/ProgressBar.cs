/*
 * Wraps a LayoutControl in a Grid that can dim it and show a loading panel above it. Assigning
 * UserContent passes the content to OnContentLoaded, which stacks an overlay grid at z-index 1,
 * the content itself and a MyLoadingPanel at z-index 2 as children of this grid. From then on
 * ShowProgress opens or closes the panel and shows or hides the overlay together. A LoadingText
 * set before the content arrives is kept in its field and copied into the new panel, while
 * OnContentLoaded always resets ShowProgress to false.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media.Animation;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.LayoutControl;

namespace FenraTo
{
    /// <summary>
    /// Child content written inside this element in XAML is assigned to UserContent, and that
    /// assignment is what builds the layout.
    /// </summary>
    [ContentProperty("UserContent")]
    public class ProgressBar : Grid
    {
        private Grid Overlay = null;
        ContentPresenter _ContentPresenter = null;
        MyLoadingPanel mLoading = null;
        bool _ShowProgress = false;
        public bool ShowProgress
        {
            get
            {
                return _ShowProgress;
            }
            set
            {
                _ShowProgress = value;
                // Before content is loaded there is no panel or overlay yet, so only the field is
                // stored.
                if (mLoading == null)
                    return;
                mLoading.IsOpen = value;
                ShowOverlay(value);
            }
        }

        private void ShowOverlay(bool value)
        {
            if (value)
            {
                // The overlay brush is looked up under the key ThemeColor_ followed by the current
                // DevExpress theme name; a missing key or a resource that is not a SolidColorBrush
                // gives a null background.
                Overlay.Background = Application.Current.Resources["ThemeColor_" + ThemeManager.ApplicationThemeName] as SolidColorBrush;
                Overlay.Visibility = Visibility.Visible;
                ((UIElement)UserContent).Opacity = 0.7;
            }
            else
            {
                Overlay.Visibility = Visibility.Collapsed;
                ((UIElement)UserContent).Opacity = 1;
            }
        }
        internal LayoutControl CurrLayoutControl = null;
        string _LoadingText = "Loading.. Please wait";
        public string LoadingText
        {
            get
            {
                return _LoadingText;
            }
            set
            {
                _LoadingText = value;
                if (mLoading != null)
                    mLoading.LoadingText = value;
            }
        }
        public ProgressBar()
        {
            _ContentPresenter = new ContentPresenter();
        }
        public object UserContent
        {
            get
            {
                return _ContentPresenter.Content;
            }
            set
            {
                _ContentPresenter.Content = value;

                if (_ContentPresenter != null)
                {
                    // Only a LayoutControl is accepted; any other content shows a message and is
                    // never added to the grid.
                    CurrLayoutControl = _ContentPresenter.Content as LayoutControl;
                    if (CurrLayoutControl == null)
                    {
                        MessageBox.Show("Please Use Layout Control in your Main Content.");
                        return;
                    }
                    OnContentLoaded(CurrLayoutControl);
                }
            }
        }
        private void OnContentLoaded(UIElement vContentElement)
        {
            try
            {
                // None of the children sets a column, so the overlay, content and panel all sit in
                // the first, star-sized column.
                ColumnDefinitions.Add(new ColumnDefinition { Width = new GridLength(1, GridUnitType.Star) });
                ColumnDefinitions.Add(new ColumnDefinition { Width = GridLength.Auto });
                Overlay = new Grid();
                Overlay.HorizontalAlignment = HorizontalAlignment.Stretch;
                Overlay.VerticalAlignment = VerticalAlignment.Stretch;
                Overlay.Visibility = System.Windows.Visibility.Visible;
                // The low opacity lets the theme brush only tint the content beneath it instead of
                // hiding it.
                Overlay.Opacity = 0.1;
                SetZIndex(Overlay, 1);

                this.Children.Add(Overlay);

                this.Children.Add(vContentElement);

                mLoading = ConfigureProgressBar();
                SetZIndex(mLoading, 2);
                this.Children.Add(mLoading);
                // Going through the property closes the new panel and collapses the overlay that
                // was just made visible, so content starts unobstructed.
                ShowProgress = false;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.ToString());

            }
        }
        private MyLoadingPanel ConfigureProgressBar()
        {
            return new MyLoadingPanel
            {
                IsOpen = false,
                LoadingText = _LoadingText,
                VerticalAlignment = System.Windows.VerticalAlignment.Center,
                HorizontalAlignment = System.Windows.HorizontalAlignment.Center,
            };
        }
        /// <summary>
        /// Goes through LoadingText so that a panel which already exists shows the empty text at
        /// once.
        /// </summary>
        public void ResetLoadingText()
        {
            LoadingText = string.Empty;
        }
    }
}
