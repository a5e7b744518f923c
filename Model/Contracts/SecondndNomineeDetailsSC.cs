/*
 * Holds the C2ndnominee and c2ndNominee fields: address lines, city, state, country, phones, name,
 * relationship and ids as strings, plus two int members and two bools. Unset strings serialize as
 * null, while the ints and bools default to 0 and false. A receiver therefore cannot tell an
 * omitted int from a real 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SecondndNomineeDetailsSC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string C2ndnomineepanno { get; set; }

        [DataMember]
        public string c2ndNomineeProofID { get; set; }

        /// <summary>
        /// This flag is an int, so it carries any integer, and nothing here restricts it to 0 or 1.
        /// </summary>
        [DataMember]
        public int n2ndNnmonineeminorflag { get; set; }

        [DataMember]
        public bool IsEnable { get; set; }

        [DataMember]
        public string C2ndnomineeaddress1 { get; set; }

        [DataMember]
        public string C2ndnomineeaddress2 { get; set; }

        [DataMember]
        public string C2ndnomineeaddress3 { get; set; }

        [DataMember]
        public string C2ndnomineecity { get; set; }

        [DataMember]
        public string C2ndnomineecountry { get; set; }

        [DataMember]
        public string C2ndnomineefaxno { get; set; }

        [DataMember]
        public string C2ndnomineename { get; set; }

        [DataMember]
        public string C2ndnomineepager { get; set; }

        [DataMember]
        public string C2ndnomineerelationship { get; set; }

        [DataMember]
        public string C2ndnomineestate { get; set; }

        [DataMember]
        public string C2ndnomineetel1 { get; set; }

        [DataMember]
        public string C2ndnomineetel2 { get; set; }

        [DataMember]
        public string C2ndnomineetel3 { get; set; }

        [DataMember]
        public string Masked2ndnomineemobile { get; set; }

        [DataMember]
        public string c2ndNomineeEmailid { get; set; }

        [DataMember]
        public string c2ndNomineeprefix { get; set; }

        [DataMember]
        public string c2ndNomineevid { get; set; }

        /// <summary>
        /// This is a whole-number int that is 0 when unset, and no range is enforced here.
        /// </summary>
        [DataMember]
        public int n2ndNomineesharepper { get; set; }

        [DataMember]
        public string Dt2ndnomineedob { get; set; }

        /// <summary>
        /// Unlike C2ndguardianpincode in SecondGuardiandetail, this pincode is a string, so it is
        /// null rather than 0 when unset.
        /// </summary>
        [DataMember]
        public string n2ndNnomineepincode { get; set; }
    }
}
