/*
 * Serializable details for a third guardian: name, address lines, city, state, country, contact
 * numbers, email, an identifier string, date of birth and masked mobile and pan strings, plus
 * IsReadOnly and IsEnable flags.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ThirdGuardiandetails
    {
        /// <summary>
        /// IsReadOnly and IsEnable are plain booleans carried with the data; nothing in this class
        /// enforces them, and both read back as false when absent.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string c3rdgudianname { get; set; }

        [DataMember]
        public bool IsEnable { get; set; }

        [DataMember]
        public string c3rdgudianaddress1 { get; set; }

        [DataMember]
        public string c3rdgudianaddress2 { get; set; }

        [DataMember]
        public string c3rdgudianaddress3 { get; set; }

        [DataMember]
        public string c3rdgudiancity { get; set; }

        [DataMember]
        public string c3rdgudiancountry { get; set; }

        [DataMember]
        public string c3rdgudianfaxno { get; set; }

        [DataMember]
        public string c3rdgudianstate { get; set; }

        [DataMember]
        public string c3rdgudiantel1 { get; set; }

        [DataMember]
        public string c3rdgudiantel2 { get; set; }

        [DataMember]
        public string c3rdgudiantel3 { get; set; }

        /// <summary>
        /// The pin code is an int, so a value written as 012345 arrives as 12345, and an unset code
        /// arrives as 0.
        /// </summary>
        [DataMember]
        public int C3rdguardianpincode { get; set; }

        [DataMember]
        public string C3rdguardianprefix { get; set; }

        [DataMember]
        public string Masked3rdnmguarmobile { get; set; }

        [DataMember]
        public string Masked3rdnmguarpan { get; set; }

        [DataMember]
        public string c3rdgudianEmailid { get; set; }

        [DataMember]
        public string c3rdgudianpager { get; set; }

        [DataMember]
        public string c3rdgudianvid { get; set; }

        /// <summary>
        /// Date of birth is a string, so the serializer passes it through without parsing or
        /// checking any date format.
        /// </summary>
        [DataMember]
        public string Dt3rdguardiandob { get; set; }

        [DataMember]
        public string c3rdgudianmobile1 { get; set; }
    }
}
