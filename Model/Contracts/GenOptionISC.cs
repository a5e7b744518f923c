/*
 * A serializable option set of twenty-four string members. C-prefixed and N-prefixed members alike
 * travel as text, so blank, null and non-numeric values all deserialize unchanged.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GenOptionISC
    {
        [DataMember]
        public string CPARENTBROKER { get; set; }

        [DataMember]
        public string CROUNDOFFBROK { get; set; }

        /// <summary>
        /// Text, so null and an empty string both come through as sent; any caller that converts it
        /// to a number meets both cases as well as non-numeric text.
        /// </summary>
        [DataMember]
        public string NROUNDOFFAMOUNT { get; set; }

        [DataMember]
        public string CMAILINGLISTINCLUSION { get; set; }

        [DataMember]
        public string COWNTRADINGAC { get; set; }

        [DataMember]
        public string CINSTITUTIONCLIENT { get; set; }

        [DataMember]
        public string CFIICLIENT { get; set; }

        [DataMember]
        public string CWAREHOUSINGCLIENT { get; set; }

        [DataMember]
        public string CPRINTBILL { get; set; }

        [DataMember]
        public string CSCRIPWISEBILL { get; set; }

        [DataMember]
        public string CCONSOLIDATEBILL { get; set; }

        [DataMember]
        public string CCHARGECFMARGININBILL { get; set; }

        [DataMember]
        public string CSHOWMARGINSEPERATELY { get; set; }

        [DataMember]
        public string CSHOWBADLASEPERATELY { get; set; }

        [DataMember]
        public string CCHARGEDAILYMARGININBILL { get; set; }

        [DataMember]
        public string CCHARGEVOLMARGININBILL { get; set; }

        /// <summary>
        /// The N members from here down to NTURNOVERTIMES are strings, so a blank value stays blank
        /// instead of becoming 0 as it would for an int.
        /// </summary>
        [DataMember]
        public string NTURNOVERLIMIT { get; set; }

        [DataMember]
        public string NNETEXPOSURE { get; set; }

        [DataMember]
        public string NMARKTOMARKET { get; set; }

        [DataMember]
        public string NTURNOVERMARGIN { get; set; }

        [DataMember]
        public string NNETMARGIN { get; set; }

        [DataMember]
        public string NNETWORTH { get; set; }

        [DataMember]
        public string NTURNOVERTIMES { get; set; }

        [DataMember]
        public string CFINANCIALMARGIN { get; set; }
    }
}
