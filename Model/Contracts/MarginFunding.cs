/*
 * Holds the amounts for one request as a data contract, mostly doubles, together with a transfer
 * mode string and a taxable bool.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MarginFunding
    {
        [DataMember]
        public double NADHOCCHARGES { get; set; }

        [DataMember]
        public double NCRAPPROVED { get; set; }

        [DataMember]
        public string CMODEOFTRANSFER { get; set; }

        [DataMember]
        public double NCRBAL { get; set; }

        [DataMember]
        public double NAMTREQUEST { get; set; }

        [DataMember]
        public double NSERVICETAX { get; set; }

        /// <summary>
        /// NCRAPPROVEDWITHOUTADHOC is an int beside the doubles NCRAPPROVED and NADHOCCHARGES, so a
        /// value such as 1500.75 must be cast and becomes 1500.
        /// </summary>
        [DataMember]
        public int NCRAPPROVEDWITHOUTADHOC { get; set; }

        [DataMember]
        public double NTILLDATEBAL { get; set; }

        [DataMember]
        public bool lTaxable { get; set; }
    }
}
