/*
 * Holds two string values per ListClass item and offers two comparers that judge items equal by
 * Str1 alone or by Str5 alone.
 */
using System.Collections.Generic;

namespace FenraTo.AuditReport
{
    public class ListClass
    {
        string str1, str5;
        public string Str1
        {
            get { return str1; }
            set { str1 = value; }
        }
        public string Str5
        {
            get { return str5; }
            set { str5 = value; }
        }
    }

    public class EqualityComparer : IEqualityComparer<ListClass>
    {

        public bool Equals(ListClass x, ListClass y)
        {
            return x.Str1 == y.Str1 && x.Str1 == y.Str1;
        }

        /// <summary>
        /// Hashes only Str1, so it stays consistent with Equals; a null Str1 throws here.
        /// </summary>
        public int GetHashCode(ListClass obj)
        {
            return obj.Str1.GetHashCode();
        }
    }

    public class EqualityComparer1 : IEqualityComparer<ListClass>
    {

        public bool Equals(ListClass x, ListClass y)
        {
            return x.Str5 == y.Str5 && x.Str5 == y.Str5;
        }

        /// <summary>
        /// Same rule for Str5: both the hash and equality use it alone.
        /// </summary>
        public int GetHashCode(ListClass obj)
        {
            return obj.Str5.GetHashCode();
        }
    }
}
