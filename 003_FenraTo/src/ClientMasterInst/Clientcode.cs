/*
 * Holds the current client's ID, full name, PAN detail and a maximum count in static properties.
 * All code in the process reads and writes this one shared copy. Values start as null or zero and
 * stay until they are overwritten.
 */
namespace FenraTo.ClientMasterInst
{
    public static class Clientcode
    {
        private static string _ClientID;
        public static string ClientID
        {
            get { return _ClientID; }
            set { _ClientID = value; }
        }

        private static int _MaxCount;
        public static int MaxCount
        {
            get { return _MaxCount; }
            set { _MaxCount = value; }
        }

        private static string _ClientFullName;
        public static string ClientFullName
        {
            get { return _ClientFullName; }
            set { _ClientFullName = value; }
        }

        private static string _PanDetail;
        public static string PanDetail
        {
            get { return _PanDetail; }
            set { _PanDetail = value; }
        }
    }
}
