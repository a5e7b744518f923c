/*
 * Carries a client, exchange, scrip and book-type code, a product code, a settlement number and
 * PERMITQTY, as a data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AutoBeneficiaryEntity
    {
        /// <summary>
        /// PERMITQTY is a double, so fractional quantities can be stored, while the other numeric
        /// members are ints that default to 0.
        /// </summary>
        [DataMember]
        public double PERMITQTY { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public int NSETTLEMENT { get; set; }
    }
}
