using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripChgsExceptionParam
    {
        [DataMember]
        public string CSYMBOL { get; set; }

        [DataMember]
        public string DVALIDUPTO { get; set; }

        [DataMember]
        public string NFUTCHARGES { get; set; }

        [DataMember]
        public string NOPTCHARGES { get; set; }

        [DataMember]
        public string icBooktypecode { get; set; }

        [DataMember]
        public string icOldChargecode { get; set; }

        [DataMember]
        public string icchargecode { get; set; }

        [DataMember]
        public string iccutofftime { get; set; }

        [DataMember]
        public string icexchcode { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icscripcode { get; set; }

        [DataMember]
        public string idOldstartdate { get; set; }

        [DataMember]
        public string idRecorddate { get; set; }

        [DataMember]
        public string idenddate { get; set; }

        [DataMember]
        public string idstartdate { get; set; }

        [DataMember]
        public string inCutoffrate { get; set; }

        [DataMember]
        public string inblockpercentage { get; set; }

        [DataMember]
        public string inonlyledgercredit { get; set; }

        [DataMember]
        public string inonlypoaclients { get; set; }

        [DataMember]
        public string inoptionselected { get; set; }

        [DataMember]
        public string inpurchaserate { get; set; }
    }
}
