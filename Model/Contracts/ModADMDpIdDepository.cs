/*
 * Carries one CDPID and CDPCODE row as a data contract. CGIVDEPOSITORY, exchange, product
 * description and the other attributes are strings, and NPRODCODE is the only int.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModADMDpIdDepository
    {
        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CGIVDEPOSITORY { get; set; }

        /// <summary>
        /// An absent value reads as 0, which cannot be told apart from a 0 that was actually sent.
        /// </summary>
        [DataMember]
        public int NPRODCODE { get; set; }

        [DataMember]
        public string cExchange { get; set; }

        [DataMember]
        public string cFirmBen { get; set; }

        [DataMember]
        public string CRESTRICTOUTGOING { get; set; }

        [DataMember]
        public string cPOA { get; set; }

        [DataMember]
        public string cPayoutstatusquo { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }
    }
}
