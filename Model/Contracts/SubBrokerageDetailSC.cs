using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SubBrokerageDetailSC
    {
        [DataMember]
        public string Baseorfloor { get; set; }

        [DataMember]
        public string Futbaseorfloor { get; set; }

        [DataMember]
        public string Optbaseorfloor { get; set; }

        [DataMember]
        public string csdoBankbaseorfloor { get; set; }

        [DataMember]
        public string csdoNiftybaseorfloor { get; set; }

        [DataMember]
        public string csdoStockBaseorfloor { get; set; }

        [DataMember]
        public string BusinessRule { get; set; }

        [DataMember]
        public string Branchcode { get; set; }

        [DataMember]
        public string ClientList { get; set; }

        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public string Csubrok11 { get; set; }

        [DataMember]
        public string Csubrok12 { get; set; }

        [DataMember]
        public string Csubrokname11 { get; set; }

        [DataMember]
        public string Csubrokname12 { get; set; }

        [DataMember]
        public string Csubrokname13 { get; set; }

        [DataMember]
        public string Csubrokname14 { get; set; }

        [DataMember]
        public double Deliveryrate11 { get; set; }

        [DataMember]
        public double Deliveryrate12 { get; set; }

        [DataMember]
        public double Deliveryrate13 { get; set; }

        [DataMember]
        public double Deliveryrate14 { get; set; }

        [DataMember]
        public string Deltype11 { get; set; }

        [DataMember]
        public string Deltype12 { get; set; }

        [DataMember]
        public string Deltype13 { get; set; }

        [DataMember]
        public string Deltype14 { get; set; }

        [DataMember]
        public string EndClientCode { get; set; }

        [DataMember]
        public string EndFamilyCode { get; set; }

        [DataMember]
        public string Exchcode { get; set; }

        [DataMember]
        public string Futtype11 { get; set; }

        [DataMember]
        public string Futtype12 { get; set; }

        [DataMember]
        public string Futtype13 { get; set; }

        [DataMember]
        public string Futtype14 { get; set; }

        [DataMember]
        public double Futuresrate11 { get; set; }

        [DataMember]
        public double Futuresrate12 { get; set; }

        [DataMember]
        public double Futuresrate13 { get; set; }

        [DataMember]
        public double Futuresrate14 { get; set; }

        [DataMember]
        public double Jobbingrate11 { get; set; }

        [DataMember]
        public double Jobbingrate12 { get; set; }

        [DataMember]
        public double Jobbingrate13 { get; set; }

        [DataMember]
        public double Jobbingrate14 { get; set; }

        [DataMember]
        public string Jobbingtype11 { get; set; }

        [DataMember]
        public string Jobbingtype12 { get; set; }

        [DataMember]
        public string Jobbingtype13 { get; set; }

        [DataMember]
        public string Jobbingtype14 { get; set; }

        [DataMember]
        public double Optionrate11 { get; set; }

        [DataMember]
        public double Optionrate12 { get; set; }

        [DataMember]
        public double Optionrate13 { get; set; }

        [DataMember]
        public double Optionrate14 { get; set; }

        [DataMember]
        public string Optiontype11 { get; set; }

        [DataMember]
        public string Opttype12 { get; set; }

        [DataMember]
        public string Opttype13 { get; set; }

        [DataMember]
        public string Opttype14 { get; set; }

        [DataMember]
        public string StartClientCode { get; set; }

        [DataMember]
        public string StartFamilyCode { get; set; }

        [DataMember]
        public string Subrok13 { get; set; }

        [DataMember]
        public string Subrok14 { get; set; }

        [DataMember]
        public string cvolbrok11 { get; set; }

        [DataMember]
        public string cvolbrok12 { get; set; }

        [DataMember]
        public string cvolbrok13 { get; set; }

        [DataMember]
        public string cvolbrok14 { get; set; }

        [DataMember]
        public string dtCutOffDt { get; set; }

        [DataMember]
        public string dtvalidupto { get; set; }

        [DataMember]
        public string icBaseexchangestring { get; set; }

        [DataMember]
        public string iccallingfromsplit { get; set; }

        [DataMember]
        public string icsubbrokerage { get; set; }
    }
}
