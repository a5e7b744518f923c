/*
 * Downloads an update archive named in the first command-line argument, unpacks it, and swaps its
 * files into the application's base folder while reporting progress through a BackgroundWorker.
 * ExecuteVersionUpdation runs the whole sequence: it downloads into memory, writes the archive to
 * a timestamped folder, extracts it with UnzipFile, backs up the files it replaces, and copies the
 * new ones in. UnzipFile uses the Chilkat zip library entirely through reflection, choosing the
 * DLL by bitness at run time. WriteContent, getLogFilePath and getLogFileName together append
 * entries to a daily message file under an Errors folder. GetAppName supplies the prefix for the
 * working folder names.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Net;
using System.Windows;
using System.Reflection;
using System.ComponentModel;
using System.Diagnostics;
using System.Security.Cryptography.X509Certificates;
using System.Net.Security;
using System.Security.Cryptography;

namespace LoaderDemo
{
    public static class VersionDownloader
    {
        /// <summary>
        /// Expects Program.Args[0] as "file~percentage~basePath~port", with at least four fields,
        /// and Program.Args[1] as the application name. With fewer fields it does nothing. Any
        /// exception, including a missing Args entry, ends in a message box rather than
        /// propagating.
        /// </summary>
        public static void ExecuteVersionUpdation(BackgroundWorker vBackgroundWorker)
        {
            try
            {
                // A null first argument returns silently, with no message.
                if (Program.Args[0] == null)
                    return;
                string[] lArgs = Program.Args[0].Split(new string[] { "~" }, StringSplitOptions.None);
                if (lArgs != null && lArgs.Length >= 4)
                {
                    // Every "Â" in the file name becomes a space before the name is used in the
                    // URL and on disk.
                    string lFileName = Convert.ToString(lArgs[0]).Replace("Â", " ");
                    int lPercentage = Convert.ToInt32(lArgs[1]);
                    string lDownloadPath = Convert.ToString(lArgs[2]);
                    string lDownloadPort = Convert.ToString(lArgs[3]);
                    string lApplicationName = Convert.ToString(Program.Args[1]);
                    // Ticks make the folder name unique per run, e.g. "MyApp" followed by the tick
                    // count, beside the executable.
                    string lFolderPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, string.Format(GetAppName() + "{0}", DateTime.Now.Ticks));
                    Directory.CreateDirectory(lFolderPath);


                    WebClient client = new WebClient();

                    vBackgroundWorker.ReportProgress(0, "Connecting . . .");
                    System.Threading.Thread.Sleep(100);
                    vBackgroundWorker.ReportProgress(0, "Initializing . . .");
                    System.Threading.Thread.Sleep(100);
                    int val = 0;
                    // maxValue is the denominator for every progress value. It starts at
                    // lPercentage * 101, and the download size in KB is added later. For example,
                    // lPercentage 5 and a 2048 KB archive give 505 + 2048 = 2553, so the finished
                    // download reports 2048 * 100 / 2553 = 80 percent. If both lPercentage and the
                    // size are zero, the division throws and the catch block reports it.
                    int maxValue = lPercentage * 100 + lPercentage;
                    vBackgroundWorker.ReportProgress(0, "Preparing for Download . . .");
                    System.Threading.Thread.Sleep(100);

                    WebRequest request = WebRequest.Create(Path.Combine(lDownloadPath + lDownloadPort + "//", lFileName));

                    WebResponse response = request.GetResponse();

                    long totalSize = 0;

                    using (Stream sr = response.GetResponseStream())
                    {
                        using (MemoryStream mstrmRespStrm = new MemoryStream())
                        {
                            vBackgroundWorker.ReportProgress(0, "Downloading . . .");
                            System.Threading.Thread.Sleep(100);
                            // The whole response is buffered in memory first, so its length is
                            // known before progress starts; memory use grows with archive size.
                            sr.CopyTo(mstrmRespStrm);
                            mstrmRespStrm.Position = 0;
                            totalSize = mstrmRespStrm.Length / 1024;
                            maxValue += Convert.ToInt32(totalSize);
                            using (Stream lFileStream = File.OpenWrite(Path.Combine(lFolderPath, lFileName)))
                            {
                                byte[] data = new byte[4096];
                                int bytesRead = mstrmRespStrm.Read(data, 0, 4096);
                                while (bytesRead > 0)
                                {
                                    lFileStream.Write(data, 0, bytesRead);
                                    // Integer division counts only whole kilobytes. Each full
                                    // 4096-byte chunk adds 4, and a final chunk under 1024 bytes
                                    // adds nothing.
                                    val += bytesRead / 1024;
                                    vBackgroundWorker.ReportProgress((val * 100) / maxValue, "Downloading . . .");
                                    System.Threading.Thread.Sleep(1);
                                    bytesRead = mstrmRespStrm.Read(data, 0, 4096);
                                }
                            }
                        }
                    }

                    // The archive extracts into its own temporary folder. If extraction fails, the
                    // method returns and leaves that folder and the archive in place.
                    if (!UnzipFile(lFolderPath, lFileName, ""))
                        return;
                    val++;
                    vBackgroundWorker.ReportProgress((val * 100) / maxValue, "Downloading . . .");
                    System.Threading.Thread.Sleep(100);

                    // Removing the archive leaves only the extracted files for the copy loop
                    // below.
                    File.Delete(Path.Combine(lFolderPath, lFileName));

                    DirectoryInfo lDownloadedDir = new DirectoryInfo(lFolderPath);

                    // A second timestamped folder receives the files about to be overwritten. It
                    // is kept after the update.
                    string lBackUpPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, string.Format(GetAppName() + "{0}", DateTime.Now.Ticks));
                    Directory.CreateDirectory(lBackUpPath);
                    // GetFiles is not recursive, so only top-level files from the archive are
                    // installed; subfolders are ignored.
                    foreach (FileInfo lFile in lDownloadedDir.GetFiles())
                    {
                        //to backup old files
                        if (File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, lFile.Name)))
                            File.Move(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, lFile.Name), Path.Combine(lBackUpPath, lFile.Name));

                        // The existing file has already been moved to the backup folder, so this
                        // copy normally creates it afresh. Overwrite is still allowed.
                        File.Copy(lFile.FullName, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, lFile.Name), true);

                        // Each installed file adds 100 to the progress count, matching the
                        // 100-per-unit weighting in maxValue.
                        val += 100;
                        vBackgroundWorker.ReportProgress((val * 100) / maxValue, "Updating . . .");
                        System.Threading.Thread.Sleep(100);
                    }

                    vBackgroundWorker.ReportProgress((++val * 100) / maxValue, "Launching Application Please Wait. . .");
                    System.Threading.Thread.Sleep(1000);
                    // Only the temporary download folder is deleted. The launch message is also
                    // recorded in the message log.
                    Directory.Delete(lFolderPath, true);
                    VersionDownloader.WriteContent("Launching Application Please Wait. . .");
                }
            }
            catch (Exception ex)
            {
                // GetFileLineNumber returns 0 when no symbol file is present, so the message then
                // shows "Line No. 0".
                System.Diagnostics.StackTrace st = new System.Diagnostics.StackTrace(ex, true);
                System.Diagnostics.StackFrame frame = st.GetFrame(0);
                int lineNumber = frame.GetFileLineNumber();
                MessageBox.Show("Line No. " + Convert.ToString(lineNumber) + " - " + ex.Message);
            }
        }
        /// <summary>
        /// Uses Program.Args[1], or the executing assembly's name when that is null or empty. It
        /// strips every ".exe" occurrence, case-sensitively.
        /// </summary>
        public static string GetAppName()
        {
            string ApplicationName = string.Empty;
            ApplicationName = Program.Args[1] != null ? Program.Args[1] : string.Empty;
            if (string.IsNullOrEmpty(ApplicationName))
                ApplicationName = Assembly.GetExecutingAssembly().GetName().Name;

            return ApplicationName.Replace(".exe", "");
        }
        /// <summary>
        /// Returns false if any step throws. A missing archive or DLL only clears the flag and
        /// shows a message, so execution continues until a later call fails inside the try block.
        /// </summary>
        private static bool UnzipFile(string vZipFilePath, string vZipFileName, string vSelectiveFile)
        {
            bool lIsSuccess = true;
            try
            {
                string lZipFile = vZipFilePath + "\\" + vZipFileName;
                if (!File.Exists(lZipFile))
                {
                    lIsSuccess = false;
                    MessageBox.Show("Zip File does not exist");
                }

                // The 64-bit library is chosen only when both the OS and the current process are
                // 64-bit.
                string lDllFileName = "ChilkatDotNet2.dll";
                if (Environment.Is64BitOperatingSystem && Environment.Is64BitProcess)
                    lDllFileName = "ChilkatDotNet4.dll";

                if (!File.Exists(AppDomain.CurrentDomain.BaseDirectory + lDllFileName))
                {
                    lIsSuccess = false;
                    MessageBox.Show("Chilkat dll does not exist in folder");
                }

                // Every Chilkat member is found by name at run time. Array.Find returns the first
                // method with that name, so the argument arrays below must match that overload's
                // parameters or Invoke throws.
                var lChilkat = Assembly.LoadFile(AppDomain.CurrentDomain.BaseDirectory + lDllFileName);
                var lZiper = Activator.CreateInstance(lChilkat.GetType("Chilkat.Zip"));
                MethodInfo[] methodInfos = lZiper.GetType().GetMethods();
                PropertyInfo[] propertyInfos = lZiper.GetType().GetProperties();

                MethodInfo UnlockComponentMethod = Array.Find(methodInfos, item => item.Name == "UnlockComponent");
                bool success = (bool)UnlockComponentMethod.Invoke(lZiper, new object[] { "YOUR_CHILKAT_UNLOCK_CODE" });

                PropertyInfo Tempddir = Array.Find(propertyInfos, item => item.Name == "TempDir");
                // Chilkat's temporary files go into the application base directory.
                Tempddir.SetValue(lZiper, AppDomain.CurrentDomain.BaseDirectory, null);

                MethodInfo OpenZipMethod = Array.Find(methodInfos, item => item.Name == "OpenZip");
                OpenZipMethod.Invoke(lZiper, new object[] { lZipFile });

                // An empty or whitespace pattern extracts everything. The updater always passes
                // "", so it takes the Unzip branch.
                if (!string.IsNullOrWhiteSpace(vSelectiveFile))
                {
                    MethodInfo UnzipMathching = Array.Find(methodInfos, item => item.Name == "UnzipMatching");
                    UnzipMathching.Invoke(lZiper, new object[] { Path.GetDirectoryName(lZipFile), vSelectiveFile, true });
                }
                else
                {
                    MethodInfo UnzipMethod = Array.Find(methodInfos, item => item.Name == "Unzip");
                    UnzipMethod.Invoke(lZiper, new object[] { Path.GetDirectoryName(lZipFile) });
                }
                MethodInfo CloseZipMethod = Array.Find(methodInfos, item => item.Name == "CloseZip");
                // The archive is closed before returning, ahead of the caller deleting it.
                CloseZipMethod.Invoke(lZiper, new object[] { });
            }
            catch (Exception ex)
            {
                // Failures are recorded in the message log as well as shown to the user.
                lIsSuccess = false;
                VersionDownloader.WriteContent("Error while Unzip");
                MessageBox.Show(ex.Message);
            }
            return lIsSuccess;
        }
        /// <summary>
        /// Returns the assembly's version string from the base directory. A missing file yields the
        /// string "01~&lt;name&gt; File Not Found." instead of an exception.
        /// </summary>
        private static string getAssemblyVersion(string vAssemblyName)
        {
            string lVersion = string.Empty;
            try
            {
                string lFilePath = AppDomain.CurrentDomain.BaseDirectory + vAssemblyName;
                if (File.Exists(lFilePath))
                {
                    Assembly lAssembly = Assembly.LoadFile(lFilePath);
                    lVersion = Convert.ToString(lAssembly.GetName().Version);
                }
                else
                    lVersion = "01~" + vAssemblyName + " File Not Found.";
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return lVersion;
        }
        /// <summary>
        /// Kills every running process with this name. GetProcessesByName expects the name without
        /// ".exe".
        /// </summary>
        private static void TerminateApplication(string vApplicationName)
        {
            Process[] localByName;
            localByName = Process.GetProcessesByName(vApplicationName);
            foreach (Process p in localByName)
                p.Kill();
        }

        /// <summary>
        /// Appends a five-line block (date, time, comment, username, separator line) to the day's
        /// Message file. Any exception returns false instead of propagating.
        /// </summary>
        public static bool WriteContent(string Comment, string username="")
        {
            string logFilePath;
            StringBuilder lFileContent = new StringBuilder();
            bool isSuccess = false;
            string strMsg = string.Empty;

            try
            {
                logFilePath = getLogFilePath(false, true);

                lFileContent.AppendLine(string.Format("Date          : {0}", DateTime.Now.ToShortDateString()));
                lFileContent.AppendLine(string.Format("Time          : {0}", DateTime.Now.ToLongTimeString()));
                lFileContent.AppendLine(string.Format("Commment      : {0}", Comment));
                lFileContent.AppendLine(string.Format("Username      : {0}", username));

                lFileContent.AppendLine("^^-------------------------------------------------------------------^^");

                File.AppendAllText(logFilePath, lFileContent.ToString());
                isSuccess = true;
                lFileContent = new StringBuilder();

            }
            catch (Exception)
            {
                isSuccess = false;
            }
            return isSuccess;
        }

        /// <summary>
        /// Ensures the Errors folder exists under the base directory, then lets getLogFileName
        /// choose the file.
        /// </summary>
        public static string getLogFilePath(Boolean WriteEmailLog = false, Boolean WriteContent = false)
        {
            string lstrFileName = string.Empty;
            string _strDirectoryPath = AppDomain.CurrentDomain.BaseDirectory + "Errors\\";
            if (System.IO.Directory.Exists(_strDirectoryPath))
            {
                return getLogFileName(_strDirectoryPath, WriteEmailLog, WriteContent);
            }
            else
            {
                System.IO.Directory.CreateDirectory(_strDirectoryPath);
                return getLogFileName(_strDirectoryPath, WriteEmailLog, WriteContent);
            }
        }

        /// <summary>
        /// WriteEmailLog takes precedence over WriteContent. The names are "EmailLog", "Message" or
        /// nothing, followed by the date as dd-MMM-yyyy and ".txt". The month abbreviation follows
        /// the current culture.
        /// </summary>
        private static string getLogFileName(string DirectoryPath, Boolean WriteEmailLog = false, Boolean WriteContent = false)
        {
            try
            {
                string strPath = string.Empty;

                if (WriteEmailLog)
                    strPath = string.Format("{0}EmailLog{1:dd-MMM-yyyy}.txt", DirectoryPath, DateTime.Now);
                else
                    if (WriteContent)
                        strPath = string.Format("{0}Message{1:dd-MMM-yyyy}.txt", DirectoryPath, DateTime.Now);
                    else
                        strPath = string.Format("{0}{1:dd-MMM-yyyy}.txt", DirectoryPath, DateTime.Now);

                // Creates an empty file on first use each day so the returned path already exists.
                if (!File.Exists(strPath))
                {
                    FileStream fs = new FileStream(strPath, FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite);
                    fs.Close();
                }
                return strPath;

            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }


    }

    public enum PressureState
    {
        Low, Normal, High, Undefined
    }

    public enum TemperatureState
    {
        Low, High
    }
}
