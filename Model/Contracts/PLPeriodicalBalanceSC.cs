/*
 * Carries four string columns for one row. It has the same shape as PLMonthPeriodicalBalanceSC,
 * but CACCOUNTCODE takes the place of CACCOUNTTYPE.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PLPeriodicalBalanceSC
    {
        [DataMember]
        public string CACCOUNTNAME { get; set; }

        [DataMember]
        public string NFINALFIGURE { get; set; }

        [DataMember]
        public string CACCOUNTCODE { get; set; }

        [DataMember]
        public string NROWINDICATOR { get; set; }
    }
}
