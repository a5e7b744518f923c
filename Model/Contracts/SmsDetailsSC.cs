/*
 * Carries five string members, Nreportcode and Nvalue included, so any numeric conversion falls to
 * the code that reads this contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SmsDetailsSC
    {
        [DataMember]
        public string Cindicator { get; set; }

        [DataMember]
        public string Creportname { get; set; }

        [DataMember]
        public string Nreportcode { get; set; }

        [DataMember]
        public string Csendsms { get; set; }

        [DataMember]
        public string Nvalue { get; set; }
    }
}
