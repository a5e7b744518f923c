using System;
using System.IO;
using LoaderDemo;
using Xunit;

namespace CsTests
{
    // Needs MONO_IOMAP=all under Mono (.ci/run sets it): the log folder is joined with "\\".
    public class LoaderDemoTests
    {
        [Fact]
        public void WriteContent_AppendsEntryToDatedMessageFileInErrorsFolder()
        {
            string comment = "update " + Guid.NewGuid();
            // The updater's folder ends with a separator, as in its own process; the test host's
            // domain may give it without one (Mono), so the entry is written from a domain set up so.
            string appFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd('/', '\\') + Path.DirectorySeparatorChar;
            AppDomain domain = AppDomain.CreateDomain("LoaderDemoLog", null, new AppDomainSetup { ApplicationBase = appFolder });
            try
            {
                domain.SetData("comment", comment);
                domain.DoCallBack(WriteLogEntry);
                Assert.True((bool)domain.GetData("written"));
            }
            finally
            {
                AppDomain.Unload(domain);
            }

            string logFile = Path.Combine(appFolder, "Errors", string.Format("Message{0:dd-MMM-yyyy}.txt", DateTime.Now));
            Assert.True(File.Exists(logFile));
            string content = File.ReadAllText(logFile);
            Assert.Contains("Commment      : " + comment + Environment.NewLine + "Username      : dealer1" + Environment.NewLine + "^^---", content);
            Assert.Contains("Date          : " + DateTime.Now.ToShortDateString(), content);
        }

        private static void WriteLogEntry()
        {
            AppDomain domain = AppDomain.CurrentDomain;
            domain.SetData("written", VersionDownloader.WriteContent((string)domain.GetData("comment"), "dealer1"));
        }

        [Fact]
        public void GetAppName_DropsExeFromArgsOneOrFallsBackToOwnAssemblyName()
        {
            string saved = Program.Args[1];
            try
            {
                Program.Args[1] = "BackOffice.exe";
                Assert.Equal("BackOffice", VersionDownloader.GetAppName());

                Program.Args[1] = null;
                Assert.Equal("LoaderDemo", VersionDownloader.GetAppName());
            }
            finally
            {
                Program.Args[1] = saved;
            }
        }
    }
}
