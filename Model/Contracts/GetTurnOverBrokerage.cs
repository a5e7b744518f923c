/*
 * Describes one row with an int row number and otherwise string fields, including amounts such as
 * MINBROK and MONTHLYCHARGES held as text, so any arithmetic needs parsing first.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetTurnOverBrokerage
    {
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string BROKDEFAULT { get; set; }

        [DataMember]
        public string BROKCODE { get; set; }

        [DataMember]
        public string CDEVICE { get; set; }

        [DataMember]
        public string BROKNAME { get; set; }

        [DataMember]
        public string CROSSBROKAPPLY { get; set; }

        [DataMember]
        public string FREEDELIVERYVOLUME { get; set; }

        [DataMember]
        public string FREEINTRADAYVOLUME { get; set; }

        /// <summary>
        /// String here while GetTerminalBrokerage.MINBROK is double, so code moving values between
        /// the two must convert.
        /// </summary>
        [DataMember]
        public string MINBROK { get; set; }

        [DataMember]
        public string MONTHLYCHARGES { get; set; }
    }
}
