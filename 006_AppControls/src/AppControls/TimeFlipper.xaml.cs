/*
 * A stopwatch display of three Flipper controls for hours, minutes and seconds, kept both in a
 * dictionary keyed by TimerType and among Flipper_Group's children. Setting ShowAll to true, or
 * changing the size or font properties, rebuilds all three flippers, and setting ShowAll to false
 * removes them. StartTimer restarts a one-second DispatcherTimer whose tick sets each flipper to
 * the matching part of the time elapsed since the start. The tick does nothing while no flippers
 * exist, so the panel must be built before the timer shows anything.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.LayoutControl;
using System.Windows.Media.Animation;
using System.Windows.Threading;

namespace AppControls
{
    public partial class TimeFlipper : UserControl
    {
        /// <summary>
        /// Changes go through OnShowAllPropertyChanged: true builds the flippers and false removes
        /// them.
        /// </summary>
        public static readonly DependencyProperty ShowAllProperty = DependencyProperty.Register("ShowAll",
            typeof(bool),
            typeof(TimeFlipper),
            new PropertyMetadata(false, new PropertyChangedCallback(OnShowAllPropertyChanged)));

        public bool ShowAll
        {
            set { SetValue(ShowAllProperty, value); }
            get { return (bool)GetValue(ShowAllProperty); }
        }

        /// <summary>
        /// Each change rebuilds all three flippers through Flipper_Init so they take the new
        /// height, and this happens even while ShowAll is false.
        /// </summary>
        public static readonly DependencyProperty FlipperHeightProperty =
            DependencyProperty.Register("FlipperHeight", typeof(int), typeof(TimeFlipper),
                new PropertyMetadata(50, (src, d) =>
                {
                    TimeFlipper v = src as TimeFlipper;
                    v.Flipper_Init();
                }));

        public int FlipperHeight
        {
            get { return (int)GetValue(FlipperHeightProperty); }

            set { this.SetValue(FlipperHeightProperty, value); }
        }

        /// <summary>
        /// Like FlipperHeight, a change rebuilds the flippers with the new width.
        /// </summary>
        public static readonly DependencyProperty FlipperWidthProperty =
            DependencyProperty.Register("FlipperWidth", typeof(int), typeof(TimeFlipper),
                new PropertyMetadata(60, (src, d) =>
                {
                    TimeFlipper v = src as TimeFlipper;
                    v.Flipper_Init();
                }));

        public int FlipperWidth
        {
            get { return (int)GetValue(FlipperWidthProperty); }

            set { this.SetValue(FlipperWidthProperty, value); }
        }

        public static readonly DependencyProperty FlipperFontSizeProperty =
            DependencyProperty.Register("FlipperFontSize", typeof(int), typeof(TimeFlipper),
                new PropertyMetadata(39, (src, d) =>
                {
                    TimeFlipper v = src as TimeFlipper;
                    v.Flipper_Init();
                }));

        public int FlipperFontSize
        {
            get { return (int)GetValue(FlipperFontSizeProperty); }

            set { this.SetValue(FlipperFontSizeProperty, value); }
        }

        /// <summary>
        /// Unlike the size properties, a change here rebuilds nothing; the value reaches the
        /// flippers' TranslateValue.Y only the next time AddFlipper creates them.
        /// </summary>
        public static readonly DependencyProperty FlipperTranslateProperty =
            DependencyProperty.Register("FlipperTranslate", typeof(int), typeof(TimeFlipper),
                new PropertyMetadata(25, (src, d) =>
                {
                    TimeFlipper v = src as TimeFlipper;
                }));

        public int FlipperTranslate
        {
            get { return (int)GetValue(FlipperTranslateProperty); }

            set { this.SetValue(FlipperTranslateProperty, value); }
        }

        /// <summary>
        /// Applied straight to Flipper_Group's Orientation, so the three flippers lay out in a row
        /// or a column without being rebuilt.
        /// </summary>
        public static readonly DependencyProperty FlipperOrientationProperty =
    DependencyProperty.Register("FlipperOrientation", typeof(Orientation), typeof(TimeFlipper),
        new PropertyMetadata(Orientation.Horizontal, (src, d) =>
        {
            TimeFlipper v = src as TimeFlipper;
            v.Flipper_Group.Orientation = ((Orientation)d.NewValue);
        }));

        public Orientation FlipperOrientation
        {
            set { this.SetValue(FlipperOrientationProperty, value); }
            get { return (Orientation)GetValue(FlipperOrientationProperty); }
        }

        public TimeFlipper()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Always restarts from zero, because Timer_Start resets the displays and takes a new start
        /// time, so a run cannot resume after StopTimer.
        /// </summary>
        public void StartTimer()
        {
            Timer_Start();
        }

        public void StopTimer()
        {
            Timer_Stop();
        }

        public void ResetTimer()
        {
            Timer_Reset();
        }


        /// <summary>
        /// Maps each TimerType to its Flipper; it stays null until the panel is first built, and
        /// Timer_Reset and the tick skip it while null.
        /// </summary>
        private Dictionary<TimerType, Flipper> flippers = null;

        /// <summary>
        /// Inserts a Flipper at the index for its type but does not add it to flippers, so
        /// ClosePanel never removes it and the tick never flips it.
        /// </summary>
        private void AddTimer(TimerType key)
        {
            if (key == TimerType.Hours)
                Flipper_Group.Children.Insert(0, new Flipper());
            else if (key == TimerType.Minutes)
                Flipper_Group.Children.Insert(1, new Flipper());
            else if (key == TimerType.Seconds)
                Flipper_Group.Children.Insert(2, new Flipper());
        }

        /// <summary>
        /// Removes the tracked flippers from Flipper_Group and leaves an empty dictionary, so the
        /// tick returns early until the flippers are built again.
        /// </summary>
        private void ClosePanel()
        {
            if (flippers != null)
            {
                foreach (var item in flippers)
                {
                    Flipper_Group.Children.Remove(item.Value);
                }

                flippers = new Dictionary<TimerType, Flipper>();
            }
        }

        /// <summary>
        /// ClosePanel has to run before the new flippers are added, or each rebuild would stack
        /// another three into the group. They are added as hours, minutes and seconds, which is
        /// their order on screen.
        /// </summary>
        private void Flipper_Init()
        {
            try
            {
                ClosePanel();

                flippers = new Dictionary<TimerType, Flipper>();
                Flipper_Group.Children.Add(AddFlipper(TimerType.Hours));
                Flipper_Group.Children.Add(AddFlipper(TimerType.Minutes));
                Flipper_Group.Children.Add(AddFlipper(TimerType.Seconds));
            }
            catch (Exception ex)
            {
                // A failure while building is shown in a message box instead of escaping the
                // property callback.
                MessageBox.Show(ex.Message);
            }
        }
        
        /// <summary>
        /// Copies the current size, font and translate values into a new Flipper and registers it
        /// under key; a repeated key would make Dictionary.Add throw, which Flipper_Init avoids by
        /// starting each build with a fresh dictionary.
        /// </summary>
        private Flipper AddFlipper(TimerType key)
        {
            var tmp = new Flipper()
            {
                FlipperHeight = FlipperHeight,
                FlipperWidth = FlipperWidth,
                FlipperFontSize = FlipperFontSize,
            };
            tmp.TranslateValue.Y = FlipperTranslate;
            flippers.Add(key, tmp);

            return tmp;
        }


        #region TIMER

        /// <summary>
        /// Replaced on each Timer_Start after Timer_Reset has stopped the old instance, so two
        /// timers do not tick at once.
        /// </summary>
        private DispatcherTimer _clockTimer = null;
        private DateTime _start;
        private int _prevNum;
        private int _prevNumSec = 0;
        private int _prevNumMin = 0;
        /// <summary>
        /// The hours value seen on the previous tick; the hours flipper flips only when the elapsed
        /// hours differ from it.
        /// </summary>
        private int _prevNumHour = 0;

        private void Timer_Start()
        {
            Timer_Reset();

            _start = DateTime.Now;
            _prevNum = _prevNumHour = _prevNumMin = _prevNumSec = 0;
            _clockTimer = new DispatcherTimer();
            _clockTimer.Interval = TimeSpan.FromSeconds(1);
            _clockTimer.Tick += _Timer_Tick;
            _clockTimer.Start();
        }

        private void Timer_Reset()
        {
            if (_clockTimer != null)
                _clockTimer.Stop();

            if (flippers != null)
            {
                foreach (var f in flippers)
                {
                    f.Value.TextPrev = f.Value.TextNext = "00";
                }
            }
        }

        /// <summary>
        /// Each flipper gets a TimeSpan component, not a total, so seconds run from 0 to 59 and
        /// wrap. Minutes flip only on a tick whose seconds component is 0; at 00:01:00 minutes go
        /// to 1, and at 01:00:00 seconds and minutes read 0 while hours change from 0 to 1, so all
        /// three flip.
        /// </summary>
        private void _Timer_Tick(object sender, EventArgs e)
        {
            if (flippers == null || flippers.Count == 0)
                return;

            // FirstOrDefault().Value would be null for a missing key; Flipper_Init always adds all
            // three keys, so a built panel has each one.
            flippers.Where(r => r.Key == TimerType.Seconds).FirstOrDefault().Value.Flip((DateTime.Now - _start).Seconds, (DateTime.Now - _start).Seconds);

            if (Convert.ToInt32((DateTime.Now - _start).Seconds) == 0)
            {
                _prevNum++;
                flippers.Where(r => r.Key == TimerType.Minutes).FirstOrDefault().Value.Flip((DateTime.Now - _start).Minutes, (DateTime.Now - _start).Minutes);
            }

            // Hours flip when the elapsed hours change.
            if((DateTime.Now - _start).Hours != _prevNumHour)
            {
                flippers.Where(r => r.Key == TimerType.Hours).FirstOrDefault().Value.Flip((DateTime.Now - _start).Hours, (DateTime.Now - _start).Hours);
            }

            _prevNumSec = (DateTime.Now - _start).Seconds;
            _prevNumMin = (DateTime.Now - _start).Minutes;
            _prevNumHour = (DateTime.Now - _start).Hours;
        }


        /// <summary>
        /// Only stops ticking, and the flippers keep the last time shown until the next reset or
        /// restart.
        /// </summary>
        private void Timer_Stop()
        {
            if (_clockTimer != null) _clockTimer.Stop();
        }

        #endregion

        #region SHOW ALL

        private static void OnShowAllPropertyChanged(DependencyObject src, DependencyPropertyChangedEventArgs d)
        {
            TimeFlipper v = src as TimeFlipper;

            if ((bool)d.NewValue)
                v.Flipper_Init();
            else
                v.ClosePanel();
        }

        #endregion
    }
}
