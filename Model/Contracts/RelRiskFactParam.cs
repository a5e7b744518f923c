using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RelRiskFactParam
    {
        [DataMember]
        public string Angleselection { get; set; }

        [DataMember]
        public string Backend { get; set; }

        [DataMember]
        public string Balancemargin { get; set; }

        [DataMember]
        public string Branchcode { get; set; }

        [DataMember]
        public string Cashpayindate { get; set; }

        [DataMember]
        public string ChargeInterest { get; set; }

        [DataMember]
        public string Chargeabove { get; set; }

        [DataMember]
        public string ClearStocks { get; set; }

        [DataMember]
        public string Clearbalance { get; set; }

        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public string ComFirmnumber { get; set; }

        [DataMember]
        public string Commoditydate { get; set; }

        [DataMember]
        public string CreditInterest { get; set; }

        [DataMember]
        public string Cudsstring { get; set; }

        [DataMember]
        public string Datacriteria { get; set; }

        [DataMember]
        public string Datasessionid { get; set; }

        [DataMember]
        public string Dbfalias { get; set; }

        [DataMember]
        public string Enddate { get; set; }

        [DataMember]
        public string ExchangeFilter { get; set; }

        [DataMember]
        public string Exchangecode { get; set; }

        [DataMember]
        public string Excludefo { get; set; }

        [DataMember]
        public string Excludevb { get; set; }

        [DataMember]
        public string Firmnumber { get; set; }

        [DataMember]
        public string Firmstring { get; set; }

        [DataMember]
        public string Fopayindate { get; set; }

        [DataMember]
        public string Haircut { get; set; }

        [DataMember]
        public string Ignorecusaaccount { get; set; }

        [DataMember]
        public string Ignorespan { get; set; }

        [DataMember]
        public string Includemargin { get; set; }

        [DataMember]
        public string Iudsstring { get; set; }

        [DataMember]
        public string Ossalesper { get; set; }

        [DataMember]
        public string Productgroup { get; set; }

        [DataMember]
        public string Profitpercentage { get; set; }

        [DataMember]
        public string Setoff { get; set; }

        [DataMember]
        public string Startdate { get; set; }

        [DataMember]
        public string Transactiondate { get; set; }

        [DataMember]
        public string losspercentage { get; set; }

        [DataMember]
        public string tlCategoryclient { get; set; }
    }
}
