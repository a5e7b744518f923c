/*
 * Reports a caught exception to the user and appends it to a per-user log file. WriteToErrorLog
 * first passes the message through ODBCError to get friendlier text and shows that in a message
 * box, then asks ExcludeMsg whether the message should be kept out of the log. For logged errors
 * it collects user, company and version details from shared static state, makes sure a Log folder
 * exists under the application base directory, and appends a delimited block to Error_ plus the
 * user id plus ".log". Failures while writing the log are caught and go no further.
 */
using System;
using System.Text.RegularExpressions;

namespace FenraTo.LDErrorWriter
{
    public class LDErrorWriter
    {
        /// <summary>
        /// Checks whether the error message is excluded from the log
        /// </summary>
        /// <param name="Message"></param>
        public static bool ExcludeMsg(string Message)
        {
            // Lower-casing lets both phrases match whatever case the exception text uses; Message
            // must not be null here.
            Message = Message.ToLower();

            // Messages containing either phrase are still shown by WriteToErrorLog but are not
            // written to the log.
            if (Message.Contains("because it is being used by another process") || Message.Contains("windows.window.set_owner"))
                return true;
            else
                return false;
        }

        /// <summary>
        /// Show the error message, then write the error in the log file
        /// </summary>
        /// <param name="tcMessage"></param>
        /// <param name="tcStkTrace"></param>
        /// <param name="tcTitle"></param>
        public static void WriteToErrorLog(string tcMessage, string tcStkTrace, string tcTitle)
        {
            string odbcErrMsg;
            // The dialog gets the translated text, but the log block below records the original
            // tcMessage.
            odbcErrMsg = ODBCError(tcMessage);
            App app = (App)System.Windows.Application.Current;

            #region Message Show
            AppControls.MessageHelper.Show("Error Description : " + odbcErrMsg + "\nMethod : " + tcTitle, "Try/Catch Message");

            // This check runs after the dialog, so excluded errors still reach the user.
            if (ExcludeMsg(tcMessage))
                return;

            #endregion Message Show

            string Cuserid = CurrentUser.Userid;
            string Cdbstring = CurrentUser.DataString;
            string CSoft_Ver = AppResources.SoftwareVersion;
            string CDll_Ver = AppResources.DLLVersion;
            string CBranchId = CurrentCompany.BranchId;
            string CFirmNumber = CurrentCompany.Firmnumber;
            string CFinancialYear = CurrentCompany.FinancialYear;

            // Creating the folder first lets the FileStream below open in Append mode, which
            // creates a missing file but not a missing directory.
            var fi1 = new System.IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory + "\\Log\\");
            if (!fi1.Exists) { fi1.Create(); }

            try
            {
                string CComputerName = "";
                int CProcessorCount = 0;
                string COSVer = "";
                long CTotal_Mem = 0;

                // Append mode adds each block to the end of the user's file, creating it on first
                // use; FileShare.ReadWrite lets other handles keep the file open meanwhile.
                using (System.IO.FileStream fs = new System.IO.FileStream(AppDomain.CurrentDomain.BaseDirectory + "\\Log\\Error_" + CurrentUser.Userid + ".log",
                System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.ReadWrite))
                {
                    using (System.IO.StreamWriter sw = new System.IO.StreamWriter(fs))
                    {
                        sw.WriteLine("$-------------------------------------- Begin ---------------------------------------------$");
                        sw.WriteLine("Client code      : " + Cuserid + " --- " + CBranchId);// For display
                        sw.WriteLine("Version No.      : " + CSoft_Ver);//For display
                        sw.WriteLine("Dll Version No.  : " + CDll_Ver);//For display
                        // Password or pwd values in the connection string are masked, e.g.
                        // "Server=x;Pwd=abc;" is written as "Server=x;Pwd=****;"; a null string
                        // becomes empty.
                        sw.WriteLine("DataBase String  : " + Regex.Replace(Cdbstring ?? "", @"(?i)(password|pwd)\s*=[^;]*", "$1=****"));//For display
                        sw.WriteLine("Title            : " + tcTitle);
                        sw.WriteLine("Firm Number      : " + CFirmNumber);
                        sw.WriteLine("Fiancial Year    : " + CFinancialYear);
                        sw.WriteLine("Message          : " + tcMessage);
                        sw.WriteLine("StackTrace       : " + tcStkTrace);
                        sw.WriteLine("Computer         : " + CComputerName);
                        sw.WriteLine("Processor        : " + CProcessorCount);
                        sw.WriteLine("OS Version       : " + COSVer);
                        sw.WriteLine("Memory           : " + CTotal_Mem);
                        sw.WriteLine("Username         : " + Cuserid);
                        sw.WriteLine("Date/Time        : " + DateTime.Now);
                        sw.WriteLine("Close State       : " +app.isClosing );
                        sw.WriteLine("====================================== End ==================================================");
                        sw.Close();
                    }
                }
            }
            catch (Exception e)
            {
                int l_line;

                l_line = 0;
                // Errors raised while logging stay inside this catch, so a logging failure does
                // not interrupt the caller.
                if (Regex.IsMatch(e.StackTrace, ":line"))
                {
                    if (Regex.Match(e.StackTrace, ":line").Index > 0)
                    {
                        l_line = Convert.ToInt32(e.StackTrace.Substring(e.StackTrace.IndexOf(":line ", 0) + 6));
                    }
                }
            }
        }

        /// <summary>
        /// Translate human readable error
        /// </summary>
        /// <param name="tcMessage"></param>
        /// <returns></returns>
        private static string ODBCError(string tcMessage)
        {
            // Both checks run in order, so a message containing both markers ends as the
            // null-reference text; ToUpper makes the matching case-insensitive.
            if (tcMessage.ToUpper().Contains("SCRIPTOBJECT_INVOKEFAILED"))
                tcMessage = "Script Execution Failed (Internet disabled or site had been blocked or Javascript issue)";

            if (tcMessage.ToUpper().Contains("NULLREFERENCEEXCEPTION"))
                tcMessage = "Controls Return Null value";
            return tcMessage;
        }

    }
}
