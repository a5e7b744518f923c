/*
 * Groups a CashSegListParam, financial start and end dates, a client code, a batch number and a
 * filter string as one data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MISCDetails
    {
        /// <summary>
        /// A nested contract member that stays null unless the sender sets it.
        /// </summary>
        [DataMember]
        public CashSegListParam lstParam { get; set; }

        [DataMember]
        public DateTime DFinEnddate { get; set; }

        [DataMember]
        public DateTime DFinStdate { get; set; }

        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public int nBatchnumber { get; set; }

        [DataMember]
        public string tcFirmFilter { get; set; }
    }
}
