/*
 * Holds an entity category and type, a status, a registration country and several code strings,
 * plus an IsReadOnly flag. Every member except IsReadOnly is a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NonIndFatcaDetailsSC
    {
        [DataMember]
        public string cNonIndEntityCat { get; set; }

        [DataMember]
        public string cNonIndFIICategory { get; set; }

        /// <summary>
        /// IsReadOnly is serialized like any other member, so it travels with the data and defaults
        /// to false when absent.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string cCoutryofRegistration { get; set; }

        [DataMember]
        public string cFatcaStatus { get; set; }

        [DataMember]
        public string cNonIndEntityType { get; set; }

        [DataMember]
        public string cNonIndFFIflag { get; set; }

        [DataMember]
        public string cNonIndGIINNo { get; set; }

        [DataMember]
        public string cNonIndGlobalISICCode { get; set; }

        [DataMember]
        public string cNonIndLocalISICCode { get; set; }
    }
}
