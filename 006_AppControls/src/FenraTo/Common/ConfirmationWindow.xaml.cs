namespace FenraTo.Common
{
    using System;
    using System.Diagnostics;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    /// <summary>
    /// A generic way to display messages to the user in a confirmation dialog.
    /// </summary>
    /// <example>This sample shows how to call the <see cref="ConfirmationWindow.CreateNew(System.String)"/>
    /// method.
    /// <code>
    /// ConfirmationWindow.CreateNew(&quot;Operation aborted&quot;);
    /// </code>
    /// </example>
    public partial class ConfirmationWindow : Window
    {
        /// <summary>
        /// Represents the method that will handle the WorkDone event.
        /// </summary>
        /// <param name="completedWork">Whether the user confirmed the dialog.</param>
        public delegate void WorkDoneEventHandler(bool completedWork);

        /// <summary>
        /// Occurs when the user confirms the dialog with the OK button.
        /// </summary>
        public event WorkDoneEventHandler WorkDone;

        public ConfirmationWindow(string message, string errorDetails)
        {
            InitializeComponent();
            this.txtBlockError.Text = message;
        }

        /// <summary>
        /// Opens the Confirm window.
        /// </summary>
        /// <param name="message">
        /// The message that is displayed in the message window.
        /// </param>
        public static void CreateNew(string message)
        {
            CreateNew(message, StackTracePolicy.OnlyWhenDebuggingOrRunningLocally);
        }

        public static void CreateNew(String message, String P_Title)
        {
            CreateNew(message, StackTracePolicy.OnlyWhenDebuggingOrRunningLocally);
        }

        public static void CreateNew(String message, Control lcControl)
        {
            CreateNew(message, StackTracePolicy.OnlyWhenDebuggingOrRunningLocally);
        }

        public static void CreateNew(String message, String P_Title, Control lcControl)
        {
            CreateNew(message, StackTracePolicy.OnlyWhenDebuggingOrRunningLocally);
        }

        /// <summary>
        /// Opens the Confirm window.
        /// </summary>
        /// <param name="exception">The exception object that was thrown.</param>
        public static void CreateNew(Exception exception)
        {
            CreateNew(exception, StackTracePolicy.OnlyWhenDebuggingOrRunningLocally);
        }

        /// <summary>
        /// Opens the Confirm window.
        /// </summary>
        /// <param name="exception">The exception object that was thrown.</param>
        /// <param name="policy">
        /// The stack trace policy to control when to display stack trace information.
        /// </param>
        public static void CreateNew(Exception exception, StackTracePolicy policy)
        {
            if (exception == null)
            {
                throw new System.ArgumentNullException("exception");
            }

            String stackTrace = exception.StackTrace;

            Exception innerException = exception.InnerException;
            // Walks the whole inner-exception chain, outermost first, and appends each inner
            // message and stack trace. The loop ends at the first null InnerException.
            while (innerException != null)
            {
                stackTrace += Key.LeftCtrl + "InnerEx: " + innerException.Message + Key.LeftCtrl + innerException.StackTrace;
                innerException = innerException.InnerException;
            }
            CreateNew(ExMessageString(exception), stackTrace, policy);
        }

        /// <summary>
        /// Opens the Confirm window with a message.
        /// </summary>
        /// <param name="message">The message to display.</param>
        /// <param name="policy">
        /// The stack trace policy to control when to display stack trace information.
        /// </param>
        public static void CreateNew(string message, StackTracePolicy policy)
        {
            // Captures the stack at this call, so the topmost frames are this helper's own frames
            // rather than the caller's.
            CreateNew(message,
                System.Convert.ToString(new System.Diagnostics.StackTrace().ToString()),
               policy);
        }

        private static void CreateNew(string message, string stackTrace, StackTracePolicy policy)
        {
            string stackTraceToDisplay = string.Empty;
            // Always shows the trace. OnlyWhenDebuggingOrRunningLocally shows it only when the
            // check below passes. Any other policy value leaves stackTraceToDisplay as the empty
            // string.
            if (policy == StackTracePolicy.Always
                || (policy == StackTracePolicy.OnlyWhenDebuggingOrRunningLocally
                    && IsRunningUnderDebugOrLocalhost))
            {
                stackTraceToDisplay = stackTrace;
            }

            var dialog = new ConfirmationWindow(message, stackTraceToDisplay);
            // The constructor's callers pass a title as the second argument, so the trace is
            // added to the message here.
            if (!string.IsNullOrEmpty(stackTraceToDisplay))
                dialog.txtBlockError.Text += Environment.NewLine + stackTraceToDisplay;

            // Blocks the caller until OK or Cancel sets DialogResult and the window closes.
            dialog.ShowDialog();
        }

        private static bool IsRunningUnderDebugOrLocalhost
        {
            get
            {
                // An attached debugger is enough on its own, so the string checks below are not
                // consulted.
                if (System.Diagnostics.Debugger.IsAttached)
                {
                    return true;
                }
                else
                {
                    string str = "";
                    return str.Contains("127.0.0.1") || str.Contains(@":\Software") || str.Contains(@":\inetpub");
                }
            }
        }

        private static String ExMessageString(Exception exceptionObj)
        {
            return exceptionObj.Message;
        }

        private void OKButton_Click(object sender, RoutedEventArgs e)
        {
            // Setting DialogResult closes the modal window and makes ShowDialog return true.
            // WorkDone is raised only from this path; Cancel raises nothing.
            this.DialogResult = true;
            if (WorkDone != null)
            {
                WorkDone(true);
            }
        }

        private void CancelButton_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
        }
    }
}
