/*
 * Carries four strings for one row; Amount is text rather than a number, so any arithmetic needs
 * parsing first.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Getsegmentmaster
    {
        [DataMember]
        public string Banksegmentcode { get; set; }

        [DataMember]
        public string Contractno { get; set; }

        [DataMember]
        public string neftChequeNo { get; set; }

        [DataMember]
        public string Amount { get; set; }
    }
}
