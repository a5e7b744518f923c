using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InsertStockTransferparam
    {
        [DataMember]
        public string Qty { get; set; }

        [DataMember]
        public string TransDate { get; set; }

        [DataMember]
        public string SelectedBseEXchItem { get; set; }

        [DataMember]
        public string Trasdt { get; set; }

        [DataMember]
        public string ExchCode { get; set; }
    }
}
