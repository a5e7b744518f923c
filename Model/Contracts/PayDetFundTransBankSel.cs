/*
 * Pairs a list of Getsegmentmaster items with six string fields in one data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PayDetFundTransBankSel
    {
        /// <summary>
        /// The list is not initialized here, so it stays null until a caller assigns one; a null
        /// list serializes as nil rather than as an empty list.
        /// </summary>
        [DataMember]
        public List<Getsegmentmaster> ClearingBanks { get; set; }

        [DataMember]
        public string EXCHANGECODE { get; set; }

        [DataMember]
        public string CACCEPTEDMODE { get; set; }

        [DataMember]
        public string CACCOUNTNUMBER { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string COMM_IFSC { get; set; }
    }
}
