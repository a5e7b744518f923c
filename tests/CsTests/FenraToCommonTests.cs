using System.Collections.Generic;
using System.Linq;
using FenraTo.AuditReport;
using Xunit;

namespace CsTests
{
    // WPF-free helpers of 003's small folders (AuditReport, Common, ...).
    public class FenraToCommonTests
    {
        // EqualityComparer keys a ListClass on Str1 alone and EqualityComparer1 on Str5 alone,
        // so Distinct keeps the first record of each key and ignores the other field.
        [Fact]
        public void ListClassComparersDeduplicateOnTheirOwnField()
        {
            var rows = new List<ListClass>
            {
                new ListClass { Str1 = "A", Str5 = "x" },
                new ListClass { Str1 = "A", Str5 = "y" },
                new ListClass { Str1 = "B", Str5 = "x" },
            };

            List<ListClass> byStr1 = rows.Distinct(new EqualityComparer()).ToList();
            Assert.Equal(new[] { "A:x", "B:x" }, byStr1.Select(r => r.Str1 + ":" + r.Str5));

            List<ListClass> byStr5 = rows.Distinct(new EqualityComparer1()).ToList();
            Assert.Equal(new[] { "A:x", "A:y" }, byStr5.Select(r => r.Str1 + ":" + r.Str5));
        }
    }
}
