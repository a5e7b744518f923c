/*
 * Data contract for one template lookup row. It holds template and instrument template codes,
 * trading permissions, margin and T2T percentages, and POA, credit-for-sale and collateral stock
 * options.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModFtLookup
    {
        [DataMember]
        public string cTemplateCode { get; set; }

        /// <summary>
        /// The permission flags are doubles rather than bools, so any numeric value is accepted,
        /// not only 0 and 1.
        /// </summary>
        [DataMember]
        public double NALLOWAUTOSQUAREOFF { get; set; }

        [DataMember]
        public double NALLOWDELORDERSHORTSELLING { get; set; }

        /// <summary>
        /// The numeric members mix double, short and int; NALLOWEDPOAQTY and
        /// NCOLLSTOCKFORDELIVERYSELL are short, so they hold only -32768 to 32767.
        /// </summary>
        [DataMember]
        public short NALLOWEDPOAQTY { get; set; }

        [DataMember]
        public double NALLOWONLYSQROFFORDERS { get; set; }

        [DataMember]
        public short NCOLLSTOCKFORDELIVERYSELL { get; set; }

        [DataMember]
        public double NDELIVERYALLOWED { get; set; }

        [DataMember]
        public double NDELIVERYMARGINPERCENTAGE { get; set; }

        [DataMember]
        public int NINCLUDECREDITFORSALE { get; set; }

        [DataMember]
        public double NMARGINALLOWED { get; set; }

        [DataMember]
        public double NMARGINPERCENT { get; set; }

        [DataMember]
        public double NOWNORDERSALLOWED { get; set; }

        [DataMember]
        public double NSTOPBUYING { get; set; }

        [DataMember]
        public double NSTOPSELLING { get; set; }

        [DataMember]
        public double NT2TPERCENT { get; set; }

        [DataMember]
        public string instrTemplateCode { get; set; }
    }
}
