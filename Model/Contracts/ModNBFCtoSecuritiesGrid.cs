/*
 * Data contract for one row of figures: balances and a ratio as doubles, allowed and sanctioned
 * limits as ints, and a text SaveFlag whose values are not restricted here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModNBFCtoSecuritiesGrid
    {
        [DataMember]
        public double totalDrBalance { get; set; }

        [DataMember]
        public double NMAXIMUMALLOWED { get; set; }

        [DataMember]
        public double paymentRatio { get; set; }

        [DataMember]
        public int limitAllowed { get; set; }

        [DataMember]
        public int limitSanctioned { get; set; }

        [DataMember]
        public string SaveFlag { get; set; }
    }
}
