/*
 * Carries client address lookup values and state and tax strings as one serializable record. Every
 * member is a string except the integer LNSAMEPASPER.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getcliaddressmodification
    {
        [DataMember]
        public string CITYLOOKUP { get; set; }

        [DataMember]
        public string COUNTRYLOOKUP { get; set; }

        /// <summary>
        /// The only numeric member, so an unset value arrives as zero, not null, and zero cannot be
        /// told apart from absent.
        /// </summary>
        [DataMember]
        public int LNSAMEPASPER { get; set; }

        [DataMember]
        public string CITY { get; set; }

        [DataMember]
        public string CORCITY { get; set; }

        [DataMember]
        public string CORCOUNTRY { get; set; }

        [DataMember]
        public string COUNTRY { get; set; }

        [DataMember]
        public string STATELOOKUP { get; set; }

        [DataMember]
        public string CORCITYLOOKUP { get; set; }

        [DataMember]
        public string ClientBrState { get; set; }

        [DataMember]
        public string ClientServiceTax { get; set; }

        [DataMember]
        public string ClientSrvState { get; set; }
    }
}
