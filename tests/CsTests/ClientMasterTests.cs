using System.ComponentModel;
using System.Linq;
using FenraTo.ClientMaster.Helper;
using Xunit;

namespace CsTests
{
    // WPF-free rules of 003 ClientMaster's helpers.
    public class ClientMasterTests
    {
        // The client's prefix list keeps the member name as its value and shows the description,
        // so the member Ms is shown as "M/s".
        [Fact]
        public void PrefixListShowsDescriptionsAndKeepsMemberNames()
        {
            Model.ComboBoxSource prefixes = new StaticCollection().Prefix;

            Assert.Equal(new[] { "Mr", "M/s", "Mrs", "Miss" }, prefixes.Select(p => p.DisplayMember));
            Assert.Equal(new[] { "Mr", "Ms", "Mrs", "Miss" }, prefixes.Select(p => p.CValueMember));
        }

        private enum PartlyDescribed
        {
            [Description("First")]
            One,
            Two
        }

        // Description() gives a member's Description text, or its name when it has none.
        [Fact]
        public void DescriptionFallsBackToTheMemberName()
        {
            Assert.Equal("Spouse", FatherSpouseFlag.Two.Description());
            Assert.Equal("First", PartlyDescribed.One.Description());
            Assert.Equal("Two", PartlyDescribed.Two.Description());
        }
    }
}
