using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modInsertShareIOdetailsparam
    {
        [DataMember]
        public string cmbEntrCritria { get; set; }

        [DataMember]
        public string cmbRepeatCritria { get; set; }

        [DataMember]
        public string BrokCode { get; set; }

        [DataMember]
        public string BrokCode2 { get; set; }

        [DataMember]
        public string BrokName { get; set; }

        [DataMember]
        public string BrokName2 { get; set; }

        [DataMember]
        public string SelectedBseEXchItem { get; set; }

        [DataMember]
        public string TransType { get; set; }

        [DataMember]
        public bool ChkDlvry { get; set; }

        [DataMember]
        public string Code { get; set; }

        [DataMember]
        public double? MrktLot { get; set; }

        [DataMember]
        public string SecondCode { get; set; }

        [DataMember]
        public DateTime Sharedt { get; set; }

        [DataMember]
        public string cmbCheckCritria { get; set; }

        [DataMember]
        public double? Qty { get; set; }

        [DataMember]
        public double? Qty2 { get; set; }

        [DataMember]
        public string ThirdCode { get; set; }

        [DataMember]
        public DateTime Trasdt { get; set; }

        [DataMember]
        public string CName { get; set; }

        [DataMember]
        public string CName2 { get; set; }

        [DataMember]
        public string ExchType { get; set; }

        [DataMember]
        public string CName3 { get; set; }

        [DataMember]
        public double? Qtyallocated { get; set; }

        [DataMember]
        public DateTime? BKDate { get; set; }

        [DataMember]
        public string BnkCd { get; set; }

        [DataMember]
        public string Dematfiler { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }
    }
}
