using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModAutoUploadResponse
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string RowNo { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string NQUANTITY { get; set; }

        [DataMember]
        public string NMARKETRATE { get; set; }

        [DataMember]
        public string SplitFlag { get; set; }

        [DataMember]
        public string CTRADESTATUS { get; set; }

        [DataMember]
        public string CBUYSELL { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        [DataMember]
        public string NENABLEEDITING { get; set; }

        [DataMember]
        public string NFINALRATE { get; set; }

        [DataMember]
        public string CBRCODE { get; set; }

        [DataMember]
        public string NBROKPERCONTRACT { get; set; }

        [DataMember]
        public string NORIGFINALRATE { get; set; }
    }
}
