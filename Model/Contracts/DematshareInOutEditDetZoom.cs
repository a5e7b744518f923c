using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DematshareInOutEditDetZoom
    {
        [DataMember]
        public string CDPCode { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CFLAG { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public short? NProdCd { get; set; }

        [DataMember]
        public DateTime? DEXECDATE { get; set; }

        [DataMember]
        public int NRowhandle { get; set; }

        [DataMember]
        public string CGIVDEPOSITORY { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CDCCODE { get; set; }

        [DataMember]
        public string CDCNAME { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public double? NGIVQTY { get; set; }

        [DataMember]
        public string CDEMAT { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string CALLOCCODE { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CDESC { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CRECDEPOSITORY { get; set; }

        [DataMember]
        public DateTime? DTOFTRAN { get; set; }

        [DataMember]
        public double? NRECQTY { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }

        [DataMember]
        public long NTRANSACTION { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CBrCd { get; set; }
    }
}
