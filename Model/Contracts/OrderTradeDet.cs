using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OrderTradeDet
    {
        [DataMember]
        public string Marketrate { get; set; }

        [DataMember]
        public string Quantity { get; set; }

        [DataMember]
        public string Netrate { get; set; }

        [DataMember]
        public string Specialind { get; set; }

        [DataMember]
        public string Ordernumber { get; set; }

        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public string inProduct { get; set; }

        [DataMember]
        public string InstMark { get; set; }

        [DataMember]
        public string BrokCont { get; set; }

        [DataMember]
        public string nTurnMarketvalue { get; set; }

        [DataMember]
        public string nExLotQuantity { get; set; }

        [DataMember]
        public string Brcode { get; set; }

        [DataMember]
        public string cClientname { get; set; }

        [DataMember]
        public string icOptiontype { get; set; }

        [DataMember]
        public string inStrikeprice { get; set; }

        [DataMember]
        public string Subtransaction { get; set; }

        [DataMember]
        public string NSelect { get; set; }

        [DataMember]
        public string Ordertime { get; set; }

        [DataMember]
        public string Tradedatetime { get; set; }

        [DataMember]
        public string Tradenumber { get; set; }

        [DataMember]
        public string Transaction { get; set; }

        [DataMember]
        public string TurnBrok { get; set; }

        [DataMember]
        public string cMarketchanged { get; set; }

        [DataMember]
        public string cTerminalnumber { get; set; }

        [DataMember]
        public string ctclTerminalid { get; set; }

        [DataMember]
        public string ctclordernumber { get; set; }

        [DataMember]
        public string Productname { get; set; }

        [DataMember]
        public string inSubProduct { get; set; }

        [DataMember]
        public string Instlot { get; set; }

        [DataMember]
        public string STTExcashdel { get; set; }

        [DataMember]
        public string Servicetax { get; set; }

        [DataMember]
        public string nBatchnumber { get; set; }

        [DataMember]
        public string nCGSTpercent { get; set; }

        [DataMember]
        public string nIGSTpercent { get; set; }

        [DataMember]
        public string nSGSTpercent { get; set; }

        [DataMember]
        public string nUGSTpercent { get; set; }
    }
}
