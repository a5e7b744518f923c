/*
 * Holds version strings and a flag that are read once from the running App when this class is
 * first used.
 */
using System.Windows;

namespace FenraTo
{
    public class AppResources
    {
        public AppResources()
        { }

        public static string XLVersion = "1.1.1";
        public static string SoftwareVersion = ((App)Application.Current).gcSoftVersion;
        public static string DLLVersion = ((App)Application.Current).gcDllVersion;
        public static bool LDDalvezo = ((App)Application.Current).LDDalvezo;

    }
}
