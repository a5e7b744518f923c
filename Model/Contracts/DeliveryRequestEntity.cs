using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DeliveryRequestEntity
    {
        [DataMember]
        public DateTime TransactionDate { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public decimal TotalRequestAmount { get; set; }

        [DataMember]
        public int NewMarketValue { get; set; }

        [DataMember]
        public decimal TotalReleaseStockAmount { get; set; }

        [DataMember]
        public string BranchName { get; set; }

        [DataMember]
        public string InternalCode { get; set; }

        [DataMember]
        public DateTime MaxDate { get; set; }

        [DataMember]
        public string ActiveFlag { get; set; }

        [DataMember]
        public decimal AvailableQty { get; set; }

        [DataMember]
        public string CLDPCode { get; set; }

        [DataMember]
        public decimal ClientDebitBalance { get; set; }

        [DataMember]
        public double MarketRate { get; set; }

        [DataMember]
        public decimal MarketValue { get; set; }

        [DataMember]
        public DateTime MinDate { get; set; }

        [DataMember]
        public string PanNumber { get; set; }

        [DataMember]
        public int TotalAvailableMargin { get; set; }
    }
}
