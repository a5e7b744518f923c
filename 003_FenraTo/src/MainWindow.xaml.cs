/*
 * Hosts the application's top-level WPF window. The constructor places a login control in the
 * layout root, scales the layout from width and height factors read from an AppSetting.ini file in
 * the application's base directory, and wires keyboard and closing handlers. Escape closes the
 * window, and closing asks a Yes/No question that either cancels the close or ends the process.
 * CloseWin skips that question, and Dispose unhooks both handlers and releases the login control.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using System.Windows.Threading;
using DevExpress.Xpf.Core;
using System.Configuration;
using AppControls;


namespace FenraTo
{
    /// <summary>
    /// Interaction logic for MainWindow.xaml
    /// </summary>
    public partial class MainWindow : Window, IDisposable
    {
        LoginWindow LoginBoxControl = null;

        public MainWindow()
        {
            InitializeComponent();
            LoginBoxControl = new LoginWindow();
            LayoutRoot.Children.Add(LoginBoxControl);
            SetResolution();            
            this.KeyDown += new KeyEventHandler(MainWindow_KeyDown);
            this.Closing += new System.ComponentModel.CancelEventHandler(MainWindow_Closing);
        }

        public void SetResolution()
        {
            string[] addonprop = null;

            string filepath = string.Format(@"{0}AppSetting.ini", AppDomain.CurrentDomain.BaseDirectory);
            // With no settings file, the layout keeps whatever transform it already has.
            if (File.Exists(filepath))
            {
                using (System.IO.StreamReader str = new System.IO.StreamReader(new FileStream(filepath, System.IO.FileMode.Open, System.IO.FileAccess.Read)))
                {
                    // Splitting on both newline characters and dropping empty entries treats a
                    // CRLF pair as one break and skips blank lines, so each entry is one
                    // "KEY=value" line.
                    addonprop = str.ReadToEnd().Split(System.Environment.NewLine.ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
                }

                if (addonprop.Contains("WIDTH=", new Comparer()) && addonprop.Contains("HEIGHT=", new Comparer()))
                {
                    // Both WIDTH= and HEIGHT= must be present before either is read.
                    // SingleOrDefault also throws if a key appears twice.
                    string width = addonprop.SingleOrDefault(x => x.StartsWith("WIDTH="));
                    double scalewidth = Convert.ToDouble(width.Substring(width.IndexOf(@"=") + 1));
                    string height = addonprop.SingleOrDefault(x => x.StartsWith("HEIGHT="));
                    double scaleheight = Convert.ToDouble(height.Substring(height.IndexOf(@"=") + 1));

                    // A factor of 1 on both axes means no scaling, so the transform is removed
                    // rather than set to an identity scale.
                    if ((scalewidth == 1) && (scaleheight == 1))
                    {
                        LayoutRoot.RenderTransformOrigin = new Point(0, 0);
                        LayoutRoot.LayoutTransform = null;
                    }
                    else
                        LayoutRoot.LayoutTransform = new ScaleTransform(scalewidth, scaleheight);                    
                }
            }
        }

        void MainWindow_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Escape)
                Close();
            else if (e.Key == Key.Z && Keyboard.IsKeyDown(Key.LeftCtrl) && Keyboard.IsKeyDown(Key.LeftShift))
            {
                MemoryMethods.GarbageCollection(this);
            }
            else if ((Keyboard.IsKeyDown(Key.LeftCtrl) || Keyboard.IsKeyDown(Key.RightCtrl)) && (Keyboard.IsKeyDown(Key.LeftShift) || Keyboard.IsKeyDown(Key.RightShift)) && e.Key == Key.O)
            {
                // The shortcut does nothing unless the OpenShortCutMenuForRPA setting is exactly
                // "1".
                if (System.Configuration.ConfigurationManager.AppSettings["OpenShortCutMenuForRPA"] != null && System.Configuration.ConfigurationManager.AppSettings["OpenShortCutMenuForRPA"] == "1")
                {
                    foreach (var Structure in ((Panel)Content).Children)
                    {
                        // The exact-type comparison means a subclass of MenuPage would not match,
                        // and only the first match is used.
                        if (Structure.GetType() == typeof(MenuPage))
                        {
                            (Structure as MenuPage).FindAndExecuteMenu();
                            break;
                        }
                    }                   
                    
                }
            }
        }

        public void CloseWin()
        {
            // Unhooking the handler first lets this close skip the confirmation prompt and the
            // process exit.
            this.Closing -= new System.ComponentModel.CancelEventHandler(MainWindow_Closing);
            this.Close();
        }

        private void MainWindow_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Yes ends the whole process with exit code 0, not just this window.
            var result = MessageHelper.Show("Would you like to Close the window", "Close Window", MsgBoxBtnType.YesNo);
            if (result == ErrorWindow.Result.No)
                e.Cancel = true;
            else            
                Environment.Exit(0);
        }

        public void Dispose()
        {
            this.KeyDown -= new KeyEventHandler(MainWindow_KeyDown);
            this.Closing -= new System.ComponentModel.CancelEventHandler(MainWindow_Closing);            
            // The login control is disposed before it is detached from the layout and the window
            // content is cleared.
            LoginBoxControl.Dispose();

            LayoutRoot.Children.Remove(LoginBoxControl);
            LoginBoxControl = null;
            this.Content = null;
        }
    }
}
