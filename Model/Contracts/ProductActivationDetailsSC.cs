/*
 * Holds one product activation row. Cproductcode, an int, and cproductCode, a string, differ only
 * by case; element names are case-sensitive, so the serializer writes both, and each has to be set
 * separately.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ProductActivationDetailsSC
    {
        [DataMember]
        public int Cproductcode { get; set; }

        [DataMember]
        public string Cprodflag { get; set; }

        [DataMember]
        public string Productname { get; set; }

        [DataMember]
        public string Cpayoutstatusquo { get; set; }

        [DataMember]
        public string Cpayoutstatus { get; set; }

        [DataMember]
        public string Dtactivationdate { get; set; }

        [DataMember]
        public string cSegmentCode { get; set; }

        [DataMember]
        public string cproductCode { get; set; }
    }
}
