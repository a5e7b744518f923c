using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SpecialTermsConditionBrokParam
    {
        [DataMember]
        public string icbooktypecode { get; set; }

        [DataMember]
        public string icbrokrs { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icdbrokrs { get; set; }

        [DataMember]
        public string icdeltype { get; set; }

        [DataMember]
        public string icdeltype1 { get; set; }

        [DataMember]
        public string icdeltype2 { get; set; }

        [DataMember]
        public string icdeltype3 { get; set; }

        [DataMember]
        public string icdsqrs { get; set; }

        [DataMember]
        public string icexchcode { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icfuturestype { get; set; }

        [DataMember]
        public string icfuturestype1 { get; set; }

        [DataMember]
        public string icfuturestype2 { get; set; }

        [DataMember]
        public string icfuturestype3 { get; set; }

        [DataMember]
        public string icopposrs { get; set; }

        [DataMember]
        public string icoptiontype { get; set; }

        [DataMember]
        public string icoptiontype1 { get; set; }

        [DataMember]
        public string icoptiontype2 { get; set; }

        [DataMember]
        public string icoptiontype3 { get; set; }

        [DataMember]
        public string icratetype { get; set; }

        [DataMember]
        public string icratetype1 { get; set; }

        [DataMember]
        public string icratetype2 { get; set; }

        [DataMember]
        public string icratetype3 { get; set; }

        [DataMember]
        public string icscripcode { get; set; }

        [DataMember]
        public string icvsqaurers { get; set; }

        [DataMember]
        public string inbrokrate { get; set; }

        [DataMember]
        public string indbrokrate { get; set; }

        [DataMember]
        public string indelrate { get; set; }

        [DataMember]
        public string indelrate1 { get; set; }

        [DataMember]
        public string indelrate2 { get; set; }

        [DataMember]
        public string indelrate3 { get; set; }

        [DataMember]
        public string indsquare { get; set; }

        [DataMember]
        public string inentireclients { get; set; }

        [DataMember]
        public string infuturesrate { get; set; }

        [DataMember]
        public string infuturesrate1 { get; set; }

        [DataMember]
        public string infuturesrate2 { get; set; }

        [DataMember]
        public string infuturesrate3 { get; set; }

        [DataMember]
        public string inopenpos { get; set; }

        [DataMember]
        public string inoptionrate { get; set; }

        [DataMember]
        public string inoptionrate1 { get; set; }

        [DataMember]
        public string inoptionrate2 { get; set; }

        [DataMember]
        public string inoptionrate3 { get; set; }

        [DataMember]
        public string inproductcode { get; set; }

        [DataMember]
        public string insettlement { get; set; }

        [DataMember]
        public string insubrate { get; set; }

        [DataMember]
        public string insubrate1 { get; set; }

        [DataMember]
        public string insubrate2 { get; set; }

        [DataMember]
        public string insubrate3 { get; set; }

        [DataMember]
        public string invsquare { get; set; }
    }
}
