/*
 * Serializable data contract of fourteen string members with no behaviour. Every member, NRECORDNO
 * included, is text, so nothing is parsed or range-checked here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetQueryFIIConfHeaderSC
    {
        [DataMember]
        public string CBUYSELLSEPERATE { get; set; }

        [DataMember]
        public string CEMAILBODY { get; set; }

        [DataMember]
        public string CEXCHANGECASE { get; set; }

        [DataMember]
        public string CEXCHPREFIXVALUE { get; set; }

        /// <summary>
        /// The members ending in 1 are serialized separately under their own names, and nothing in
        /// this type keeps them in step with the unsuffixed CEXCHPREFIXVALUE and CEXCHSUFIXVALUE.
        /// </summary>
        [DataMember]
        public string CEXCHPREFIXVALUE1 { get; set; }

        [DataMember]
        public string CEXCHSUFIXVALUE { get; set; }

        [DataMember]
        public string CEXCHSUFIXVALUE1 { get; set; }

        [DataMember]
        public string CFILETYPE { get; set; }

        [DataMember]
        public string CGROUPBYTOTAL { get; set; }

        [DataMember]
        public string CSEGMENT { get; set; }

        [DataMember]
        public string CSHOWHEADER { get; set; }

        [DataMember]
        public string CTRADEWISEDETAILS { get; set; }

        [DataMember]
        public string CVERTICALCONTRACT { get; set; }

        [DataMember]
        public string NRECORDNO { get; set; }
    }
}
