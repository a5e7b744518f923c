/*
 * Pairs Cbendpid and Cbendpcode with a product code, product description and cDescription; all are
 * strings, so NProductCode is not numeric.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getBenMasterDetailSC
    {
        [DataMember]
        public string Cbendpid { get; set; }

        [DataMember]
        public string Cbendpcode { get; set; }

        [DataMember]
        public string ProductDesc { get; set; }

        [DataMember]
        public string NProductCode { get; set; }

        [DataMember]
        public string cDescription { get; set; }
    }
}
