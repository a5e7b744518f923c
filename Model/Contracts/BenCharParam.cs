/*
 * Gathers a run of parameters into a single serializable object: string account, series and
 * narration codes, four DateTime bounds, int switches and double amounts. Each property is an
 * independent auto-property, and no validation or defaults are applied here. An unset string
 * therefore arrives as null, an int or double as zero, and a date as DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BenCharParam
    {
        [DataMember]
        public string tcBroksetoffacc { get; set; }

        [DataMember]
        public string tcDematfilter { get; set; }

        [DataMember]
        public string tcExchcode { get; set; }

        [DataMember]
        public string tcFileGenerate { get; set; }

        /// <summary>
        /// The four narration lines are separate string members rather than a collection, so each
        /// is filled and serialized on its own, and a missing one stays null.
        /// </summary>
        [DataMember]
        public string tcNarrationline1 { get; set; }

        [DataMember]
        public string tcNarrationline2 { get; set; }

        [DataMember]
        public string tcNarrationline3 { get; set; }

        [DataMember]
        public string tcNarrationline4 { get; set; }

        [DataMember]
        public string tcOffsetaccount { get; set; }

        [DataMember]
        public string tcSeriescode { get; set; }

        [DataMember]
        public string tcSeriestag { get; set; }

        [DataMember]
        public string tcSpecialbooktypecode { get; set; }

        [DataMember]
        public string tcSpecialjv { get; set; }

        /// <summary>
        /// Nothing here requires tdStartdate to precede tdEnddate or relates the journal and market
        /// dates to them, so any ordering rule is left to the caller.
        /// </summary>
        [DataMember]
        public DateTime tdEnddate { get; set; }

        [DataMember]
        public DateTime tdJournaldate { get; set; }

        [DataMember]
        public DateTime tdMarketdate { get; set; }

        [DataMember]
        public DateTime tdStartdate { get; set; }

        /// <summary>
        /// Several switches are ints rather than bools, so any integer value serializes and the
        /// contract does not restrict them to 0 or 1.
        /// </summary>
        [DataMember]
        public int tnActiveclients { get; set; }

        /// <summary>
        /// tnBentopoolcharge, tnIntercharge and tnOffmarket are doubles, as is tnChargetype further
        /// down, while tnInpercentage is an int, so a fractional percentage cannot be carried in
        /// it.
        /// </summary>
        [DataMember]
        public double tnBentopoolcharge { get; set; }

        [DataMember]
        public int tnBothside { get; set; }

        [DataMember]
        public int tnExcludePOA { get; set; }

        [DataMember]
        public int tnInpercentage { get; set; }

        [DataMember]
        public double tnIntercharge { get; set; }

        [DataMember]
        public double tnOffmarket { get; set; }

        [DataMember]
        public int tnPerscriponlyonce { get; set; }

        [DataMember]
        public int tnSpecialvallan { get; set; }

        [DataMember]
        public string tcCgstoffsetaccount { get; set; }

        [DataMember]
        public string tcExchangeFilter { get; set; }

        [DataMember]
        public string tcIgstoffsetaccount { get; set; }

        [DataMember]
        public string tcRakshaksqlpassword { get; set; }

        [DataMember]
        public string tcRakshaksqlsource { get; set; }

        [DataMember]
        public string tcRakshaksqluser { get; set; }

        [DataMember]
        public string tcServicestate { get; set; }

        [DataMember]
        public string tcSgstoffsetaccount { get; set; }

        [DataMember]
        public string tcUgstoffsetaccount { get; set; }

        /// <summary>
        /// tnApplygst and tnPickupMastersetting are ints like the earlier switches, and the tax
        /// offset account strings above are not linked to them or to each other by this class.
        /// </summary>
        [DataMember]
        public int tnApplygst { get; set; }

        [DataMember]
        public double tnChargetype { get; set; }

        [DataMember]
        public int tnPickupMastersetting { get; set; }
    }
}
