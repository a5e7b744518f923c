/*
 * A countdown control that sweeps two arcs, one for minutes and one for seconds, while keeping
 * Minutes, Seconds and DisplayMinute in step with storyboard time. StartMinutesAnimation drives
 * the minute arc, and each of its ticks writes Minutes. The Minutes setter restarts the seconds
 * storyboard from 60 whenever the minute value changes, and it stops that storyboard at zero. The
 * three boolean properties call the shared stop, pause and resume helpers, which act on whichever
 * storyboards exist.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace FenraTo
{
    public partial class Countdown : UserControl, IDisposable
    {
        public static readonly DependencyProperty SecondsProperty = DependencyProperty.Register("Seconds", typeof(int), typeof(Countdown), new PropertyMetadata(0));
        public static readonly DependencyProperty DisplayMinuteProperty = DependencyProperty.Register("DisplayMinute", typeof(int), typeof(Countdown), new PropertyMetadata(0));
        public static readonly DependencyProperty MinutesProperty = DependencyProperty.Register("Minutes", typeof(int), typeof(Countdown), new PropertyMetadata(0));
        public static readonly DependencyProperty StopCountDownProperty = DependencyProperty.Register("StopCountDown", typeof(bool), typeof(Countdown), new PropertyMetadata(false));
        public static readonly DependencyProperty PauseCountDownProperty = DependencyProperty.Register("PauseCountDown", typeof(bool), typeof(Countdown), new PropertyMetadata(false));
        public static readonly DependencyProperty ResumeCountDownProperty = DependencyProperty.Register("ResumeCountDown", typeof(bool), typeof(Countdown), new PropertyMetadata(false));

        /// <summary>
        /// Both stay null until their Start method first runs, which is why the pause, stop and
        /// resume helpers test them before use.
        /// </summary>
        private Storyboard storyboardSecond = null, storyboardMinutes = null;
        public EventHandler Counter_Compelete;
        /// <summary>
        /// Holds the last minute value the setter acted on, so repeated ticks with the same whole
        /// minute don't restart the seconds arc.
        /// </summary>
        private int _MinuteOld = 0;

        public Countdown()
        {
            this.InitializeComponent();
            // Pointing DataContext at the control lets the XAML bind directly to its own
            // dependency properties.
            this.DataContext = this;
        }

        public int Seconds { get { return (int)GetValue(SecondsProperty); } set { SetValue(SecondsProperty, value); } }
        public int DisplayMinute { get { return (int)GetValue(DisplayMinuteProperty); } set { SetValue(DisplayMinuteProperty, value); } }
        /// <summary>
        /// The reset logic runs only when the value is set through this CLR setter, not when
        /// SetValue or a binding writes MinutesProperty directly.
        /// </summary>
        public int Minutes
        {
            get { return (int)GetValue(MinutesProperty); }
            set
            {
                if (_MinuteOld != value)
                {
                    _MinuteOld = value;
                    // When the countdown reaches zero, the seconds readout is forced to 0 and its
                    // arc is halted, and the layout is refreshed so the final state is drawn.
                    if (_MinuteOld == 0)
                    {
                        this.Seconds = 0;
                        storyboardSecond.Stop();
                        this.UpdateLayout();
                        LayoutRoot.UpdateLayout();
                    }
                    else
                        this.Seconds = 60;
                    // Any non-zero new minute replays the seconds sweep from 60, creating the
                    // storyboard on first use.
                    if (_MinuteOld != 0)
                    {
                        if (this.storyboardSecond == null)
                            this.StartSecondsAnimation();
                        else
                            storyboardSecond.Begin();
                    }
                }
                // The seconds arc covers the current minute, so DisplayMinute shows one less than
                // Minutes, clamped at 0. For example, Minutes 3 shows 2 plus the running seconds.
                this.DisplayMinute = value - 1 < 0 ? 0 : value - 1;
                SetValue(MinutesProperty, value);
            }
        }
        /// <summary>
        /// Only true triggers an action. Setting false only stores the flag, and the same holds for
        /// pause and resume.
        /// </summary>
        public bool StopCountDown 
        {
            get { return (bool)GetValue(StopCountDownProperty); }
            set 
            {
                if (value)
                    this.StopCounter();
                SetValue(StopCountDownProperty, value);
            }
        }
        public bool PauseCountDown 
        {
            get { return (bool)GetValue(PauseCountDownProperty); }
            set
            {
                if (value)
                    this.PauseCounter();
                SetValue(PauseCountDownProperty, value);
            }
        }
        public bool ResumeCountDown
        {
            get { return (bool)GetValue(ResumeCountDownProperty); }
            set
            {
                if (value)
                    this.ResumeCounter();
                SetValue(ResumeCountDownProperty, value);
            }
        }

        /// <summary>
        /// Animates the minute arc through a full 360 degrees over Minutes minutes, using the
        /// Minutes value read at the moment of the call.
        /// </summary>
        public void StartMinutesAnimation()
        {
            double startingAngle = -90;
            double endingAngle = 270;

            int minutes = this.Minutes;
            var length = TimeSpan.FromMinutes(this.Minutes);
            var minutesAnimation = new DoubleAnimation(startingAngle, endingAngle, new Duration(length));
            Storyboard.SetTarget(minutesAnimation, this.ArcMinute);
            Storyboard.SetTargetProperty(minutesAnimation, new PropertyPath("EndAngle"));

            this.storyboardMinutes = new Storyboard();
            this.storyboardMinutes.CurrentTimeInvalidated += (s, e) =>
            {
                int value = 0;
                // Whole elapsed minutes are subtracted from the starting value. With a start of 3,
                // an elapsed time of 1.5 minutes gives 1, so Minutes becomes 2.
                if ((s as ClockGroup).CurrentTime.HasValue)
                    value = (int)(s as ClockGroup).CurrentTime.Value.TotalMinutes;
                this.Minutes = minutes - value;
                // The completion handler is raised from this tick handler whenever the computed
                // Minutes is 0, with a null sender and null args.
                if (this.Minutes == 0)
                {
                    if (this.Counter_Compelete != null)
                        this.Counter_Compelete(null, null);
                }
            };
            this.storyboardMinutes.Children.Add(minutesAnimation);
            this.storyboardMinutes.Begin();
        }

        /// <summary>
        /// Captures Seconds at creation time, which is 60 when called from the Minutes setter, so
        /// later Begin calls replay the same 60-second sweep.
        /// </summary>
        private void StartSecondsAnimation()
        {
            double startingAngle = -90;
            double endingAngle = 270;

            int seconds = this.Seconds, minimutes = this.Minutes;
            var secondsLength = TimeSpan.FromSeconds(this.Seconds);
            var minutesLength = TimeSpan.FromMinutes(this.Minutes);

            this.storyboardSecond = new Storyboard();

            var secondsAnimation = new DoubleAnimation(startingAngle, endingAngle, new Duration(secondsLength));
            Storyboard.SetTarget(secondsAnimation, this.ArcSecond);
            Storyboard.SetTargetProperty(secondsAnimation, new PropertyPath("EndAngle"));
            this.storyboardSecond.CurrentTimeInvalidated += (s, e) =>
            {
                int value = 0;
                if ((s as ClockGroup).CurrentTime.HasValue)
                    value = (int)(s as ClockGroup).CurrentTime.Value.TotalSeconds;
                // At an elapsed 12.7 seconds from a start of 60, the cast gives 12, so Seconds
                // becomes 48.
                this.Seconds = seconds - value;
            };
            this.storyboardSecond.Children.Add(secondsAnimation);
               this.storyboardSecond.Begin();
        }

        /// <summary>
        /// Either storyboard may not exist yet, for example before StartMinutesAnimation runs, so
        /// each is checked separately.
        /// </summary>
        private void PauseCounter()
        {
            if (this.storyboardMinutes != null)
                this.storyboardMinutes.Pause();
            if (this.storyboardSecond != null)
                this.storyboardSecond.Pause();
        }
        private void StopCounter()
        {
            if (this.storyboardMinutes != null)
                this.storyboardMinutes.Stop();
            if (this.storyboardSecond != null)
                this.storyboardSecond.Stop();
        }
        private void ResumeCounter()
        {
            if (this.storyboardMinutes != null)
                this.storyboardMinutes.Resume();
            if (this.storyboardSecond != null)
                this.storyboardSecond.Resume();
        }
        /// <summary>
        /// Implemented explicitly, so it is reachable only through an IDisposable reference. It
        /// halts both storyboards, drops the completion handler, and empties the animations and
        /// layout children.
        /// </summary>
        void IDisposable.Dispose()
        {
            this.StopCounter();
            this.Counter_Compelete = null;
            this.DataContext = null;
            if (this.storyboardSecond != null)
                this.storyboardSecond.Children.Clear();
            this.storyboardSecond = null;
            if (this.storyboardMinutes != null)
                this.storyboardMinutes.Children.Clear();
            this.storyboardMinutes = null;
            vwRoot = null;
            this.LayoutRoot.Children.Clear();
            this.LayoutRoot = null;
        }
    }
}
