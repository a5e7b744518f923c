/*
 * Carries one row of nineteen strings. The dates DDORMANTDATE, DINACTIVEFROM and DINACTIVETO and
 * flag-like fields such as CDORMANT and CUSERLOCK are all held as text, so no parsing or
 * consistency check runs here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GroupUserDetailSC
    {
        [DataMember]
        public string CAPPROVED { get; set; }

        [DataMember]
        public string CPASSWORD { get; set; }

        [DataMember]
        public string DDORMANTDATE { get; set; }

        /// <summary>
        /// DINACTIVEFROM and DINACTIVETO are independent strings, so nothing here requires the
        /// start to precede the end.
        /// </summary>
        [DataMember]
        public string DINACTIVEFROM { get; set; }

        [DataMember]
        public string DINACTIVETO { get; set; }

        [DataMember]
        public string CUSERID { get; set; }

        [DataMember]
        public string CDEPARTMENT { get; set; }

        [DataMember]
        public string CDORMANT { get; set; }

        [DataMember]
        public string CGROUPID { get; set; }

        [DataMember]
        public string CLOGINSTATUS { get; set; }

        [DataMember]
        public string CPSWDEXPIRED { get; set; }

        [DataMember]
        public string CUSERBANKID { get; set; }

        [DataMember]
        public string CUSERBRANCH { get; set; }

        [DataMember]
        public string CUSEREMAILID { get; set; }

        [DataMember]
        public string CUSERIDSTATUS { get; set; }

        [DataMember]
        public string CUSERLOCK { get; set; }

        [DataMember]
        public string CUSERNAME { get; set; }

        /// <summary>
        /// NMOBILE is a string despite its N prefix, so leading zeros and symbols are kept.
        /// </summary>
        [DataMember]
        public string NMOBILE { get; set; }

        [DataMember]
        public string CCREATEDBY { get; set; }
    }
}
