/*
 * Bundles the parameters for one call into a serializable data contract that mixes text codes,
 * whole-number options, double percentages and dates. Only members marked as data members travel,
 * and each travels under its property name exactly as spelled. Renaming one therefore changes the
 * wire shape, and that includes the lower-case losspercentage and tlCategoryclient.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RelRiskFactParam
    {
        [DataMember]
        public int Angleselection { get; set; }

        [DataMember]
        public string Backend { get; set; }

        [DataMember]
        public int Balancemargin { get; set; }

        [DataMember]
        public string Branchcode { get; set; }

        /// <summary>
        /// The DateTime members here are not nullable. One left out of an incoming payload stays at
        /// DateTime.MinValue rather than null, so a receiver cannot tell an absent date from one
        /// set to that value.
        /// </summary>
        [DataMember]
        public DateTime Cashpayindate { get; set; }

        [DataMember]
        public int ChargeInterest { get; set; }

        /// <summary>
        /// Chargeabove is a double here, while RunningBalanceCriteria carries a member of the same
        /// name as an int.
        /// </summary>
        [DataMember]
        public double Chargeabove { get; set; }

        [DataMember]
        public int ClearStocks { get; set; }

        [DataMember]
        public int Clearbalance { get; set; }

        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public string ComFirmnumber { get; set; }

        [DataMember]
        public DateTime Commoditydate { get; set; }

        [DataMember]
        public int CreditInterest { get; set; }

        [DataMember]
        public string Cudsstring { get; set; }

        [DataMember]
        public string Datacriteria { get; set; }

        /// <summary>
        /// Declared as a short, so it holds only -32768 through 32767, and a larger value must be
        /// narrowed before it is assigned.
        /// </summary>
        [DataMember]
        public short Datasessionid { get; set; }

        [DataMember]
        public string Dbfalias { get; set; }

        [DataMember]
        public DateTime Enddate { get; set; }

        [DataMember]
        public string ExchangeFilter { get; set; }

        [DataMember]
        public string Exchangecode { get; set; }

        [DataMember]
        public int Excludefo { get; set; }

        [DataMember]
        public int Excludevb { get; set; }

        [DataMember]
        public string Firmnumber { get; set; }

        [DataMember]
        public string Firmstring { get; set; }

        [DataMember]
        public DateTime Fopayindate { get; set; }

        [DataMember]
        public double Haircut { get; set; }

        [DataMember]
        public int Ignorecusaaccount { get; set; }

        [DataMember]
        public int Ignorespan { get; set; }

        [DataMember]
        public int Includemargin { get; set; }

        [DataMember]
        public string Iudsstring { get; set; }

        [DataMember]
        public double Ossalesper { get; set; }

        [DataMember]
        public int Productgroup { get; set; }

        [DataMember]
        public double Profitpercentage { get; set; }

        [DataMember]
        public int Setoff { get; set; }

        [DataMember]
        public DateTime Startdate { get; set; }

        [DataMember]
        public DateTime Transactiondate { get; set; }

        [DataMember]
        public double losspercentage { get; set; }

        [DataMember]
        public bool tlCategoryclient { get; set; }
    }
}
