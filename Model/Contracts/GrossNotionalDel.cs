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

        [DataMember]
        public string NHOLDQUANTITY { get; set; }

        [DataMember]
        public string NRELEASEQUANTITY { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }

        [DataMember]
        public string cCusaBooktypecode { get; set; }

        [DataMember]
        public string nCusaVallan { get; set; }

        [DataMember]
        public string NQUANTITYGIVEN { get; set; }

        [DataMember]
        public string NPRODUCTCODE { get; set; }

        [DataMember]
        public string CCLIENTDPCODE { get; set; }

        [DataMember]
        public string CCLIENTDPID { get; set; }

        [DataMember]
        public string _SEL { get; set; }
    }
}
