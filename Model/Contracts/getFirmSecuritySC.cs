/*
 * Data contract with five string members for an operator, a year, a firm name, a firm number and a
 * restriction value.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getFirmSecuritySC
    {
        [DataMember]
        public string cOperator { get; set; }

        [DataMember]
        public string CFyear { get; set; }

        [DataMember]
        public string cFirmname { get; set; }

        [DataMember]
        public string cFirmnumber { get; set; }

        /// <summary>
        /// cRestrict is a plain string, and the contract puts no limit on its values.
        /// </summary>
        [DataMember]
        public string cRestrict { get; set; }
    }
}
