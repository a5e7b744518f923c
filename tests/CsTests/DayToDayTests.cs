using System;
using System.ComponentModel;
using System.Linq;
using FenraTo.DayToDay;
using Xunit;

namespace CsTests
{
    // WPF-free rules of 003 DayToDay.
    public class DayToDayTests
    {
        // The bank upload combo lists every mode in declaration order, shown by its Description
        // and keyed by the enum member's name (Transfer, not "Fund Transfer").
        [Fact]
        public void BankUploadModesAreListedByDescriptionAndKeyedByName()
        {
            Model.ComboBoxSource modes = new BankUploadMode().BankUploadMod;

            Assert.Equal(new[] { "Cheque", "PGP", "Fund Transfer", "RTGS", "NEFT" }, modes.Select(m => m.DisplayMember));
            Assert.Equal(new[] { "Cheque", "PGP", "Transfer", "RTGS", "NEFT" }, modes.Select(m => m.CValueMember));
        }

        private enum PartlyDescribed
        {
            [Description("First")]
            One,
            Two
        }

        // A member without a Description shows empty text; a type that is no enum is refused.
        [Fact]
        public void EnumSourceLeavesUndescribedMembersEmptyAndRefusesNonEnums()
        {
            Model.ComboBoxSource source = BankUploadMode.GetEnumSOurce<PartlyDescribed>();
            Assert.Equal(new[] { "First", "" }, source.Select(m => m.DisplayMember));
            Assert.Equal(new[] { "One", "Two" }, source.Select(m => m.CValueMember));

            Assert.Throws<ArgumentException>(() => BankUploadMode.GetEnumSOurce<int>());
        }
    }
}
