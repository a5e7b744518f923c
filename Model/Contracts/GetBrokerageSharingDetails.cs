/*
 * Data contract for one detail row: BROKRATE, DBROKRATE and the two share percentages are ints,
 * STARTS and ENDRS are doubles, and the remaining members are strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBrokerageSharingDetails
    {
        /// <summary>
        /// Because BROKRATE is an int here, it cannot hold a fractional rate, unlike the double
        /// BROKRATE in GetCarryForwardBrokerageDetails.
        /// </summary>
        [DataMember]
        public int BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        [DataMember]
        public int DBROKRATE { get; set; }

        [DataMember]
        public string DBROKRS { get; set; }

        [DataMember]
        public double ENDRS { get; set; }

        [DataMember]
        public string FUTRSORPER { get; set; }

        [DataMember]
        public int FUTURESSHAREPER { get; set; }

        [DataMember]
        public int OPTIONSSHAREPER { get; set; }

        [DataMember]
        public string OPTRSORPER { get; set; }

        [DataMember]
        public double STARTS { get; set; }
    }
}
