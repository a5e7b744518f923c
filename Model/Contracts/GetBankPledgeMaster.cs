/*
 * Data contract with two text codes and a date; if DCLOSUREDATE is absent from the data it stays
 * DateTime.MinValue, since DateTime cannot be null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBankPledgeMaster
    {
        [DataMember]
        public string CPLDEGEENAME { get; set; }

        [DataMember]
        public string CPLEDGEECODE { get; set; }

        [DataMember]
        public DateTime DCLOSUREDATE { get; set; }
    }
}
