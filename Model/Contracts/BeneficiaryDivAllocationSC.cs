using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneficiaryDivAllocationSC
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public int NRATEPERSHARE { get; set; }

        [DataMember]
        public long JVNUMBER { get; set; }

        [DataMember]
        public double NAMOUNTALLOCATE { get; set; }

        [DataMember]
        public int NTOTALAMOUNT { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string NARRATION1 { get; set; }

        [DataMember]
        public string NARRATION2 { get; set; }

        [DataMember]
        public string NARRATION3 { get; set; }

        [DataMember]
        public string NARRATION4 { get; set; }

        [DataMember]
        public string SERIESCODE { get; set; }

        [DataMember]
        public int nAutogeneNarration { get; set; }

        [DataMember]
        public DateTime tdValiduptodt { get; set; }

        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CDIVDEBITAC { get; set; }

        [DataMember]
        public string CTDSCREDITAC { get; set; }

        [DataMember]
        public string NHOLDINGQTY { get; set; }

        [DataMember]
        public string CBRCODE { get; set; }

        [DataMember]
        public string CCATEGORY { get; set; }

        [DataMember]
        public string CDIVDEBITACNAME { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string CTDSCRACNAME { get; set; }

        [DataMember]
        public string NQUANTITYSTATUS { get; set; }

        [DataMember]
        public int nCorrelate { get; set; }

        [DataMember]
        public string nMarkdebitqty { get; set; }

        [DataMember]
        public string nSelectedseries { get; set; }

        [DataMember]
        public DateTime tdEnddate { get; set; }

        [DataMember]
        public DateTime tdJvdate { get; set; }
    }
}
