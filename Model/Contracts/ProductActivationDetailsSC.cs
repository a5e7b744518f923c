using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ProductActivationDetailsSC
    {
        [DataMember]
        public string Cproductcode { get; set; }

        [DataMember]
        public string Cprodflag { get; set; }

        [DataMember]
        public string Productname { get; set; }

        [DataMember]
        public string Cpayoutstatusquo { get; set; }
    }
}
