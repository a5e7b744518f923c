/*
 * Carries an account name, mobile number, SMS message text, a send flag and OOWNCODE as one record
 * made only of string members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getexchangwisedrcr
    {
        [DataMember]
        public string ACCTNAME { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }
    }
}
