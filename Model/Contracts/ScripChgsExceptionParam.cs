/*
 * Data contract for one charge-exception parameter set. It holds string codes, five non-nullable
 * DateTime values, five double rates or percentages and one int option. Both old and current
 * values of the charge code and start date travel together, so an update can carry the prior key
 * alongside the new one. Absent DateTime members deserialize as DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripChgsExceptionParam
    {
        [DataMember]
        public string CSYMBOL { get; set; }

        [DataMember]
        public DateTime DVALIDUPTO { get; set; }

        /// <summary>
        /// NFUTCHARGES and NOPTCHARGES are strings, unlike the double rates below.
        /// </summary>
        [DataMember]
        public string NFUTCHARGES { get; set; }

        [DataMember]
        public string NOPTCHARGES { get; set; }

        [DataMember]
        public string icBooktypecode { get; set; }

        /// <summary>
        /// icOldChargecode and idOldstartdate pair with icchargecode and idstartdate; nothing here
        /// keeps them consistent.
        /// </summary>
        [DataMember]
        public string icOldChargecode { get; set; }

        [DataMember]
        public string icchargecode { get; set; }

        /// <summary>
        /// The cutoff time travels as a string, while inCutoffrate is a double.
        /// </summary>
        [DataMember]
        public string iccutofftime { get; set; }

        [DataMember]
        public string icexchcode { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icscripcode { get; set; }

        [DataMember]
        public DateTime idOldstartdate { get; set; }

        [DataMember]
        public DateTime idRecorddate { get; set; }

        [DataMember]
        public DateTime idenddate { get; set; }

        [DataMember]
        public DateTime idstartdate { get; set; }

        [DataMember]
        public double inCutoffrate { get; set; }

        [DataMember]
        public double inblockpercentage { get; set; }

        [DataMember]
        public double inonlyledgercredit { get; set; }

        [DataMember]
        public double inonlypoaclients { get; set; }

        /// <summary>
        /// The only int member; it defaults to 0 when absent.
        /// </summary>
        [DataMember]
        public int inoptionselected { get; set; }

        [DataMember]
        public double inpurchaserate { get; set; }
    }
}
