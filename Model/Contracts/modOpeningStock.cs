/*
 * Plain serializable record of two strings, a DateTime, two ints and a double, each an
 * auto-property marked [DataMember] with no logic of its own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modOpeningStock
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public DateTime DOPDATE { get; set; }

        [DataMember]
        public int NQUANTITY { get; set; }

        [DataMember]
        public double NTRANSACTION { get; set; }

        /// <summary>
        /// NVALUATION is an int while NTRANSACTION is a double, so only NTRANSACTION can hold a
        /// fractional value.
        /// </summary>
        [DataMember]
        public int NVALUATION { get; set; }
    }
}
