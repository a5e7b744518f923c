using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DematshareInOutEditDet
    {
        [DataMember]
        public string Ugrowhandle { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string DDTOFTRAN { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }

        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CRECDEPOSITORY { get; set; }

        [DataMember]
        public string NPRODUCTCODE { get; set; }

        [DataMember]
        public string NRECQTY { get; set; }

        [DataMember]
        public string NTRANSACTION { get; set; }

        [DataMember]
        public string CEXCHOPERATION { get; set; }
    }
}
