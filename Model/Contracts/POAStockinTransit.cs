using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAStockinTransit
    {
        [DataMember]
        public string HoldDate { get; set; }

        [DataMember]
        public string InTransitDate { get; set; }

        [DataMember]
        public string SelectedBseEXchItem { get; set; }

        [DataMember]
        public string TrnDate { get; set; }
    }
}
