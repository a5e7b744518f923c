/*
 * Data contract for one selectable lookup row: an NSelect bool plus a charge code and a
 * description.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModSubScrpLookup
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string cchargecode { get; set; }

        [DataMember]
        public string cchargedesc { get; set; }
    }
}
