/*
 * Data contract for one scrip row with a code, a name, an int value and two double figures; absent
 * numeric members deserialize as 0 and absent strings as null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBankPledgeScrip
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public int NELIGIBLE { get; set; }

        [DataMember]
        public double NMAXLIMIT { get; set; }

        [DataMember]
        public double NVALFACTOR { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }
    }
}
