/*
 * Carries one run's filters, offset accounts, narration lines, dates and whole-number switches as
 * auto-properties. Members are strings, three DateTime values and ints, with no logic of their
 * own. Strings default to null and ints to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class dealerranking
    {
        /// <summary>
        /// tcoptname, passCSVFile and tcoutputselc are plain strings, and nothing here checks their
        /// content.
        /// </summary>
        [DataMember]
        public string tcoptname { get; set; }

        [DataMember]
        public string passCSVFile { get; set; }

        /// <summary>
        /// Each filter is a single string rather than a list, so this class holds at most one text
        /// value per filter.
        /// </summary>
        [DataMember]
        public string tcBranchfilter { get; set; }

        [DataMember]
        public string tcExchangefilter { get; set; }

        [DataMember]
        public string tcBooktypefilter { get; set; }

        /// <summary>
        /// The CGST, IGST, SGST and UGST offset accounts sit beside a general tcOffsetaccount. Each
        /// is its own string member, and none falls back to another when null.
        /// </summary>
        [DataMember]
        public string tcCgstoffsetaccount { get; set; }

        [DataMember]
        public string tcFirmFilter { get; set; }

        [DataMember]
        public string tcIgstoffsetaccount { get; set; }

        /// <summary>
        /// The four narration lines are separate string members rather than a list.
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
        public string tcProductfilter { get; set; }

        [DataMember]
        public string tcRegionfilter { get; set; }

        [DataMember]
        public string tcSgstoffsetaccount { get; set; }

        /// <summary>
        /// tcSpecialbooktypecode, tcSpecialjv and tcseriestag are free-text strings, null unless
        /// supplied.
        /// </summary>
        [DataMember]
        public string tcSpecialbooktypecode { get; set; }

        [DataMember]
        public string tcSpecialjv { get; set; }

        [DataMember]
        public string tcUgstoffsetaccount { get; set; }

        [DataMember]
        public string tcZonefilter { get; set; }

        [DataMember]
        public string tcoutputselc { get; set; }

        [DataMember]
        public string tcseriestag { get; set; }

        /// <summary>
        /// tdEnddt, tdJournaldate and tdStartdt are non-nullable DateTime values, so an omitted
        /// date arrives as DateTime.MinValue. Nothing here checks that the start date falls before
        /// the end date.
        /// </summary>
        [DataMember]
        public DateTime tdEnddt { get; set; }

        [DataMember]
        public DateTime tdJournaldate { get; set; }

        [DataMember]
        public DateTime tdStartdt { get; set; }

        /// <summary>
        /// The tnEntire members are ints rather than bools, so any whole number passes through, and
        /// an absent one reads as 0.
        /// </summary>
        [DataMember]
        public int tnEntireBooktype { get; set; }

        [DataMember]
        public int tnEntireExchange { get; set; }

        [DataMember]
        public int tnEntireZone { get; set; }

        [DataMember]
        public int tnEntirebranch { get; set; }

        [DataMember]
        public int tnEntirefirm { get; set; }

        [DataMember]
        public int tnEntireregion { get; set; }

        /// <summary>
        /// tnSpecialvallan and tnVallan are separate ints, each 0 when not supplied.
        /// </summary>
        [DataMember]
        public int tnSpecialvallan { get; set; }

        /// <summary>
        /// tcPledgeId is a string, while tnpledgeselction is an int whose wire name keeps this
        /// exact spelling.
        /// </summary>
        [DataMember]
        public string tcPledgeId { get; set; }

        [DataMember]
        public int tnVallan { get; set; }

        /// <summary>
        /// tnangleselection is an int with no range check here; it is 0 when absent.
        /// </summary>
        [DataMember]
        public int tnangleselection { get; set; }

        [DataMember]
        public int tnpledgeselction { get; set; }
    }
}
