/*
 * Shows a message window as soon as it is constructed. The text is split into a headline and an
 * optional detail, and an accent rectangle and panels are coloured and collapsed according to the
 * message type. OK runs the optional WindowCommand callback and then sets DialogResult to true;
 * Cancel and Escape set it to false without running the callback. The default focus element is
 * held until the window closes, then focused once and dropped, and the button handlers are
 * detached. Each button's Tag mirrors whether it currently has keyboard focus.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Xceed.Wpf.Toolkit;

namespace AppControls
{
    using System.Windows.Media;
    using DevExpress.Xpf.LayoutControl;

    /// <summary>
    /// Interaction logic for MyMessageBox1.xaml
    /// </summary>
    public partial class MyMessageBox1
    {
        /// <summary>
        /// Optional action run by the OK button before DialogResult is assigned; its bool return
        /// value is ignored.
        /// </summary>
        public Func<bool> WindowCommand;
        /// <summary>
        /// Holds PnlError's Width as read once, right after Show; nothing here updates it later.
        /// </summary>
        public double _DefaultWidth;
        /// <summary>
        /// Control that gets focus back when the window closes; it is set to null after that or by
        /// ReleaseFocusElement, so focus is restored at most once.
        /// </summary>
        private Control _DefaultFocusElement = null;

        public MyMessageBox1(string vErrmsg, LdMessageType vMessageType = LdMessageType.IsInformation, Control vDefaultFocusElement = null)
        {
            InitializeComponent();
             
            #region FocusElement
            if (vDefaultFocusElement == null)
            {
                // When no element is given, a new detached Control stands in, so the field is
                // non-null until closing.
                _DefaultFocusElement = new Control();
            }
            else
            {
                _DefaultFocusElement = vDefaultFocusElement;
            }
            #endregion

            #region PreBox

            // vErrmsg must not be null. With separator S, "A S B S C" gives message A and detail
            // B, and C is dropped. "S B" gives message B and no detail, because empty pieces are
            // removed.
            if (vErrmsg.Contains(MySettings.GetErrorSeperator()))
            {
                var errarr = vErrmsg.Split(new string[] {MySettings.GetErrorSeperator()},StringSplitOptions.RemoveEmptyEntries);
                
                this.TbErrorMessage.Text = errarr.Length >= 1 ? errarr[0] : "";
                this.TbErrorDetail.Text = errarr.Length >= 2 ? errarr[1] : "";
            }
            else this.TbErrorMessage.Text = vErrmsg;
            #endregion

            #region PreWindowStyle
            // Each type sets its own opaque fill on PnlRectangle. IsConfirmation leaves PnlMsg at
            // its markup visibility, and only IsError shows PnlError.
            switch (vMessageType) 
            {
                case LdMessageType.IsAlert:
                    this.PnlMsg.Visibility = Visibility.Collapsed;
                    this.PnlError.Visibility = Visibility.Collapsed;
                    this.PnlRectangle.Fill = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                    break;
                case LdMessageType.IsConfirmation:
                    this.PnlError.Visibility = Visibility.Collapsed;
                    this.PnlRectangle.Fill = new SolidColorBrush(Color.FromArgb(255, 89, 151, 55));
                    break;
                case LdMessageType.IsError:
                    this.PnlMsg.Visibility = Visibility.Collapsed;
                    this.PnlError.Visibility = Visibility.Visible;                   
                    this.PnlRectangle.Fill = new SolidColorBrush(Color.FromArgb(255, 183, 16, 0));
                    break;
                case LdMessageType.IsInformation:
                    this.PnlMsg.Visibility = Visibility.Collapsed;
                    this.PnlError.Visibility = Visibility.Collapsed;
                    this.PnlRectangle.Fill = new SolidColorBrush(Color.FromArgb(255, 27, 161, 226));
                    break;
            }
            #endregion

            #region Last
            // This runs after the type switch, so even an IsError box hides the detail panel when
            // no detail text was split out.
            if (String.IsNullOrWhiteSpace(this.TbErrorDetail.Text)) this.PnlError.Visibility = Visibility.Collapsed;
            this.PnlError.IsCollapsed = true;
            var focus = this.OKButton.Focus();
            this.CancelButton.Tag = false;
            // Show is called from the constructor, so creating the object displays it; the width
            // is read only after that.
            this.Show();
            this._DefaultWidth = PnlError.Width;
            #endregion
        }

        private void FocusDefaultFocusElement()
        {
            if (this._DefaultFocusElement != null)
            {
                var b = this._DefaultFocusElement.Focus();
                _DefaultFocusElement = null;
            }
        }

        private void SetFocusElement(Control vElement)
        {
            if (vElement == null)
            {
                _DefaultFocusElement = new Control();
            }
            else
            {
                _DefaultFocusElement = vElement;
            }
        }

        public void ReleaseFocusElement()
        {
            this._DefaultFocusElement = null;
        }

        private void OKButton_Click(object sender, RoutedEventArgs e)
        {
            if (WindowCommand != null)
            {
                WindowCommand();
            }

            // WindowCommand has already run by this point, so the callback executes before the
            // dialog result is set.
            DialogResult = true;

        }

        private void CancelButton_Click(object sender, RoutedEventArgs e)
        {
            DialogResult = false;
        }


        private void ChildWindow_KeyDown(object sender, KeyEventArgs e)
        {
            // Escape is handled like Cancel, so WindowCommand is not run.
            if (e.Key == Key.Escape)
                DialogResult = false;
        }

        private void ChildWindow_Closed(object sender, EventArgs e)
        {
            // Focus is restored before the handlers are removed; because FocusDefaultFocusElement
            // clears the field, a later call does nothing.
            FocusDefaultFocusElement();
            RemoveHandlers();
        }
        private void RemoveHandlers()
        {
            this.OKButton.Click -= OKButton_Click;
            this.OKButton.GotFocus -= OKButton_GotFocus;
            this.OKButton.LostFocus -= OKButton_LostFocus;
            this.CancelButton.GotFocus -= CancelButton_GotFocus;
            this.CancelButton.LostFocus -= CancelButton_LostFocus;
            this.CancelButton.Click -= CancelButton_Click;
        }
        private void BtnCopy_Click(object sender, RoutedEventArgs e)
        {
            //For Dialog Message Copy Function
            string ss = string.Format("{0}\r\n{1}", this.TbErrorMessage.Text, this.TbErrorDetail.Text);
            // The detail follows the message on a new line; when the detail is empty, the copied
            // text ends with a line break.
            Clipboard.SetText(ss);

        }

        #region UIvisibility

        /// <summary>
        /// Tag is true only between this button's GotFocus and LostFocus.
        /// </summary>
        private void OKButton_GotFocus(object sender, RoutedEventArgs e)
        {
            this.OKButton.Tag = true;
        }

        private void OKButton_LostFocus(object sender, RoutedEventArgs e)
        {
            this.OKButton.Tag = false;
        }

        private void CancelButton_GotFocus(object sender, RoutedEventArgs e)
        {
            this.CancelButton.Tag = true;
        }

        private void CancelButton_LostFocus(object sender, RoutedEventArgs e)
        {
            this.CancelButton.Tag = false;
        }

        #endregion


    }

}
