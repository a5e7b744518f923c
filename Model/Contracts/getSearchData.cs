/*
 * Holds a client search row with client code and name, common branch code, PAN number and terminal
 * id as strings. NROWNUMBER is an int that defaults to 0 when omitted.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSearchData
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CCOMMONBRANCHCODE { get; set; }

        [DataMember]
        public string CPANNUMBER { get; set; }

        [DataMember]
        public string CTERMINALID { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }
    }
}
