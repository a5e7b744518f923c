using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModFEPreferenceDetails
    {
        [DataMember]
        public string Check { get; set; }

        [DataMember]
        public string instrTemplateCode { get; set; }

        [DataMember]
        public string rowState { get; set; }

        [DataMember]
        public string allowAutoSquareOff { get; set; }

        [DataMember]
        public string allowOnlySquareOff { get; set; }

        [DataMember]
        public string allowOrderShortSelling { get; set; }

        [DataMember]
        public string deliveryAllowed { get; set; }

        [DataMember]
        public string deliveryMarginPercent { get; set; }

        [DataMember]
        public string marginAllowed { get; set; }

        [DataMember]
        public string marginPercent { get; set; }

        [DataMember]
        public string nAllowpoaQty { get; set; }

        [DataMember]
        public string nCrforsale { get; set; }

        [DataMember]
        public string nStockforDelSell { get; set; }

        [DataMember]
        public string ownOrdersAllowed { get; set; }

        [DataMember]
        public string stopBying { get; set; }

        [DataMember]
        public string stopSelling { get; set; }

        [DataMember]
        public string t2Percent { get; set; }

        [DataMember]
        public string IsNewClient { get; set; }

        [DataMember]
        public string cTemplateCode { get; set; }

        [DataMember]
        public string nAllowSqrofMarPos { get; set; }

        [DataMember]
        public string clientCode { get; set; }

        [DataMember]
        public string clientName { get; set; }

        [DataMember]
        public string clientType { get; set; }

        [DataMember]
        public string cTemplateName { get; set; }

        [DataMember]
        public string listInstrument { get; set; }
    }
}
