/*
 * Holds a nominee's address, contact, identity and share fields as one data contract, with the
 * bools IsReadOnly and IsEnable carried alongside. Exactly three members are ints. All the others,
 * apart from the bools, are strings, Dtnomineedob included.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MinorandNomineeDetailsSC
    {
        [DataMember]
        public string Cnomineeaddress1 { get; set; }

        [DataMember]
        public string Cnomineeaddress2 { get; set; }

        [DataMember]
        public string Cnomineeaddress3 { get; set; }

        [DataMember]
        public string Cnomineecity { get; set; }

        [DataMember]
        public string Cnomineecountry { get; set; }

        [DataMember]
        public string Cnomineestate { get; set; }

        /// <summary>
        /// Because this is an int, a code loses its leading zeros, and an absent value reads as 0.
        /// </summary>
        [DataMember]
        public int Nnomineepincode { get; set; }

        [DataMember]
        public string Cnomineemobile1 { get; set; }

        [DataMember]
        public string Cnomineetel1 { get; set; }

        [DataMember]
        public string Cnomineetel2 { get; set; }

        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string Cnomineefaxno { get; set; }

        [DataMember]
        public string Cnomineetel3 { get; set; }

        /// <summary>
        /// The serialized data must use this exact, case-sensitive member name to fill the field.
        /// An absent value reads as 0.
        /// </summary>
        [DataMember]
        public int Nnmonineeminorflag { get; set; }

        [DataMember]
        public string cNomineeProofID { get; set; }

        [DataMember]
        public bool IsEnable { get; set; }

        [DataMember]
        public string Cnomineename { get; set; }

        [DataMember]
        public string Cnomineepager { get; set; }

        [DataMember]
        public string Cnomineepanno { get; set; }

        [DataMember]
        public string Cnomineeprefix { get; set; }

        [DataMember]
        public string Cnomineerelationship { get; set; }

        /// <summary>
        /// MaskedNomineepan and Maskednomineemobile are independent members, and nothing in this
        /// class derives them from Cnomineepanno or Cnomineemobile1.
        /// </summary>
        [DataMember]
        public string MaskedNomineepan { get; set; }

        [DataMember]
        public string Maskednomineemobile { get; set; }

        [DataMember]
        public string cNomineeEmailid { get; set; }

        [DataMember]
        public string cNomineevid { get; set; }

        /// <summary>
        /// Because this is an int, it cannot hold a fractional value.
        /// </summary>
        [DataMember]
        public int nNomineesharepper { get; set; }

        /// <summary>
        /// This is a string rather than a DateTime, so its format is not checked on read.
        /// </summary>
        [DataMember]
        public string Dtnomineedob { get; set; }
    }
}
