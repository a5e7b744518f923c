/*
 * Holds two string flags and a long identifier as a data contract; the long defaults to 0 when
 * unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MargeMenuRoleSC
    {
        [DataMember]
        public string CROLEMENUFLAG { get; set; }

        [DataMember]
        public string CYNFLAG { get; set; }

        [DataMember]
        public long NROLEMENUNIQUEID { get; set; }
    }
}
