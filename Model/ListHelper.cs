using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace Model
{
    /// <summary>Copies of models, so that a screen can edit its own copy without touching the one it came from.</summary>
    public static class ListHelper
    {
        /// <summary>A new list holding a copy of each item; null for null.</summary>
        public static List<T> copy<T>(List<T> source) where T : class, new()
        {
            if (source == null)
                return null;
            return source.Select(copyListObject).ToList();
        }

        /// <summary>A new object with the public properties of the source; null for null.</summary>
        public static T copyListObject<T>(T source) where T : class, new()
        {
            if (source == null)
                return null;
            T target = new T();
            copyObject(target, source);
            return target;
        }

        /// <summary>Sets each public read-write property of target to the value it has in source.</summary>
        public static void copyObject<T>(T target, T source) where T : class
        {
            if (target == null || source == null)
                return;
            foreach (PropertyInfo property in typeof(T).GetProperties(BindingFlags.Public | BindingFlags.Instance))
            {
                if (property.CanRead && property.CanWrite && property.GetIndexParameters().Length == 0)
                    property.SetValue(target, property.GetValue(source, null), null);
            }
        }
    }
}
