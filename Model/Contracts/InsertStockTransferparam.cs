using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InsertStockTransferparam
    {
        [DataMember]
        public double? Qty { get; set; }

        [DataMember]
        public DateTime? TransDate { get; set; }

        [DataMember]
        public string SelectedBseEXchItem { get; set; }

        [DataMember]
        public DateTime? Trasdt { get; set; }

        [DataMember]
        public string ExchCode { get; set; }
    }
}
