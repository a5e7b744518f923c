using System;
using System.Collections.Generic;
using System.Linq;
using FenraTo.MainReport;
using Model;
using Xunit;

namespace CsTests
{
    // WPF-free rules of 003 MainReport.
    public class MainReportTests
    {
        // The digitally signed reports' book type combo: Distinct with BooktypeComparer, then sorted,
        // shows each BookType once (the first row of each), whatever the other fields hold.
        [Fact]
        public void BookTypeComboShowsEachBookTypeOnceInOrder()
        {
            var rows = new List<Booktype>
            {
                new Booktype { BookType = "C", Code = "1" },
                new Booktype { BookType = "A", Code = "2" },
                new Booktype { BookType = "C", Code = "3" },
                new Booktype { BookType = "B", Code = "4" },
            };

            List<Booktype> combo = rows.Distinct(new BooktypeComparer()).ToList().OrderBy(x => x.BookType).ToList();

            Assert.Equal(new[] { "A:2", "B:4", "C:1" }, combo.Select(b => b.BookType + ":" + b.Code));
        }
    }
}
