/*
 * Holds a prospective client row in twelve string members whose upper-case names parallel most of
 * ProspClientMastParam's members; the names differ, so the two serialize under different element
 * names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ProspClientMastSC
    {
        [DataMember]
        public string CPROSPCLIENTNAME { get; set; }

        [DataMember]
        public string CPROSPCLIENTCODE { get; set; }

        [DataMember]
        public string CMOBILENO { get; set; }

        [DataMember]
        public string CPROSPCLIENTADDRESS1 { get; set; }

        [DataMember]
        public string CPROSPCLIENTADDRESS2 { get; set; }

        [DataMember]
        public string CPROSPCLIENTADDRESS3 { get; set; }

        [DataMember]
        public string CPROSPCLIENTCITY { get; set; }

        [DataMember]
        public string CPROSPCLIENTCOUNTRY { get; set; }

        [DataMember]
        public string CPROSPCLIENTEMAILID { get; set; }

        [DataMember]
        public string CPROSPCLIENTSTATE { get; set; }

        [DataMember]
        public string CTELEPHONE1 { get; set; }

        /// <summary>
        /// Text, so a pin code keeps any leading zeros and may be empty, unlike the long in
        /// ProspClientMastParam.
        /// </summary>
        [DataMember]
        public string NPROSPCLIENTPINCODE { get; set; }
    }
}
