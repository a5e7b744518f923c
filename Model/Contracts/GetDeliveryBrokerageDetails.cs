/*
 * Holds one detail row with three int members, a double STARTS and six strings, including ROWID;
 * numbers absent from the payload read as zero.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetDeliveryBrokerageDetails
    {
        [DataMember]
        public int BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        [DataMember]
        public string DSQRS { get; set; }

        [DataMember]
        public int DSQUARE { get; set; }

        [DataMember]
        public int ENDRS { get; set; }

        [DataMember]
        public double STARTS { get; set; }

        /// <summary>
        /// Naccountopen, Naccountopencross and Nincentiverate are strings, so any numeric use
        /// requires the consumer to parse them.
        /// </summary>
        [DataMember]
        public string Naccountopen { get; set; }

        [DataMember]
        public string Naccountopencross { get; set; }

        [DataMember]
        public string Nincentiverate { get; set; }

        [DataMember]
        public string ROWID { get; set; }
    }
}
