/*
 * Searches the WPF visual tree for controls: upward for the nearest ancestor of a type, downward
 * for the first or all descendants of a type, plus a pass-through for registering property-change
 * callbacks. The searches use VisualTreeHelper, so they only find elements present in the visual
 * tree at the time of the call.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;
using System.Windows.Data;

namespace AppControls
{
    public static class ControlFinder
    {
        public static void RegisterForNotification(string propertyName, FrameworkElement element, Type vOwner, PropertyChangedCallback callback)
        {
            // MyExtendedMethods registers the attached property once per name and owner and keeps
            // the callback per element, so the same screen can be opened again. The callback fires
            // whenever the bound element property changes.
            element.RegisterForNotification(propertyName, vOwner, callback);
        }

        /// <summary>
        /// Walks up one parent per recursive call, starting above control itself, and returns the
        /// first parent of type T; it returns null when it reaches the root or a parent that is not
        /// a UIElement.
        /// </summary>
        public static T FindParent<T>(UIElement control) where T : UIElement
        {
            UIElement parent = VisualTreeHelper.GetParent(control) as UIElement;
            if (parent != null)
            {
                if (parent is T)
                {
                    return parent as T;
                }
                else
                {
                    return FindParent<T>(parent);
                }
            }

            return default(T);
        }

        public static T FindControlByType<T>(DependencyObject container) where T : DependencyObject
        {
            return FindControlByType<T>(container, null);
        }

        /// <summary>
        /// Depth-first, pre-order search that stops at the first match: a child matches if it is a
        /// T and either name is null or its Name equals name. Recursion descends only into children
        /// that have children of their own, and a match in an earlier subtree wins over later
        /// siblings.
        /// </summary>
        public static T FindControlByType<T>(DependencyObject container, string name) where T : DependencyObject
        {
            T control = default(T);
            int nSum = VisualTreeHelper.GetChildrenCount(container);
            for (int i = 0; i < nSum; i++)
            {
                if (VisualTreeHelper.GetChild(container, i) is T && (VisualTreeHelper.GetChild(container, i).GetValue(FrameworkElement.NameProperty).Equals(name) || (name == null)))
                {
                    control = (T)VisualTreeHelper.GetChild(container, i);
                    break;
                }
                else if (VisualTreeHelper.GetChildrenCount(VisualTreeHelper.GetChild(container, i)) > 0)
                {
                    control = FindControlByType<T>(VisualTreeHelper.GetChild(container, i), name);
                    if (control != null)
                    {
                        break;
                    }
                }
            }
            return control;
        }

        /// <summary>
        /// 查找所有的子元素（根元素）
        /// </summary>
        /// <typeparam name="T">子元素类型（可以是基类）</typeparam>
        /// <param name="ele">根元素</param>
        /// <param name="whereFunc">子元素的查找条件</param>
        public static List<T> FindAllChildren<T>(this FrameworkElement ele, Func<DependencyObject, bool> whereFunc = null) where T : class
        {
            // Returns null only for a null root; recursive calls always pass a non-null element,
            // so nested results are lists, possibly empty.
            if (ele == null)
                return null;

            var list = new List<T>();

            int count = VisualTreeHelper.GetChildrenCount(ele);
            for (int i = 0; i < count; i++)
            {
                var child = VisualTreeHelper.GetChild(ele, i);

                // A child rejected by whereFunc is skipped together with its whole subtree, not
                // just left out of the result.
                if (whereFunc != null && !whereFunc(child))
                    continue;

                if (child is T)
                    list.Add(child as T);

                // Children that match T but are not FrameworkElements are still added above; only
                // their descendants go unsearched.
                if (!(child is FrameworkElement))
                    continue;

                list.AddRange((child as FrameworkElement).FindAllChildren<T>(whereFunc));
            }

            return list;
        }

    }
}
