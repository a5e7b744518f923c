/*
 * Tests for the AppControls helpers. The log writers are checked by calling them and then reading
 * back the daily file under the application's base directory. Each logged text carries a fresh
 * Guid, so a Contains check finds this run's entry even when the file holds other entries. The
 * remaining tests check in memory how ControlSettings toggles its values, how ItemInfo maps
 * Progress to State and releases its stream, the list extensions, and MyNumberConverter's
 * spelled-out words.
 */
using System;
using System.Collections.Generic;
using System.IO;
using AppControls;
using DevExpress.Xpf.Controls;
using Xunit;

namespace CsTests
{
    /// <summary>
    /// xUnit runs the tests of one class one after another, so the writes here to the shared
    /// ErrorLog file do not overlap.
    /// </summary>
    public class AppControlsTests
    {
        // AppErrorWriter builds its file names with "\" after the DRCLog folder; the same text
        // reaches the file on Windows and under Mono.
        static string LogFile(string prefix)
        {
            // The ddMMyyyy format gives two digits each for day and month, then four for the year,
            // with no separators. For the prefix Updates, the name ends in Updates_ followed by
            // eight digits and .txt.
            return AppDomain.CurrentDomain.BaseDirectory + @"DRCLog" + @"\" + prefix + "_" + DateTime.Now.ToString("ddMMyyyy") + ".txt";
        }

        [Fact]
        public void WriteErrorLog_MessageGoesToTheDailyErrorLog()
        {
            string message = "message " + Guid.NewGuid();
            // WriteErrorLog reports success as a bool, so the file is read only after the call has
            // returned true.
            Assert.True(AppErrorWriter.WriteErrorLog(message, " trace ", "Title1", "user1"));
            string text = File.ReadAllText(LogFile("ErrorLog"));
            Assert.Contains("Title: Title1", text);
            Assert.Contains("Generated Error: " + message, text);
        }

        [Fact]
        public void WriteErrorLog_ThrownExceptionIsLoggedWithItsClass()
        {
            string message = "thrown " + Guid.NewGuid();
            Exception caught = null;
            try { throw new InvalidOperationException(message); }
            catch (Exception ex) { caught = ex; }
            Assert.True(AppErrorWriter.WriteErrorLog(caught, "user2", "2020-2021"));
            string text = File.ReadAllText(LogFile("ErrorLog"));
            Assert.Contains("Exception Class: " + typeof(AppControlsTests).FullName, text);
            Assert.Contains("Generated Error: " + message, text);
        }

        [Fact]
        public void WriteErrorLog_ExceptionNeverThrownIsRefused()
        {
            // An exception that is created but never thrown has no stack trace, and the test
            // expects the writer to refuse it by returning false.
            Assert.False(AppErrorWriter.WriteErrorLog(new Exception("not thrown"), "user3"));
        }

        [Fact]
        public void WriteContent_GoesToTheUpdatesLog()
        {
            string comment = "update " + Guid.NewGuid();
            // Without the email flag, WriteContent writes to the Updates file.
            Assert.True(AppErrorWriter.WriteContent(comment, "user4"));
            Assert.Contains("Comment: " + comment, File.ReadAllText(LogFile("Updates")));
        }

        [Fact]
        public void WriteContent_EmailFlagGoesToTheEmailLog()
        {
            string comment = "mail " + Guid.NewGuid();
            // A true third argument sends the same "Comment:" entry to EmailLog instead of
            // Updates.
            Assert.True(AppErrorWriter.WriteContent(comment, "user5", true));
            Assert.Contains("Comment: " + comment, File.ReadAllText(LogFile("EmailLog")));
        }
            [Fact]
        public void ControlSettings_UpdateMySourceStartsFalseThenToggles()
        {
            var settings = new ControlSettings();
            var raised = new List<string>();
            settings.PropertyChanged += (s, e) => raised.Add(e.PropertyName);
            // The first call leaves the value false and the second makes it true, so each call
            // flips it. Each call raises one PropertyChanged named UpdateSource.
            settings.UpdateMySource();
            Assert.False(settings.UpdateSource.Value);
            settings.UpdateMySource();
            Assert.True(settings.UpdateSource.Value);
            Assert.Equal(new[] { "UpdateSource", "UpdateSource" }, raised);
        }

        [Fact]
        public void ControlSettings_ClearMyFieldsStartsFalseThenToggles()
        {
            var settings = new ControlSettings();
            settings.ClearMyFields();
            Assert.False(settings.ClearFields.Value);
            settings.ClearMyFields();
            Assert.True(settings.ClearFields.Value);
        }

        [Fact]
        public void ItemInfo_ProgressOfExactlyHundredIsUploaded()
        {
            var item = new ItemInfo("a.txt", new MemoryStream(new byte[] { 1, 2, 3 }));
            // Only a Progress of exactly 100 counts as Uploaded. At 101 the state falls back to
            // Uploading.
            item.Progress = 100;
            Assert.Equal(UploadDataState.Uploaded, item.State);
            item.Progress = 101;
            Assert.Equal(UploadDataState.Uploading, item.State);
        }

        [Fact]
        public void ItemInfo_FileStreamGivesSizeAndFullName()
        {
            string path = Path.GetTempFileName();
            File.WriteAllBytes(path, new byte[] { 1, 2, 3, 4 });
            // The using block closes the file handle before File.Delete runs; an open handle would
            // keep Windows from deleting the file.
            using (var stream = new FileStream(path, FileMode.Open))
            {
                var item = new ItemInfo("b.txt", stream);
                Assert.Equal(4, item.Size);
                Assert.Equal(stream.Name, item.FullFileName);
            }
            File.Delete(path);
        }

        [Fact]
        public void ItemInfo_DisposeClosesTheStreamAndResetsState()
        {
            var stream = new MemoryStream(new byte[] { 1 });
            var item = new ItemInfo("c.txt", stream);
            item.Progress = 100;
            // Dispose does three things: it resets State from Uploaded to Normal, clears Stream,
            // and disposes the stream, so the stream's CanRead turns false.
            item.Dispose();
            Assert.Equal(UploadDataState.Normal, item.State);
            Assert.Null(item.Stream);
            Assert.False(stream.CanRead);
        }
            [Fact]
        public void LDErrorWriter_AppendsTitleMessageAndTraceToAllLogs()
        {
            string message = "ld " + Guid.NewGuid();
            LDErrorWriter.WriteToErrorLog(message, "trace1", "title1");
            string text = File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory + "ErrLogs\\ALLlogs.csv");
            // The labels are padded with spaces to line up their colons. The expected text must
            // match that padding exactly.
            Assert.Contains("TITLE                  : title1", text);
            Assert.Contains("Error Message          : " + message, text);
            Assert.Contains("STack Trace            : trace1", text);
        }
            [Fact]
        public void MyExtendedMethods_CsvPutsOneValuePerLine()
        {
            // Values are joined with Environment.NewLine, and no newline follows the last one.
            Assert.Equal("a" + Environment.NewLine + "b", new List<string> { "a", "b" }.CSV(x => x));
        }

        [Fact]
        public void MyExtendedMethods_NullListGivesEmptyCollection()
        {
            List<int> list = null;
            // An extension method can be called on a null reference. ToObservableCollection turns
            // a null list into an empty collection.
            Assert.Empty(list.ToObservableCollection());
        }

        [Fact]
        public void MyNumberConverter_AsianAmountIsSpelledInWords()
        {
            // ConvertAmountToWord puts an amount word before the spelled number and a currency
            // word after it. 1250 is spelled as one thousand, two hundred, fifty.
            Assert.Equal("مبلغ یک هزار دو صد پنجاه ریال", MyNumberConverter.ConvertAmountToWord(1250));
        }

        [Fact]
        public void MyNumberConverter_AsianRoundHundredThousandKeepsItsScale()
        {
            // Convert on an instance gives only the number words, without the amount and currency
            // words. 100000 reads as one hundred thousand.
            Assert.Equal("یک صد هزار", new MyNumberConverter(100000, MyNumberConverter.ConvertStyle.Asian).Convert());
        }
    }
}
