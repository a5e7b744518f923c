/*
 * Serializable product-category row with limit values, a segment, a transaction date, and cheque
 * and receipt numbers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class rmschildcat
    {
        [DataMember]
        public string tcoptname { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string CSEGMENT { get; set; }

        [DataMember]
        public string tcchequeno { get; set; }

        [DataMember]
        public string CALLLEVELCATEGORY { get; set; }

        /// <summary>
        /// dTransactionDate reads DateTime.MinValue when not set.
        /// </summary>
        [DataMember]
        public DateTime dTransactionDate { get; set; }

        [DataMember]
        public string CCHILDLEVELCATEGORY { get; set; }

        [DataMember]
        public string CUCCCATEGORY { get; set; }

        /// <summary>
        /// The limit fields stay strings, so numeric checks are left to the consumer.
        /// </summary>
        [DataMember]
        public string NCOMBINEDLIMIT { get; set; }

        [DataMember]
        public string NEXPOSURELIMIT { get; set; }

        [DataMember]
        public string NGROSSEXPOSUREDERLIMIT { get; set; }

        /// <summary>
        /// NPRODUCTCODE is a double here but a string in rmscatlookup, so copying between the two
        /// requires parsing or formatting.
        /// </summary>
        [DataMember]
        public double NPRODUCTCODE { get; set; }

        [DataMember]
        public string NTURNOVERLIMIT { get; set; }

        [DataMember]
        public string tcoldchequeno { get; set; }

        [DataMember]
        public string tcreceiptno { get; set; }
    }
}
