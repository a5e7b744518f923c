/*
 * Carries four string codes and a name for one row; none has a format check, and each serializes
 * under its exact property name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetTradingMember
    {
        [DataMember]
        public string Exchcode { get; set; }

        [DataMember]
        public string Tmclicode { get; set; }

        [DataMember]
        public string Tmcode { get; set; }

        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public string ClientName { get; set; }
    }
}
