/*
 * Carries buyer and seller codes and client names with a scrip code and name, all as strings.
 * NBUYINDICATOR and NSELLINDICATOR are ints that read as 0 when omitted.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getTransactionBookSC
    {
        [DataMember]
        public string CBUYERCODE { get; set; }

        [DataMember]
        public string CSELLERCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CBUYERCLIENTNAME { get; set; }

        [DataMember]
        public string CSELLERCLIENTNAME { get; set; }

        [DataMember]
        public int NBUYINDICATOR { get; set; }

        [DataMember]
        public int NSELLINDICATOR { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }
    }
}
