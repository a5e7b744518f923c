/*
 * Carries a deposit head name and its index with five further head values for delivery, MTF,
 * margin, margin-plus and PTST.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DepositHeadssc
    {
        [DataMember]
        public string Deposithead { get; set; }

        /// <summary>
        /// The only integer here; every other member, including the n-prefixed ones, is a string.
        /// </summary>
        [DataMember]
        public int Depositheadindex { get; set; }

        [DataMember]
        public string nDeliverydephead { get; set; }

        [DataMember]
        public string nMTFdeposithead { get; set; }

        [DataMember]
        public string nMargindephead { get; set; }

        [DataMember]
        public string nMarginplusdephead { get; set; }

        [DataMember]
        public string nPTSTdeposithead { get; set; }
    }
}
