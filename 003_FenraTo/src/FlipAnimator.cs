/*
 * Builds one storyboard that flips a panel between two child elements: the panel's horizontal
 * scale falls from 1 to 0 and rises back to 1, while opacity keyframes fade the front out and the
 * back in around the midpoint. GoBack plays the storyboard forward from the start. GoFront seeks
 * to its last scale frame with auto-reverse on, so it plays backward. The Completed handler then
 * hides the side no longer shown, and a flag tracks the current side so repeated calls in one
 * direction do nothing.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Animation;

namespace FenraTo
{
    public class FlipAnimator : IDisposable
    {
        Panel Container;
        UIElement FrontControl;
        UIElement BackControl;

        /// <summary>
        /// Animation Speed
        /// </summary>
        public int AnimationSpeed { get; set; }
        /// <summary>
        /// True while the front is, or is becoming, the shown side; both Go methods and the
        /// Completed handler read it.
        /// </summary>
        bool isFrontSide = true;

        Storyboard ThisStoryBoard = new Storyboard();
        /// <summary>
        /// Time of the final scale keyframe, filled by AnimateFlip; GoFront seeks here to start the
        /// reverse.
        /// </summary>
        TimeSpan TimeSpanLastFrame = new TimeSpan();

        public FlipAnimator(Panel Container, UIElement FrontControl, UIElement BackControl)

        {
            this.Container = Container;
            this.FrontControl = FrontControl;
            this.BackControl = BackControl;
            // Set before AnimateFlip reads it as the degree step, so changing AnimationSpeed later
            // does not alter the built storyboard.
            AnimationSpeed = 4;
            TransformGroup transGroup = new TransformGroup();
            ScaleTransform ScaleTrans = new ScaleTransform();
            // Centres the scale so the panel narrows toward its middle rather than its left edge.
            Container.RenderTransformOrigin = new Point(.5, .5);
            transGroup.Children.Add(ScaleTrans);

            Container.RenderTransform = transGroup;

            AnimateFlip(ThisStoryBoard, ScaleTrans, out this.TimeSpanLastFrame);

            // Clear and add Animation
            Container.Resources.Clear();
            Container.Resources.Add("Animation", ThisStoryBoard);

            // Event
            ThisStoryBoard.Completed += ThisStoryBoard_Completed;
        }

        public void Toggle()
        {
            if (isFrontSide)
            {
                GoBack();
            }
            else
            {
                GoFront();
            }
        }
        public void GoFront()
        {
            // Returns early when already on the front, so a second call cannot restart the
            // reverse.
            if (isFrontSide == true) return;

            // Both sides must be visible while animating, because Completed hid one after the
            // previous flip.
            BackControl.Visibility = System.Windows.Visibility.Visible;
            FrontControl.Visibility = System.Windows.Visibility.Visible;

            ThisStoryBoard.Pause();
            ThisStoryBoard.AutoReverse = true;
            // Jumps to the end of the forward run; with AutoReverse on, playback then runs
            // backward to zero, fading the front back in.
            ThisStoryBoard.Seek(TimeSpanLastFrame);
            ThisStoryBoard.Resume();

            isFrontSide = true;
        }

        public void GoBack()
        {
            if (isFrontSide == false) return;

            BackControl.Visibility = System.Windows.Visibility.Visible;
            FrontControl.Visibility = System.Windows.Visibility.Visible;

            ThisStoryBoard.Pause();
            ThisStoryBoard.AutoReverse = false;
            // Begin restarts from time zero, so the forward flip always runs in full.
            ThisStoryBoard.Begin();

            isFrontSide = false;
        }

        void ThisStoryBoard_Completed(object sender, EventArgs e)
        {
            // isFrontSide was already set by the Go method that started playback, so the side
            // being left is the one hidden.
            if (isFrontSide)
            {
                BackControl.Visibility = System.Windows.Visibility.Hidden;

            }
            else
            {
                FrontControl.Visibility = System.Windows.Visibility.Hidden;
            }
        }

        /// <summary>
        /// With control points (0,0) and (1,1), as used here, the spline is linear.
        /// </summary>
        static KeySpline DefineKeySpline(double X1, double Y1, double X2, double Y2)
        {
            return new KeySpline
            {
                ControlPoint1 = new Point(X1, Y1),
                ControlPoint2 = new Point(X2, Y2)
            };
        }

        TimeSpan AnimateFlip(Storyboard sb, ScaleTransform scale, out TimeSpan tsLastFrame)
        {
            double dComplete = AnimationSpeed;
            double dAngle = 0;
            double dSwapAngle = 2;
            tsLastFrame = new TimeSpan();
            TimeSpan tsSwapFrame = new TimeSpan();

            int siCount = 1;

            DoubleAnimationUsingKeyFrames DUKF_Trasform = new DoubleAnimationUsingKeyFrames();
            tsLastFrame = new TimeSpan();
            do
            {
                // With speed 4, angles run 4, 8, ..., 180 over 45 keyframes, 28 ms apart, so the
                // last falls at 1260 ms.
                dAngle = dAngle + dComplete;
                double dRadians = dAngle * (Math.PI / 180.0);
                double dScaleX = Math.Cos(dRadians);
                double dChanges = 1 / (1 / dScaleX);

                DiscreteDoubleKeyFrame DDKF_Trasform = new DiscreteDoubleKeyFrame();
                // dChanges equals dScaleX, so the value is the squared cosine, which stays between
                // 0 and 1 and never mirrors the panel.
                DDKF_Trasform.Value = dScaleX * dChanges;
                tsLastFrame = TimeSpan.FromMilliseconds(siCount * 28);
                // Becomes 1 once the angle passes 90 degrees, which moves the loop's stop angle
                // from 0 to 180.
                dSwapAngle = dScaleX < 0 ? 1 : 0;

                // Keeps only the first frame past 90 degrees: with step 4 that is 92 degrees,
                // frame 23, at 644 ms.
                if (dSwapAngle == 1 && tsSwapFrame.Ticks == 0)
                {
                    tsSwapFrame = tsLastFrame;
                }

                DDKF_Trasform.KeyTime = KeyTime.FromTimeSpan(tsLastFrame);

                DUKF_Trasform.KeyFrames.Add(DDKF_Trasform);

                dAngle %= 360;
                siCount++;
            } while (dAngle != 180 * dSwapAngle);

            Storyboard.SetTarget(DUKF_Trasform, scale);
            Storyboard.SetTargetProperty(DUKF_Trasform, new PropertyPath("(ScaleX)"));

            sb.Children.Add(DUKF_Trasform);
            // Back fades from 0 at the swap frame to its original opacity 100 ms later; front
            // fades out over the 100 ms before it, so with 644 ms these span 644–744 and 544–644
            // ms.
            VisualizeSide(sb, tsSwapFrame, 0, TimeSpan.FromMilliseconds(tsSwapFrame.Milliseconds + 100), BackControl.Opacity, BackControl);
            VisualizeSide(sb, TimeSpan.FromMilliseconds(tsSwapFrame.Milliseconds - 100), FrontControl.Opacity, tsSwapFrame, 0, FrontControl);
            // Must follow the VisualizeSide calls, which read the original opacity as the fade
            // target; zero keeps the back unseen before the first flip.
            BackControl.Opacity = 0;
            return tsLastFrame;
        }

        void VisualizeSide(Storyboard sb, TimeSpan tsStart, double opacityStart, TimeSpan tsEnd, double opacityEnd, UIElement side)
        {
            DoubleAnimationUsingKeyFrames DAUKF_Trasform = new DoubleAnimationUsingKeyFrames();
            SplineDoubleKeyFrame SDKF_Start = new SplineDoubleKeyFrame();
            SDKF_Start.Value = opacityStart;
            SDKF_Start.KeyTime = tsStart;
            SDKF_Start.KeySpline = DefineKeySpline(0.0, 0.0, 1.00, 1.00);
            DAUKF_Trasform.KeyFrames.Add(SDKF_Start);

            SplineDoubleKeyFrame SDKF_End = new SplineDoubleKeyFrame();
            SDKF_End.Value = opacityEnd;
            SDKF_End.KeyTime = tsEnd;
            SDKF_End.KeySpline = DefineKeySpline(0.0, 0.0, 1.00, 1.00);
            DAUKF_Trasform.KeyFrames.Add(SDKF_End);

            Storyboard.SetTarget(DAUKF_Trasform, side);
            Storyboard.SetTargetProperty(DAUKF_Trasform, new PropertyPath("(UIElement.Opacity)"));

            sb.Children.Add(DAUKF_Trasform);
        }

        public void Dispose()
        {
            // Detaches the handler so the storyboard no longer calls back into this instance.
            ThisStoryBoard.Completed -= ThisStoryBoard_Completed;
            ThisStoryBoard = null;
            Container = null;
            FrontControl = null;
            BackControl = null;
        }
    }
}
