/*
 * Describes one account group row for WCF transport, pairing group code and name with main- and
 * second-level group types and an int level number.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getAccountGroup
    {
        [DataMember]
        public string ActGroupCode { get; set; }

        [DataMember]
        public string MainLevelGroupType { get; set; }

        [DataMember]
        public int lnLevelno { get; set; }

        [DataMember]
        public string ActGroupName { get; set; }

        [DataMember]
        public string SecondLevelGroupType { get; set; }

        /// <summary>
        /// NROWNUMBER is nullable, so it stays null when no row number is sent.
        /// </summary>
        [DataMember]
        public int? NROWNUMBER { get; set; }

        [DataMember]
        public string code { get; set; }

        [DataMember]
        public string icuact { get; set; }
    }
}
