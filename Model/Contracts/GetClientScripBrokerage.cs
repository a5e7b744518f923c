/*
 * Holds an int NROWNUMBER plus five string columns, all auto-properties serialized under their
 * property names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetClientScripBrokerage
    {
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string SCRIPCODE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string DESCRIPTION { get; set; }

        [DataMember]
        public string SCRIPNAME { get; set; }
    }
}
