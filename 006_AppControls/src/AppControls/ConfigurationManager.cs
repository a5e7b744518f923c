/*
 * Static holder for a settable name-value collection of settings, null until assigned.
 */
using System.Collections.Specialized;

namespace AppControls
{
    public static class ConfigurationManager
    {
        public static NameValueCollection AppSettings { get; set; }
    }
}
