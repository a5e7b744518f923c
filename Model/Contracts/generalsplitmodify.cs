/*
 * Carries one client's general details for a modify call as a flat WCF contract: dealer,
 * introducer, family, team leader and group codes alongside personal fields such as gender,
 * marital status, nationality and occupation. Every member is a string, including the date, income
 * and count-like fields. No parsing or range checks happen when the contract is deserialized, so
 * any format rules belong to whoever reads these values.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class generalsplitmodify
    {
        [DataMember]
        public string CCURDEALERCODE { get; set; }

        [DataMember]
        public string CFATHERHUSBANDNAME { get; set; }

        [DataMember]
        public string CGENDER { get; set; }

        [DataMember]
        public string CINTRODUCERCODE { get; set; }

        [DataMember]
        public string CINVESTORGROUP { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string CMARITALSTATUS { get; set; }

        [DataMember]
        public string CNATIONALITYCODE { get; set; }

        [DataMember]
        public string COCCUPATION { get; set; }

        [DataMember]
        public string CPOSTMARGINTOMARGINACCOUNT { get; set; }

        [DataMember]
        public string CREALFAMILYCODE { get; set; }

        [DataMember]
        public string CREFERREDBY { get; set; }

        [DataMember]
        public string CRELATIONSHIPCODE { get; set; }

        [DataMember]
        public string CTEAMLEADER { get; set; }

        [DataMember]
        public string CUCCCLIENTCATEGORY { get; set; }

        [DataMember]
        public string CUCCSERVICEREQUIRED { get; set; }

        [DataMember]
        public string DEALERCODE { get; set; }

        [DataMember]
        public string FAMILY { get; set; }

        [DataMember]
        public string icreferredcode { get; set; }

        [DataMember]
        public string PANGIR { get; set; }

        [DataMember]
        public string SUBGROPCODE { get; set; }

        [DataMember]
        public string CINCOME { get; set; }

        [DataMember]
        public string CUNIQUEIDENTIFICATION { get; set; }

        /// <summary>
        /// DDATEOFBIRTH is text, not DateTime, so its format is whatever the sender writes.
        /// </summary>
        [DataMember]
        public string DDATEOFBIRTH { get; set; }

        /// <summary>
        /// NNETWORTH and NOOFDIRECTORS are text as well; a missing value arrives as null, not 0.
        /// </summary>
        [DataMember]
        public string NNETWORTH { get; set; }

        [DataMember]
        public string NOOFDIRECTORS { get; set; }
    }
}
