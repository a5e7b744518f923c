/*
 * Serializable details for a third nominee: name, relationship, addresses, contact numbers,
 * identifiers, masked copies, date of birth, share and a minor flag, plus IsReadOnly and IsEnable
 * booleans.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ThirdNomineeDetailsSC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string c3rdNomineeProofID { get; set; }

        /// <summary>
        /// The minor flag is an int rather than a bool, so values other than 0 and 1 can be
        /// carried; it defaults to 0.
        /// </summary>
        [DataMember]
        public int n3rdNnmonineeminorflag { get; set; }

        [DataMember]
        public string C3rdnomineeaddress1 { get; set; }

        [DataMember]
        public string C3rdnomineeaddress2 { get; set; }

        [DataMember]
        public string C3rdnomineeaddress3 { get; set; }

        [DataMember]
        public string C3rdnomineecity { get; set; }

        [DataMember]
        public string C3rdnomineecountry { get; set; }

        [DataMember]
        public string C3rdnomineefaxno { get; set; }

        [DataMember]
        public string C3rdnomineename { get; set; }

        [DataMember]
        public string C3rdnomineepager { get; set; }

        [DataMember]
        public string C3rdnomineepanno { get; set; }

        [DataMember]
        public string C3rdnomineerelationship { get; set; }

        [DataMember]
        public string C3rdnomineestate { get; set; }

        [DataMember]
        public string C3rdnomineetel1 { get; set; }

        [DataMember]
        public string C3rdnomineetel2 { get; set; }

        [DataMember]
        public string C3rdnomineetel3 { get; set; }

        [DataMember]
        public bool IsEnable { get; set; }

        [DataMember]
        public string Masked3rdNomineepan { get; set; }

        [DataMember]
        public string Masked3rdnomineemobile { get; set; }

        [DataMember]
        public string c3rdNomineeEmailid { get; set; }

        [DataMember]
        public string c3rdNomineeprefix { get; set; }

        [DataMember]
        public string c3rdNomineevid { get; set; }

        /// <summary>
        /// The share is an int, so only whole numbers pass through (50, but not 33.5), and an unset
        /// share reads as 0.
        /// </summary>
        [DataMember]
        public int n3rdNomineesharepper { get; set; }

        /// <summary>
        /// Date of birth and pin code are strings, so a pin with a leading zero keeps that zero and
        /// no date format is checked.
        /// </summary>
        [DataMember]
        public string Dt3rdnomineedob { get; set; }

        [DataMember]
        public string n3rdNnomineepincode { get; set; }
    }
}
