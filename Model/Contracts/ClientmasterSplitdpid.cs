/*
 * Data contract grouping one client's split settings in flat ic-prefixed members: client and firm
 * identifiers, icgr* strings, CDSL and NSDL code and id strings, and cost values stored as
 * doubles. Every member is serialized under its property name, so renaming one changes the wire
 * element and breaks peers that still use the old name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientmasterSplitdpid
    {
        /// <summary>
        /// icDpDeatil keeps its spelling because the property name is also its serialized element
        /// name.
        /// </summary>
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

        /// <summary>
        /// The cr, dr, pledge and unpledge costs each come as a min and a minper double; an unset
        /// one serializes as 0, not as absent.
        /// </summary>
        [DataMember]
        public double iccrcostmin { get; set; }

        [DataMember]
        public double iccrcostminper { get; set; }

        [DataMember]
        public string iccsdslpoaid { get; set; }

        [DataMember]
        public string iccterminal { get; set; }

        [DataMember]
        public double icdrcostmin { get; set; }

        [DataMember]
        public double icdrcostminper { get; set; }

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

        /// <summary>
        /// icholdingcost stands alone with no minper companion and also reads 0 when unset.
        /// </summary>
        [DataMember]
        public double icholdingcost { get; set; }

        [DataMember]
        public string icnsdlpoacode { get; set; }

        [DataMember]
        public string icnsdlpoaid { get; set; }

        [DataMember]
        public double icpledgecostmin { get; set; }

        [DataMember]
        public double icpledgecostminper { get; set; }

        [DataMember]
        public double icunpledgecostmin { get; set; }

        [DataMember]
        public double icunpledgecostminper { get; set; }

        /// <summary>
        /// icuseraction is a free string; nothing in this contract limits which values it may take.
        /// </summary>
        [DataMember]
        public string icuseraction { get; set; }
    }
}
