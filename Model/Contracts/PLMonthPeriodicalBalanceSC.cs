/*
 * Carries four string columns for one balance row as a data contract. Every value, numeric-looking
 * names included, travels as text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PLMonthPeriodicalBalanceSC
    {
        [DataMember]
        public string NFINALFIGURE { get; set; }

        [DataMember]
        public string CACCOUNTNAME { get; set; }

        [DataMember]
        public string CACCOUNTTYPE { get; set; }

        [DataMember]
        public string NROWINDICATOR { get; set; }
    }
}
