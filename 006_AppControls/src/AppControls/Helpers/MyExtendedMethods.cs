/*
 * Static helpers for WPF resources and the visual tree. The two LoadResource overloads and
 * UnLoadResource add or remove dictionaries in Application.Current.Resources.MergedDictionaries.
 * ConfigureRadioButtonScope hooks Loaded and renames radio button groups so that equal group names
 * stay grouped only within one element. IsEnabled, FindParent and GetBaseControl walk element
 * trees to toggle controls or to find an ancestor.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Resources;

namespace AppControls.Helpers
{
    public static class MyExtendedMethods
    {
        /// <summary>
        /// to load resource for theme
        /// </summary>
        /// <param name="vURI">relative uri like /AppControls;component/Themes/Accent.xaml</param>
        public static ResourceDictionary LoadResource(string vURI)
        {
            var ressourceLocater = new Uri(vURI, UriKind.Relative);
            StreamResourceInfo streamInfo = Application.GetResourceStream(ressourceLocater);
            // The as-cast gives null when the loaded root is not a ResourceDictionary; then
            // nothing is merged and null is returned.
            var ressourceDictionary = XamlReader.Load(streamInfo.Stream) as ResourceDictionary;
            if (ressourceDictionary != null)
            {
                // There is no Contains check here, so each call merges a newly loaded dictionary
                // instance.
                Application.Current.Resources.MergedDictionaries.Add(ressourceDictionary);
            }

            return ressourceDictionary;
        }

        /// <summary>
        /// to load resource for theme
        /// </summary>
        public static void LoadResource(ResourceDictionary vResourceDictionary)
        {
            // The Contains check stops the same instance from being merged twice.
            if (vResourceDictionary != null && !Application.Current.Resources.MergedDictionaries.Contains(vResourceDictionary))
            {
                Application.Current.Resources.MergedDictionaries.Add(vResourceDictionary);
            }
        }

        /// <summary>
        /// to unload resource for theme
        /// </summary>
        public static void UnLoadResource(ResourceDictionary vResourceDictionary)
        {
            if (vResourceDictionary != null && Application.Current.Resources.MergedDictionaries.Contains(vResourceDictionary))
            {
                bool isremoved = Application.Current.Resources.MergedDictionaries.Remove(vResourceDictionary);
            }
        }

        public static void ConfigureRadioButtonScope(this FrameworkElement vFrameworkElement)
        {
            // Runs on every Loaded event; if Loaded fires again, each name gets one more suffix,
            // and names that were equal still match.
            vFrameworkElement.Loaded += (s, e) =>
            {
                try
                {
                    var radioButtons = ControlFinder.FindAllChildren<RadioButton>(vFrameworkElement);
                    // Sorting puts equal group names next to each other, so one pass with
                    // lastGroupName can give each run of names the same suffix.
                    List<RadioButton> orderedradiobuttons = radioButtons.OrderBy(cd => cd.GroupName).ToList();


                    String lastGroupName = String.Empty;
                    String uniquePostFix = String.Empty;

                    foreach (RadioButton rb in orderedradiobuttons)
                    {
                        // Example: names "A","A","B" become "A"+g1, "A"+g1, "B"+g2. Empty names
                        // sort first and match the initial empty lastGroupName, so they get the
                        // empty postfix and stay empty.
                        if (lastGroupName.Equals(rb.GroupName))
                            rb.GroupName = rb.GroupName + uniquePostFix;
                        else
                        {
                            lastGroupName = rb.GroupName;

                            uniquePostFix = Guid.NewGuid().ToString();
                            rb.GroupName = rb.GroupName + uniquePostFix;
                        }
                    }
                }
                catch (Exception ex)
                {
                    // Any exception during renaming is shown to the user in a message box and is
                    // not rethrown.
                    System.Windows.MessageBox.Show("Radio Button Groups Configuring Failed" + Environment.NewLine + Convert.ToString(ex.Message));
                }
            };
        }

        public static void IsEnabled(this DevExpress.Xpf.LayoutControl.LayoutGroup vLayoutGroup, bool vValue)
        {
            // Sets IsEnabled on each Control that LayoutHelper.ForEachElement visits; other
            // elements are skipped.
            DevExpress.Xpf.Core.Native.LayoutHelper.ForEachElement(vLayoutGroup, el =>
            {
                if (el is Control)
                {
                    // The exception is swallowed inside the lambda, so one failing control doesn't
                    // stop the walk over the rest.
                    try
                    {
                        (el as Control).IsEnabled = vValue;
                    }
                    catch (Exception)
                    {

                    }
                }
            });
        }

        /// <summary>
        /// Walks up the visual tree to find first parent of given type
        /// </summary>
        public static T FindParent<T>(this DependencyObject obj) where T : FrameworkElement
        {
            // The check starts with obj itself, so a T passed in is returned as is; null is
            // returned when the walk reaches the root without a match.
            while (obj != null)
            {
                T parent = obj as T;
                if (parent != null)
                    return parent;

                obj = VisualTreeHelper.GetParent(obj);
            }

            return default(T);
        }

        public static BaseControl GetBaseControl(this DependencyObject vDependencyObject)
        {
            BaseControl baseControl = null;

            // Uses the DevExpress LayoutHelper search instead of VisualTreeHelper; returns null
            // when it finds nothing.
            baseControl = DevExpress.Xpf.Core.Native.LayoutHelper.FindParentObject<BaseControl>(vDependencyObject);
            return baseControl;
        }
    }
}
