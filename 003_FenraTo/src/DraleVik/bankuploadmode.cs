/*
 * Builds combo-box items from the literal members of an enum, pairing each member's name as the
 * value with its Description attribute text as the display text. BankUploadMod applies this to
 * BankUploadModeSC.
 */
using System;
using System.ComponentModel;
using System.ServiceModel;
using Model;
using System.Reflection;


namespace FenraTo.DraleVik
{
    public class BankUploadMode
    {
        public ComboBoxSource BankUploadMod
        {
            get { return GetEnumSOurce<BankUploadModeSC>(); }
        }

        public static ComboBoxSource GetEnumSOurce<T>()
        {
            Type t = typeof(T);

            // Passing a non-enum type throws here, before any items are built.
            if (!t.IsEnum)
                throw new ArgumentException("Type ‘" + t.Name + "’ is not an enum");

            ComboBoxSource list = new ComboBoxSource();

            FieldInfo[] fields = t.GetFields();

            foreach (FieldInfo field in fields)
            {

                // Enum types also expose an instance field that holds the underlying value; it is
                // not a literal, so skipping non-literals keeps only the declared members.
                if (!field.IsLiteral)
                    continue;
                object value = field.GetValue(t);
                DescriptionAttribute[] attributeColl = (DescriptionAttribute[])field.GetCustomAttributes(typeof(DescriptionAttribute), false);
                string strDesc = string.Empty;
                // A member without a Description attribute keeps an empty display text rather than
                // being dropped.
                if (attributeColl != null && attributeColl.Length > 0)
                {
                    strDesc = attributeColl[0].Description;
                }
                // The value text is the member's name, not its number, because ToString on a boxed
                // enum value yields the name.
                ComboBoxData tuple = new ComboBoxData { CValueMember = value.ToString(), DisplayMember = strDesc };
                list.Add(tuple);

            }

            return list;
        }
    }
}
