/*
 * Carries one row of an instrument template grid: template code and name, instrument and scrip
 * names, and per-instrument limits and allowances, together with exchange, segment, series,
 * expiry, strike and option fields. Order quantity and value, quantity and value limits, margin
 * and delivery percent, and the OSO and fresh-position members are doubles, while expiry date and
 * strike price are strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getCTCLTemplateMaster
    {
        [DataMember]
        public string ISINCODE { get; set; }

        /// <summary>
        /// NSELECT is an int and isSelected is a bool; they are separate members, and neither is
        /// set from the other here.
        /// </summary>
        [DataMember]
        public int NSELECT { get; set; }

        [DataMember]
        public string CINSTTEMPLATECODE { get; set; }

        [DataMember]
        public string BUYORSELLALLOWED { get; set; }

        [DataMember]
        public string SubType { get; set; }

        [DataMember]
        public double DeliveryPercent { get; set; }

        /// <summary>
        /// The FRESHPOSITION and OSOALLOWED members are doubles and read as 0.0 when absent, so any
        /// on-or-off meaning depends on the numbers the caller stores.
        /// </summary>
        [DataMember]
        public double FRESHPOSITIONINBUYALLOWED { get; set; }

        [DataMember]
        public double FRESHPOSITIONINSELLALLOWED { get; set; }

        [DataMember]
        public double MAXORDERQTY { get; set; }

        [DataMember]
        public double MAXORDERVALUE { get; set; }

        [DataMember]
        public double MarginPercent { get; set; }

        [DataMember]
        public double OSOALLOWED { get; set; }

        [DataMember]
        public double OSOALLOWEDFORDBP { get; set; }

        [DataMember]
        public double OSOALLOWEDFORDSP { get; set; }

        [DataMember]
        public double OSOALLOWEDFORMBP { get; set; }

        [DataMember]
        public double OSOALLOWEDFORMSP { get; set; }

        [DataMember]
        public double QTYLIMIT { get; set; }

        [DataMember]
        public double VALUELIMIT { get; set; }

        [DataMember]
        public string CINSTRUMENTNAME { get; set; }

        [DataMember]
        public string CINSTTEMPLATENAME { get; set; }

        [DataMember]
        public string CTYPE { get; set; }

        /// <summary>
        /// NNROWNO is nullable and stays null when no row number is sent.
        /// </summary>
        [DataMember]
        public int? NNROWNO { get; set; }

        [DataMember]
        public string SCRIPNAME { get; set; }

        [DataMember]
        public bool isSelected { get; set; }

        [DataMember]
        public string Code { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string ExchangeID { get; set; }

        /// <summary>
        /// ExpiryDate and StrikePrice are text, so no date or numeric checks are applied to them.
        /// </summary>
        [DataMember]
        public string ExpiryDate { get; set; }

        [DataMember]
        public string InstrumentType { get; set; }

        [DataMember]
        public string OptionType { get; set; }

        [DataMember]
        public string SegmentID { get; set; }

        [DataMember]
        public string SegmentName { get; set; }

        [DataMember]
        public string Series { get; set; }

        [DataMember]
        public string StrikePrice { get; set; }

        [DataMember]
        public string Symbol { get; set; }
    }
}
