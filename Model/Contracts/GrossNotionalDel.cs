/*
 * Describes one row of string codes with double quantities, int product and counter fields, and a
 * bool _SEL flag. Every member is optional on the wire and falls back to its type default.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GrossNotionalDel
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        /// <summary>
        /// Quantities are double, so fractional values pass through, and comparisons between them
        /// are subject to floating-point rounding.
        /// </summary>
        [DataMember]
        public double NHOLDQUANTITY { get; set; }

        [DataMember]
        public double NRELEASEQUANTITY { get; set; }

        [DataMember]
        public double NSETTLEMENT { get; set; }

        [DataMember]
        public string cCusaBooktypecode { get; set; }

        [DataMember]
        public int nCusaVallan { get; set; }

        [DataMember]
        public double NQUANTITYGIVEN { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string CCLIENTDPCODE { get; set; }

        [DataMember]
        public string CCLIENTDPID { get; set; }

        /// <summary>
        /// Serializes under its leading underscore exactly as written and defaults to false.
        /// </summary>
        [DataMember]
        public bool _SEL { get; set; }
    }
}
