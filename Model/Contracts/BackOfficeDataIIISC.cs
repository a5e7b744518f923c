/*
 * Carries a flat set of client back-office details as a data contract of auto-properties with no
 * logic. These include names, address lines, country, state, city, pincode, PAN, phone and email,
 * designation, dealer, team and introducer codes with their names, activity markers, and
 * miscellaneous entries.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BackOfficeDataIIISC
    {
        [DataMember]
        public string NameIndClient { get; set; }

        [DataMember]
        public string ContPerNonInd { get; set; }

        /// <summary>
        /// dtofAggrement is a string, so this date travels as text and this type enforces no
        /// format.
        /// </summary>
        [DataMember]
        public string dtofAggrement { get; set; }

        [DataMember]
        public string add1 { get; set; }

        [DataMember]
        public string add2 { get; set; }

        [DataMember]
        public string add3 { get; set; }

        [DataMember]
        public string Country { get; set; }

        [DataMember]
        public string cstate { get; set; }

        [DataMember]
        public string ccity { get; set; }

        /// <summary>
        /// npincode is a string despite its prefix, so a value with leading zeros keeps them
        /// through a round trip.
        /// </summary>
        [DataMember]
        public string npincode { get; set; }

        [DataMember]
        public string cpanno { get; set; }

        [DataMember]
        public string ctele { get; set; }

        [DataMember]
        public string cemail { get; set; }

        [DataMember]
        public string cdesig { get; set; }

        /// <summary>
        /// comgeoClient, cinterexch, carbitrage and cmarginal are ints while their neighbours are
        /// strings; each defaults to 0 when it is absent from the serialized data.
        /// </summary>
        [DataMember]
        public int comgeoClient { get; set; }

        [DataMember]
        public string comgeoAcronym { get; set; }

        [DataMember]
        public int cinterexch { get; set; }

        [DataMember]
        public int carbitrage { get; set; }

        [DataMember]
        public int cmarginal { get; set; }

        [DataMember]
        public string ccreditint { get; set; }

        [DataMember]
        public string cdealercode { get; set; }

        [DataMember]
        public string cdealername { get; set; }

        [DataMember]
        public string cteamcode { get; set; }

        [DataMember]
        public string cteamname { get; set; }

        [DataMember]
        public string cintrodcode { get; set; }

        [DataMember]
        public string cintroname { get; set; }

        /// <summary>
        /// clientactive and the cactive members are strings rather than bools, so any text value is
        /// accepted.
        /// </summary>
        [DataMember]
        public string clientactive { get; set; }

        [DataMember]
        public string cisdstd { get; set; }

        /// <summary>
        /// ctel1 to ctel3 are three separate telephone strings beside the single ctele field, and
        /// nothing here links or checks them.
        /// </summary>
        [DataMember]
        public string ctel1 { get; set; }

        [DataMember]
        public string ctel2 { get; set; }

        [DataMember]
        public string ctel3 { get; set; }

        [DataMember]
        public string cactivefax { get; set; }

        [DataMember]
        public string cactivemobile { get; set; }

        [DataMember]
        public string cactivepager { get; set; }

        [DataMember]
        public string cactiveemail { get; set; }

        [DataMember]
        public string cactivepan { get; set; }

        [DataMember]
        public string cmiscsebirgn { get; set; }

        [DataMember]
        public string cmiscreferred { get; set; }

        [DataMember]
        public string cmiscrftpdir { get; set; }
    }
}
