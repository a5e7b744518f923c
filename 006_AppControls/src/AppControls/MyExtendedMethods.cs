/*
 * Extension helpers for WPF and DevExpress UI code: binding setup, visual-tree searches, merging
 * resources into the application resources, mask checks on editors, and small collection
 * utilities. Property change notification runs through shared state: GetNotificationProperty
 * registers one attached property per owner type and property name, RegisterForNotification binds
 * that property to the element's property and stores the callback in a weak per-element table, and
 * OnNotificationChanged looks the callback up when the bound value changes. The tree searches walk
 * VisualTreeHelper either upward from a start element or depth-first down through its children.
 */
using System;
using System.Linq.Expressions;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows.Data;
using System.IO;
using AppControls;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using System.ComponentModel;
using System.Text.RegularExpressions;
using System.Linq;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Editors;
using DevExpress.Data.Mask;
using System.Reflection;
using System.Runtime.CompilerServices;


namespace AppControls
{
    public static class MyExtendedMethods
    //==================================
    {
        /// <summary>
        /// True at design time. MyControlManager and MyValidationPanel call it; the source held no
        /// body for it.
        /// </summary>
        public static bool IsInDesignTool(this FrameworkElement vElement)
        {
            return DesignerProperties.GetIsInDesignMode(vElement);
        }

        /// <summary>
        /// Fills the combo with the values of the enum TEnum, as TValue items. MyStyleSettings calls
        /// it for its enum combos; the source held no body for it.
        /// </summary>
        public static void SetupComboBoxEnumItemSource<TEnum, TValue>(this ComboBoxEdit vComboBoxEdit)
        {
            // TValue must be a type that each boxed enum value can be cast to, such as TEnum
            // itself or object; otherwise ToList throws InvalidCastException here.
            vComboBoxEdit.ItemsSource = Enum.GetValues(typeof(TEnum)).Cast<TValue>().ToList();
        }

        /// <summary>
        /// Binds the dependency property two-way to the named path on vSource; the overloads below
        /// add a converter and then a chosen binding mode.
        /// </summary>
        public static void AttachBinding(this FrameworkElement vFrameworkElement, DependencyProperty vDependencyProperty, object vSource, string vProperty)
        {
            Binding mBinding = new Binding() { Source = vSource, Path = new PropertyPath(vProperty), Mode = BindingMode.TwoWay };

             vFrameworkElement.SetBinding(vDependencyProperty, mBinding);
        }

        public static bool HasRows<TSource>(this IEnumerable<TSource> source)
        {
            // Count() walks the whole sequence unless it is a collection with a known count; a
            // null source throws ArgumentNullException.
            return source.Count() > 0;
        }

        public static void AttachBinding(this FrameworkElement vFrameworkElement, DependencyProperty vDependencyProperty, object vSource, string vProperty, IValueConverter vValue)
        {
            Binding mBinding = new Binding() { Source = vSource, Path = new PropertyPath(vProperty), Mode = BindingMode.TwoWay, Converter = vValue };

            vFrameworkElement.SetBinding(vDependencyProperty, mBinding);
        }

        public static void AttachBinding(this FrameworkElement vFrameworkElement, DependencyProperty vDependencyProperty, object vSource, string vProperty, IValueConverter vValue, BindingMode vMode)
        {
            Binding mBinding = new Binding() { Source = vSource, Path = new PropertyPath(vProperty), Mode = vMode, Converter = vValue };

            vFrameworkElement.SetBinding(vDependencyProperty, mBinding);
        }

        public static string CSV<TSource>(
       this IEnumerable<TSource> source,
       Func<TSource, string> selector)
        {
            // Joins with line breaks, not commas: a selector yielding "a" and "b" gives "a",
            // Environment.NewLine, "b".
            return string.Join(Environment.NewLine, source.Select(selector).ToArray());
        }

        public static string Join<TSource>(
       this IEnumerable<TSource> source, string Seperator,
       Func<TSource, string> selector)
        {
            return string.Join(Seperator, source.Select(selector).ToArray());
        }


        /// <summary>
        /// A null list gives an empty collection rather than null; otherwise the items are copied,
        /// so later changes to vList do not show in the result.
        /// </summary>
        public static ObservableCollection<T> ToObservableCollection<T>(this List<T> vList)
        {
            if (vList != null)
            {

                return new ObservableCollection<T>(vList);
            }
            else
            {
                return new ObservableCollection<T>();
            }



        }

        public static void IsEnabled(this LayoutGroup vLayoutGroup, bool vValue)
        {
            // Sets IsEnabled on every Control that LayoutHelper.ForEachElement visits in the
            // group; elements that are not controls are left as they are.
            LayoutHelper.ForEachElement(vLayoutGroup, element => { if (element is Control) { (element as Control).IsEnabled = vValue; } else if (element is Button) { (element as Button).IsEnabled = vValue; } });
        }



        private static void RemovePreviewKeyDownEventHandlers(Button button)
        //-----------------------------------------------------------------
        {
            Type type = typeof(Control);

            var eventField = type.GetField("PreviewKeyDownEvent", BindingFlags.Static | BindingFlags.NonPublic);
            var eventKey = eventField.GetValue(button);

            var propertyInfo = button.GetType().GetProperty("Events", BindingFlags.Instance | BindingFlags.NonPublic);
            var eventHandlerList = (EventHandlerList)propertyInfo.GetValue(button, null);
            eventHandlerList.RemoveHandler(eventKey, eventHandlerList[eventKey]);
        }


        /// <summary>
        /// The callback fires whenever the bound property on element changes, because the binding
        /// targets an attached property, registered once per name and owner, whose change handler
        /// calls the callback kept for this element.
        /// </summary>
        public static Binding RegisterForNotification(this FrameworkElement element, string propertyName, Type vOwner,  PropertyChangedCallback callback)
        {

            //Listen to the changes of the property passed using the Binding mechanism via a dummy Dependency Property
            Binding mBinding = new Binding(propertyName) { Source = element };
            // The same name and owner always yield the same attached property, so registering
            // again replaces the earlier callback for this element.
            DependencyProperty dependencyProperty = GetNotificationProperty(propertyName, vOwner);
            mNotificationCallbacks.GetOrCreateValue(element)[dependencyProperty] = callback;

            // The callback is stored before SetBinding because the binding may push its first
            // value right away, and that change has to find the callback.
            element.SetBinding(dependencyProperty, mBinding);

            return mBinding;

        }

        public static void RemoveRegisterForNotification(this FrameworkElement element, string propertyName, Type vOwner)
        {
            // Resolves the same attached property RegisterForNotification used; the callback is
            // removed first, so setting the value to null afterwards reaches no callback.
            DependencyProperty dependencyProperty = GetNotificationProperty(propertyName, vOwner);
            Dictionary<DependencyProperty, PropertyChangedCallback> mCallbacks;
            if (mNotificationCallbacks.TryGetValue(element, out mCallbacks))
            {
                mCallbacks.Remove(dependencyProperty);
            }
            element.SetValue(dependencyProperty, null);

        }

        /// <summary>
        /// Cache of registered attached properties, keyed by owner and property name;
        /// RegisterAttached throws if a name is registered twice on one owner, so every
        /// registration goes through this lock.
        /// </summary>
        private static readonly Dictionary<string, DependencyProperty> mNotificationProperties = new Dictionary<string, DependencyProperty>();
        /// <summary>
        /// Elements are held weakly, so an element's callback dictionary goes away when the element
        /// is collected.
        /// </summary>
        private static readonly ConditionalWeakTable<DependencyObject, Dictionary<DependencyProperty, PropertyChangedCallback>> mNotificationCallbacks = new ConditionalWeakTable<DependencyObject, Dictionary<DependencyProperty, PropertyChangedCallback>>();

        private static DependencyProperty GetNotificationProperty(string propertyName, Type vOwner)
        {
            // For owner type X and property "Text" the key is X's assembly-qualified name plus
            // "|Text", and the registered name is "DependencyPropertyFor_Text".
            string mKey = vOwner.AssemblyQualifiedName + "|" + propertyName;
            DependencyProperty mProperty;
            lock (mNotificationProperties)
            {
                if (!mNotificationProperties.TryGetValue(mKey, out mProperty))
                {
                    // Typed as object so properties of any type can be bound; the default value is
                    // null.
                    mProperty = DependencyProperty.RegisterAttached("DependencyPropertyFor_" + propertyName, typeof(object), vOwner, new PropertyMetadata(OnNotificationChanged));
                    mNotificationProperties.Add(mKey, mProperty);
                }
            }
            return mProperty;
        }

        private static void OnNotificationChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            Dictionary<DependencyProperty, PropertyChangedCallback> mCallbacks;
            PropertyChangedCallback mCallback;
            // e.Property tells which registered property changed, so one element can hold
            // callbacks for several watched properties.
            if (mNotificationCallbacks.TryGetValue(d, out mCallbacks) && mCallbacks.TryGetValue(e.Property, out mCallback) && mCallback != null)
            {
                mCallback(d, e);
            }
        }



        public static ResourceDictionary LoadResource(string vURI)
        {
            // The relative URI is resolved against the application, and the dictionary loads when
            // Source is set, so a missing resource throws here.
            ResourceDictionary mResourceDictionary = new ResourceDictionary { Source = new Uri(vURI, UriKind.Relative) };
            if (mResourceDictionary != null)
            {
                // Unlike the overload below, this adds the dictionary without checking whether it
                // is already merged.
                Application.Current.Resources.MergedDictionaries.Add(mResourceDictionary);
            }
            return mResourceDictionary;
        }


        public static void LoadResource(ResourceDictionary vResourceDictionary)
        {
            if (vResourceDictionary != null && !Application.Current.Resources.MergedDictionaries.Contains(vResourceDictionary))
            {
                Application.Current.Resources.MergedDictionaries.Add(vResourceDictionary);
            }
        }

        public static void UnLoadResource(ResourceDictionary vResourceDictionary)
        {
            if (vResourceDictionary != null && Application.Current.Resources.MergedDictionaries.Contains(vResourceDictionary))
            {
                bool mRemoved = true;
                // Remove takes out only the first occurrence; a dictionary merged twice stays
                // merged once.
                mRemoved = Application.Current.Resources.MergedDictionaries.Remove(vResourceDictionary);

            }
        }


        public static BaseControl GetBaseControl(this DependencyObject vDependencyObject)
        {
            // In the designer no search is made and null is returned.
            if (DesignerProperties.GetIsInDesignMode(vDependencyObject)) return null;
            BaseControl mBaseControl = null;

            // Returns whatever LayoutHelper.FindParentObject yields for BaseControl.
            mBaseControl = LayoutHelper.FindParentObject<BaseControl>(vDependencyObject);


            return mBaseControl;
        }




        //------------------------------------------------------------------------------------------------
        public static object FindErrorControl(this BaseControl vBaseControl, string vErrorMessage)
        //------------------------------------------------------------------------------------------------
        {
            object mReturn = null;
            // Matches an enabled BaseEdit whose validation error content, converted to a string,
            // equals vErrorMessage; the lambda assigns on each match, so the last match visited is
            // returned, or null if none.
            LayoutHelper.ForEachElement(vBaseControl, element => { if ((element is BaseEdit) && (((BaseEdit)element).ValidationError != null) && (Convert.ToString(((BaseEdit)element).ValidationError.ErrorContent) == vErrorMessage) && ((BaseEdit)element).IsEnabled == true) { mReturn = element; } });
            return mReturn;
        }



        public static bool IsIncompleteMask(this BaseEdit mBaseEdit)
        //---------------------------------------------------------

        {
            bool mReturn = false;
            TextEdit mTextEdit = mBaseEdit as TextEdit;
            // Only TextEdit carries a mask, so any other editor is never reported incomplete.
            if (mTextEdit == null)
            {
                mReturn = false;
            }
            else if ((string.IsNullOrEmpty(mBaseEdit.DisplayText) && mTextEdit.AllowNullInput == true) || string.IsNullOrEmpty(mTextEdit.Mask))
            {
                // Empty text where null input is allowed, or no mask at all, counts as complete.
                mReturn = false;
            }
            else
            {
                // Builds a regular-expression mask manager from the editor's own mask settings and
                // feeds it the displayed text; for mask \d{3} and text "12" IsMatch is false, so
                // the result is true.
                RegExpMaskManager mManager = new RegExpMaskManager(mTextEdit.Mask, false, mTextEdit.MaskAutoComplete != AutoCompleteType.None, mTextEdit.MaskAutoComplete == AutoCompleteType.Optimistic, mTextEdit.MaskShowPlaceHolders, mTextEdit.MaskPlaceHolder, mTextEdit.MaskCulture);
                mManager.SetInitialEditText(mBaseEdit.DisplayText);
                mReturn = !mManager.IsMatch;
            }


            //Added as in case of Mask Not Match EditValue Gets updated to ""
            if (mReturn == true && mBaseEdit.HasValidationError == false)
            {
                // Calling this check can change the editor: an incomplete mask on an editor
                // without a validation error clears EditValue to null.
                mTextEdit.EditValue = null;
            }

            return mReturn;
        }

        /// <summary>
        /// Starts with obj itself, so obj is returned when it already is a T;
        /// VisualTreeHelper.GetParent throws for objects that are neither Visual nor Visual3D.
        /// </summary>
        public static T FindParent<T>(this DependencyObject obj) where T : DependencyObject
        {
            while (obj != null)
            {
                T o = obj as T;
                if (o != null)
                    return o;

                obj = VisualTreeHelper.GetParent(obj);
            }
            return null;
        }

        /// <summary>
        /// Same upward walk, but only a T whose Name equals name exactly (case-sensitive) is
        /// returned.
        /// </summary>
        public static T FindParent<T>(this DependencyObject obj, string name) where T : FrameworkElement
        {
            while (obj != null)
            {
                T o = obj as T;
                if (o != null && o.Name == name)
                    return o;

                obj = VisualTreeHelper.GetParent(obj);
            }
            return null;
        }

        /// <summary>
        /// Finds a Child of a given item in the visual tree. 
        /// </summary>
        /// <param name="parent">An ancestor of the queried item.</param>
        /// <typeparam name="T">The type of the queried item.</typeparam>
        /// <param name="childName">x:Name or Name of child. </param>
        /// <returns>The first child item that matches the submitted type parameter. 
        /// If not matching item can be found, 
        /// null is returned.</returns>
        public static T FindChild<T>(this DependencyObject parent, string childName)
           where T : DependencyObject
        {
            // Confirm parent is valid. 
            if (parent == null) return null;

            // Depth-first search: a child that is not a T is searched recursively, a T with a
            // wrong name is skipped without searching below it, and an empty childName accepts the
            // first T found.
            T foundChild = null;

            int childrenCount = VisualTreeHelper.GetChildrenCount(parent);
            for (int i = 0; i < childrenCount; i++)
            {
                var child = VisualTreeHelper.GetChild(parent, i);
                // If the child is not of the request child type child
                if (!(child is T))
                {
                    //recursively drill down the tree
                    foundChild = FindChild<T>(child, childName);

                    // If the child is found, break so we do not overwrite the found child. 
                    if (foundChild != null) break;
                }
                else if (!string.IsNullOrEmpty(childName))
                {
                    var frameworkElement = child as FrameworkElement;
                    // If the child's name is set for search
                    if (frameworkElement != null && frameworkElement.Name == childName)
                    {
                        // if the child's name is of the request name
                        foundChild = (T)child;
                        break;
                    }
                }
                else
                {
                    // child element found.
                    foundChild = (T)child;
                    break;
                }
            }

            return foundChild;
        }

        public static T FindControlByType<T>(this DependencyObject container) where T : DependencyObject
        {
            // A null name accepts the first T of any name.
            return FindControlByType<T>(container, null);
        }

        /// <summary>
        /// Get the last ancestor of a given type.  Will chase the visual tree via VisualTreeHelper.GetParent,
        /// but follows IBreakVisualParenting.Parent for elements that implement it.
        /// </summary>
        /// <typeparam name="T">The type being search for.</typeparam>
        /// <param name="element">The element to start searching from.</param>
        /// <returns></returns>
        public static T LastVisualAncestorOfType<T>(this DependencyObject element) where T : DependencyObject
        {
            T candidate = null;
            // Begins at the parent, so element itself is never a candidate; candidate is
            // overwritten on each match, so the outermost T is returned.
            DependencyObject candidateParent = VisualTreeHelper.GetParent(element);
            while (candidateParent != null)
            {
                if (candidateParent is T)
                    candidate = (T)candidateParent;

                // Elements implementing IBreakVisualParenting supply their own parent, which is
                // followed instead of the visual tree.
                if (candidateParent is IBreakVisualParenting)
                    candidateParent = ((IBreakVisualParenting)candidateParent).Parent;
                else
                    candidateParent = VisualTreeHelper.GetParent(candidateParent);
            }
            return candidate;
        }

        public interface IBreakVisualParenting
        {
            DependencyObject Parent { get; }
        }

        public static T FindControlByType<T>(this DependencyObject container, string name) where T : DependencyObject
        {
            T foundChild = null;
            for (int i = 0; i < VisualTreeHelper.GetChildrenCount(container); i++)
            {
                // A null name matches any T; unlike FindChild, a T with a different name is still
                // searched below through the next branch.
                if (VisualTreeHelper.GetChild(container, i) is T && (VisualTreeHelper.GetChild(container, i).GetValue(FrameworkElement.NameProperty).Equals(name) || name == null))
                {
                    foundChild = (T)VisualTreeHelper.GetChild(container, i);
                    break;
                }
                else if (VisualTreeHelper.GetChildrenCount(VisualTreeHelper.GetChild(container, i)) > 0)
                {
                    foundChild = FindControlByType<T>(VisualTreeHelper.GetChild(container, i), name);
                    if (foundChild != null)
                    {
                        break;
                    }

                }
            }
            return foundChild;
        }

        public static void ConfigureRadioButtonScope(this FrameworkElement vFrameworkElement)
        {
            // The work waits for Loaded, when the child radio buttons exist, and runs again on
            // every later Loaded event.
            vFrameworkElement.Loaded += (foriginatingWindow, e2) =>
             {

                 try
                 {
                     List<RadioButton> mRadioButtons = ControlFinder.FindAllChildren<RadioButton>(vFrameworkElement, null);

                     // Sorting puts equal group names next to each other, so each distinct name
                     // gets one new GUID suffix: names "A","A","B" become "A"+g1, "A"+g1, "B"+g2,
                     // and same-named groups in another scope no longer share selection.
                     mRadioButtons = mRadioButtons.OrderBy(mProp => mProp.GroupName).ToList();
                     // Starting both strings empty means buttons with an empty GroupName, which
                     // sort first, match the first branch and keep an empty name.
                     string mCurrentRadioButtonGroupName = string.Empty;
                     string mRadioGroupNameConcat = string.Empty;
                     foreach (RadioButton mRadioButton in mRadioButtons)
                     {
                         if (mCurrentRadioButtonGroupName.Equals(mRadioButton.GroupName))
                         {
                             mRadioButton.GroupName = mRadioButton.GroupName + mRadioGroupNameConcat;
                         }
                         else
                         {
                             mCurrentRadioButtonGroupName = mRadioButton.GroupName;
                             mRadioGroupNameConcat = Guid.NewGuid().ToString();
                            mRadioButton.GroupName = mRadioButton.GroupName + mRadioGroupNameConcat;
                         }
                     }



                 }
                 catch (Exception e)
                 {
                     // Errors are shown in a message instead of propagating out of the Loaded
                     // handler.
                     MessageHelper.Show("Error", Convert.ToString(e));
                 }


             };
        }

        public static void Swap<T>(this ObservableCollection<T> collection, T obj1, T obj2)
        {
            // Nothing happens if either item is missing or both resolve to the same index; with
            // duplicates, IndexOf takes the first occurrence.
            if (!(collection.Contains(obj1) && collection.Contains(obj2)))
            { return; }
            List<int> ind = new List<int> { collection.IndexOf(obj1), collection.IndexOf(obj2) };
            if (ind[0] == ind[1])
                return;
            ind.Sort();
            List<T> items = new List<T> { collection[ind[0]], collection[ind[1]] };
            // The higher index is removed first so the lower one stays valid; for [a,b,c,d]
            // swapping b and d: remove 3 gives [a,b,c], remove 1 gives [a,c], then inserts give
            // [a,d,c] and [a,d,c,b].
            collection.RemoveAt(ind[1]);
            collection.RemoveAt(ind[0]);
            collection.Insert(ind[0], items[1]);
            collection.Insert(ind[1], items[0]);
        }

        public static void BeginInvoke(this System.Windows.Threading.Dispatcher CurrentDispatcher, Action vAction)
        {
            // Queues vAction on the dispatcher and returns at once; the returned operation is not
            // kept, so callers cannot wait on it.
            var vDispatcherOperation= CurrentDispatcher.BeginInvoke(vAction);
        }



        /// <summary>
        /// Appends the elements in the order given.
        /// </summary>
        public static void AddMany<T>(this List<T> list, params T[] elements)
        //--------------------------------------------------------
        {
            for (int i = 0; i < elements.Length; i++)
            {
                list.Add(elements[i]);
            }
        }



    }
}
