using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAStockinTransit
    {
        [DataMember]
        public DateTime HoldDate { get; set; }

        [DataMember]
        public DateTime InTransitDate { get; set; }

        [DataMember]
        public getSettlementMaster SelectedBseEXchItem { get; set; }

        [DataMember]
        public DateTime TrnDate { get; set; }
    }
}
