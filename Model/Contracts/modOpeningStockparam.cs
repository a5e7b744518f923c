using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modOpeningStockparam
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string OptionClicked { get; set; }

        [DataMember]
        public string StockCtgry { get; set; }

        [DataMember]
        public string filename { get; set; }
    }
}
