/*
 * Carries a prospective client's identity, address and contact details as one parameter object;
 * every member is text except the pin code.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ProspClientMastParam
    {
        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icmobileno { get; set; }

        [DataMember]
        public string icprospclientaddress1 { get; set; }

        [DataMember]
        public string icprospclientaddress2 { get; set; }

        [DataMember]
        public string icprospclientaddress3 { get; set; }

        [DataMember]
        public string icprospclientcity { get; set; }

        [DataMember]
        public string icprospclientcode { get; set; }

        [DataMember]
        public string icprospclientcountry { get; set; }

        [DataMember]
        public string icprospclientemailid { get; set; }

        [DataMember]
        public string icprospclientname { get; set; }

        [DataMember]
        public string icprospclientstate { get; set; }

        [DataMember]
        public string ictelephone1 { get; set; }

        /// <summary>
        /// A long here, while ProspClientMastSC holds the pin code as text, so moving a value
        /// between the two needs a parse in one direction, and leading zeros do not survive in a
        /// long.
        /// </summary>
        [DataMember]
        public long inprospclientpincode { get; set; }
    }
}
