/*
 * Holds one record's codes and name, two dates and two double values as a data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class LiquidBeesSc
    {
        [DataMember]
        public string cBENdpid { get; set; }

        [DataMember]
        public string cBENname { get; set; }

        [DataMember]
        public string cBendpcode { get; set; }

        /// <summary>
        /// Both dates are non-nullable and serialize as DateTime.MinValue when unset; the two
        /// doubles likewise default to 0.
        /// </summary>
        [DataMember]
        public DateTime dBenPosdt { get; set; }

        [DataMember]
        public DateTime dDivdate { get; set; }

        [DataMember]
        public double nBenpos { get; set; }

        [DataMember]
        public double nDivrate { get; set; }
    }
}
