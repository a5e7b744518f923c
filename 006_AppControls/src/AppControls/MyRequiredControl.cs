/*
 * Shows a Path whose geometry and fill are set through Data and Fill, and moves itself with a
 * half-second storyboard each time IsNullOrWhiteSpace changes. Both storyboards are built on the
 * first change and kept in fields, so later changes reuse them. A true value slides the control to
 * Canvas.Left and Canvas.Top of -7; a false value slides it to -4 and -2.
 */
namespace AppControls
{
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Media;
    using System.Windows.Media.Animation;
    using System.Windows.Shapes;


    public class MyRequiredControl : Grid
    {
        /// <summary>
        /// Default false; a dependency property callback runs only when the value really changes,
        /// so setting false on a new control starts no animation.
        /// </summary>
        public static readonly DependencyProperty IsNullOrWhiteSpaceProperty = DependencyProperty.Register("IsNullOrWhiteSpace", typeof(bool), typeof(MyRequiredControl), new PropertyMetadata(false, propertyChangedCallBack));

        /// <summary>
        /// Played when IsNullOrWhiteSpace becomes true; built by CreateBackgroundBlink2.
        /// </summary>
        private Storyboard blinkStoryboard = null;
        /// <summary>
        /// Played when IsNullOrWhiteSpace becomes false; built by CreateBackgroundBlink.
        /// </summary>
        private Storyboard blinkStoryboard2 = null;

        Path PathNull = null;

        public MyRequiredControl()
        {
            // The transform stays at zero offset; the storyboards move the whole control, not this
            // transform.
            PathNull = new Path()
            {
                RenderTransform = new TranslateTransform() { X = 0, Y = 0 }
            };
            Children.Add(PathNull);
        }

        /// <summary>
        /// Forwards to the inner Path, returning null instead of throwing if no Path is present.
        /// </summary>
        public Geometry Data
        {
            get
            {
                if (PathNull != null)
                {
                    return PathNull.Data;
                }
                return null;
            }
            set
            {
                if (PathNull != null)
                    PathNull.Data = value;
            }
        }

        public System.Windows.Media.Brush Fill
        {
            get
            {
                if (PathNull != null)
                {
                    return PathNull.Fill;
                }
                return null;
            }
            set
            {
                if (PathNull != null)
                    PathNull.Fill = value;
            }
        }

        public bool IsNullOrWhiteSpace
        {
            set
            {
                SetValue(IsNullOrWhiteSpaceProperty, value);
            }

            get
            {
                return (bool)GetValue(IsNullOrWhiteSpaceProperty);
            }
        }

        /// <summary>
        /// SetTarget binds the animations straight to this control, so no name scope is needed.
        /// Each animation has only a To value, so it starts from the current position, and the
        /// default HoldEnd fill keeps the offset after the half second.
        /// </summary>
        private Storyboard CreateBackgroundBlink()
        {
            ColorAnimation animation = new ColorAnimation()
            {
                To = MyMethods.HexaCodeToColor("#FFFF0000"),
                Duration = new Duration(new TimeSpan(0, 0, 1))
            };
            ColorAnimation animation2 = new ColorAnimation()
            {
                To = MyMethods.HexaCodeToColor("#FFFF3232"),
                Duration = new Duration(new TimeSpan(0, 0, 1))
            };

            DoubleAnimation animation3 = new DoubleAnimation()
            {
                Duration = new Duration(TimeSpan.FromSeconds(0.5)),
                To = -4

            };
            // The parenthesised path names the Canvas.Left attached property, which moves the
            // control only when its parent is a Canvas.
            Storyboard.SetTargetProperty(animation3, new PropertyPath("(Canvas.Left)"));

            DoubleAnimation animation4 = new DoubleAnimation()
            {
                Duration = new Duration(TimeSpan.FromSeconds(0.5)),
                To = -2

            };
            Storyboard.SetTargetProperty(animation4, new PropertyPath("(Canvas.Top)"));


            Storyboard strData = new Storyboard();
            Storyboard.SetTarget(animation3, this);
            Storyboard.SetTarget(animation4, this);
            strData.Children.Add(animation3);
            strData.Children.Add(animation4);

            return strData;
        }

        /// <summary>
        /// Built like CreateBackgroundBlink, but both offsets end at -7, a larger shift up and
        /// left.
        /// </summary>
        private Storyboard CreateBackgroundBlink2()
        {
            ColorAnimation animation = new ColorAnimation()
            {
                To = MyMethods.HexaCodeToColor("#FF7F0000"),
                Duration = new Duration(TimeSpan.FromSeconds(.5))
            };
            ColorAnimation animation2 = new ColorAnimation()
            {
                To = MyMethods.HexaCodeToColor("#FF981C1C"),
                Duration = new Duration(TimeSpan.FromSeconds(.5))
            };

            DoubleAnimation animation3 = new DoubleAnimation()
            {
                Duration = new Duration(TimeSpan.FromSeconds(0.5)),
                To = -7

            };
            Storyboard.SetTargetProperty(animation3, new PropertyPath("(Canvas.Left)"));

            DoubleAnimation animation4 = new DoubleAnimation()
            {
                Duration = new Duration(TimeSpan.FromSeconds(0.5)),
                To = -7

            };
            Storyboard.SetTargetProperty(animation4, new PropertyPath("(Canvas.Top)"));

            Storyboard strData = new Storyboard();
            Storyboard.SetTarget(animation3, this);
            Storyboard.SetTarget(animation4, this);
            strData.Children.Add(animation3);
            strData.Children.Add(animation4);

            return strData;
        }

        private static void propertyChangedCallBack(DependencyObject src, DependencyPropertyChangedEventArgs e)
        {
            MyRequiredControl ctrl = src as MyRequiredControl;

            // Collapsed controls get no animation, and their storyboards are not created yet.
            if (ctrl == null || ctrl.Visibility == Visibility.Collapsed) return;

            // Both storyboards are created together, so testing one shows that both exist.
            if (ctrl.blinkStoryboard == null)
            {
                ctrl.blinkStoryboard = ctrl.CreateBackgroundBlink2();
                ctrl.blinkStoryboard2 = ctrl.CreateBackgroundBlink();
            }

            // E.g. false to true begins blinkStoryboard, to -7 and -7 over 0.5 s; true to false
            // begins blinkStoryboard2, to -4 and -2. Begin uses SnapshotAndReplace by default, so
            // the new storyboard takes over from the current position.
            if((bool)(e.NewValue))
            {
                ctrl.blinkStoryboard.Begin();
            }else
            {
                ctrl.blinkStoryboard2.Begin();
            }

        }
    }
}
