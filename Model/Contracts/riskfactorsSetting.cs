using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class riskfactorsSetting
    {
        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public string DisableCtrl { get; set; }

        [DataMember]
        public string nchkAccruedInterest { get; set; }

        [DataMember]
        public string nchkEntireExchange { get; set; }

        [DataMember]
        public string nchkEntireFirmnumber { get; set; }

        [DataMember]
        public string cboSelectionCriteria { get; set; }

        [DataMember]
        public string ccboExchange { get; set; }

        [DataMember]
        public string nchkCrBalInt { get; set; }

        [DataMember]
        public string nchkExclFO { get; set; }

        [DataMember]
        public string nchkSetOffCash { get; set; }

        [DataMember]
        public string nchkSetoffBal { get; set; }

        [DataMember]
        public string ntxtIntAbove { get; set; }

        [DataMember]
        public string ntxtOssalesper { get; set; }

        [DataMember]
        public string tcFirmnumber { get; set; }

        [DataMember]
        public string tnHaircut { get; set; }

        [DataMember]
        public string tnProfitpercentage { get; set; }

        [DataMember]
        public string tnlosspercentage { get; set; }

        [DataMember]
        public string tnspinage { get; set; }
    }
}
