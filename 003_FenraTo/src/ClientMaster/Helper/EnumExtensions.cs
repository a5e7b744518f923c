/*
 * Returns the text of an enum value's first DescriptionAttribute, read by reflection from the
 * matching field. When the member declares none, it falls back to the member name.
 */
using System;
using System.ComponentModel;
using System.Reflection;

namespace FenraTo.ClientMaster.Helper
{
   public static class EnumExtensions
    {
        //Description enum mey hey Description
        public static string Description(this Enum value)
        {
            Type type = value.GetType();
            FieldInfo fieldInfo = type.GetField(value.ToString());
            DescriptionAttribute[] attributes = (DescriptionAttribute[])(fieldInfo.GetCustomAttributes(typeof(DescriptionAttribute), false));
            return attributes.Length == 0 ? value.ToString() : attributes[0].Description;
        }
    }
}
