using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modNBFCtoPOAparam
    {
        [DataMember]
        public string SelectedCriteria { get; set; }

        [DataMember]
        public string SelectedBranch { get; set; }

        [DataMember]
        public string SelectedDp { get; set; }

        [DataMember]
        public string SelectedBeneficiary { get; set; }

        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public string Execdt { get; set; }

        [DataMember]
        public string PoaHldgdt { get; set; }

        [DataMember]
        public string Poadate { get; set; }

        [DataMember]
        public string Transferdt { get; set; }

        [DataMember]
        public string Trasdt { get; set; }

        [DataMember]
        public string tnAdditionalpercentage { get; set; }

        [DataMember]
        public string DisableCtrl { get; set; }

        [DataMember]
        public string Enddt { get; set; }

        [DataMember]
        public string Marketdt { get; set; }

        [DataMember]
        public string Startdt { get; set; }

        [DataMember]
        public string Vardt { get; set; }

        [DataMember]
        public string creason { get; set; }

        [DataMember]
        public string tcStatusfilter { get; set; }

        [DataMember]
        public string tdFinupto { get; set; }

        [DataMember]
        public string tdPledgedate { get; set; }

        [DataMember]
        public string tdSpandate { get; set; }

        [DataMember]
        public string tdTranplus2date { get; set; }
    }
}
