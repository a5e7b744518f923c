/*
 * Data contract holding three separate path strings; nothing here checks that they exist or are
 * well formed.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Filepathname
    {
        [DataMember]
        public string cFilepathforFT { get; set; }

        [DataMember]
        public string cFilepathforNSDL { get; set; }

        [DataMember]
        public string cFilepathforNSEIT { get; set; }
    }
}
