/*
 * Data contract of ic-prefixed custodian parameters: address parts, contact fields, PAN, exchange,
 * terminal and firm number as strings, icuact as a string, and the ISD and STD codes as doubles.
 * CustodianSC carries the same custodian data under uppercase names with those two codes as
 * strings, so moving values between them needs a conversion.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CustodianParam
    {
        [DataMember]
        public string icAddress { get; set; }

        [DataMember]
        public string icCity { get; set; }

        [DataMember]
        public string icCountry { get; set; }

        [DataMember]
        public string icCustodian { get; set; }

        [DataMember]
        public string icCustodiancode { get; set; }

        [DataMember]
        public string icCustodianname { get; set; }

        [DataMember]
        public string icEmailid { get; set; }

        [DataMember]
        public string icExchcode { get; set; }

        [DataMember]
        public string icMobile { get; set; }

        [DataMember]
        public string icPannumber { get; set; }

        [DataMember]
        public string icPincode { get; set; }

        [DataMember]
        public string icState { get; set; }

        [DataMember]
        public string icStateother { get; set; }

        [DataMember]
        public string icTelephone { get; set; }

        [DataMember]
        public string icTerminalcode { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icuact { get; set; }

        /// <summary>
        /// A double, so a leading zero in a dialing code is lost and an unset code reads 0.
        /// </summary>
        [DataMember]
        public double inISDcode { get; set; }

        [DataMember]
        public double inSTDcode { get; set; }
    }
}
