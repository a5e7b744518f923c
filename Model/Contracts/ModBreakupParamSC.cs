using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModBreakupParamSC
    {
        [DataMember]
        public string tcXmlFile { get; set; }

        [DataMember]
        public string tnBeneficiaryTransfer { get; set; }

        [DataMember]
        public string tcOptiontyp { get; set; }

        [DataMember]
        public string tnAutoAllocateqty { get; set; }

        [DataMember]
        public string tdDoExecutiondt { get; set; }

        [DataMember]
        public string tdPayoutdate { get; set; }

        [DataMember]
        public string tnAngleselection { get; set; }

        [DataMember]
        public string StatusSelection { get; set; }

        [DataMember]
        public string tcAction { get; set; }

        [DataMember]
        public string tdTransactiondate { get; set; }

        [DataMember]
        public string tdTrnasferdate { get; set; }

        [DataMember]
        public string tnCDSLgrosspayin { get; set; }

        [DataMember]
        public string tnNSDLgrosspayin { get; set; }

        [DataMember]
        public string tnNoOfCopies { get; set; }
    }
}
