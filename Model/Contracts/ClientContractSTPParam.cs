/*
 * Flat parameter contract in which every member is a string auto-property marked DataMember.
 * Deserialization therefore applies no type check to any of them, and any text is accepted as is.
 * Omitted members come through as null, and the code that reads them must allow for null as well
 * as empty text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientContractSTPParam
    {
        /// <summary>
        /// The ic prefix and lower-case spelling are part of each wire name, since DataMember names
        /// are taken from the property unchanged and compared case-sensitively.
        /// </summary>
        [DataMember]
        public string icbankcode { get; set; }

        [DataMember]
        public string icbsecurrcustodian { get; set; }

        [DataMember]
        public string icbsecustodian { get; set; }

        [DataMember]
        public string icbsefocustodian { get; set; }

        [DataMember]
        public string iccontractdel { get; set; }

        [DataMember]
        public string iccontractgrid { get; set; }

        [DataMember]
        public string iccustodiansebi { get; set; }

        [DataMember]
        public string icexchcode { get; set; }

        [DataMember]
        public string icfibsacct { get; set; }

        [DataMember]
        public string icfiiclient { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icfundmgrcode { get; set; }

        [DataMember]
        public string icinstclient { get; set; }

        [DataMember]
        public string icinstpagebreak { get; set; }

        /// <summary>
        /// iclien1 to iclien5 are five separate properties rather than a collection, so holding a
        /// sixth value needs a new member and a contract change for every party that serializes
        /// this type.
        /// </summary>
        [DataMember]
        public string iclien1 { get; set; }

        [DataMember]
        public string iclien2 { get; set; }

        [DataMember]
        public string iclien3 { get; set; }

        [DataMember]
        public string iclien4 { get; set; }

        [DataMember]
        public string iclien5 { get; set; }

        [DataMember]
        public string icmcxcashcustodian { get; set; }

        [DataMember]
        public string icmcxfocustodian { get; set; }

        [DataMember]
        public string icnsecurrcustodian { get; set; }

        /// <summary>
        /// Entries such as icnsecustodian and icnsefocustodian are independent strings; setting one
        /// never fills or clears another.
        /// </summary>
        [DataMember]
        public string icnsecustodian { get; set; }

        [DataMember]
        public string icnsefocustodian { get; set; }

        [DataMember]
        public string icothercharges { get; set; }

        [DataMember]
        public string icowncode { get; set; }

        [DataMember]
        public string icprintbill { get; set; }

        [DataMember]
        public string icprintcontract { get; set; }

        [DataMember]
        public string icsebregino { get; set; }

        [DataMember]
        public string icservicetax { get; set; }

        [DataMember]
        public string icstampcharges { get; set; }

        [DataMember]
        public string icstpprovider { get; set; }

        [DataMember]
        public string icsttaxes { get; set; }

        [DataMember]
        public string ictaxincl { get; set; }

        [DataMember]
        public string ictermcode { get; set; }

        [DataMember]
        public string ictradeownac { get; set; }

        [DataMember]
        public string icturnovertax { get; set; }

        /// <summary>
        /// Adding a member here is tolerated by older readers of the contract, but renaming one
        /// silently drops its value for any sender still using the old name.
        /// </summary>
        [DataMember]
        public string icwarehouseclient { get; set; }
    }
}
