/*
 * A flat data contract describing one result row, with client, scrip, exchange, quantity,
 * settlement and SMS details. Some names appear twice with different casing or types: ClientName
 * and CLIENTNAME, and ScripCode as a string beside SCRIPCODE as an int. DataContractSerializer
 * matches names case-sensitively, so each of these is a separate member that must be filled on its
 * own. Mismatch and TransactionDate are nullable, so an absent value stays null instead of
 * becoming 0 or DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NotionalProfitLossDerEntity
    {
        [DataMember]
        public int DelQty { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        /// <summary>
        /// Nullable, so null marks a row with no mismatch value, which is distinct from 0.
        /// </summary>
        [DataMember]
        public double? Mismatch { get; set; }

        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public string ScripCode { get; set; }

        /// <summary>
        /// Delivery and NetQty are doubles, while DelQty above is an int. The three are stored
        /// independently.
        /// </summary>
        [DataMember]
        public double Delivery { get; set; }

        [DataMember]
        public string ClCode { get; set; }

        [DataMember]
        public double NetQty { get; set; }

        [DataMember]
        public string SMSMessage { get; set; }

        [DataMember]
        public string ScripName { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string Mobile { get; set; }

        [DataMember]
        public int Settlement { get; set; }

        [DataMember]
        public bool GridExpand { get; set; }

        [DataMember]
        public string DEMAT { get; set; }

        /// <summary>
        /// SCRIPCODE is an int, while ScripCode above is a string. Setting one leaves the other
        /// untouched.
        /// </summary>
        [DataMember]
        public int SCRIPCODE { get; set; }

        [DataMember]
        public string SendSMS { get; set; }

        [DataMember]
        public int StockExchangeCode { get; set; }

        [DataMember]
        public DateTime? TransactionDate { get; set; }

        [DataMember]
        public string BrCode { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string COMPCODE { get; set; }

        /// <summary>
        /// DelAmt is a string rather than a number, so it must be parsed before any arithmetic.
        /// </summary>
        [DataMember]
        public string DelAmt { get; set; }

        [DataMember]
        public string ISINCode { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string SHORTSCRIP { get; set; }
    }
}
