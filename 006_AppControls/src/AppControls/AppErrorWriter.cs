/*
 * Appends plain-text diagnostic records to day-stamped files in a DRCLog folder beside the
 * executable. Most writers build a record in the shared static Analysis buffer, append it to the
 * file chosen by getFilename, and then replace the buffer. The six-argument overload instead
 * writes a formatted block to ErrorLog\<user>.txt and then appends whatever Analysis currently
 * holds. getFilename creates the folder when needed, and createFile chooses an EmailLog_, Updates_
 * or ErrorLog_ name from its flags. Every public writer catches all exceptions and reports success
 * only through its bool result.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using System.Windows.Media.Animation;

namespace AppControls
{
    public class AppErrorWriter
    {
        /// <summary>
        /// This buffer is shared by all calls and all threads. It is emptied only after a
        /// successful write, so text from a write that failed midway stays in the buffer and is
        /// written ahead of the next record.
        /// </summary>
        static StringBuilder Analysis = new StringBuilder();

        public static bool WriteErrorLog(Exception objException,string UserName = "",string FinancialYear ="")
        {
           

                bool blnresult = false;
                string filename = string.Empty;

                try
                {
                        filename = getFilename();
                        
                        // Source, TargetSite and StackTrace are used without null checks. An
                        // exception that was created but never thrown has a null TargetSite and
                        // StackTrace, so logging it throws inside this block and the method
                        // returns false.
                        Analysis.AppendLine(string.Format("Source of error: {0}", objException.Source.Trim()));
                        Analysis.AppendLine(string.Format("Exception Class: {0}", objException.TargetSite.DeclaringType.FullName.Trim()));
                        // Despite the label, this records the name of the method that threw.
                        Analysis.AppendLine(string.Format("Form Name: {0}", objException.TargetSite.Name));
                        Analysis.AppendLine(string.Format("Date: {0}", DateTime.Now.ToShortDateString()));
                        Analysis.AppendLine(string.Format("Local Time: {0}", DateTime.Now.ToLongTimeString()));
                        Analysis.AppendLine(string.Format("UserName: {0}", UserName));
                        Analysis.AppendLine(string.Format("FinancialYear: {0}", FinancialYear));
                        Analysis.AppendLine(string.Format("Generated Error: {0}", objException.Message));
                        Analysis.AppendLine(string.Format("Stack Trace: {0}", objException.StackTrace.Trim()));

                        if (objException.InnerException != null)
                        {
                            Analysis.AppendLine(string.Format("Inner Exception: {0}", objException.InnerException.Message));
                            // The inner stack trace is null-coalesced, unlike the outer one above.
                            Analysis.AppendLine(string.Format("Inner Stack Trace: {0}", (objException.InnerException.StackTrace ?? string.Empty).Trim()));
                        }                   

                        Analysis.AppendLine("---------------------------------------------------------------------------------------------------------------------------------------------");

                        // AppendAllText adds to the end of the file, so records for the same day
                        // accumulate in one file.
                        File.AppendAllText(filename, Analysis.ToString());
                        blnresult = true;
                        Analysis = new StringBuilder();

                }
                catch (Exception ex)
                {
                    blnresult = false;
                }

                return blnresult;
        }

        public static bool WriteErrorLog(Exception objException, string UserName,string FirmNumber ,string FinancialYear, string DataString,string Version)
        {
                bool blnresult = false;
                string filename = string.Empty;

                try
                {
                    filename = getFilename();

                    // Placeholders {6} and {8} both insert a newline. DateTime.Now.ToString()
                    // follows the current culture, so the timestamp format varies by machine.
                    string errortext = string.Format("{0}{8} FirmNumber:{1} {8}FinancialYear: {2} {8}Data Sent To Server: {3} {8}Application Version: {4} {8}Date Time: {5} {6} Exception Location: {8} {7} {8} {8} Exception Description: {8} {9} {8} {8}", UserName, FirmNumber, FinancialYear, DataString, Version, DateTime.Now.ToString(), Environment.NewLine, objException.StackTrace, Environment.NewLine, objException.Message);

                    if (!new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory + "\\ErrorLog").Exists)
                     {
                          new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory + "\\ErrorLog\\").Create();
                     }

                 
                     // Each user gets one file named from the trimmed UserName, and a null
                     // UserName ends in false. FileShare.ReadWrite lets other handles keep that
                     // file open while this write happens.
                     using (FileStream ObjFs = new FileStream(AppDomain.CurrentDomain.BaseDirectory + "\\ErrorLog\\" + UserName.Trim() + ".txt", FileMode.Append, FileAccess.Write, FileShare.ReadWrite))
                     {
                         using (StreamWriter objSw = new StreamWriter(ObjFs))
                         {
                             objSw.WriteLine(errortext + Environment.NewLine);
                         }
                     }
                   
                     // This appends the current Analysis content without clearing it. When the
                     // buffer is empty, nothing is added to the dated log.
                     File.AppendAllText(filename, Analysis.ToString());
                     blnresult = true;
                }
                catch (Exception ex)
                {
                    blnresult = false;
                }

                return blnresult;

        }

        public static bool WriteErrorLog(string vMessage, string vStackTrace, string vTitle, string UserName,  string FinancialYear = "")
        {


            bool blnresult = false;
            string filename = string.Empty;

            try
            {
                filename = getFilename();

                // vTitle and vStackTrace are trimmed, so passing null for either leads to a false
                // result.
                Analysis.AppendLine(string.Format("Title: {0}", vTitle.Trim()));
                Analysis.AppendLine(string.Format("Date: {0}", DateTime.Now.ToShortDateString()));
                Analysis.AppendLine(string.Format("Local Time: {0}", DateTime.Now.ToLongTimeString()));
                Analysis.AppendLine(string.Format("UserName: {0}", UserName));
                Analysis.AppendLine(string.Format("FinancialYear: {0}", FinancialYear));
                Analysis.AppendLine(string.Format("Generated Error: {0}", vMessage));
                Analysis.AppendLine(string.Format("Stack Trace: {0}", vStackTrace.Trim()));

                Analysis.AppendLine("---------------------------------------------------------------------------------------------------------------------------------------------");

                File.AppendAllText(filename, Analysis.ToString());
                blnresult = true;
                Analysis = new StringBuilder();

            }
            catch (Exception ex)
            {
                blnresult = false;
            }

            return blnresult;
        }

        public static bool WriteContent(string Comment,string username="",bool WriteEmailLog = false)
        {
            bool blnresult = false;
            string filename = string.Empty;

            try
            {
                // isUpdate is always true here, so comments go to the EmailLog file when
                // WriteEmailLog is set, and to the Updates file otherwise, never to ErrorLog.
                filename = getFilename(WriteEmailLog, true);

                Analysis.AppendLine(string.Format("Date: {0}", DateTime.Now.ToShortDateString()));
                Analysis.AppendLine(string.Format("Local Time: {0}", DateTime.Now.ToLongTimeString()));
                Analysis.AppendLine(string.Format("Comment: {0}", Comment));
                Analysis.AppendLine(string.Format("Username: {0}", username));
                Analysis.AppendLine("------------------------------");

                File.AppendAllText(filename, Analysis.ToString());
                blnresult = true;
                Analysis = new StringBuilder();
            }
            catch (Exception ex)
            {
                blnresult = false;
            }

            return blnresult;

            
        }

        private static string getFilename(bool WriteEmailLog = false, bool isUpdate = false)
        {
            string filename = string.Empty;
            // BaseDirectory is used as a prefix without adding a separator, so the folder sits
            // directly inside the application directory.
            string mainFolder = AppDomain.CurrentDomain.BaseDirectory + @"DRCLog";



            if (Directory.Exists(mainFolder))
            {
                return createFile(mainFolder, WriteEmailLog, isUpdate);
            }
            else
            {
                DirectoryInfo sub1 = Directory.CreateDirectory(mainFolder);
                return createFile(mainFolder, WriteEmailLog, isUpdate);
            }
        }

        private static string createFile(string Location, bool WriteEmailLog = false, bool isUpdate = false)
        {
            try
            {

                string filename = string.Empty;
                // WriteEmailLog takes precedence over isUpdate. The ddMMyyyy stamp is eight digits
                // with the day first, so each calendar day gets its own file for each kind.
                if (WriteEmailLog)
                    filename = string.Format(@"{0}\EmailLog_{1}.txt", Location, DateTime.Now.ToString("ddMMyyyy"));
                else if (isUpdate) { 
                    filename = string.Format(@"{0}\Updates_{1}.txt", Location, DateTime.Now.ToString("ddMMyyyy"));
                }
                else
                    filename = string.Format(@"{0}\ErrorLog_{1}.txt", Location, DateTime.Now.ToString("ddMMyyyy"));



                if (!File.Exists(filename))
                {
                    // An empty file is created up front, and its stream is closed at once so that
                    // later AppendAllText calls can open the file.
                    FileStream fileStream = new FileStream(filename, FileMode.OpenOrCreate, FileAccess.ReadWrite);
                    fileStream.Close();
                }

                return filename;
            }
            catch(Exception ex)
            {
                // Errors are rethrown, and the public writers' catch blocks turn them into a false
                // result.
                throw ex;
            }
           
        }
    }
}
