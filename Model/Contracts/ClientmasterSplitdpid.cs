using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientmasterSplitdpid
    {
        [DataMember]
        public string icDpDeatil { get; set; }

        [DataMember]
        public string iccdslpoacode { get; set; }

        [DataMember]
        public string icclientbenac { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icclientdpcode { get; set; }

        [DataMember]
        public string icclientdpid { get; set; }

        [DataMember]
        public string icclientdpname { get; set; }

        [DataMember]
        public string icclientname { get; set; }

        [DataMember]
        public string iccrcostmin { get; set; }

        [DataMember]
        public string iccrcostminper { get; set; }

        [DataMember]
        public string iccsdslpoaid { get; set; }

        [DataMember]
        public string iccterminal { get; set; }

        [DataMember]
        public string icdrcostmin { get; set; }

        [DataMember]
        public string icdrcostminper { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icgracno { get; set; }

        [DataMember]
        public string icgrbenaccount { get; set; }

        [DataMember]
        public string icgrclientcode { get; set; }

        [DataMember]
        public string icgrclientdpid { get; set; }

        [DataMember]
        public string icgrexchange { get; set; }

        [DataMember]
        public string icgrmb { get; set; }

        [DataMember]
        public string icgrpoa { get; set; }

        [DataMember]
        public string icgrproddesc { get; set; }

        [DataMember]
        public string icgrrestrico { get; set; }

        [DataMember]
        public string icholdingcost { get; set; }

        [DataMember]
        public string icnsdlpoacode { get; set; }

        [DataMember]
        public string icnsdlpoaid { get; set; }

        [DataMember]
        public string icpledgecostmin { get; set; }

        [DataMember]
        public string icpledgecostminper { get; set; }

        [DataMember]
        public string icunpledgecostmin { get; set; }

        [DataMember]
        public string icunpledgecostminper { get; set; }

        [DataMember]
        public string icuseraction { get; set; }
    }
}
