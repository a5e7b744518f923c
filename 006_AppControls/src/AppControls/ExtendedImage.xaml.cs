/*
 * Displays a picture inside a grey padded frame and adds mouse-driven tools around it. The
 * ImageSource dependency property feeds the inner Image and a second Image used in an optional
 * hover popup, and a centered text appears whenever no source is shown. Entering the control
 * rebuilds a toolbar grid and slides it up from the bottom edge; leaving slides it back and
 * removes it. The toolbar offers a file picker that loads a chosen file straight into the inner
 * Image, a modal zoom window, and a save dialog. A hidden TextEdit takes focus on click so the
 * frame can change color and F2 can open the zoom window.
 */
using DevExpress.Xpf.Core;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;

namespace AppControls
{
    public class MyExtendedImage : UserControl, IDisposable
    {
        #region Delegates
        /// <summary>
        /// Signature of ExtendedImageChanged; LoadImageFromFile passes null as the EventArgs, so
        /// handlers must not rely on e.
        /// </summary>
        public delegate void ImageChangedHandler(object sender, EventArgs e);
        #endregion


        #region Local Variables
        /// <summary>
        /// Outer grey frame whose background also signals focus: the hidden editor's focus handlers
        /// swap it between a theme brush and the original grey.
        /// </summary>
        private Border mBorderImageContainer;
        /// <summary>
        /// White inner border that directly holds image; built by CreateBorders.
        /// </summary>
        private Border mBorderCopyContainer;


        /// <summary>
        /// Picture shown in the frame. ImageSourceChanged and the file picker both write its
        /// Source, and ImageIsNull tests it.
        /// </summary>
        public Image image;
        /// <summary>
        /// Second Image given the same source and hosted in the hover popup, since one element
        /// cannot sit in two parents.
        /// </summary>
        public Image imageCopy;
        /// <summary>
        /// Created only when ShowImagePopUp turns true; the mouse handlers reach it only while
        /// ShowImagePopUp is true.
        /// </summary>
        public PopupBase mPopBase;
        Point mPos;
        public MyZoom ImgView;
        /// <summary>
        /// Cached bitmap of the current picture; null when the source is not a BitmapSource. Its
        /// pixel size decides whether the zoom and download icons exist, and download encodes it
        /// when no file bytes are held.
        /// </summary>
        BitmapSource mBitmapSource;
        /// <summary>
        /// Zoom window last opened by ShowZOOM; each call replaces it, and Dispose disposes the one
        /// still held.
        /// </summary>
        MyZoom mImageZoom;
        /// <summary>
        /// Root grid set as Content; it stacks the hidden editor, the frame, the no-image text and,
        /// while hovered, the toolbar in one cell.
        /// </summary>
        System.Windows.Controls.Grid toolbar;
        /// <summary>
        /// Hover bar rebuilt by CreateToolBar on every mouse enter and removed from toolbar when
        /// the slide-out ends.
        /// </summary>
        Grid toolbarGrid;
        System.Windows.Controls.TextBlock errortext;
        /// <summary>
        /// Focus target for clicks and keys; added to toolbar before the frame, so the later
        /// children draw over it.
        /// </summary>
        DevExpress.Xpf.Editors.TextEdit invisibleControl;
        /// <summary>
        /// Raised by LoadImageFromFile after its file dialog closes.
        /// </summary>
        public event ImageChangedHandler ExtendedImageChanged;
        private byte[] mImageByte;
        string mImageName;
        #endregion


        #region Properties

        /// <summary>
        /// Raw bytes of the last file loaded from disk. Download writes these bytes when present;
        /// an image set only through ImageSource has nothing here and is saved from the shown bitmap.
        /// </summary>
        public byte[] ImageByte
        {
            get
            {
                return mImageByte;
            }
            set
            {
                mImageByte = value;
            }
        }

        /// <summary>
        /// Full path of the file chosen in LoadImageFromFile; download offers it as the default
        /// save file name.
        /// </summary>
        public string ImageName
        {
            get {return mImageName;}
            set
            {
                mImageName = value;
            }

        }

        /// <summary>
        /// Defaults to true; gates both the toolbar zoom click and the F2 key, which both end in
        /// ShowZOOM.
        /// </summary>
        public static readonly DependencyProperty AllowZoomProperty = DependencyProperty.Register("AllowZoom", typeof(bool), typeof(MyExtendedImage), new PropertyMetadata(true));

        public bool AllowZoom
        {
            get
            {
                return ((bool)GetValue(AllowZoomProperty));
            }
            set
            {
                SetValue(AllowZoomProperty, value);
            }
        }

        /// <summary>
        /// Defaults to false; only a change to true runs the popup build in ShowImagePopUpChanged.
        /// </summary>
        public static readonly DependencyProperty ShowImagePopUpProperty = DependencyProperty.Register("ShowImagePopUp", typeof(bool), typeof(MyExtendedImage), new PropertyMetadata(false, ShowImagePopUpChanged));
       
        /// <summary>
        /// Defaults to false; read when the toolbar is built, so a change shows on the next mouse
        /// enter. It is also bound to the hidden editor's IsTabStop.
        /// </summary>
        public static readonly DependencyProperty AllowImageAddingProperty = DependencyProperty.Register("AllowImageAdding", typeof(bool), typeof(MyExtendedImage), new PropertyMetadata(false));

        /// <summary>
        /// Is this extendedImage Editable
        /// </summary>
        public bool AllowImageAdding
        {
            get { return ((bool)GetValue(AllowImageAddingProperty)); }
            set { SetValue(AllowImageAddingProperty, value); }
        }

        /// <summary>
        /// Setting this runs ImageSourceChanged, which mirrors the value into image, imageCopy and
        /// mBitmapSource.
        /// </summary>
        public static readonly DependencyProperty ImageSourceProperty = DependencyProperty.Register("ImageSource", typeof(ImageSource), typeof(MyExtendedImage), new PropertyMetadata(null, ImageSourceChanged));

        public ImageSource ImageSource
        {
            get { return ((ImageSource)GetValue(ImageSourceProperty)); }
            set { SetValue(ImageSourceProperty, value); }
        }

        public bool ShowImagePopUp
        {
            get
            {
                return ((bool)GetValue(ShowImagePopUpProperty));
            }
            set
            {
                SetValue(ShowImagePopUpProperty, value);
            }
        }

        

        
        #endregion


        #region Contructors
        /// <summary>
        /// Builds the element tree in code: grey frame around a white border around image, the
        /// no-image text over it, and the hidden editor beneath.
        /// </summary>
        public MyExtendedImage()
        {

            mBorderImageContainer = null;
            mBorderCopyContainer = null;
            image = null;
            imageCopy = null;
            mPopBase = null;
            ImgView = null;
            mBitmapSource = null;
            mImageZoom = null;
            toolbarGrid = null;
            toolbar = null;
            errortext = null;
            invisibleControl = null;
            // toolbar must exist before CreateInvisibleControl runs, because that method adds the
            // editor to it.
            toolbar = new System.Windows.Controls.Grid();
            // Visible from the start because image has no source yet; ImageSourceChanged hides it
            // once a source arrives.
            errortext = new System.Windows.Controls.TextBlock
            {
                Text = string.Concat("No image to be \nshown", Environment.NewLine),
                Foreground = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black),
                VerticalAlignment = System.Windows.VerticalAlignment.Center,
                HorizontalAlignment = System.Windows.HorizontalAlignment.Center
            };

            image = new Image()
            {
                Source = null
            };
            imageCopy = new Image();
            CreateBorders();
            CreateInvisibleControl();
            toolbar.Children.Add(mBorderImageContainer);
            toolbar.Children.Add(errortext);
            Content = toolbar;
            base.Cursor = Cursors.Hand;
            // Re-applies ImageSource with Stretch.Fill once the control is loaded, so both images
            // fill their borders whatever size the control gets.
            this.Loaded += (object sender, RoutedEventArgs e) =>
            {

                image.BeginInit();
                image.Stretch = System.Windows.Media.Stretch.Fill;
                imageCopy.Stretch = System.Windows.Media.Stretch.Fill;
                image.Source = ImageSource;
                imageCopy.Source = ImageSource;
                image.EndInit();
            };

            MouseLeave += (new MouseEventHandler(ExtendedImage_MouseLeave));
            MouseEnter += (new MouseEventHandler(ExtendedImage_MouseEnter));
            MouseMove += (new MouseEventHandler(ExtendedImage_MouseMove));
            // A left click anywhere in the control focuses the hidden editor, which recolors the
            // frame and lets the control receive keys such as F2.
            MouseLeftButtonUp += ((object src, MouseButtonEventArgs res) =>
            {
                bool res2 = this.invisibleControl.Focus();
            });

        }
        #endregion



        /// <summary>
        /// Builds the popup only on a change to true; a change back to false leaves mPopBase in
        /// place, and the mouse handlers stop using it.
        /// </summary>
        protected static void ShowImagePopUpChanged(object o,
                  DependencyPropertyChangedEventArgs e)
        {
            if (((bool)e.NewValue))
            {
                MyExtendedImage ctrl = (MyExtendedImage)o;
                ctrl.PopulatePopUp();
            }
        }


        /// <summary>
        /// For a non-null value, copies it to both images, caches it as a BitmapSource (null for
        /// other source types) and hides the text. For null, clears all three. The final check then
        /// sets the text's visibility from image.Source.
        /// </summary>
        protected static void ImageSourceChanged(object o,
                DependencyPropertyChangedEventArgs e)
        {
            MyExtendedImage ctrl = o as MyExtendedImage;
            if (ctrl != null && ctrl.image != null)
            {
                if (ctrl.ImageSource != null)
                {
                    if (e.NewValue != null)
                    {
                        ctrl.image.BeginInit();
                        ctrl.errortext.Visibility = Visibility.Hidden;
                        ctrl.image.Source = e.NewValue as ImageSource;
                        ctrl.mBitmapSource = ctrl.image.Source as BitmapSource;
                        ctrl.imageCopy.Source = e.NewValue as ImageSource;
                        ctrl.image.EndInit();
                    }
                }
                else
                {
                    ctrl.image.BeginInit();
                    ctrl.image.Source = null;
                    ctrl.imageCopy.Source = null;
                    ctrl.mBitmapSource = null;
                    ctrl.image.EndInit();
                }

                if (ctrl.ImageIsNull())
                    ctrl.errortext.Visibility = Visibility.Visible;
                else
                    ctrl.errortext.Visibility = Visibility.Hidden;
            }
        }




        /// <summary>
        /// Re-reads mBitmapSource from image.Source because the file picker sets image.Source
        /// directly without going through ImageSource; the toolbar built next depends on this
        /// value.
        /// </summary>
        private void ExtendedImage_MouseEnter(object sender, MouseEventArgs e)
        {
            if (image != null)
            {

                mBitmapSource = image.Source as BitmapSource;
                if (!ImageIsNull())
                {
                    imageCopy.BeginInit();
                    imageCopy.Source = image.Source;
                    // Opens at 200 by 200 at the mouse position, since Placement is Mouse.
                    if (ShowImagePopUp)
                    {
                        mPopBase.Height = 200;
                        mPopBase.Width = 200;
                        mPopBase.IsOpen = true;
                    }
                    imageCopy.EndInit();
                }

                // The toolbar is rebuilt on every enter, even with no picture; then only the add
                // icon can appear.
                CreateToolBar();
                toolbar.Children.Add(toolbarGrid);
                MoveToolBarIn();
            }
        }

        private void ExtendedImage_MouseMove(object sender, MouseEventArgs e)
        {
            if (ShowImagePopUp && ImageIsNull())
            {
                Point pos = e.GetPosition(image);
            }



        }

        /// <summary>
        /// Closes the popup and starts the slide-out, whose Completed handler removes the toolbar
        /// grid.
        /// </summary>
        private void ExtendedImage_MouseLeave(object sender, MouseEventArgs e)
        {
            if (ShowImagePopUp)
                mPopBase.IsOpen = false;

            MoveToolBarOut();
        }

        private void mImageZoom_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            ShowZOOM();
        }

        /// <summary>
        /// IsTabStop follows AllowImageAdding through a TwoWay binding, and focus changes recolor
        /// the frame. KeyDown bubbles, so an F2 pressed while the editor has focus reaches the
        /// handler on the control.
        /// </summary>
        private void CreateInvisibleControl()
        {
            this.invisibleControl = new DevExpress.Xpf.Editors.TextEdit();
            var r = invisibleControl.SetBinding(Control.IsTabStopProperty, new Binding("AllowImageAdding") { Mode = BindingMode.TwoWay, Source = this });
            this.invisibleControl.GotFocus += (new RoutedEventHandler(invisibleControlFocus));
            this.invisibleControl.LostFocus += ((object param0, RoutedEventArgs param1) =>
            {
                if (this.mBorderImageContainer != null)
                {
                    // Same grey as BorderPopUpContainer, restoring the frame's unfocused look.
                    this.mBorderImageContainer.Background = new SolidColorBrush(Color.FromArgb(255, 110, 110, 110));
                }
            });
            this.KeyDown += ((object src, KeyEventArgs e) =>
            {
                if (e.Key == System.Windows.Input.Key.F2)
                {
                    this.ShowZOOM();
                    // Marked handled so ancestors further up the bubbling route see the key as
                    // consumed.
                    e.Handled = true;
                }
            });

            this.toolbar.Children.Add(this.invisibleControl);

        }

        /// <summary>
        /// Lets the user pick a file, reads it whole into ImageByte, decodes it and shows it in
        /// image. ImageSource is not changed, so the property and the shown picture can differ; the
        /// next MouseEnter copies the new bitmap into mBitmapSource and imageCopy.
        /// </summary>
        private void LoadImageFromFile()
        {
            OpenFileDialog fileDlg = new OpenFileDialog();
            fileDlg.Multiselect = false;
            fileDlg.InitialDirectory = "";
            fileDlg.Filter = "Image Files|*.jpg;*.png;*.bmp;*.gif";
            OpenFileDialog openFileDialog1 = fileDlg;

            bool? result = openFileDialog1.ShowDialog();
            if (result == true)
            {
                // The stream is opened before the PNG name check, so a rejected file closes it and
                // returns with no change event raised.
                Stream stream = openFileDialog1.OpenFile();
                // Lowercases the full path and looks for ".png" anywhere in it, so Logo.PNG passes
                // while photo.jpg is turned away even though the dialog filter lists it.
                if (!openFileDialog1.FileName.ToLower().Contains(".png"))
                {
                    var res = MessageHelper.Show("The file selected is not a PNG image, Please select a PNG Image");
                    stream.Close();
                    return;
                }

                //Read the contents of the file into a stream
                try
                {
                    int fileLength = (int)stream.Length;
                    ImageByte = new Byte[fileLength];
                    // Read may return fewer bytes than asked, so the loop keeps reading at offset
                    // allBytes until Read returns 0. For a 5000-byte file, a first read of 4096
                    // leaves 904 bytes to ask for next.
                    int bytes = 0;
                    int allBytes = 0;
                    while ((bytes = stream.Read(ImageByte, allBytes, fileLength - allBytes)) > 0) allBytes = allBytes + bytes;
                    ImageName = openFileDialog1.FileName;
                    BitmapImage image2 = new BitmapImage();
                    System.IO.MemoryStream ms = new System.IO.MemoryStream(ImageByte);
                    image2.BeginInit();
                    image2.StreamSource = ms;
                    // OnLoad decodes all pixels during EndInit, so the MemoryStream is not read
                    // afterwards; Freeze then makes the bitmap read-only.
                    image2.CacheOption = BitmapCacheOption.OnLoad;
                    image2.EndInit();
                    image2.Freeze();
                    image.Source = image2;
                }
                catch (Exception exp)
                {
                    // Read and decode errors end here. image keeps its previous source, but
                    // ImageByte and ImageName may already hold the new file's data, since both are
                    // set before decoding.
                    string tmp = exp.Message.ToString();
                }
                finally
                {
                    stream.Close();
                }

            }
            // Runs for every outcome past the dialog except the non-PNG rejection, including a
            // cancelled dialog and a caught error.
            if (ExtendedImageChanged != null)
            {
                ExtendedImageChanged(this, null);
            }

        }
        private void invisibleControlFocus(object sender, RoutedEventArgs e)
        {
            if (this.mBorderImageContainer != null)
            {
                // Takes the brush from application resources under ControlRegionBackground; if
                // that resource is not a LinearGradientBrush, the cast yields null and the frame
                // loses its background.
                this.mBorderImageContainer.Background = Application.Current.Resources["ControlRegionBackground"] as System.Windows.Media.LinearGradientBrush;
            }
        }
        /// <summary>
        /// Nests imageCopy in a white border inside a grey padded frame, the same layout as the
        /// main view.
        /// </summary>
        private void PopulatePopUp()
        {
            mPopBase = new PopupBase();
            mPopBase.Placement = PlacementMode.Mouse;
            mPopBase.PlacementTarget = image;

            Border mBorderPopUpContainer = BorderPopUpContainer();
            Border mBorder = CreateBorder();
            mBorder.Child = imageCopy;
            mBorderPopUpContainer.Child = mBorder;
            mPopBase.Child = mBorderPopUpContainer;
        }

        /// <summary>
        /// The grey frame's 2-unit padding shows as an edge around the white border.
        /// </summary>
        private void CreateBorders()
        {
            mBorderCopyContainer = CreateBorder();
            mBorderCopyContainer.Child = image;
            mBorderImageContainer = BorderPopUpContainer();
            mBorderImageContainer.Child = mBorderCopyContainer;

        }


        private Border CreateBorder()
        {
            return new Border
            {
                Background = new SolidColorBrush(Colors.White)
            };
        }

        /// <summary>
        /// Container for the imagebox
        /// </summary>
        private Border BorderPopUpContainer()
        {
            return new Border
            {
                Background = new SolidColorBrush(Color.FromArgb(255, 110, 110, 110)),
                Margin = new Thickness(0, 0, 0, 0),
                Padding = new Thickness(2)

            };

        }

        /// <summary>
        /// Layers a 30% opaque black strip under a centered row of 20-by-20 icons. The add icon
        /// depends on AllowImageAdding. Zoom and download need a cached bitmap with nonzero pixel
        /// width and height, so download never encodes a null or empty bitmap.
        /// </summary>
        private void CreateToolBar()
        {
            Grid mainGrid = new Grid();
            Border mBorder;

            // The TranslateTransform is created here so the storyboards can animate its Y through
            // the RenderTransform path; bottom alignment puts the bar's rest position at the lower
            // edge.
            toolbarGrid = new Grid
            {
                Height = 35,
                Width = mBorderImageContainer.Width,
                HorizontalAlignment = System.Windows.HorizontalAlignment.Center,
                RenderTransform = new TranslateTransform(),
                VerticalAlignment = System.Windows.VerticalAlignment.Bottom
            };

            mBorder = new Border
            {
                Background = new SolidColorBrush(Colors.Black),
                Opacity = 0.3
            };

            StackPanel stpPanl;

            stpPanl = new StackPanel()
            {
                Background = new SolidColorBrush(Colors.Transparent),
                HorizontalAlignment = System.Windows.HorizontalAlignment.Center,
                Orientation = System.Windows.Controls.Orientation.Horizontal
            };

            if (AllowImageAdding)
            {
                Image addImage = new Image
                {
                    Source = MySettings.GetImageSource("AMS.Resource.Imageupload.png"),
                    Width = 20,
                    Height = 20,
                    Margin = new Thickness(5)
                };
                ToolTip tt = new ToolTip
                {
                    Content = "Select Image"
                };
                addImage.SetToolTip(tt);
                addImage.MouseLeftButtonDown += (object sender, MouseButtonEventArgs e) =>
                {
                    LoadImageFromFile();
                };
                int res = stpPanl.Children.Add(addImage);
            }

            if (mBitmapSource != null && mBitmapSource.PixelHeight != 0 && mBitmapSource.PixelWidth != 0)
            {
                Image imgView = new Image
                {
                    Source = MySettings.GetImageSource("AMS.Resource.Imagezoom3.png"),
                    Width = 20,
                    Height = 20,
                    Margin = new Thickness(5)
                };
                ToolTip ttZoom = new ToolTip
                {
                    Content = "Zoom Image"
                };
                imgView.SetToolTip(ttZoom);
                // With AllowZoom false the icon is still shown, but no click handler is left on
                // it.
                if (AllowZoom)
                    imgView.MouseLeftButtonUp += new MouseButtonEventHandler(mImageZoom_MouseLeftButtonUp);
                else
                    imgView.MouseLeftButtonUp -= new MouseButtonEventHandler(mImageZoom_MouseLeftButtonUp);

                int res2 = stpPanl.Children.Add(imgView);

                Image imgDownload = new Image
                {
                    Source = MySettings.GetImageSource("AMS.Resource.Imagedownload.png"),
                    Width = 20,
                    Height = 20,
                    Margin = new Thickness(5)
                };
                ToolTip ttDownload = new ToolTip
                {
                    Content = "Download Image"
                };
                imgDownload.SetToolTip(ttDownload);
                imgDownload.MouseLeftButtonUp += new MouseButtonEventHandler(download_MouseLeftButtonUp);
                int res3 = stpPanl.Children.Add(imgDownload);
            }


            int res4 = toolbarGrid.Children.Add(mBorder);
            mainGrid.Children.Add(stpPanl);
            int res5 = toolbarGrid.Children.Add(mainGrid);
        }

        /// <summary>
        /// Offers ImageName as the file name. After a confirmed dialog it writes either the loaded
        /// bytes or a PNG of mBitmapSource, then reports success.
        /// </summary>
        private void download_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {

            Microsoft.Win32.SaveFileDialog saveFileDlg = new Microsoft.Win32.SaveFileDialog();
            saveFileDlg.DefaultExt = ".png";
            saveFileDlg.Filter = "Png Image Document (.png)|*.png";
            saveFileDlg.FileName = ImageName;

            bool? result = saveFileDlg.ShowDialog();
            if (result == true)
            {
                using (BinaryWriter bwriter = new BinaryWriter(saveFileDlg.OpenFile()))
                {
                    // Writes the original file bytes unchanged. ImageByte is null when no file was
                    // loaded in this control; then the shown bitmap is encoded as PNG.
                    if (ImageByte != null)
                        bwriter.Write(ImageByte);
                    else
                    {
                        PngBitmapEncoder encoder = new PngBitmapEncoder();
                        encoder.Frames.Add(BitmapFrame.Create(mBitmapSource));
                        encoder.Save(bwriter.BaseStream);
                    }
                }

                var res = MessageHelper.Show("File saved", "Save File", MsgBoxBtnType.Ok);
            }
        }
        /// <summary>
        /// Animates the bar's Y to minus half the control height plus 10 over one second, with a
        /// slight BackEase overshoot. For ActualHeight 200 the target is -(100 - 10) = -90, raising
        /// the bottom-aligned bar 90 units.
        /// </summary>
        private void MoveToolBarIn()
        {
            DoubleAnimation outAnimation = new DoubleAnimation()
            {

                To = -(Math.Abs(base.ActualHeight / 2) - 10),
                Duration = new System.Windows.Duration(new TimeSpan(0, 0, 1)),
                EasingFunction = new BackEase() { Amplitude = 0.5 }
            };
            Storyboard sb = new Storyboard();
            Storyboard.SetTarget(outAnimation, toolbarGrid);
            Storyboard.SetTargetProperty(outAnimation, new PropertyPath("(FrameworkElement.RenderTransform).(TranslateTransform.Y)"));
            sb.Children.Add(outAnimation);
            sb.Begin();

        }

        /// <summary>
        /// Moves the bar from Y equal to half the control height to 0 in 20 milliseconds, then
        /// removes it. For ActualHeight 200 it starts 100 units below its rest position.
        /// </summary>
        private void MoveToolBarOut()
        {
            DoubleAnimation inAnimation = new DoubleAnimation()
            {
                From = (Math.Abs(base.ActualHeight / 2)),
                To = 0,
                Duration = new System.Windows.Duration(new TimeSpan(0, 0, 0, 0, 20))
            };
            Storyboard sb = new Storyboard();
            Storyboard.SetTarget(inAnimation, toolbarGrid);
            Storyboard.SetTargetProperty(inAnimation, new PropertyPath("(FrameworkElement.RenderTransform).(TranslateTransform.Y)"));
            sb.Children.Add(inAnimation);
            inAnimation.Completed += ((object param0, EventArgs param1) =>
            {
                // Reads the toolbarGrid field when the animation finishes, not when it starts.
                this.toolbar.Children.Remove(this.toolbarGrid);
            });
            sb.Begin();
        }



        /// <summary>
        /// Opens a new modal 1200-by-600 zoom window showing image.Source and returns after it
        /// closes. It needs AllowZoom and a cached bitmap of nonzero size, the same test that shows
        /// the zoom icon.
        /// </summary>
        private void ShowZOOM()
        {
            if (AllowZoom)
            {
                if (mBitmapSource != null && mBitmapSource.PixelHeight != 0 &&
                    mBitmapSource.PixelWidth != 0)
                {
                    mImageZoom = new MyZoom();
                    mImageZoom.imgZoom.Source = image.Source;

                    mImageZoom.Height = 600;
                    mImageZoom.Width = 1200;
                    mImageZoom.HorizontalAlignment = HorizontalAlignment.Right;
                    mImageZoom.Title = "Image Viewer";
                    var res = mImageZoom.ShowDialog();
                }
            }

        }

        /// <summary>
        /// Tests image.Source rather than ImageSource, so a picture loaded from a file counts as
        /// present.
        /// </summary>
        private bool ImageIsNull()
        {
            if (image.Source == null)
                return true;
            else
                return false;
        }


        /// <summary>
        /// Unhooks the named mouse handlers, clears the image sources and drops references to the
        /// picture, its bytes and the zoom windows.
        /// </summary>
        public void Dispose()
        {
            MouseLeave -= new MouseEventHandler(ExtendedImage_MouseLeave);
            MouseEnter -= new MouseEventHandler(ExtendedImage_MouseEnter);
            MouseMove -= new MouseEventHandler(ExtendedImage_MouseMove);
            ExtendedImageChanged = null;
            ImageByte = null;
            ImageName = null;
            // Must run while image and errortext are still set, because the change callback reads
            // both and clears the image sources.
            ImageSource = null;
            mBorderImageContainer = null;

            if (mImageZoom != null)
            {
                mImageZoom.imgZoom.Source = null;
                mImageZoom.Dispose();
            }
            mImageZoom = null;
            mBorderCopyContainer = null;
            if (image != null)
                image.Source = null;
            image = null;
            if (imageCopy != null)
                imageCopy.Source = null;
            imageCopy = null;
            mPopBase = null;
            if (ImgView != null)
                ImgView.Dispose();
            ImgView = null;
            mBitmapSource = null;
            toolbarGrid = null;
            if (toolbar != null)
                toolbar.Children.Clear();
            toolbar = null;
            errortext = null;
            invisibleControl = null;
            // Clearing Content detaches the element tree from the control.
            this.Content = null;
        }
    }
}
