using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// A zipped payload as the services send it: the file name (or "01~" and a message) and its bytes;
    /// for exports, whether the server made the file and whether it is still preparing the data.
    /// </summary>
    [DataContract]
    public class clsZipFile
    {
        [DataMember]
        public string ZipName { get; set; }

        [DataMember]
        public byte[] ZipStream { get; set; }

        [DataMember]
        public bool success { get; set; }

        [DataMember]
        public int alertfromDb { get; set; }
    }
}
