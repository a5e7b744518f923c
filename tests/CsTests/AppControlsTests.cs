using System;
using System.IO;
using AppControls;
using Xunit;

namespace CsTests
{
    public class AppControlsTests
    {
        // AppErrorWriter builds its file names with "\" after the DRCLog folder; the same text
        // reaches the file on Windows and under Mono.
        static string LogFile(string prefix)
        {
            return AppDomain.CurrentDomain.BaseDirectory + @"DRCLog" + @"\" + prefix + "_" + DateTime.Now.ToString("ddMMyyyy") + ".txt";
        }

        [Fact]
        public void WriteErrorLog_MessageGoesToTheDailyErrorLog()
        {
            string message = "message " + Guid.NewGuid();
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
            Assert.False(AppErrorWriter.WriteErrorLog(new Exception("not thrown"), "user3"));
        }

        [Fact]
        public void WriteContent_GoesToTheUpdatesLog()
        {
            string comment = "update " + Guid.NewGuid();
            Assert.True(AppErrorWriter.WriteContent(comment, "user4"));
            Assert.Contains("Comment: " + comment, File.ReadAllText(LogFile("Updates")));
        }

        [Fact]
        public void WriteContent_EmailFlagGoesToTheEmailLog()
        {
            string comment = "mail " + Guid.NewGuid();
            Assert.True(AppErrorWriter.WriteContent(comment, "user5", true));
            Assert.Contains("Comment: " + comment, File.ReadAllText(LogFile("EmailLog")));
        }
    }
}
