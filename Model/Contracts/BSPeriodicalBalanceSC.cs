/*
 * Carries an account type, an account code and NFINALFIGURE, all as strings. So the figure arrives
 * as text and must be parsed before any arithmetic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BSPeriodicalBalanceSC
    {
        [DataMember]
        public string CACCOUNTTYPE { get; set; }

        [DataMember]
        public string NFINALFIGURE { get; set; }

        [DataMember]
        public string CACCOUNTCODE { get; set; }
    }
}
