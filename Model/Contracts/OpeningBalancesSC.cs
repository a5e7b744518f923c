/*
 * Holds FIBSACCT, OOWNCODE, PRODUCTCODE and DEBITCREDIT as strings, with the amount in the double
 * OPENING. Note that PRODUCTCODE is text, not a number.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OpeningBalancesSC
    {
        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string DEBITCREDIT { get; set; }

        [DataMember]
        public double OPENING { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string PRODUCTCODE { get; set; }
    }
}
