/*
 * Data contract describing a bulk client update request: the chosen option, internal file format,
 * sample and file names, an IsFileExists flag that starts false, a status string and a record
 * count that starts at 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientUpdationRequestSC
    {
        [DataMember]
        public string cBulkUpdationOption { get; set; }

        [DataMember]
        public string cInternalFileFormat { get; set; }

        [DataMember]
        public string cSampleFile { get; set; }

        [DataMember]
        public string cFileName { get; set; }

        [DataMember]
        public bool IsFileExists { get; set; }

        [DataMember]
        public string cStatus { get; set; }

        [DataMember]
        public int cTotalRecords { get; set; }
    }
}
