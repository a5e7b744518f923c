/*
 * Serializable data contract for a relationship record of twenty-three members with no behaviour.
 * Sixteen are strings, with one bool, two ints, two doubles and two DateTime values.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetRelationshipMaster
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string CMOBILENO { get; set; }

        [DataMember]
        public string CRELATIONSHIPADDRESS1 { get; set; }

        [DataMember]
        public string CRELATIONSHIPADDRESS2 { get; set; }

        [DataMember]
        public string CRELATIONSHIPADDRESS3 { get; set; }

        [DataMember]
        public string CRELATIONSHIPCITY { get; set; }

        [DataMember]
        public string CRELATIONSHIPCOUNTRY { get; set; }

        [DataMember]
        public string CRELATIONSHIPSTATE { get; set; }

        [DataMember]
        public string CTELEPHONE1 { get; set; }

        [DataMember]
        public int NRELATIONSHIPPINCODE { get; set; }

        [DataMember]
        public string CFINANCIALYEAR { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        /// <summary>
        /// NROWNUMBER is a string here, so values compare as text: "10" orders before "9".
        /// </summary>
        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string CTEAMMANAGERCODE { get; set; }

        [DataMember]
        public string Cincentivetype { get; set; }

        /// <summary>
        /// The two double members are independent, and this type does not check their sum or their
        /// range.
        /// </summary>
        [DataMember]
        public double NFSHAREPERCENT { get; set; }

        [DataMember]
        public double NSSHAREPERCENT { get; set; }

        [DataMember]
        public string USERACTION { get; set; }

        /// <summary>
        /// A non-nullable DateTime, so an absent value deserializes as DateTime.MinValue and cannot
        /// be told apart from that date; icdateofresignation behaves the same.
        /// </summary>
        [DataMember]
        public DateTime icdateofjoining { get; set; }

        [DataMember]
        public DateTime icdateofresignation { get; set; }

        /// <summary>
        /// An int, reading 0 when absent.
        /// </summary>
        [DataMember]
        public int insalary { get; set; }
    }
}
