using System;

namespace Model
{
    /// <summary>
    /// Values of a data row as the contracts' types: a missing value (null or DBNull, or empty text)
    /// gives the type's default, or null for the nullable forms.
    /// </summary>
    public static class ModelConverters
    {
        private static bool IsMissing(object value)
        {
            return value == null || value == DBNull.Value;
        }

        public static System.DateTime DateTime(string value)
        {
            return string.IsNullOrWhiteSpace(value) ? default(System.DateTime) : Convert.ToDateTime(value);
        }

        public static System.DateTime DateTime(object value)
        {
            return IsMissing(value) ? default(System.DateTime) : Convert.ToDateTime(value);
        }

        public static System.DateTime? NullableDateTime(string value)
        {
            return string.IsNullOrWhiteSpace(value) ? (System.DateTime?)null : Convert.ToDateTime(value);
        }

        public static System.DateTime? NullableDateTime(object value)
        {
            return IsMissing(value) ? (System.DateTime?)null : Convert.ToDateTime(value);
        }

        public static short Int16(object value)
        {
            return IsMissing(value) ? (short)0 : Convert.ToInt16(value);
        }

        public static int Int32(object value)
        {
            return IsMissing(value) ? 0 : Convert.ToInt32(value);
        }

        public static long Int64(object value)
        {
            return IsMissing(value) ? 0 : Convert.ToInt64(value);
        }

        public static double Double(object value)
        {
            return IsMissing(value) ? 0 : Convert.ToDouble(value);
        }

        /// <summary>The bytes of a binary column; null when the row holds none.</summary>
        public static byte[] Byte(object value)
        {
            return value as byte[];
        }

        /// <summary>The text of the value without its surrounding blanks (the database pads fixed-width columns).</summary>
        public static string String(object value)
        {
            return IsMissing(value) ? string.Empty : Convert.ToString(value).Trim();
        }

        public static string StringWithoutTrim(object value)
        {
            return IsMissing(value) ? string.Empty : Convert.ToString(value);
        }

        public static bool Boolean(object value)
        {
            return !IsMissing(value) && Convert.ToBoolean(value);
        }

        /// <summary>Numbers read from text; empty text is null.</summary>
        public static class Nullable
        {
            public static int? Int32(string value)
            {
                return string.IsNullOrWhiteSpace(value) ? (int?)null : Convert.ToInt32(value);
            }

            public static long? Int64(string value)
            {
                return string.IsNullOrWhiteSpace(value) ? (long?)null : Convert.ToInt64(value);
            }

            public static double? Double(string value)
            {
                return string.IsNullOrWhiteSpace(value) ? (double?)null : Convert.ToDouble(value);
            }
        }
    }
}
