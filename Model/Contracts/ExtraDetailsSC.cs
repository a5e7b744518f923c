/*
 * Data contract carrying two flags, two dates, code strings and an active-client flag for one
 * record. Only the [DataMember] properties are serialized, and they go out in alphabetical order,
 * not declaration order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExtraDetailsSC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }

        /// <summary>
        /// This is not nullable, so an unset date travels as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime Dpoadatefunds { get; set; }

        [DataMember]
        public DateTime Dpoadatesecs { get; set; }

        [DataMember]
        public string cChargeCode { get; set; }

        [DataMember]
        public string Cdomicile { get; set; }

        [DataMember]
        public bool IsEnable { get; set; }

        [DataMember]
        public string Spanintereston { get; set; }

        [DataMember]
        public bool ActiveClient { get; set; }
    }
}
