/*
 * Data contract of three members: a string Bkdate, a nullable double MrktLot and a string
 * ScripCode.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripwiseDet
    {
        /// <summary>
        /// The date travels as text; no format is parsed or checked here.
        /// </summary>
        [DataMember]
        public string Bkdate { get; set; }

        [DataMember]
        public double? MrktLot { get; set; }

        [DataMember]
        public string ScripCode { get; set; }
    }
}
