/*
 * Shows an image in a DevExpress window where the user can zoom with the mouse wheel around the
 * cursor, drag to pan, resize with animated buttons, rotate in 90-degree steps and run a resource
 * storyboard for auto size. Wheel zoom and drag panning both rewrite the image's RenderTransform
 * matrix, so a pan keeps the current scale and a zoom keeps the current offset. Dragging relies on
 * the order down, move, up: the press captures the mouse and records the starting offset and
 * pointer, each move applies the pointer's delta only while captured, and the release ends the
 * capture. Dispose detaches the handlers and clears image sources, children and storyboard
 * resources, then nulls the element fields.
 */
using DevExpress.Xpf.Core;
using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for MyZoom.xaml
    /// </summary>
    public partial class MyZoom : DXWindow, IDisposable
    {
        /// <summary>
        /// Translation offset of the image's transform when the drag began; each move adds the
        /// pointer delta to it.
        /// </summary>
        System.Windows.Point startPoint;
        /// <summary>
        /// Pointer position at mouse down, measured against grdSrc so the image's own transform
        /// does not shift the reference during the drag.
        /// </summary>
        System.Windows.Point srcPoint;
        /// <summary>
        /// Degrees added to the rotation per click.
        /// </summary>
        double threshold = 90;

        public MyZoom()
        {
            InitializeComponent();

            // Both zoom buttons get the same image key.
            this.imgZoomReduct_i.Source = MySettings.GetImageSource("zxfd");
            this.imgZoomIncrease_i.Source = MySettings.GetImageSource("zxfd");
            this.imgAutoSize_i.Source = MySettings.GetImageSource("wtsz");
        }
        /// <summary>
        /// Shrinks width by 120 only when it is above 600 and height by 120 only when above 400, so
        /// 800 by 500 becomes 680 by 380, while 500 by 300 animates to the same size and does not
        /// change.
        /// </summary>
        private void AnimationInCmd(FrameworkElement grd, string property)
        {
            var normalWidth = new DoubleAnimation()
            {
                From = grd.Width,
                To = grd.Width - (grd.Width > 600 ? 120 : 0),
                Duration = TimeSpan.FromMilliseconds(500),
            };
            var normalHeight = new DoubleAnimation()
            {
                From = grd.Height,
                To = grd.Height - (grd.Height > 400 ? 120 : 0),
                Duration = TimeSpan.FromMilliseconds(500),
            };

            var assb = new Storyboard();
            Storyboard.SetTarget(normalWidth, grd);
            Storyboard.SetTargetProperty(normalWidth, new PropertyPath(property));
            Storyboard.SetTarget(normalHeight, grd);
            // The height animation always targets Height, whatever property name the caller passes
            // for the width.
            Storyboard.SetTargetProperty(normalHeight, new PropertyPath((nameof(grd.Height))));

            assb.Children.Add(normalWidth);
            assb.Children.Add(normalHeight);
            assb.Begin();

        }
        /// <summary>
        /// Unlike the shrink animation, this has no size guard, so repeated clicks keep growing the
        /// element.
        /// </summary>
        private void AnimationOutCmd(FrameworkElement grd, string property)
        {
            // Width and height each grow by 120. Example: 800 becomes 920.
            var normalWidth = new DoubleAnimation()
            {
                From = grd.Width,                
                To = grd.Width + 120,
                Duration = TimeSpan.FromMilliseconds(500),
            };
            var normalHeight = new DoubleAnimation()
            {
                From = grd.Height,
                To = grd.Height + 120,
                Duration = TimeSpan.FromMilliseconds(500),
            };

            var assb = new Storyboard();
            Storyboard.SetTarget(normalWidth, grd);
            Storyboard.SetTargetProperty(normalWidth, new PropertyPath(property));
            Storyboard.SetTarget(normalHeight, grd);
            Storyboard.SetTargetProperty(normalHeight, new PropertyPath((nameof(grd.Height))));

            assb.Children.Add(normalWidth);
            assb.Children.Add(normalHeight);
            assb.Begin();

        }

        public void Dispose()
        {
            this.imgAutoSize.Click -= OnAutoSizeClick;
            this.imgRotate.Click -= RotateButton_Click;
            this.imgZoomIncrease.Click -= OnZoomIncreaseClick;
            this.imgZoomReduct.Click -= OnZoomDecreaseClick;
            this.imgZoom.MouseWheel -= imgZoom_MouseWheel;
            this.imgZoom.MouseLeftButtonDown -= ImgAutoSize_MouseLeftButtonDown;
            this.imgZoom.MouseMove -= ImgAutoSize_MouseMove;
            this.imgZoom.MouseLeftButtonUp -= ImgView_MouseLeftButtonUp;

            // The child is detached from grdSrc before the field is nulled so the image no longer
            // has a parent.
            this.grdSrc.Child = null;

            this.grdSrc = null;
            if (this.imgZoom != null)
                this.imgZoom.Source = null;
            this.imgZoom = null;
            this.grdParent = null;

            this.grdMain.Children.Clear();
            this.grdMain = null;

            if (this.imgZoomReduct_i != null)
                this.imgZoomReduct_i.Source = null;
            this.imgZoomReduct_i = null;
            if (this.imgZoomIncrease_i != null)
                this.imgZoomIncrease_i.Source = null;
            this.imgZoomIncrease_i = null;
            if (this.imgAutoSize_i != null)
                this.imgAutoSize_i.Source = null;
            this.imgAutoSize_i = null;

            this.lytImgBtn.DataContext = null;
            this.lytImgBtn.Children.Clear();
            this.lytImgBtn = null;

            this.grdPar.DataContext = null;
            this.grdPar.Children.Clear();
            this.grdPar = null;

            // After these resources are nulled, the auto size click can no longer find its
            // storyboard.
            this.Resources["sboard_img_zoom"] = null;
            this.Resources["sboard_img_zoom_n"] = null;
            this.Resources["rotate_transform"] = null;
            this.Resources["Storyboard2"] = null;
        }
        //图片缩放
        private void imgZoom_MouseWheel(
            object sender,
            System.Windows.Input.MouseWheelEventArgs e)
        {
            // Prepending the scale at this point, in image coordinates, keeps the pixel under the
            // cursor in place; each notch scales by 1.1 or 1/1.1, so two notches up give 1.21.
            Point curContentMousePoint = e.MouseDevice.GetPosition(imgZoom);

            // Taking advantage of immutability of Matrix
            Matrix matrix = imgZoom.RenderTransform.Value;

            // A delta of zero takes the shrink branch.
            if (e.Delta > 0)
                matrix.ScaleAtPrepend(1.1, 1.1, curContentMousePoint.X, curContentMousePoint.Y);
            else
                matrix.ScaleAtPrepend(1 / 1.1, 1 / 1.1, curContentMousePoint.X, curContentMousePoint.Y);

            // The matrix is a local struct copy, so changes only take effect once a new transform
            // is assigned.
            imgZoom.RenderTransform = new MatrixTransform(matrix);
        }

        private void OnZoomDecreaseClick(object sender, RoutedEventArgs e)
        {
            this.AnimationInCmd(this.imgZoom, "Width");
        }

        private void OnZoomIncreaseClick(object sender, RoutedEventArgs e)
        {
            this.AnimationOutCmd(this.imgZoom, "Width");
        }

        /// <summary>
        /// Requires the Storyboard2 resource to be a Storyboard; otherwise the cast gives null and
        /// Begin throws.
        /// </summary>
        private void OnAutoSizeClick(object sender, RoutedEventArgs e)
        {
            (this.Resources["Storyboard2"] as Storyboard).Begin();
        }

        private void RotateButton_Click(object sender, RoutedEventArgs e)
        {
            // Steps through 90, 180, 270 and then resets 360 to 0.
            this.thisRotate.Angle += this.threshold;
            if (this.thisRotate.Angle == 360)
                this.thisRotate.Angle = 0;
        }

        private void ImgAutoSize_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // A second press during a drag is ignored so the recorded start values are not reset.
            if (this.imgZoom.IsMouseCaptured)
                return;
            bool captured = this.imgZoom.CaptureMouse();
            this.srcPoint = e.GetPosition(this.grdSrc);
            this.startPoint.X = this.imgZoom.RenderTransform.Value.OffsetX;
            this.startPoint.Y = this.imgZoom.RenderTransform.Value.OffsetY;
        }

        private void ImgAutoSize_MouseMove(object sender, MouseEventArgs e)
        {
            if (!this.imgZoom.IsMouseCaptured)
                return;

            Point mouse = e.MouseDevice.GetPosition(this.grdSrc);

            // Taking advantage of immutability of Matrix
            Matrix matrix = imgZoom.RenderTransform.Value;

            // Example: start offset 10, press at x 100, pointer now at 130 gives an offset of 40.
            matrix.OffsetX = this.startPoint.X + (mouse.X - this.srcPoint.X);
            matrix.OffsetY = this.startPoint.Y + (mouse.Y - this.srcPoint.Y);

            imgZoom.RenderTransform = new MatrixTransform(matrix);
        }

        private void ImgView_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            // Once capture is released, MouseMove returns early and panning stops.
            this.imgZoom.ReleaseMouseCapture();
        }
    }
}
