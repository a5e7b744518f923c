using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model.Login
{
    /// <summary>
    /// One user setting (Key, Value) as it goes to the server, the settings loaded at start-up
    /// (Configuration) and the keys the program reads and writes.
    /// </summary>
    [DataContract]
    public class modUserConfig
    {
        public const string FormEffects = "FormEffects";
        public const string WallPaper = "WallPaper";
        public const string Theme = "Theme";
        public const string Font = "Font";
        public const string ScrollBarType = "ScrollBarType";
        public const string ContainerType = "ContainerType";
        public const string ExcelSettings = "ExcelSettings";

        private static Dictionary<string, string> _Configuration = new Dictionary<string, string>();

        /// <summary>The user's settings by key.</summary>
        public static Dictionary<string, string> Configuration
        {
            get { return _Configuration; }
            set { _Configuration = value ?? new Dictionary<string, string>(); }
        }

        [DataMember]
        public string Key { get; set; }

        [DataMember]
        public string Value { get; set; }
    }
}
