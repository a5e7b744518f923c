/*
 * Shows report printing progress. Setting ProgressValue, the number of records still to print,
 * updates a percentage label, a record counter and a MyReportTabHeader that mirrors the same
 * progress. Changing ProgressVisibility plays the progress bar's exit storyboard and raises
 * PrintCompleted when that storyboard finishes. ProgressMaximum must be non-zero before
 * ProgressValue changes, because the value callback divides by it.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using AppControls;

namespace FenraTo.CustomControl
{
    public partial class PrintLoader : UserControl
    {
        /// <summary>
        /// Created once in the constructor and exposed read-only. The value callback pushes
        /// progress into it, so it stays in step with this control's labels.
        /// </summary>
        private MyReportTabHeader _ReportTabHeader;
        /// <summary>
        /// Cached so that the same delegate instance can be unsubscribed from and resubscribed to
        /// driveOutAnim.Completed.
        /// </summary>
        private EventHandler _driveOutCompleted;
        public MyReportTabHeader ReportTabHeader
        {
            get {return _ReportTabHeader; }
        }

        public static readonly DependencyProperty ProgressMaximumProperty =
            DependencyProperty.Register("ProgressMaximum", typeof(int), typeof(PrintLoader),new PropertyMetadata(0));

        public static readonly DependencyProperty ProgressValueProperty =
            DependencyProperty.Register("ProgressValue", typeof(int), typeof(PrintLoader),
              new PropertyMetadata(0, new PropertyChangedCallback(
                  (DependencyObject src, DependencyPropertyChangedEventArgs e) => {
                    PrintLoader mPrintLoader = src as PrintLoader;
                      // The arithmetic is integer. With ProgressMaximum 200 and a new value of 50,
                      // percent is 25, so the label reads 75% Completed and the counter reads 150
                      // of 200. With 3 and 1, truncation gives 33, so 67%.
                      var percent = 100 * (int)e.NewValue / mPrintLoader.ProgressMaximum;
                      mPrintLoader.ReportTabHeader.ProgressVisibility = true;
                      mPrintLoader.ReportTabHeader.ProgressMaximum = mPrintLoader.ProgressMaximum;
                      // The header receives the printed count, not the remaining count.
                      mPrintLoader.ReportTabHeader.ProgressValue = mPrintLoader.ProgressMaximum - (int)e.NewValue;
                      mPrintLoader.ProgressLabel.Text = string.Format("{0}% Completed", 100 - percent);
                      mPrintLoader.ProgressCount.Text = String.Format("[ {0} of {1} Records Printed ]", mPrintLoader.ProgressMaximum - (int)e.NewValue, mPrintLoader.ProgressMaximum);
                  }
              ))
            );

        public static readonly DependencyProperty ProgressVisibilityProperty =
            DependencyProperty.Register("ProgressVisibility", typeof(bool), typeof(PrintLoader),
              new PropertyMetadata(true, new PropertyChangedCallback(
                  (DependencyObject src, DependencyPropertyChangedEventArgs e) => {
                      PrintLoader mPrintLoader = src as PrintLoader;
                      mPrintLoader.ProgressBar.TruckExit();
                      // Created only on the first change, since a new lambda each time could not
                      // be removed by the -= below.
                      if (mPrintLoader._driveOutCompleted == null)
                          mPrintLoader._driveOutCompleted = (object source, EventArgs complt) => { if (mPrintLoader.PrintCompleted != null) mPrintLoader.PrintCompleted(source, new RoutedEventArgs()); };
                      // Removing before adding keeps a single subscription however often
                      // visibility changes, so PrintCompleted fires once per exit animation.
                      mPrintLoader.ProgressBar.driveOutAnim.Completed -= mPrintLoader._driveOutCompleted;
                      mPrintLoader.ProgressBar.driveOutAnim.Completed += mPrintLoader._driveOutCompleted;
                  }
              ))
            );

        public int ProgressMaximum
        {
            get { return (int)GetValue(ProgressMaximumProperty); }
            set { SetValue(ProgressMaximumProperty, value); }
        }

        public int ProgressValue
        {
            get { return (int)GetValue(ProgressValueProperty); }
            set { SetValue(ProgressValueProperty, value); }
        }

        public bool ProgressVisibility
        {
            get { return (bool)GetValue(ProgressVisibilityProperty); }
            set { SetValue(ProgressVisibilityProperty, value); }
        }

        public delegate void PrintCompletedHandler(object sender, RoutedEventArgs e);
        public event PrintCompletedHandler PrintCompleted;

        public PrintLoader()
        {
            this.InitializeComponent();
            _ReportTabHeader = new MyReportTabHeader() { TabName = "Report Progress" };

        }
    }
}
