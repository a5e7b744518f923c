using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientBillFile
    {
        [DataMember]
        public string Title { get; set; }

        [DataMember]
        public string _listClientsAdd { get; set; }

        [DataMember]
        public string Closed { get; set; }

        [DataMember]
        public string chkSelectedClient { get; set; }

        [DataMember]
        public string preFinancialYear { get; set; }
    }
}
