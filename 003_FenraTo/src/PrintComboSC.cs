/*
 * Builds combo box entries from an enum's constants through reflection, pairing each constant's
 * name with its Description text. One extra entry is appended when a static print option holds a
 * particular value.
 */
using System;
using Model;
using System.ComponentModel;
using System.Reflection;

namespace FenraTo
{
    public class PrintComboSC
    {
        #region [PrintOutput]

        /// <summary>
        /// Each read builds a new source, so changes to the option flag show up on the next read.
        /// </summary>
        public ComboBoxSource PrintOutputSC
        {
            get 
            {
                return GetEnumSOurce<PrintOutputSC>();
            }


        }

        #endregion

        #region [Methods] 

        public static ComboBoxSource GetEnumSOurce<T>()
        {
            Type enumType = typeof(T);
            if (!enumType.IsEnum) { throw new ArgumentException("Type ‘" + enumType.Name + "’ is not an enum"); }

            ComboBoxSource source = new ComboBoxSource();
            FieldInfo[] field = enumType.GetFields();
            foreach (FieldInfo fi in field)
            {
                // Only literal fields are enum constants; this skips the enum's instance value
                // field.
                if (fi.IsLiteral)
                {
                    object value = fi.GetValue(enumType); DescriptionAttribute[] styleDescription = (DescriptionAttribute[])fi.GetCustomAttributes(typeof(DescriptionAttribute), false); string stylename = String.Empty;
                    // A constant without a Description gets an empty display text.
                    if (styleDescription != null && styleDescription.Length > 0)
                    { stylename = styleDescription[0].Description; }
                    // A constant Printer marked Description("To Printer") gives value "Printer"
                    // and display "To Printer".
                    ComboBoxData data = new ComboBoxData { CValueMember = value.ToString(), DisplayMember = stylename };
                    source.Add(data);
                }
            }

            // This check runs for any T, so the extra entry is added after the enum entries
            // whatever the enum.
            if (BillPrintOption.loOptionType == "brVyajBadlaS2680") {
                ComboBoxData data = new ComboBoxData { CValueMember = "EntirePdf", DisplayMember = "Entire PDF" };
                source.Add(data);
            }

            return source;
        }

        #endregion

    }
}
