using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OtherDetailsSC
    {
        [DataMember]
        public string IsReadOnly { get; set; }

        [DataMember]
        public string Cfiiclient { get; set; }

        [DataMember]
        public string Cinstitutionclient { get; set; }

        [DataMember]
        public string Cwarehousingclient { get; set; }

        [DataMember]
        public string Nriclient { get; set; }

        [DataMember]
        public string Cspanchargecode { get; set; }

        [DataMember]
        public string Nlimitpendingperscrip { get; set; }

        [DataMember]
        public string Cclientpaycategory { get; set; }

        [DataMember]
        public string NElectronilgoldreceipt { get; set; }

        [DataMember]
        public string Cenableexchmarginrules { get; set; }

        [DataMember]
        public string Cnbfcfinancialpickup { get; set; }

        [DataMember]
        public string cSubCategoryCommodity { get; set; }

        [DataMember]
        public string Cclientstatusremark { get; set; }

        [DataMember]
        public string Cmaintainportfolio { get; set; }

        [DataMember]
        public string Cprintbill { get; set; }

        [DataMember]
        public string Cprintcontract { get; set; }

        [DataMember]
        public string NEntityIdNo { get; set; }

        [DataMember]
        public string NInternetsoftware { get; set; }

        [DataMember]
        public string Ninternettradingclient { get; set; }

        [DataMember]
        public string Nstorenetratein4Digit { get; set; }

        [DataMember]
        public string cClientBSEexchangeactivate { get; set; }

        [DataMember]
        public string ccategorydesc { get; set; }
    }
}
