/*
 * Holds one slab bounded by double STARTS and ENDRS, with two rate pairs and two share
 * percentages, each beside a string field. Nothing enforces the pairings or that STARTS is below
 * ENDRS.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetTurnOverBrokerageDetails
    {
        [DataMember]
        public double BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        /// <summary>
        /// DBROKRATE and DBROKRS form a second pair beside BROKRATE and BROKRS, and DELRSORPER and
        /// JOBRSORPER sit beside DELIVERYSHAREPER and JOBBINGSHAREPER.
        /// </summary>
        [DataMember]
        public double DBROKRATE { get; set; }

        [DataMember]
        public string DBROKRS { get; set; }

        [DataMember]
        public double DELIVERYSHAREPER { get; set; }

        [DataMember]
        public string DELRSORPER { get; set; }

        [DataMember]
        public double ENDRS { get; set; }

        [DataMember]
        public double JOBBINGSHAREPER { get; set; }

        [DataMember]
        public string JOBRSORPER { get; set; }

        [DataMember]
        public double STARTS { get; set; }
    }
}
