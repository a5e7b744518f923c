using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modScripWiseDematDetails
    {
        [DataMember]
        public string CDPCode { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string CBrCd { get; set; }

        [DataMember]
        public string CFLAG { get; set; }

        [DataMember]
        public short? NProdCd { get; set; }

        [DataMember]
        public string CDCCODE { get; set; }

        [DataMember]
        public string gvnDepository { get; set; }

        [DataMember]
        public DateTime? DEXECDATE { get; set; }

        [DataMember]
        public string CDCNAME { get; set; }

        [DataMember]
        public string NRowhandle { get; set; }

        [DataMember]
        public string GroupDpCode { get; set; }

        [DataMember]
        public string GroupDpId { get; set; }

        [DataMember]
        public double? NQTY { get; set; }

        [DataMember]
        public string CDESC { get; set; }

        [DataMember]
        public string DelAmt { get; set; }

        [DataMember]
        public string DelQty { get; set; }
    }
}
