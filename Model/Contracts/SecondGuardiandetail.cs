/*
 * Carries c2ndgudian and 2ndguardian contact and identity fields plus two bool flags as a data
 * contract. Only members marked DataMember are written by the serializer, and each property name
 * becomes its element name, so renaming one changes the wire format that peers read.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SecondGuardiandetail
    {
        /// <summary>
        /// IsReadOnly and IsEnable are plain bools, so a sender that never sets them delivers false
        /// rather than an absent value.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public bool IsEnable { get; set; }

        [DataMember]
        public string c2ndgudianaddress1 { get; set; }

        [DataMember]
        public string c2ndgudianaddress2 { get; set; }

        [DataMember]
        public string c2ndgudianaddress3 { get; set; }

        [DataMember]
        public string c2ndgudiancity { get; set; }

        [DataMember]
        public string c2ndgudiancountry { get; set; }

        [DataMember]
        public string c2ndgudianfaxno { get; set; }

        [DataMember]
        public string c2ndgudianstate { get; set; }

        [DataMember]
        public string c2ndgudiantel1 { get; set; }

        [DataMember]
        public string c2ndgudiantel2 { get; set; }

        [DataMember]
        public string c2ndgudiantel3 { get; set; }

        /// <summary>
        /// This is the only int member here, so when unset it arrives as 0, while every string
        /// member arrives as null.
        /// </summary>
        [DataMember]
        public int C2ndguardianpincode { get; set; }

        [DataMember]
        public string C2ndguardianprefix { get; set; }

        [DataMember]
        public string Masked2ndnmguarmobile { get; set; }

        [DataMember]
        public string Masked2ndnmguarpan { get; set; }

        [DataMember]
        public string c2ndgudianEmailid { get; set; }

        [DataMember]
        public string c2ndgudianname { get; set; }

        [DataMember]
        public string c2ndgudianpager { get; set; }

        [DataMember]
        public string c2ndgudianvid { get; set; }

        [DataMember]
        public string Dt2ndguardiandob { get; set; }

        [DataMember]
        public string c2ndgudianmobile1 { get; set; }
    }
}
