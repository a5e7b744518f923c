using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DeliveryRequestEntity
    {
        [DataMember]
        public string TransactionDate { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string TotalRequestAmount { get; set; }

        [DataMember]
        public string NewMarketValue { get; set; }

        [DataMember]
        public string TotalReleaseStockAmount { get; set; }

        [DataMember]
        public string BranchName { get; set; }

        [DataMember]
        public string InternalCode { get; set; }

        [DataMember]
        public string MaxDate { get; set; }

        [DataMember]
        public string ActiveFlag { get; set; }

        [DataMember]
        public string AvailableQty { get; set; }

        [DataMember]
        public string CLDPCode { get; set; }

        [DataMember]
        public string ClientDebitBalance { get; set; }

        [DataMember]
        public string MarketRate { get; set; }

        [DataMember]
        public string MarketValue { get; set; }

        [DataMember]
        public string MinDate { get; set; }

        [DataMember]
        public string PanNumber { get; set; }

        [DataMember]
        public string TotalAvailableMargin { get; set; }
    }
}
