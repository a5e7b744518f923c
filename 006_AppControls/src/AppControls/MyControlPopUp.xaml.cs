/*
 * A collapsible panel that switches between an open state and a closed state, driven by the IsOpen
 * property. Both buttons set IsOpen, which calls Open or Close only when the value actually
 * changes. Open starts the MaximizeStory resource and raises ControlPopupOpened at once. Close
 * hides the detail dock, starts MinimizeStory and raises ControlPopupClosed only after that
 * storyboard completes. SetPopUpText makes the detail dock visible again with new text.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for MyControlPopUp.xaml
    /// </summary>
    public partial class MyControlPopUp : UserControl
    {
        public event EventHandler ControlPopupClosed;

        public event EventHandler ControlPopupOpened;

        /// <summary>
        /// Backing state for IsOpen. Calling Open or Close directly does not change it.
        /// </summary>
        private bool _isopen;

        public MyControlPopUp()
        {
            InitializeComponent();
            imgImagePopUp.Source = MySettings.GetImageSource(MySettings.icons + "421.png");
        }

        public bool IsOpen
        {
            get
            {
                return _isopen;
            }
            set
            {
                // Setting the current value again does nothing, so the animations and events do
                // not repeat.
                if (_isopen == value)
                    return;

                _isopen = value;

                if (_isopen)
                    Open();
                else
                    Close();
            }
        }

        public void Dispose()
        {
            // Removing a new delegate instance still detaches the handler, because delegates for
            // the same method and target compare equal.
            btnResizeMax.Click -= new RoutedEventHandler(OpenButton_Click);
            btnResizeMin.Click -= new RoutedEventHandler(CloseButton_Click);
        }

        public void SetPopUpText(string message)
        {
            stkTextDetail.Text = message.Trim();
            dockExaminationRate.Visibility = Visibility.Visible;
        }

        /// <summary>
        /// Close the control and change the state to minimize
        /// </summary>
        public void Close()
        {
            // hide the 'close' button.
            btnResizeMin.Visibility = Visibility.Hidden;

            // show the 'open' button.
            btnResizeMax.Visibility = Visibility.Visible;

            dockExaminationRate.Visibility = Visibility.Hidden;

            Storyboard story = this.Resources["MinimizeStory"] as Storyboard;
            if (story != null) story.Begin();

            // The handler removes itself in storyboard_Completed, so each completed minimize
            // raises ControlPopupClosed once.
            story.Completed += new EventHandler(storyboard_Completed);

        }

        void storyboard_Completed(object sender, EventArgs e)
        {
            Storyboard story = this.Resources["MinimizeStory"] as Storyboard;
            story.Completed -= new EventHandler(storyboard_Completed);

            // raise the 'control popup closed' event.
            if (ControlPopupClosed != null)
                ControlPopupClosed(this, new EventArgs());

        }

        /// <summary>
        /// Open the control and change the state to maximize
        /// </summary>
        public void Open()
        {
            // show the 'close' button.
            btnResizeMin.Visibility = Visibility.Visible;

            // hide the 'open' button.
            btnResizeMax.Visibility = Visibility.Hidden;

            Storyboard story = this.Resources["MaximizeStory"] as Storyboard;
            if (story != null) story.Begin();

            // The opened event fires right away rather than waiting for MaximizeStory to finish.
            if (ControlPopupOpened != null)
                ControlPopupOpened(this, new EventArgs());
        }

        /// <summary>
        /// The handler detaches on first load, so the icon is assigned only once.
        /// </summary>
        private void CloseImg_Loaded(object sender, RoutedEventArgs e)
        {
            ((Image)sender).Loaded -= new RoutedEventHandler(CloseImg_Loaded);
            ((Image)sender).Source = MySettings.GetImageSource(MySettings.icons + "minus.png");
        }

        private void OpenImg_Loaded(object sender, RoutedEventArgs e)
        {
            ((Image)sender).Loaded -= new RoutedEventHandler(OpenImg_Loaded);
            ((Image)sender).Source = MySettings.GetImageSource(MySettings.icons + "plus.png");
        }

        /// <summary>
        /// Going through IsOpen keeps the stored state in step with the buttons.
        /// </summary>
        private void CloseButton_Click(object sender, RoutedEventArgs e)
        {
            IsOpen = false;
        }

        private void OpenButton_Click(object sender, RoutedEventArgs e)
        {
            IsOpen = true;
        }

    }
}
