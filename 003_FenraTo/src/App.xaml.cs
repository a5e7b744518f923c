/*
 * Sets up the WPF application: the constructor fixes the thread culture, merges the shared
 * resource dictionaries, registers settings and hooks the global exception handler. Startup then
 * opens either a login window or the main window, depending on the LoginStyle setting. Session
 * values live in public fields that other code reaches by casting Application.Current to App. With
 * the TelriTra style, the first activation attaches a close confirmation to the main window.
 * Unhandled dispatcher exceptions are shown and appended to a per-user log unless they are
 * filtered out or the app is closing.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.Windows;
using System.Reflection;
using FenraTo.ReportProgressDuplexProxy;
using System.ServiceModel;
using System.Windows.Markup;
using System.IO;
using Model;
using System.Diagnostics;
using System.Security.Principal;
using System.ComponentModel;
using System.Globalization;
using System.Threading;
using DevExpress.Xpf.Docking;
namespace FenraTo
{
    /// <summary>
    /// Interaction logic for App.xaml
    /// </summary>
    public partial class App : Application
    {

        private string _LoginStyle;

        public string LoginStyle
        {
            get { return _LoginStyle; }
            set { _LoginStyle = value; }
        }

        public string gcSoftVersion = "Version : 1." + new System.Reflection.AssemblyName(Assembly.GetExecutingAssembly().FullName).Version.ToString();

        #region Global Variables

        private string Change_LoginDtl = string.Empty;
        private string lc_Url = string.Empty;
        public string gcFirmnumber = string.Empty;
        public string gcTelnofen = string.Empty;  //----- To Keep Company Name
        public string gcFinancialYear = string.Empty;
        public string gcUserid = string.Empty;
        public string gcUserPass = string.Empty;
        public string gcStartdate = string.Empty;
        public string gcEnddate = string.Empty;
        public string gcDataString = string.Empty;
        public string gcGlobalStartdate = string.Empty;
        public string gcGlobalEnddate = string.Empty;
        public string lo_OldBtnName = string.Empty;
        public string lo_NewBtnName = string.Empty;
        public string lcLicVal = string.Empty;
        public string DBId = string.Empty;
        public string gcDllVersion = string.Empty;
        public string lc_Change_UserMode = string.Empty;
        public string Current_Tab = string.Empty;
        public string lcClientCode = string.Empty;
        public string lcClientDet = string.Empty;
        public string gcInternalcode = string.Empty;
        public bool LDDalvezo = false;
        public string gcChatUri = string.Empty;
        /// <summary>
        /// Taken from the DomainUrl app setting with a trailing slash added.
        /// </summary>
        public string Host = System.Configuration.ConfigurationManager.AppSettings["DomainUrl"] + "/";
        /// <summary>
        /// True when DomainUrl contains "http" nowhere, in any letter case; a value with "http"
        /// anywhere makes this false.
        /// </summary>
        public bool TwoTier = !System.Configuration.ConfigurationManager.AppSettings["DomainUrl"].ToLower().Contains("http");
        /// <summary>
        /// Lower-cased as a whole, so any capitals in the configured domain are lowered too.
        /// </summary>
        public string Current_Url = (System.Configuration.ConfigurationManager.AppSettings["DomainUrl"] + "/service1.svc").ToLower();
        public string Current_LoginDtl = string.Empty;

        public string cLoginComputer = string.Empty;

        /// <summary>
        /// While true, the unhandled-exception handler returns before showing or logging anything.
        /// </summary>
        public bool isClosing = false;
        public bool gcNsdlAuthoriseUser = false;
        public string IsSoftwaresUsed = "N~N~N";
        #endregion
        public App()
        {
            // The culture is changed on the startup thread, before any window is created.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("en-GB");
            // Groups the first three digits and then pairs, so 12345678 formatted with N0 reads
            // 1,23,45,678.
            Thread.CurrentThread.CurrentCulture.NumberFormat.NumberGroupSizes = new int[] { 3, 2, 2, 2, 2, 2 };
            LoginStyle = Convert.ToString(System.Configuration.ConfigurationManager.AppSettings["LoginStyle"]);
            // The five dictionaries are merged in this order, and for a key defined in more than
            // one of them, WPF uses the later dictionary.
            Uri uri = new Uri("/FenraTo;component/Themes/TabControl.xaml", UriKind.Relative);
            ResourceDictionary resourceDict = new ResourceDictionary();
            resourceDict.Source = uri;
            Application.Current.Resources.MergedDictionaries.Add(resourceDict);

            uri = new Uri("/FenraTo;component/Asset/Styles.xaml", UriKind.Relative);
            resourceDict = new ResourceDictionary();
            resourceDict.Source = uri;
            Application.Current.Resources.MergedDictionaries.Add(resourceDict);

            uri = new Uri("/FenraTo;component/Asset/AppControl.xaml", UriKind.Relative);
            resourceDict = new ResourceDictionary();
            resourceDict.Source = uri;
            Application.Current.Resources.MergedDictionaries.Add(resourceDict);

            uri = new Uri("/AppControls;component/Asset/SharedResource.xaml", UriKind.Relative);
            resourceDict = new ResourceDictionary();
            resourceDict.Source = uri;
            Application.Current.Resources.MergedDictionaries.Add(resourceDict);

            uri = new Uri("/AppControls;component/Asset/AppControl.xaml", UriKind.Relative);
            resourceDict = new ResourceDictionary();
            resourceDict.Source = uri;
            Application.Current.Resources.MergedDictionaries.Add(resourceDict);
            //------------------------------------------  Marge Dictionary End Here --------------

            AppControls.MySettings.Register("LDMain");

            // The handler detaches itself while it runs and re-attaches in its finally block.
            this.DispatcherUnhandledException += new System.Windows.Threading.DispatcherUnhandledExceptionEventHandler(App_DispatcherUnhandledException);

            DevExpress.Xpf.Docking.DockLayoutManagerParameters.DisposePanelContentAfterRemovingPanel = true;

        }
       
        private void Application_Startup(object sender, StartupEventArgs e)
        {
            try
            {
                // The comparison is exact and case-sensitive; any other value, including a missing
                // setting, falls through to MainWindow.
                if (LoginStyle == "TelriTra")
                {
                    // Activated is used because the close confirmation needs this.MainWindow,
                    // which is read only when the app is first activated.
                    this.Activated += App_Activated;
                    TelriTraLogin wo = new TelriTraLogin();
                    wo.Show();
                }
                else
                {
                    MainWindow wo = new MainWindow();
                    wo.Show();
                }

            }
            catch (Exception ex)
            {
                // Only the stack trace is shown, not the message, and the app keeps running with
                // no window if construction failed.
                MessageBox.Show(ex.StackTrace, "Error", MessageBoxButton.OK, MessageBoxImage.Error);
            }
        }

        private void App_Activated(object sender, EventArgs e)
        {
            // One-shot: unsubscribing first means the Closing hook is attached once, not on every
            // later activation.
            this.Activated -= App_Activated;
            this.MainWindow.Closing += MainWindow_Closing;
        }

        private void MainWindow_Closing(object sender, CancelEventArgs e)
        {
            // Declared before it is assigned so the lambda can unsubscribe itself from
            // MyMessageHelper.Closed.
            EventHandler closeEventHandler = null;
            closeEventHandler = (src, obj) =>
            {
                AppControls.MyMessageHelper.Closed -= closeEventHandler;
                closeEventHandler = null;
                if (AppControls.MyMessageHelper.DialogResult == true)
                {
                    // A new delegate for the same method and target compares equal, so this
                    // removes the handler added in the constructor.
                    this.DispatcherUnhandledException -= new System.Windows.Threading.DispatcherUnhandledExceptionEventHandler(this.App_DispatcherUnhandledException);

                    // Removed before Shutdown so the closing triggered by shutdown does not ask
                    // for confirmation again.
                    this.MainWindow.Closing -= MainWindow_Closing;
                    this.Shutdown();
                }
                else
                {
                    // Any answer other than true, including a null dialog result, keeps the window
                    // open.
                    e.Cancel = true;
                }
            };

            // Subscribed before the confirmation is shown so the Closed event cannot be missed.
            AppControls.MyMessageHelper.Closed += closeEventHandler;


            AppControls.MyMessageHelper.ShowConfirmation("Are you sure you want to close the Application, if not then Click on cancel?");
        }

        private void App_DispatcherUnhandledException(object sender, System.Windows.Threading.DispatcherUnhandledExceptionEventArgs e)
        {
            // Detached first so an exception thrown while building the report or writing the log
            // does not re-enter this handler.
            this.DispatcherUnhandledException -= new System.Windows.Threading.DispatcherUnhandledExceptionEventHandler(App_DispatcherUnhandledException);
            // Marking it handled keeps the application running after the error.
            e.Handled = true;
            try
            {

            // {6}, {8} and {9} are line breaks, and {11} places isClosing after the version even
            // though it is the last argument.
            string stErr = string.Format("UserName : {0} Firmnumber {1} Financialyear {2} DataString {3} Version {4} Close State:{11} DateTime : {5}{6} StackTrace{6}{7}{8}Message{9}{10}",
                ((App)Application.Current).gcUserid,
                ((App)Application.Current).gcFirmnumber,
                ((App)Application.Current).gcFinancialYear,
                ((App)Application.Current).gcDataString,
                 new System.Reflection.AssemblyName(Assembly.GetExecutingAssembly().FullName).Version.ToString(),
                 DateTime.Now.ToString(), Environment.NewLine, e.Exception.StackTrace, Environment.NewLine, Environment.NewLine, e.Exception.Message, isClosing);
            // Errors matching these texts are swallowed silently; they are neither shown nor
            // logged.
            if (stErr.Contains("System.Diagnostics.PerformanceCounterLib.") || stErr.ToLower().Contains("because it is being used by another process") ||
                stErr.ToLower().Contains("windows.window.set_owner"))
                return;

            if (isClosing)
                return;

            // The box is owned by the main window and shows the full report text.
            MessageBox.Show(this.MainWindow, stErr, "UnhandledException");

            // The Log folder is created beside the executable when it is missing.
            DirectoryInfo di = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory + @"\Log\");
            if (!di.Exists)
                di.Create();
            // Appends to a file named after CurrentUser.Userid, so each user gets their own log;
            // FileShare.ReadWrite lets other open handles keep writing to it.
            var fs = new FileStream(AppDomain.CurrentDomain.BaseDirectory + @"\Log\Error_" + CurrentUser.Userid + ".log", FileMode.Append, FileAccess.Write, FileShare.ReadWrite);
            using (var sw = new StreamWriter(fs))
                sw.WriteLine(stErr + Environment.NewLine);

            }
            finally
            {
                // Re-attached on every exit from the handler.
                this.DispatcherUnhandledException += new System.Windows.Threading.DispatcherUnhandledExceptionEventHandler(App_DispatcherUnhandledException);
            }
        }

        /// <summary>
        /// These four properties wrap public fields, so a write through either the property or the
        /// field is seen through both.
        /// </summary>
        public string ClientCode
        {
            get { return lcClientCode; }
            set { lcClientCode = value; }
        }
        public string ClientDet
        {
            get { return lcClientDet; }
            set { lcClientDet = value; }
        }
        public string Current_UserMode
        {
            get { return lc_Change_UserMode; }
            set { lc_Change_UserMode = value; }
        }
        public string InternalCode
        {
            get { return gcInternalcode; }
            set { gcInternalcode = value; }
        }
    }
}
