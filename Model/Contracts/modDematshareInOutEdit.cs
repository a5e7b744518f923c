/*
 * Serializable edit parameters: a nullable quantity, a delivery flag, an optional date range, a
 * transaction date, and exchange, depository, method and settlement filter strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDematshareInOutEdit
    {
        [DataMember]
        public double? Qty { get; set; }

        [DataMember]
        public bool ChkDlvry { get; set; }

        [DataMember]
        public DateTime? FromDate { get; set; }

        [DataMember]
        public DateTime? ToDate { get; set; }

        /// <summary>
        /// The only non-nullable date here, so it defaults to DateTime.MinValue when unset.
        /// </summary>
        [DataMember]
        public DateTime TransDate { get; set; }

        [DataMember]
        public string ExchType { get; set; }

        [DataMember]
        public string tcDepository { get; set; }

        [DataMember]
        public string tcMethod { get; set; }

        [DataMember]
        public string tcDematsettlementfilter { get; set; }
    }
}
