/*
 * Serializable image record: file name, URL and date, a client code and the raw image bytes.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDashBoardImages
    {
        [DataMember]
        public string cFileName { get; set; }

        [DataMember]
        public byte[] ImageByte { get; set; }

        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public string cFileUrl { get; set; }

        /// <summary>
        /// Nullable, so a file without a date keeps null.
        /// </summary>
        [DataMember]
        public DateTime? dFileDate { get; set; }
    }
}
