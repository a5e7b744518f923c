/*
 * Data contract of four strings describing one file entry: CFILENAME, cFileType,
 * cInternalFileFormat and TermCode.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SampleFiles
    {
        [DataMember]
        public string CFILENAME { get; set; }

        [DataMember]
        public string cFileType { get; set; }

        [DataMember]
        public string cInternalFileFormat { get; set; }

        [DataMember]
        public string TermCode { get; set; }
    }
}
