/*
 * Describes one grid row as a data contract with 19 serialized members. Three are double, one is a
 * nullable double and one is an int. The rest are strings, NBLOCKPERCENTAGE and NBUYBACKRATE
 * included.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAPayinGridEntity
    {
        [DataMember]
        public double NSTKPICKUP { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        /// <summary>
        /// Kept as a string, so the figure arrives as text and no parsing happens here.
        /// </summary>
        [DataMember]
        public string NBLOCKPERCENTAGE { get; set; }

        [DataMember]
        public string NBUYBACKRATE { get; set; }

        [DataMember]
        public double NFINBALANCE { get; set; }

        [DataMember]
        public double NTOTALSHORTAGE { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CPOADPCODE { get; set; }

        [DataMember]
        public string CPOADPID { get; set; }

        /// <summary>
        /// A string rather than a bool, so whatever flag text the producer sets passes through
        /// unchanged.
        /// </summary>
        [DataMember]
        public string CSENDSMS { get; set; }

        /// <summary>
        /// Nullable, so null serializes as a nil element and stays distinct from 0, unlike the
        /// plain double fields above.
        /// </summary>
        [DataMember]
        public double? NSTKAVAILABLE { get; set; }

        [DataMember]
        public int NVALLAN { get; set; }
    }
}
