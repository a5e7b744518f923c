using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class WriteOffExProcParam
    {
        [DataMember]
        public string infilegeneration { get; set; }

        [DataMember]
        public string icaccountcode { get; set; }

        [DataMember]
        public string icexchangecode { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icnarrationline1 { get; set; }

        [DataMember]
        public string icnarrationline2 { get; set; }

        [DataMember]
        public string icnarrationline3 { get; set; }

        [DataMember]
        public string icnarrationline4 { get; set; }

        [DataMember]
        public string icseriescode { get; set; }

        [DataMember]
        public string icbranchcode { get; set; }

        [DataMember]
        public string iccompanyselected { get; set; }

        [DataMember]
        public string icfiledirectory { get; set; }

        [DataMember]
        public string icpledgedpcode { get; set; }

        [DataMember]
        public string icpledgedpid { get; set; }

        [DataMember]
        public string icwriteofffile { get; set; }

        [DataMember]
        public string idendledgerdate { get; set; }

        [DataMember]
        public string idendpledgedate { get; set; }

        [DataMember]
        public string idjournaldate { get; set; }

        [DataMember]
        public string idjvdate { get; set; }

        [DataMember]
        public string idmarketratedate { get; set; }

        [DataMember]
        public string idstartpledgedate { get; set; }

        [DataMember]
        public string inentirebranch { get; set; }

        [DataMember]
        public string inentireproduct { get; set; }

        [DataMember]
        public string inpledgepercentage { get; set; }

        [DataMember]
        public string inpledgerateperentry { get; set; }

        [DataMember]
        public string inproductcode { get; set; }

        [DataMember]
        public string insinglecompany { get; set; }

        [DataMember]
        public string inunpledgepercentage { get; set; }

        [DataMember]
        public string inunpledgerateperentry { get; set; }

        [DataMember]
        public string inwriteoffamount { get; set; }
    }
}
