/*
 * A flat data contract describing one trade with its order, covering rates, quantity, brokerage,
 * client and branch, option details, terminal identifiers, batch and tax percentages. Quantities
 * and rates are doubles. Order and trade times are strings, and TurnBrok is a string although
 * BrokCont is a double, so some values need parsing before any arithmetic or ordering.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OrderTradeDet
    {
        [DataMember]
        public double Marketrate { get; set; }

        /// <summary>
        /// Quantity is a double, not an int, so fractional quantities are kept as given.
        /// nExLotQuantity is a double as well.
        /// </summary>
        [DataMember]
        public double Quantity { get; set; }

        [DataMember]
        public double Netrate { get; set; }

        [DataMember]
        public string Specialind { get; set; }

        [DataMember]
        public string Ordernumber { get; set; }

        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public int inProduct { get; set; }

        [DataMember]
        public int InstMark { get; set; }

        /// <summary>
        /// BrokCont is a double, while TurnBrok further down is a string. Code that adds the two
        /// must parse TurnBrok first.
        /// </summary>
        [DataMember]
        public double BrokCont { get; set; }

        [DataMember]
        public double nTurnMarketvalue { get; set; }

        [DataMember]
        public double nExLotQuantity { get; set; }

        [DataMember]
        public string Brcode { get; set; }

        [DataMember]
        public string cClientname { get; set; }

        [DataMember]
        public string icOptiontype { get; set; }

        /// <summary>
        /// inStrikeprice is a double even though it carries the in prefix used by int members such
        /// as inProduct.
        /// </summary>
        [DataMember]
        public double inStrikeprice { get; set; }

        [DataMember]
        public int Subtransaction { get; set; }

        [DataMember]
        public int NSelect { get; set; }

        /// <summary>
        /// Ordertime and Tradedatetime are strings, not DateTime values. They compare as text,
        /// which matches time order only if every value uses the same fixed format.
        /// </summary>
        [DataMember]
        public string Ordertime { get; set; }

        [DataMember]
        public string Tradedatetime { get; set; }

        [DataMember]
        public string Tradenumber { get; set; }

        /// <summary>
        /// Transaction and Subtransaction are ints defaulting to 0. Nothing here restricts their
        /// values.
        /// </summary>
        [DataMember]
        public int Transaction { get; set; }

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
        public int inSubProduct { get; set; }

        [DataMember]
        public int Instlot { get; set; }

        [DataMember]
        public double STTExcashdel { get; set; }

        [DataMember]
        public double Servicetax { get; set; }

        [DataMember]
        public int nBatchnumber { get; set; }

        /// <summary>
        /// The CGST, IGST, SGST and UGST percentages are independent doubles that each default to
        /// 0. Nothing here decides which of them apply to a trade.
        /// </summary>
        [DataMember]
        public double nCGSTpercent { get; set; }

        [DataMember]
        public double nIGSTpercent { get; set; }

        [DataMember]
        public double nSGSTpercent { get; set; }

        [DataMember]
        public double nUGSTpercent { get; set; }
    }
}
