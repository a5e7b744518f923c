/*
 * Carries a client's address and contact values as plain serializable auto-properties. It covers
 * an unprefixed address set and a corr-prefixed set, plus proof codes, reference ids and dates for
 * the Per and Corr forms. No member is derived from another here. lnsameasper is stored beside
 * both sets, but nothing in this class copies one set into the other.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CliAddModificationParam
    {
        [DataMember]
        public string ClientBrState { get; set; }

        [DataMember]
        public string ClientServiceTax { get; set; }

        [DataMember]
        public string ClientSrvState { get; set; }

        [DataMember]
        public string OptionName { get; set; }

        [DataMember]
        public string cEmailFamilyreln { get; set; }

        [DataMember]
        public string cMobileFamilyrelan { get; set; }

        /// <summary>
        /// Proof dates are DateTime, so an unset one holds DateTime.MinValue rather than null.
        /// </summary>
        [DataMember]
        public DateTime icCorrAddproofdate { get; set; }

        [DataMember]
        public string icCorrAddressproofcode { get; set; }

        [DataMember]
        public string icCorrAddressproofrefid { get; set; }

        [DataMember]
        public string icCorreTel1 { get; set; }

        [DataMember]
        public string icCorreisd { get; set; }

        [DataMember]
        public DateTime icPerAddproofdate { get; set; }

        [DataMember]
        public string icPerAddressproofcode { get; set; }

        [DataMember]
        public string icPerAddressproofrefid { get; set; }

        [DataMember]
        public string icUccServicerequired { get; set; }

        [DataMember]
        public string icaddress1 { get; set; }

        [DataMember]
        public string icaddress2 { get; set; }

        [DataMember]
        public string icaddress3 { get; set; }

        /// <summary>
        /// This name has three c's where iccorraddress2 and iccorraddress3 have two. The spelling
        /// as written is the wire name, so changing it breaks callers that send the current one.
        /// </summary>
        [DataMember]
        public string icccorraddress1 { get; set; }

        [DataMember]
        public string iccorraddress2 { get; set; }

        [DataMember]
        public string iccorraddress3 { get; set; }

        [DataMember]
        public string iccorrcity { get; set; }

        [DataMember]
        public string iccorrcountry { get; set; }

        [DataMember]
        public string iccorrstate { get; set; }

        [DataMember]
        public string iccountry { get; set; }

        [DataMember]
        public string icemail { get; set; }

        [DataMember]
        public string icemailbc { get; set; }

        [DataMember]
        public string icemailcc { get; set; }

        [DataMember]
        public string icfax { get; set; }

        [DataMember]
        public string icfibsacct { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icity { get; set; }

        [DataMember]
        public string icowncode { get; set; }

        [DataMember]
        public string icstate { get; set; }

        [DataMember]
        public string icstdno { get; set; }

        [DataMember]
        public string ictel1 { get; set; }

        [DataMember]
        public string ictel2 { get; set; }

        [DataMember]
        public string ictel3 { get; set; }

        [DataMember]
        public string ictermcode { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        /// <summary>
        /// Pincodes are ints, so leading zeros are not kept and an unset value reads 0. Phone and
        /// mobile members are strings and keep their formatting.
        /// </summary>
        [DataMember]
        public int incorrpincode { get; set; }

        [DataMember]
        public string inftpdir { get; set; }

        [DataMember]
        public string inmobile { get; set; }

        [DataMember]
        public int inpincode { get; set; }

        [DataMember]
        public string inreferred { get; set; }

        [DataMember]
        public string ipager { get; set; }

        /// <summary>
        /// lnsameasper is an int, not a bool, so any integer value is carried as sent.
        /// </summary>
        [DataMember]
        public int lnsameasper { get; set; }
    }
}
