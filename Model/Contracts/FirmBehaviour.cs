/*
 * A serializable set of firm-level settings. nMaxbrokallowed and the three Incdec members are
 * doubles, and the remaining six are ints.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FirmBehaviour
    {
        [DataMember]
        public double nMaxbrokallowed { get; set; }

        /// <summary>
        /// An int member left out of incoming data defaults to 0, so an omitted value cannot be
        /// told apart from an explicit 0.
        /// </summary>
        [DataMember]
        public int DisallowCashinstrate { get; set; }

        [DataMember]
        public double IncdecMarket { get; set; }

        [DataMember]
        public double IncdecNet { get; set; }

        [DataMember]
        public double Incdecbrokerage { get; set; }

        [DataMember]
        public int Institutionrateupdate { get; set; }

        [DataMember]
        public int nCclposting { get; set; }

        [DataMember]
        public int nGlobalproductcharge { get; set; }

        [DataMember]
        public int nRunTurnbrokonrefresh { get; set; }

        [DataMember]
        public int nRunlotforinstitution { get; set; }
    }
}
