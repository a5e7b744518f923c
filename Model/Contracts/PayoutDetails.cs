/*
 * Carries one row as a data contract of five doubles and three strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PayoutDetails
    {
        /// <summary>
        /// No relation between NVALUE, NMARKET, NQUANTITY, NVALFACTOR and NRELEASEVALUE is computed
        /// here. Each one holds exactly what was set.
        /// </summary>
        [DataMember]
        public double NVALUE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public double NMARKET { get; set; }

        [DataMember]
        public double NQUANTITY { get; set; }

        [DataMember]
        public double NVALFACTOR { get; set; }

        [DataMember]
        public double NRELEASEVALUE { get; set; }
    }
}
