/*
 * Data contract of twelve members: int, string, one DateTime and one double.
 * DataContractSerializer writes them in alphabetical order of name, not declaration order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SCGetPledgeeMaster
    {
        [DataMember]
        public int nproductcode { get; set; }

        [DataMember]
        public string DPCode { get; set; }

        /// <summary>
        /// Non-nullable DateTime, so an absent element deserializes as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime dclosuredate { get; set; }

        [DataMember]
        public string iCCMCCCODE { get; set; }

        [DataMember]
        public int nFundedstock { get; set; }

        [DataMember]
        public string DPID { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string PledgeeName { get; set; }

        [DataMember]
        public int nexchangemargin { get; set; }

        /// <summary>
        /// The only floating-point member here; the other numeric members are int.
        /// </summary>
        [DataMember]
        public double nfundingallowed { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public string oresult { get; set; }
    }
}
