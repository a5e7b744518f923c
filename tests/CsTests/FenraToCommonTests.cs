using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using FenraTo.AuditReport;
using FenraTo.DraleVik;
using Xunit;

// Mono now and then fails to load a method of FenraTo.exe ("Method has zero rva") when test classes
// load it on several threads at once; the tests run one class after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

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

        // The bank upload mode list offers each member of BankUploadModeSC with its Description as
        // the text and its name (not its number) as the value.
        [Fact]
        public void BankUploadModesListNamesWithDescriptions()
        {
            var modes = new BankUploadMode().BankUploadMod;

            Assert.Equal(new[] { "Cheque", "PGP", "Transfer", "RTGS", "NEFT" }, modes.Select(m => m.CValueMember));
            Assert.Equal("Fund Transfer", modes.Single(m => m.CValueMember == "Transfer").DisplayMember);
        }

        [Fact]
        public void EnumSourceRefusesATypeThatIsNoEnum()
        {
            Assert.Throws<System.ArgumentException>(() => BankUploadMode.GetEnumSOurce<string>());
        }

        // A zip whose entry is not the expected "<name>.xml" leaves no such file after unzipping:
        // UnZipData and UnZipFile give null, as UnZip does, instead of throwing.
        [Fact]
        public void UnZipDataAndUnZipFileGiveNullWhenTheExpectedFileIsMissing()
        {
            string name = "Layout" + Guid.NewGuid().ToString("N") + ".xml";
            var zip = new Model.clsZipFile { ZipName = name, ZipStream = FenraTo.DeCompressor.GetCompressedByteArray(new byte[] { 60, 97, 47, 62 }) };
            try
            {
                Assert.Null(FenraTo.DeCompressor.UnZipData(zip));
                Assert.Null(FenraTo.DeCompressor.UnZipFile(zip));
            }
            finally
            {
                File.Delete(FenraTo.Helper.getDownloadPath("") + name.Replace(".xml", ".zip"));
            }
        }
    }
}
