using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DematshareInOutEditDet
    {
        [DataMember]
        public int Ugrowhandle { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string DDTOFTRAN { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public decimal NSETTLEMENT { get; set; }

        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CRECDEPOSITORY { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public double? NRECQTY { get; set; }

        [DataMember]
        public long NTRANSACTION { get; set; }

        [DataMember]
        public string CEXCHOPERATION { get; set; }
    }
}
