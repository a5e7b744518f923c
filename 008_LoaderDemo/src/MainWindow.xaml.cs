/*
 * Runs the version update on a background worker once the window has loaded, shows its percentage
 * and status text, then starts the application named in the second command-line argument and
 * closes. VersionDownloader.ExecuteVersionUpdation receives the worker itself so it can report
 * progress. BackgroundWorker raises ProgressChanged and RunWorkerCompleted on the UI thread that
 * called RunWorkerAsync, so those handlers can touch controls directly.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Windows;

namespace LoaderDemo
{
    public partial class MainWindow : Window
    {
        public MainWindow()
        {
            InitializeComponent();
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            BackgroundWorker worker = new BackgroundWorker();
            // Without this, ReportProgress throws InvalidOperationException, and the updater could
            // not report.
            worker.WorkerReportsProgress = true;
            worker.DoWork += (s, args) => VersionDownloader.ExecuteVersionUpdation(worker);
            worker.ProgressChanged += Worker_ProgressChanged;
            worker.RunWorkerCompleted += Worker_RunWorkerCompleted;
            worker.RunWorkerAsync();
        }

        private void Worker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            progressBar.Value = e.ProgressPercentage;
            percentText.Text = e.ProgressPercentage + " %";
            statusText.Text = Convert.ToString(e.UserState);
        }

        /// <summary>
        /// Starts the application named in Args[1] from this folder (the updater's last status
        /// says it is launching it), then closes.
        /// </summary>
        private void Worker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (!string.IsNullOrEmpty(Program.Args[1]))
                Process.Start(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Program.Args[1]));
            Close();
        }
    }
}
