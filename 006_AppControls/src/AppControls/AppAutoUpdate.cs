/*
 * Decides whether the application's executable on disk reports a different assembly version than a
 * given version string, and if the user agrees, hands the upgrade to an external setup program.
 * CheckAppUpdate reads the local version through getAssemblyVersion, which loads the executable
 * from the application base directory. UpdateApplication asks for confirmation, then clears
 * folders whose names contain "_OLD", stops matching processes, and launches SetupApp.exe with the
 * package details as command-line arguments. Nothing here downloads or unpacks files; that work is
 * left to the launched setup program.
 */
namespace AppControls
{
    using System;
    using System.Diagnostics;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.ServiceModel;
    using System.Windows.Controls;

    public class AppAutoUpdate
    {
        // Methods
        public static bool CheckAppUpdate(string vApplicationName, string vNewVersionNo)
        {
            try
            {
                if (getAssemblyVersion(vApplicationName + ".exe").Trim() != vNewVersionNo)
                {
                    return true;
                }
                return false;
            }
            catch (Exception exception)
            {
                // Any failure, such as an executable that cannot be loaded, is shown to the user
                // and reported as no update.
                MyMessageBox message = MyMessageHelper.ShowMessage(exception.Message, null);
                return false;
            }
        }

        /// <summary>
        /// Empties a folder depth-first but leaves the folder itself in place. Files go first, then
        /// each subfolder is emptied before it is deleted. This order is needed because
        /// DirectoryInfo.Delete() without the recursive flag only removes an empty directory.
        /// </summary>
        private static void clearFolder(string FolderName)
        {
            DirectoryInfo dir = new DirectoryInfo(FolderName);
            foreach (FileInfo fi in dir.GetFiles())
            {
                fi.Delete();
            }
            foreach (DirectoryInfo di in dir.GetDirectories())
            {
                clearFolder(di.FullName);
                di.Delete();
            }
        }

        private static void clearOLDFolder()
        {
            DirectoryInfo dir = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
            DirectoryInfo[] directories = dir.GetDirectories();
            foreach (DirectoryInfo info2 in directories)
            {
                // This is a case-sensitive substring match on the immediate subfolders of the base
                // directory only, so "App_OLD" and "x_OLD_y" match but "app_old" does not.
                if (info2.Name.Contains("_OLD"))
                {
                    // clearFolder leaves the top folder behind, so it is removed separately here
                    // once it is empty.
                    clearFolder(info2.FullName);
                    Directory.Delete(info2.FullName);
                }
            }
        }

        public static string getAssemblyVersion(string vAssemblyName)
        {
            string str = string.Empty;
            try
            {
                // The name is appended directly to BaseDirectory, so vAssemblyName must be a bare
                // file name such as "App.exe".
                string assemblyName = AppDomain.CurrentDomain.BaseDirectory + vAssemblyName;
                if (File.Exists(assemblyName))
                {
                    str = Convert.ToString(Assembly.LoadFile(assemblyName).GetName().Version);
                    return str;
                }
                // A missing file returns explanatory text instead of throwing. Load errors
                // propagate to the caller, and CheckAppUpdate catches them.
                str = "Verion Not Available for " + vAssemblyName;
            }
            catch (Exception exception)
            {
                throw exception;
            }
            return str;
        }

        private static void killAppProcess(string AppName)
        {
            Process[] processesByName = null;
            processesByName = Process.GetProcessesByName(AppName);
            foreach (Process process in processesByName)
            {
                process.Kill();
            }
        }

        /// <summary>
        /// Reads the version of the DLL named AppName inside the folder vBaseURL + vVersionNo; the
        /// two parts are joined without a separator. Returns an empty string when no DLL in that
        /// folder has exactly that name, including its extension.
        /// </summary>
        private static string readVersionInfoFile(string vBaseURL, string vVersionNo, string AppName)
        {
            string str = string.Empty;
            string path = vBaseURL + vVersionNo;
            DirectoryInfo info = new DirectoryInfo(path);
            FileInfo[] files = info.GetFiles("*.dll");
            FileInfo[] src = info.GetFiles();
            FileInfo[] source = (from cs in src
                                 orderby cs.CreationTime descending
                                 select cs).ToArray<FileInfo>();
            if ((source != null) && (source.Length > 0))
            {
                FileInfo fileInfo = source[0];
            }
            foreach (FileInfo info3 in files)
            {
                if (info3.Name == AppName)
                {
                    Assembly assembly = Assembly.LoadFile(Path.Combine(info3.DirectoryName, info3.Name));
                    str = Convert.ToString(assembly.GetName().Version);
                }
            }
            return str;
        }

        public static bool UpdateApplication(string vServiceUrl, string vApplicationName, string vVersionNo, string vZipFileName, string vVersionFolderName, string vNoOfFilesInZip, string vVersionTitle)
        {
            // The upgrade only proceeds on a Yes result; any other answer leaves the installation
            // untouched.
            if (MessageHelper.Show("Contoso Software system has been upgraded to latest version." + Environment.NewLine + Environment.NewLine + "Please Click Yes for Software system upgradation to latest version. The Software System Will Restart automatically." + Environment.NewLine + Environment.NewLine + "Please Click No for Use existing version." + Environment.NewLine + Environment.NewLine + "For any other enquiries, Contact Contoso Software Help Desk :000 - 0000 0000.", "Software Upgrade", MsgBoxBtnType.OkCancel) == ErrorWindow.Result.Yes)
            {
                // The order matters: stale "_OLD" folders are cleared and running instances are
                // stopped before the setup program is started.
                clearOLDFolder();
                killAppProcess(vApplicationName.Trim() + ".exe");
                // Stripping the base directory makes the paths relative; for example, base
                // "C:\App\" and zip "C:\App\v2.zip" give "v2.zip". These four values are joined
                // with spaces and are not quoted, so each one must be free of spaces to stay a
                // single argument.
                string arguments = string.Format("{0} {1} {2} {3}", new object[] { vZipFileName.Replace(AppDomain.CurrentDomain.BaseDirectory, ""), vNoOfFilesInZip, vServiceUrl, vVersionFolderName });
                ProcessStartInfo start = new ProcessStartInfo("SetupApp.exe");
                // The final command line is: the quoted full path of setup.zip, then the four
                // values above, then the quoted executable name, then the quoted version title.
                start.Arguments = string.Format("\"{0}\" {1} \"{2}\" \"{3}\"", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "setup.zip"), arguments, vApplicationName.Trim() + ".exe", vVersionTitle.Replace(AppDomain.CurrentDomain.BaseDirectory, ""));
                start.CreateNoWindow = false;
                start.WindowStyle = ProcessWindowStyle.Hidden;
                Process.Start(start);
            }
            // The method returns false whether or not the setup program was started.
            return false;
        }
    }
}
