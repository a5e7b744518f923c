/*
 * Pins the rules of CommonMethod.IsDate and DateFormat, and the cell text ExportToExcel builds for
 * spreadsheet XML. IsDate is tried on its length bounds, separator count and parsing. DateFormat
 * is tried on which field it reads as the month. FormatField and NumberFormatField are tried on
 * each format code.
 */
using System;
using TalteTra;
using Xunit;

namespace CsTests
{
    public class TalteTraTests
    {
        [Fact]
        public void IsDate_AcceptsADateWithTwoSlashes()
        {
            Assert.True(CommonMethod.IsDate("05/01/2020"));
        }

        [Fact]
        public void IsDate_AcceptsADateWithTwoDashes()
        {
            Assert.True(CommonMethod.IsDate("2020-01-05"));
        }

        [Fact]
        public void IsDate_RefusesTextShorterThanSix()
        {
            // "1/1/1" has five characters, one under the lower bound of six.
            Assert.False(CommonMethod.IsDate("1/1/1"));
        }

        [Fact]
        public void IsDate_RefusesTextLongerThanTwentyTwo()
        {
            // This text has 26 characters, past the upper bound of twenty-two.
            Assert.False(CommonMethod.IsDate("2020-01-05 10:20:30.123456"));
        }

        [Fact]
        public void IsDate_RefusesThreeSeparators()
        {
            // The text is within the length bounds, yet a third slash is enough for it to be
            // refused.
            Assert.False(CommonMethod.IsDate("01/02/20/20"));
        }

        [Fact]
        public void IsDate_RefusesTwoSlashesThatDoNotParse()
        {
            Assert.False(CommonMethod.IsDate("ab/cd/efgh"));
        }

        [Fact]
        public void IsDate_ThrowsOnNull()
        {
            Assert.Throws<NullReferenceException>(() => CommonMethod.IsDate(null));
        }

        [Fact]
        public void DateFormat_ReadsMonthFirst()
        {
            // The first field is read as the month and the second as the day.
            Assert.Equal(new DateTime(2020, 1, 5), CommonMethod.DateFormat("01/05/2020"));
        }

        [Fact]
        public void DateFormat_RefusesSingleDigitMonthAndDay()
        {
            // Single-digit fields fail, so the parse expects two digits for both month and day.
            Assert.Throws<FormatException>(() => CommonMethod.DateFormat("1/5/2020"));
        }
            [Fact]
        public void FormatField_ValueCellDropsAngleBracketsAndTrims()
        {
            Assert.Equal(@"<cell ss:StyleID=""s1"" ss:Type=""String"">ab</cell>", ExportToExcel.FormatField(" <a>b ", "FVALUE", "s1"));
        }

        [Fact]
        public void FormatField_DateCellUsesDashesAndDropsMidnight()
        {
            // Slashes turn into dashes and a midnight time is dropped, and the style becomes sD
            // whatever style is passed in.
            Assert.Equal(@"<cell ss:StyleID=""sD""><Data ss:Type=""DateTime"">2020-01-05</Data></cell>", ExportToExcel.FormatField("2020/01/05 00:00:00", "DATE", "s1"));
        }

        [Fact]
        public void FormatField_OtherFormatReturnsTheValueUnchanged()
        {
            Assert.Equal(" <x> ", ExportToExcel.FormatField(" <x> ", "TXT", "s1"));
        }

        [Fact]
        public void NumberFormatField_ValueCellIsANumberKeepingBrackets()
        {
            // Unlike the FVALUE case of FormatField, the brackets stay inside the Number cell,
            // while the outer spaces are still trimmed.
            Assert.Equal(@"<cell ss:StyleID=""n"" ss:Type=""Number""><1></cell>", ExportToExcel.NumberFormatField(" <1> ", "FVALUE", "n"));
        }
    }
}
