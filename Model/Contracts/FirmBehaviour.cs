using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FirmBehaviour
    {
        [DataMember]
        public string nMaxbrokallowed { get; set; }

        [DataMember]
        public string DisallowCashinstrate { get; set; }

        [DataMember]
        public string IncdecMarket { get; set; }

        [DataMember]
        public string IncdecNet { get; set; }

        [DataMember]
        public string Incdecbrokerage { get; set; }

        [DataMember]
        public string Institutionrateupdate { get; set; }

        [DataMember]
        public string nCclposting { get; set; }

        [DataMember]
        public string nGlobalproductcharge { get; set; }

        [DataMember]
        public string nRunTurnbrokonrefresh { get; set; }

        [DataMember]
        public string nRunlotforinstitution { get; set; }
    }
}
