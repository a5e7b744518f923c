/*
 * Shows a themed modal message dialog as soon as it is constructed, so the constructor does not
 * return until the window closes. The constructor splits the incoming text into a main message and
 * an optional detail part, then styles the header by message type. It records which control to
 * refocus and shows the dialog over the application's main window. Button, Escape and close
 * handlers set CloseFlag and DialogResult. The Closed handler queues the refocus and detaches
 * button handlers.
 */
using System ;
using System.Linq ;
using System.Windows ;
using System.Windows.Controls ;
using System.Windows.Input ;
using System.Windows.Media ;
using System.Windows.Threading ;
using DevExpress.Xpf.Core ;

namespace AppControls
{
	/// <summary>
	/// Interaction logic for MyMessageBox.xaml
	/// </summary>
	public partial class MyMessageBox : Window
	{
        /// <summary>
        /// Control that gets focus back after the dialog closes; the queued refocus reads this
        /// field when it runs, not when it is queued.
        /// </summary>
        private Control _LastFocusElement = null ;

        /// <summary>
        /// 按下OK/Yes後啟動的函數
        /// </summary>
        public Func<bool> WindowCommand ;

        /// <summary>
        /// 紀錄當下視窗是否要關閉的結果
        /// </summary>
        public bool? CloseFlag = false ;

        /// <summary>
        /// 錯誤訊息區塊寬度
        /// </summary>
        public double _DefaultWidth ;

        /// <summary>
        /// 顯示訊息視窗
        /// </summary>
        /// <param name="vErrmsg">顯示的訊息</param>
        /// <param name="vMessageType">顯示的類型</param>
        /// <param name="vDefaultFocusElement">指定預設的Focus元件</param>
        /// <param name="myTitle">訊息視窗標題</param>
        public MyMessageBox(string vErrmsg, LdMessageType vMessageType = LdMessageType.IsInformation, Control vDefaultFocusElement = null,string myTitle = "")
        {
            InitializeComponent() ;

            this.Loaded += MyMessageBox_Loaded ;

            // The background brush is looked up by appending the current theme name to the
            // resource key. A missing key yields null for the brush.
            this.BeginBorder.Background = ( SolidColorBrush) Application.Current.Resources[ "ThemesBackground" + ThemeManager.ApplicationThemeName] ;

            //儲存當下的元件Focus
            SetFocusElement( vDefaultFocusElement) ;

            // A null message throws here. Text containing the separator is split into the main
            // message and the detail shown in the error panel.
            if ( vErrmsg.Contains( MySettings.GetErrorSeperator()))
            {
                string[] vseperate = { MySettings.GetErrorSeperator() } ;
                // Empty pieces are dropped. For example, "Save failed<sep>Timeout" gives message
                // "Save failed" and detail "Timeout". "<sep>Timeout" gives message "Timeout" and
                // no detail. Pieces after the second are ignored.
                string[] vErrmsgArray = vErrmsg.Split( vseperate , StringSplitOptions.RemoveEmptyEntries) ;

                this.txtMessage.Text = ( vErrmsgArray.Length >= 1) ? vErrmsgArray[ 0] : "Runtime error!" ;
                this.txtError.Text = ( vErrmsgArray.Length >= 2) ? vErrmsgArray[ 1] : String.Empty ;

                this.ErrorGroupPanel.Visibility = Visibility.Visible ;
            }
            else
            {
                this.ErrorGroupPanel.Visibility = Visibility.Collapsed ;
                this.txtMessage.Text = vErrmsg ;
            }

            // The title is passed as the header text, but it is used only for message types
            // outside the four named cases.
            DisplayMessageTypeColor( vMessageType , myTitle) ;

            // Runs after the type styling, so an error with no detail text still hides the detail
            // group even though IsError made it visible.
            if ( String.IsNullOrWhiteSpace( this.txtError.Text))
                this.ErrorLayoutGroup.Visibility = Visibility.Collapsed;

            // Detail group starts collapsed and the user must expand it to see the detail.
            this.ErrorLayoutGroup.IsCollapsed = true;

            // Queued rather than called directly so the focus call runs inside the dialog's
            // message loop once the window exists.
            var vWindow = this.Dispatcher.BeginInvoke( new Action( () =>
            {
                this.OKButton.Focus() ;
            }) ) ;

            this.CancelButton.Tag = false ;
            Owner = Application.Current.MainWindow ;
            // Blocks here until the window closes. Everything after this line runs only after the
            // dialog has been dismissed.
            var v1 = ShowDialog() ;

            // Read after the dialog has closed, so it holds the group's final Width.
            this._DefaultWidth = this.ErrorLayoutGroup.Width ;
        }

        private void MyMessageBox_Loaded( object sender , RoutedEventArgs e)
        {
            // The handler only detaches itself and does no loading work.
            this.Loaded -= MyMessageBox_Loaded ;
        }

        private void btnCopyError_Click( object sender , RoutedEventArgs e)
        {
            // Copies only the detail text. BtnCopy_Click copies the main message and the detail
            // together.
            Clipboard.SetText( this.txtError.Text) ;
        }


        //Focus 關閉訊息視窗前的元件
        private void OnCloseSetFocus()
        {
            // Deferred so the focus call runs after the closing window has finished giving up
            // focus.
            this.Dispatcher.BeginInvoke( new Action( () =>
            {
                if ( _LastFocusElement != null)
                    this._LastFocusElement.Focus() ;
            }) ) ;
        }

        /// <summary>
        /// 紀錄上次focused UI元件
        /// </summary>
        private  void SetFocusElement( Control vDefaultFocusElement)
        {
            if ( vDefaultFocusElement == null)
            {
                // Falls back to the currently focused element. This is null when that element is
                // not a Control.
                _LastFocusElement = Keyboard.FocusedElement as Control ;
            }
            else
            {
                _LastFocusElement = vDefaultFocusElement ;
            }
            
        }

        /// <summary>
        /// 設定顯示各類型訊息圖示的顏色
        /// </summary>
        /// <param name="vMessageType"></param>
        /// <param name="vErrMsg"></param>
        private void DisplayMessageTypeColor(LdMessageType vMessageType, string vErrMsg = "")
        {
            switch (vMessageType)
            {
                case LdMessageType.IsAlert:
                    this.StackButton.Visibility = Visibility.Collapsed;
                    this.ErrorLayoutGroup.Visibility = Visibility.Collapsed;
                    // The Alert and Information cases hide the button stack. Confirmation leaves
                    // it as the XAML defines it.
                    this.borderMessage.Fill = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                    this.textMessage.Text = "Alert Messages" ;
                    break;
                case LdMessageType.IsConfirmation:
                    textMessage.Text = "Confirm";
                    this.ErrorLayoutGroup.Visibility = Visibility.Collapsed;
                    this.borderMessage.Fill = new SolidColorBrush(Color.FromArgb(255, 089, 151, 055));
                    break;
                case LdMessageType.IsError:
                    this.StackButton.Visibility = Visibility.Collapsed;
                    this.ErrorLayoutGroup.Visibility = Visibility.Visible;
                    this.textMessage.Text = "Runtime Error";
                    this.borderMessage.Fill = new SolidColorBrush(Color.FromArgb(255, 183, 016, 000));
                    break;
                case LdMessageType.IsInformation:
                    this.StackButton.Visibility = Visibility.Collapsed;
                    this.ErrorLayoutGroup.Visibility = Visibility.Collapsed;
                    this.textMessage.Text = "Information";
                    this.borderMessage.Fill = new SolidColorBrush(Color.FromArgb(255, 027, 161, 226));
                    break;
                default:
                    // Unknown types change the header only when a non-blank title was given;
                    // otherwise the XAML defaults stay.
                    if (!string.IsNullOrWhiteSpace(vErrMsg))
                    {
                        this.StackButton.Visibility = Visibility.Collapsed;
                        this.ErrorLayoutGroup.Visibility = Visibility.Visible;
                        this.textMessage.Text = vErrMsg;
                        this.borderMessage.Fill = new SolidColorBrush(Color.FromArgb(255, 183, 016, 000));
                    }
                    break;
            }
        }

        private void SetFocusPreviousElement()
        {
        }

        /// <summary>
        /// 釋放上次聚焦元件
        /// </summary>
        public void ReleaseFocusElement()
        {
            // Clearing this before the dialog closes means no control is refocused afterwards.
            this._LastFocusElement = null;
        }

        private void OKButton_Click( object sender , RoutedEventArgs e)
        {
            bool vw ;

            if ( WindowCommand != null)
            {
                vw = WindowCommand() ; // 這敘句不必用到變數ㄛ視窗也ㄧ樣ㄉ 我留 是讓別人可以看得出這邊有return變數滴
            }

            this.SetFocusPreviousElement() ;

            // The chained assignment sets both values to true. Setting DialogResult on a modal
            // window also ends ShowDialog.
            this.CloseFlag = this.DialogResult = true ;
            this.Close() ;
        }

        // When the user clicks the cancel button, close this window with DialogResult = false
        private void CancelButton_Click( object sender , RoutedEventArgs e)
        {
            // CloseFlag and DialogResult are set only when DialogResult already holds a value.
            // Otherwise Close alone ends the dialog and CloseFlag keeps its earlier value.
            if ( DialogResult != null)
            {
                this.CloseFlag = DialogResult = false ;
            }
            this.Close() ;
        }

        /// <summary>
        /// // When the user clicks the close button, close this window with DialogResult = false
        /// </summary>
        private void CloseButton_Click( object sender , RoutedEventArgs e)
        {
            // Unlike Cancel, this reports CloseFlag true while the dialog result is false.
            this.CloseFlag = true ;
            this.DialogResult = false ;
            this.Close() ;
        }

        /// <summary>
        /// 按下Esc時以DialogResult = false關閉視窗
        /// </summary>
        private void ChildWindow_KeyDown( object sender , KeyEventArgs e)
        {
            // Setting DialogResult on a modal window closes it. CloseFlag is left unchanged.
            if ( e.Key == Key.Escape)
                this.DialogResult = false ;
        }

        /// <summary>
        /// Window關閉前取消所有element連結事件
        /// </summary>
        private void ChildWindow_Closed( object sender , EventArgs e)
        {
            // Queues the refocus before the unhook step below clears _LastFocusElement.
            this.OnCloseSetFocus() ;  
            ObjectCommonUnHookedBehavior() ;
        }

        /// <summary>
        /// 釋放訊息視窗上面連結的事件
        /// </summary>
        private  void ObjectCommonUnHookedBehavior()
        {
            // Removes the OK and Cancel click and focus handlers. The copy button handlers stay
            // attached.
            this.OKButton.Click -= OKButton_Click ;
            this._LastFocusElement = null ;
            this.OKButton.GotFocus -= OKButton_GotFocus ;
            this.OKButton.LostFocus -= OKButton_LostFocus ;
            this.CancelButton.GotFocus -= CancelButton_GotFocus ;
            this.CancelButton.LostFocus -= CancelButton_LostFocus ;
            this.CancelButton.Click -= CancelButton_Click ;
        }

        /// <summary>
        /// 複製ErrorMessage
        /// </summary>
        private void BtnCopy_Click( object sender , RoutedEventArgs e)
        {
            // For example, message "Save failed" and detail "Timeout" give "Save failed || Error
            // message: Timeout".
            string result = string.Format( "{0} || Error message: {1}" , txtMessage.Text , txtError.Text) ;
            Clipboard.SetText( result) ;
        }


        #region Property OK/Cancel

        private void OKButton_GotFocus( object sender , RoutedEventArgs e)
        {
            // The Tag of each button mirrors whether that button currently has keyboard focus. The
            // constructor starts Cancel at false.
            this.OKButton.Tag = true ;
        }

        private void OKButton_LostFocus( object sender , RoutedEventArgs e)
        {
            this.OKButton.Tag = false ;
        }

        private void CancelButton_GotFocus( object sender , RoutedEventArgs e)
        {
            this.CancelButton.Tag = true ;
        }

        private void CancelButton_LostFocus( object sender , RoutedEventArgs e)
        {
            this.CancelButton.Tag = false ;
        }

        #endregion
    }
}
