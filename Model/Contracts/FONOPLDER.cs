/*
 * Data contract carrying a mobile number, message text, client code and name, a send flag string
 * and one integer. The members serialize under their upper-case names exactly as spelled.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FONOPLDER
    {
        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }

        [DataMember]
        public int NFNETRECPAY { get; set; }
    }
}
