using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modNBFCtoPOAparam
    {
        [DataMember]
        public List<ComboBoxData> SelectedCriteria { get; set; }

        [DataMember]
        public List<BranchHoldDetails> SelectedBranch { get; set; }

        [DataMember]
        public List<GetBenMaster> SelectedDp { get; set; }

        [DataMember]
        public string SelectedBeneficiary { get; set; }

        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public DateTime Execdt { get; set; }

        [DataMember]
        public DateTime PoaHldgdt { get; set; }

        [DataMember]
        public DateTime Poadate { get; set; }

        [DataMember]
        public DateTime Transferdt { get; set; }

        [DataMember]
        public DateTime Trasdt { get; set; }

        [DataMember]
        public double tnAdditionalpercentage { get; set; }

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
