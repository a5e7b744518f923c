/*
 * Serializable bill row with exchange, client and group codes and names, a bill date, an operation
 * string and an int VALLAN.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class TransBill
    {
        [DataMember]
        public string EXCHCODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string GROUPCODE { get; set; }

        [DataMember]
        public string GROUPNAME { get; set; }

        /// <summary>
        /// Nullable, so a row with no bill date keeps null instead of a default date.
        /// </summary>
        [DataMember]
        public DateTime? BillDate { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        /// <summary>
        /// VALLAN is a non-nullable int and reads as 0 when unset.
        /// </summary>
        [DataMember]
        public int VALLAN { get; set; }
    }
}
