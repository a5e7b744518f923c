using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripWiseDematDetailsparam
    {
        [DataMember]
        public string DPCode { get; set; }

        [DataMember]
        public string ISINCode { get; set; }

        [DataMember]
        public string DPID { get; set; }

        [DataMember]
        public string BrCd { get; set; }

        [DataMember]
        public string ProdCd { get; set; }

        [DataMember]
        public string CName2 { get; set; }

        [DataMember]
        public string ChkDlvry { get; set; }

        [DataMember]
        public getSettlementMaster SelectedBseEXchItem { get; set; }

        [DataMember]
        public string CName { get; set; }

        [DataMember]
        public string Sharedt { get; set; }

        [DataMember]
        public string Code { get; set; }

        [DataMember]
        public string ExchType { get; set; }

        [DataMember]
        public string Qty { get; set; }

        [DataMember]
        public string Trasdt { get; set; }

        [DataMember]
        public string ChkcmbSelctn { get; set; }

        [DataMember]
        public string SecondCode { get; set; }

        [DataMember]
        public string FileFormatType { get; set; }

        [DataMember]
        public string ScripISINCode { get; set; }

        [DataMember]
        public string DirectCl { get; set; }

        [DataMember]
        public string Dematfiler { get; set; }

        [DataMember]
        public string DirectName { get; set; }

        [DataMember]
        public string Preference { get; set; }

        [DataMember]
        public string gvnDepo { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }
    }
}
