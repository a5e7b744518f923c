/*
 * Static store of the logged-in user's data string, id and password plus session flags; the first
 * three are read once from the running App at first use.
 */
using System.Windows;

namespace FenraTo
{
    public class CurrentUser
    {
        public CurrentUser() { }
        public static string DataString = ((App)Application.Current).gcDataString;
        public static string Userid = ((App)Application.Current).gcUserid;
        public static string UserPassword = ((App)Application.Current).gcUserPass;
        public static string MyIpAddress = string.Empty;
        public static bool OleClass = false;
        public static bool DuplexEnable = true;
        public static string IsBranchLogin = "N";
    }
}
