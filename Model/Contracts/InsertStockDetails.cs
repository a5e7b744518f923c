using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InsertStockDetails
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CRECDEPOSITORY { get; set; }

        [DataMember]
        public string DTRANSACTIONDATE { get; set; }

        [DataMember]
        public string NRECQTY { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }

        [DataMember]
        public string NTRANSACTION { get; set; }

        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public DateTime? DTRANSFERDATE { get; set; }

        [DataMember]
        public string NGIVQTY { get; set; }
    }
}
