/*
 * Carries one instrument-charge row as a data contract: a charge code, an exchange code, an
 * instrument type, a start and end date, a percentage held as text, a row number and two read-only
 * flags.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modInstruCharges
    {
        [DataMember]
        public DateTime dEndDate { get; set; }

        [DataMember]
        public DateTime dStartDate { get; set; }

        [DataMember]
        public string CHARGECODE { get; set; }

        [DataMember]
        public bool IsICReadOnly { get; set; }

        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string cExchcode { get; set; }

        [DataMember]
        public string cIntstrumentType { get; set; }

        [DataMember]
        public string nPercentage { get; set; }

        [DataMember]
        public string nrownumber { get; set; }
    }
}
