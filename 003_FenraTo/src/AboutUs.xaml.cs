/*
 * Loads a user control from an assembly file beside the application and places it in this
 * control's grid. Initialize does all the work: it shows LayoutRoot, looks for
 * Documents\AboutUs.dll under the application base directory, creates the type whose full name is
 * AboutUs.AboutUs as a UserControl, adds it to grid, then collapses LayoutRoot again.
 */
namespace FenraTo
{
    using System;
    using System.CodeDom.Compiler;
    using System.IO;
    using System.Reflection;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Markup;
    using System.Windows.Resources;

    public partial class AboutUs : UserControl
    {
        public StreamResourceInfo _StreamResourceInfo { get; set; } 

        public AboutUs()
        {
            InitializeComponent();
           
        }

        public void Initialize()
        {
            LayoutRoot.Visibility = Visibility.Visible;
            string filepath = AppDomain.CurrentDomain.BaseDirectory + "Documents\\AboutUs.dll";
            try
            {
                // If the file is absent, nothing is loaded and no message appears; only the
                // LayoutRoot visibility changes.
                if (System.IO.File.Exists(filepath))
                {
                    UserControl assemInstance = null;
                    var value = Assembly.LoadFile(filepath);
                    var instance = value.CreateInstance("AboutUs.AboutUs", true);
                    Assembly assembly = Assembly.LoadFrom(filepath);
                    Type[] assemblyTypes = assembly.GetTypes();
                    foreach (Type type in assemblyTypes)
                    {
                        // The match is on the exact full name and the loop stops at the first hit;
                        // if no type matches, assemInstance stays null.
                        if (type.FullName == "AboutUs.AboutUs")
                        {
                            assemInstance = Activator.CreateInstance(type) as UserControl;
                            break;
                        }
                    }
                    grid.Children.Add(assemInstance);
                }
            }
            catch (Exception ex)
            {
                // Any failure while loading the file, reading its types or constructing the
                // control is shown through the shared message helper and goes no further.
                AppControls.MyMessageHelper.ShowError(ex);
            }
            // This runs after both success and a caught error, so LayoutRoot ends up collapsed
            // either way.
            LayoutRoot.Visibility = Visibility.Collapsed;
        }
    }
}
