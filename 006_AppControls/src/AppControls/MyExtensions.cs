/*
 * Copies List and ObservableCollection contents, or a single object, by creating a new T for each
 * element and assigning every writable public instance property from the source. The copy is
 * shallow: a property holding a reference points at the same object in both source and copy. Each
 * method catches any exception and returns what it built so far, so a failure partway through
 * gives a shorter collection or a partly filled object rather than an error.
 */
using System;
using System.Collections.Generic;

namespace AppControls
{
    public static class MyExtensions
    {

        /// <summary>
        /// A null source list throws inside the try and is caught, so the result is an empty list
        /// rather than an exception.
        /// </summary>
        public static List<T> copy<T>(this List<T> obj1)
        {
            List<T> l = new List<T>();

            try
            {

                Type t = typeof(T);
                foreach (T item in obj1)
                {

                    // T needs a public parameterless constructor; without one the exception is
                    // swallowed and only the items copied before it are returned.
                    object a = Activator.CreateInstance(typeof(T));
                    var properties = typeof(T).GetProperties(System.Reflection.BindingFlags.Instance |
                                       System.Reflection.BindingFlags.Public);

                    foreach (var item2 in properties)
                    {

                        if (item2.CanWrite)
                        {
                            
                            item2.SetValue(a, item2.GetValue(item, null), null);

                        }
                    }

                    l.Add((T)a);
                }
            }
            catch (Exception)
            {
            }
            return l;
        }
        public static System.Collections.ObjectModel.ObservableCollection<T> copy<T>(this System.Collections.ObjectModel.ObservableCollection<T> obj1)
        {
            System.Collections.ObjectModel.ObservableCollection<T> l = new System.Collections.ObjectModel.ObservableCollection<T>();

            try
            {

                Type t = typeof(T);
                foreach (T item in obj1)
                {

                    object a = Activator.CreateInstance(typeof(T));
                    var properties = typeof(T).GetProperties(System.Reflection.BindingFlags.Instance |
                                       System.Reflection.BindingFlags.Public);

                    foreach (var item2 in properties)
                    {

                        if (item2.CanWrite)
                        {
                            // Every property name falls to the default case, so all writable
                            // properties are copied, just as in the List overload.
                            switch (item2.Name)
                            {
                                default:
                                    item2.SetValue(a, item2.GetValue(item, null), null);
                                    break;
                            }
                        }
                    }

                    l.Add((T)a);
                }
            }
            catch (Exception)
            {
            }
            return l;
        }

        /// <summary>
        /// This is not an extension method, so call it as MyExtensions.copyObject(x). The instance
        /// is created outside the try, so a missing constructor throws; a failing property read or
        /// write leaves the remaining properties at their defaults.
        /// </summary>
        public static T copyObject<T>(T obj)
        {

            object a = Activator.CreateInstance(typeof(T));

            try
            {

                var properties = typeof(T).GetProperties(System.Reflection.BindingFlags.Instance |
                                   System.Reflection.BindingFlags.Public);

                foreach (var item2 in properties)
                {
                    if (item2.CanWrite)
                    {
                        item2.SetValue(a, item2.GetValue(obj, null), null);
                    }
                }
            }
            catch (Exception)
            {
            }
            return (T)a;
        }
    }

}
