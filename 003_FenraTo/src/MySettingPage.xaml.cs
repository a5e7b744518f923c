/*
 * Builds a user control where a list of menu entries is shown as tiles, their colors are edited
 * and a background image is picked from disk. Focus binds _MenuList to the tile layout through
 * SetMenu. The two color pickers write their colors into every entry, and clicking the image
 * control loads a file into _BackgroundImage1 and both image controls. Buttons dispatch on their
 * Tag through CommandExecuter, which confirms "Apply" before raising ApplySetting_Click and raises
 * CancelSetting_Click for anything else. Dispose detaches handlers and nulls the named elements.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Model;
using System.CodeDom.Compiler;
using System.Windows;
using System.IO;
using Microsoft.Win32;
using AppControls;
using System.Windows.Media.Imaging;
using System.Windows.Media;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;

namespace FenraTo
{
    public partial class MySettingPage : System.Windows.Controls.UserControl, IDisposable
    {

        #region "Dispose"

        /// <summary>
        /// Once this runs, imgBackground, btnApply, the color pickers and the grids are null, so
        /// SetMenu, GetImage and the handlers must not be called on this instance again.
        /// </summary>
        public void Dispose()
        {
            this.GotFocus -= new RoutedEventHandler(this.MySettingPage_GotFocus);
            this.imgBackground.EditValueChanged -= new EditValueChangedEventHandler(this.imgBackground_EditValueChanged);
            this.imgBackground.MouseLeftButtonDown -= new System.Windows.Input.MouseButtonEventHandler(this.imgBackground_MouseLeftButtonDown);
            this.clrTiles.ColorChanged -= new RoutedEventHandler(this.clrTiles_ColorChanged);
            // Both pickers share one handler, so changing either color rewrites both the
            // background and foreground of every entry.
            this.clrForeground.ColorChanged -= new RoutedEventHandler(this.clrTiles_ColorChanged);
            this.btnApply.Click -= new RoutedEventHandler(this.btnCancel_Click);
            this.btnCancel.Click -= new RoutedEventHandler(this.btnCancel_Click);

            CRUDMessage = null;
            _BackgroundImage = null;
            _BackgroundImage1 = null;
            imgSettingBackground.Source = null;
            TileLytControl.ItemsSource = null;
            clrTiles = null;
            clrForeground = null;
            imgBackground.Source = null;
            imgBackground = null;
            btnApply.Style = null;
            btnApply.Content = null;
            btnApply = null;
            btnCancel.Style = null;
            btnCancel.Content = null;
            btnCancel = null;
            this.Resources["HexaCodeToSolidColor"] = null;
            this.Resources["ByteToImageConverter"] = null;
            this.Resources["TileSizeConverter"] = null;
            this.Resources["Path_Button"] = null;
            this.Resources["TileStyle_Small"] = null;
            TileLytControl.ItemTemplate = null;
            TileLytControl.RenderTransform = null;
            grdControls.Children.Clear();
            grdControls = null;
            grdContainer.Children.Clear();
            grdContainer = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }
        #endregion
        private AppControls.MyMessageBox CRUDMessage = null;

        /// <summary>
        /// Entries shown as tiles and changed in place by the color handler; when null or empty,
        /// SetMenu disables Apply instead of binding.
        /// </summary>
        public List<MenuTreeSC> _MenuList
        {
            get;
            set;
        }

        /// <summary>
        /// Set only from imgBackground.Source in imgBackground_EditValueChanged, not by GetImage.
        /// </summary>
        public System.Windows.Media.ImageSource _BackgroundImage
        {
            get;
            set;
        }

        public MySettingPage()
        {
            this.InitializeComponent();
            // GotFocus is a bubbling routed event, so SetMenu runs again whenever this control or
            // any child takes focus.
            this.GotFocus += new RoutedEventHandler(this.MySettingPage_GotFocus);
        }

        private void MySettingPage_GotFocus(object sender, RoutedEventArgs e)
        {
            SetMenu();
        }

        private void clrTiles_ColorChanged(object sender, RoutedEventArgs e)
        {
            if(_MenuList!=null)
            {
                // Every entry gets the same two color strings, replacing any colors it had before.
                foreach (var MenuSC in _MenuList)
                {
                    MenuSC.CBACKGROUND = clrTiles.Color.ToString();
                    MenuSC.CFOREGROUND = clrForeground.Color.ToString();
                }
            }
        }
        
        private void imgBackground_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // A null Source is skipped, so clearing the editor keeps the previous
            // _BackgroundImage.
            if(imgBackground.Source != null)
            {
                _BackgroundImage = imgSettingBackground.Source = imgBackground.Source;
            }
            
        }
        
        private void btnCancel_Click(object sender, RoutedEventArgs e)
        {
            // Convert.ToString turns a null Tag into an empty string, which CommandExecuter treats
            // as cancel.
            CommandExecuter(Convert.ToString((sender as Button).Tag));
        }

        /// <summary>
        /// Returns false only when the user answers No to the save prompt; cancel and confirmed
        /// apply both return true.
        /// </summary>
        private bool CommandExecuter(string vAction)
        {

            if (!string.IsNullOrWhiteSpace(vAction) && vAction == "Apply")
            {
                var rslt = MessageHelper.Show("Do you want to SAVE?", "Save", AppControls.MsgBoxBtnType.YesNo);
                if (rslt == AppControls.ErrorWindow.Result.Yes)
                {
                    RaiseApplySetting_Click(vAction);
                    CRUDMessage = null;
                }
                else
                {
                    CRUDMessage = null;
                    return false;
                }
            }
            else
                RaiseApplySetting_Click(vAction);

            return true;
        }
        #region "Apply Setting Click Handler"
        public delegate void ApplyButtonHandler(object sender, ApplyButtonArgs e);
        public event ApplyButtonHandler ApplySetting_Click;
        /// <summary>
        /// Only the exact string "Apply" raises ApplySetting_Click; any other value, including
        /// empty, raises CancelSetting_Click. Each event's sender is the matching button and its
        /// args carry LayoutRoot.
        /// </summary>
        public void RaiseApplySetting_Click(string vAction)
        {
            if (vAction == "Apply")
            {
                if (ApplySetting_Click != null)
                    ApplySetting_Click(btnApply, new ApplyButtonArgs(this.LayoutRoot));
            }
            else
            {
                if (CancelSetting_Click != null)
                    CancelSetting_Click(btnCancel, new CancelButtonArgs(this.LayoutRoot));
            }
        }
        /// <summary>
        /// Despite its name, ApplyButton holds the Grid passed in, which RaiseApplySetting_Click
        /// sets to LayoutRoot.
        /// </summary>
        public class ApplyButtonArgs : System.EventArgs
        {
            public ApplyButtonArgs(Grid vButton)
            {
                ApplyButton = vButton;
            }
            
            public Grid ApplyButton
            {
                get;
                set;
            }
        }
        #endregion
        
        /// <summary>
        /// Raw bytes of the last image file picked in GetImage, also the data both image controls
        /// are decoded from.
        /// </summary>
        public byte[] _BackgroundImage1
        {
            get;
            set;
        }
        #region "Cancel Setting Click Handler"
        public delegate void CancelButtonHandler(object sender, CancelButtonArgs e);
        public event CancelButtonHandler CancelSetting_Click;
        public class CancelButtonArgs : System.EventArgs
        {
            public CancelButtonArgs(Grid vButton)
            {
                CancelButton = vButton;
            }
            public Grid CancelButton
            {
                get;
                set;
            }
        }
        #endregion
        private void imgBackground_MouseLeftButtonDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            GetImage();
        }
        public void SetMenu()
        {
            // ItemsSource takes the list itself, so later color changes act on the same entry
            // objects the tiles display.
            if (_MenuList != null && _MenuList.Count > 0)
                TileLytControl.ItemsSource = _MenuList;
            else
                btnApply.IsEnabled = false;
        }

        private void GetImage()
        {

            // Only one file, limited to .png or .jpg, can be chosen.
            Microsoft.Win32.OpenFileDialog dlg = new Microsoft.Win32.OpenFileDialog()
            {
                Multiselect = false,
                Filter = "(*.png, *.jpg)|*.png;*.jpg"
            };
          
            if (dlg.ShowDialog() == true)

            {
                dlg.OpenFile();

                System.IO.FileStream fStream = new System.IO.FileStream(dlg.FileName,
                                    System.IO.FileMode.Open,
                                    System.IO.FileAccess.Read);

                // The file is encoded to Base64 and decoded straight back, so this holds the
                // file's original bytes; e.g. 3 bytes become 4 characters and then the same 3
                // bytes. Line breaks inserted by InsertLineBreaks are whitespace, which
                // FromBase64String ignores.
                _BackgroundImage1 = System.Convert.FromBase64String(ImageToByte(fStream));
              
                BitmapImage source = new System.Windows.Media.Imaging.BitmapImage(new Uri(dlg.FileName));
                

                // Both image controls get the image decoded from the in-memory bytes rather than
                // from the file path.
                imgSettingBackground.Source = imgBackground.Source = ByteToImage(_BackgroundImage1);
                    
                fStream.Close();

            }

        }


        /// <summary>
        /// Encodes the image as one JPEG frame and returns the encoded bytes, whatever format it
        /// was loaded from.
        /// </summary>
        public static byte[] ImageToByteArray(BitmapImage imageC)
        {
            using (MemoryStream ms = new MemoryStream())
            {
                JpegBitmapEncoder encoder = new JpegBitmapEncoder();
                encoder.Frames.Add(BitmapFrame.Create(imageC));
                encoder.Save(ms);
                return ms.ToArray();
            }
        }

        public static String ImageToByte(System.IO.FileStream fs)
        {
            // The buffer is sized to the whole file and filled in one Read; Convert.ToInt32 throws
            // OverflowException for a length above int.MaxValue.
            byte[] bytes = new byte[fs.Length];
            fs.Read(bytes, 0, Convert.ToInt32(fs.Length));
            string strRawData = System.Convert.ToBase64String(bytes, System.Base64FormattingOptions.InsertLineBreaks);

            return strRawData;
        }


        public static ImageSource ByteToImage(byte[] imageData)
        {
            BitmapImage biImg = new BitmapImage();
            // The MemoryStream is kept as StreamSource, so the returned image reads its data from
            // these bytes.
            MemoryStream ms = new MemoryStream(imageData);
            biImg.BeginInit();
            biImg.StreamSource = ms;
            biImg.EndInit();

            ImageSource imgSrc = biImg as ImageSource;

            return imgSrc;
        }
    }
}
