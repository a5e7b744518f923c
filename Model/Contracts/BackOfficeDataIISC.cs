/*
 * Carries client document details as a data contract of auto-properties. It holds authorisation,
 * driving licence, passport, ration card and voter ID numbers with their issue dates and places.
 * It also holds registration, custodian, fund manager, STP, email copy and client category fields.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BackOfficeDataIISC
    {
        /// <summary>
        /// Every dt member is a string, so each date here travels as text, and this type checks
        /// neither format nor validity.
        /// </summary>
        [DataMember]
        public string dtauth { get; set; }

        [DataMember]
        public string dtofdriving { get; set; }

        [DataMember]
        public string dtofexp { get; set; }

        [DataMember]
        public string dtofexpdrv { get; set; }

        [DataMember]
        public string dtofissue { get; set; }

        [DataMember]
        public string dtofration { get; set; }

        [DataMember]
        public string dtofvoter { get; set; }

        [DataMember]
        public string dtplaceiss { get; set; }

        [DataMember]
        public string cauthstatus { get; set; }

        [DataMember]
        public string cauthtype { get; set; }

        [DataMember]
        public string cclientexch { get; set; }

        [DataMember]
        public string ccustodiansebi { get; set; }

        /// <summary>
        /// Each document number is stored apart from its date and place strings, and no member ties
        /// them together, so one can be set without the others.
        /// </summary>
        [DataMember]
        public string cdrvlicno { get; set; }

        [DataMember]
        public string cemailbcc { get; set; }

        [DataMember]
        public string cemailcc { get; set; }

        [DataMember]
        public string cfundsmangercd { get; set; }

        [DataMember]
        public string cpassportno { get; set; }

        [DataMember]
        public string cplaceofIssue { get; set; }

        [DataMember]
        public string cplaceofdriving { get; set; }

        [DataMember]
        public string cplaceofrationcard { get; set; }

        [DataMember]
        public string cplaceofvoter { get; set; }

        [DataMember]
        public string crationcardno { get; set; }

        [DataMember]
        public string cregauth { get; set; }

        [DataMember]
        public string cregno { get; set; }

        [DataMember]
        public string cregplace { get; set; }

        [DataMember]
        public string cstpprovider { get; set; }

        [DataMember]
        public string cvoterid { get; set; }

        /// <summary>
        /// perverify is the only non-string member; as an int, it defaults to 0 when absent from
        /// the serialized data.
        /// </summary>
        [DataMember]
        public int perverify { get; set; }

        [DataMember]
        public string stptrade { get; set; }

        [DataMember]
        public string uccclientcat { get; set; }
    }
}
