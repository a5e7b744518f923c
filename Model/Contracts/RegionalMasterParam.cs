/*
 * Carries regional master values as a serializable data contract. Every member is a string, so the
 * firm number, the codes and the financial year all travel as text, and any member left unset
 * arrives as null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RegionalMasterParam
    {
        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icregionaddress1 { get; set; }

        [DataMember]
        public string icregionaddress2 { get; set; }

        [DataMember]
        public string icregionaddress3 { get; set; }

        [DataMember]
        public string icregioncode { get; set; }

        [DataMember]
        public string icregionname { get; set; }

        /// <summary>
        /// Travels as plain text next to the region fields, and the contract puts no limit on its
        /// values.
        /// </summary>
        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public string iczocode { get; set; }

        [DataMember]
        public string infinancialyear { get; set; }
    }
}
