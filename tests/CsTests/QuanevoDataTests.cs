using System.Collections.Generic;
using System.Dynamic;
using System.Linq;
using FenraTo.QuanevoData.FinancialDetails;
using Xunit;

namespace CsTests
{
    // WPF-free rules of 003 QuanevoData.
    public class QuanevoDataTests
    {
        // Branchwise details binds the rows read as dictionaries through Expando(): one object per row,
        // in the order read, each key a member holding its value (the grid makes its columns from them).
        [Fact]
        public void BranchwiseRowsBecomeObjectsWithTheirKeysAsMembers()
        {
            var rows = new List<Dictionary<string, object>>
            {
                new Dictionary<string, object> { { "BRANCH", "B1" }, { "AMOUNT", 10.5m } },
                new Dictionary<string, object> { { "BRANCH", "B2" }, { "AMOUNT", null } },
            };

            List<ExpandoObject> items = rows.Expando();

            Assert.Equal(2, items.Count);
            var first = (IDictionary<string, object>)items[0];
            Assert.Equal(new[] { "BRANCH", "AMOUNT" }, first.Keys.ToArray());
            Assert.Equal(10.5m, first["AMOUNT"]);
            dynamic second = items[1];
            Assert.Equal("B2", (string)second.BRANCH);
            Assert.Null(second.AMOUNT);
        }
    }
}
