using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ManualTransEntryMTCParam
    {
        [DataMember]
        public string NFINALRATE { get; set; }

        [DataMember]
        public string NORIGINALFINALRATE { get; set; }

        [DataMember]
        public string COPTIONTYPE { get; set; }

        [DataMember]
        public string NMARKETRATE { get; set; }

        [DataMember]
        public string NQUANTITY { get; set; }

        [DataMember]
        public string COLDCLIENTID { get; set; }

        [DataMember]
        public string NDISPLAYQTY { get; set; }

        [DataMember]
        public string CBRCODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCTCLTERMINALID { get; set; }

        [DataMember]
        public string CORDERNUMBER { get; set; }

        [DataMember]
        public string CORDERTIME { get; set; }

        [DataMember]
        public string CSAUDATYPE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSOLDCLIENTCODE { get; set; }

        [DataMember]
        public string CSOLDCLIENTNAME { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        [DataMember]
        public string CTRADENUMBER { get; set; }

        [DataMember]
        public string CTRADETIME { get; set; }

        [DataMember]
        public string CTRADINGMEMBERCODE { get; set; }

        [DataMember]
        public string NAOPOFLAG { get; set; }

        [DataMember]
        public string NPRODUCTCODE { get; set; }

        [DataMember]
        public string NSOLDBROKPERCONTRACT { get; set; }

        [DataMember]
        public string NSOLDFINALRATE { get; set; }

        [DataMember]
        public string NSTRIKEPRICE { get; set; }

        [DataMember]
        public string nLotquantity { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string NBROKPERCONTRACT { get; set; }
    }
}
