/*
 * Builds a combo-box data source from an enum's members, pairing each member's name with its
 * Description attribute text. The instance property applies the static generic builder to
 * BankUploadModeSC, and the builder reads the enum's fields by reflection.
 */
using System;
using System.ComponentModel;

namespace FenraTo.DayToDay
{
    public class BankUploadMode
    {
        public Model.ComboBoxSource BankUploadMod
        {
            get
            {
                return GetEnumSOurce<BankUploadModeSC>();
            }
        }
        public static Model.ComboBoxSource GetEnumSOurce<T>()
        {
            Type type = typeof(T);
            // A non-enum type argument is rejected before any fields are read.
            if (!type.IsEnum) throw new ArgumentException("Type ‘" + type.Name + "’ is not an enum");

            Model.ComboBoxSource cs = new Model.ComboBoxSource();
            var fields = type.GetFields();
            foreach (var field in fields)
            {
                // Only the literal fields are enum members; the enum's instance storage field is
                // not literal and is skipped.
                if (field.IsLiteral)
                {
                    object value = field.GetValue(type);
                    DescriptionAttribute[] attributes = (DescriptionAttribute[])field.GetCustomAttributes(typeof(DescriptionAttribute), false);
                    string text = string.Empty;
                    // A member without a Description gets an empty display text rather than its
                    // name.
                    if (attributes != null && attributes.Length > 0)
                    {
                        text = attributes[0].Description;
                    }

                    // The value is the member's name, not its number, because the boxed enum's
                    // ToString returns the name.
                    Model.ComboBoxData d = new Model.ComboBoxData
                    {
                        CValueMember = value.ToString(),
                        DisplayMember = text
                    };
                    cs.Add(d);
                }
            }

            return cs;
        }
    }
}
