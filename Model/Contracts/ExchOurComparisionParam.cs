/*
 * Serializable parameter set that bundles string filters, a date range and number switches for one
 * comparison request; the prefixes follow the types, with tc for strings, td for DateTimes and tn
 * for numbers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExchOurComparisionParam
    {
        [DataMember]
        public string tcBackend { get; set; }

        [DataMember]
        public string tcBranchfilter { get; set; }

        [DataMember]
        public string tcFirmFilter { get; set; }

        [DataMember]
        public string tcMainstring { get; set; }

        [DataMember]
        public string tcOptionType { get; set; }

        [DataMember]
        public string tcProductFilter { get; set; }

        [DataMember]
        public string tcRegionfilter { get; set; }

        [DataMember]
        public string tcSubstring { get; set; }

        [DataMember]
        public string tcZonefilter { get; set; }

        /// <summary>
        /// tdEnddate and tdStartdate are non-nullable, so an unassigned date arrives as
        /// DateTime.MinValue; nothing here checks that the start precedes the end.
        /// </summary>
        [DataMember]
        public DateTime tdEnddate { get; set; }

        [DataMember]
        public DateTime tdStartdate { get; set; }

        /// <summary>
        /// tnAngleselection is a short, while every other tn member is an int.
        /// </summary>
        [DataMember]
        public short tnAngleselection { get; set; }

        [DataMember]
        public int tnDatasessionid { get; set; }

        [DataMember]
        public int tnEntireZone { get; set; }

        [DataMember]
        public int tnEntirebranch { get; set; }

        [DataMember]
        public int tnEntiredate { get; set; }

        [DataMember]
        public int tnEntireregion { get; set; }

        [DataMember]
        public int tnInclstkprice { get; set; }
    }
}
