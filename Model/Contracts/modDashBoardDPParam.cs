/*
 * Serializable parameters holding a single cBoid and a cBoidMultiple string, a cDPNumber, a firm
 * number, a financial-year string and a date range.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDashBoardDPParam
    {
        [DataMember]
        public string cBoid { get; set; }

        [DataMember]
        public string cDPNumber { get; set; }

        [DataMember]
        public int nFirmNumber { get; set; }

        [DataMember]
        public string cFinancialYear { get; set; }

        /// <summary>
        /// Non-nullable dates, so both default to DateTime.MinValue when not supplied.
        /// </summary>
        [DataMember]
        public DateTime dEndDate { get; set; }

        [DataMember]
        public DateTime dStartDate { get; set; }

        [DataMember]
        public string cBoidMultiple { get; set; }
    }
}
