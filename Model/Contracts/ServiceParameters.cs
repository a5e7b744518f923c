/*
 * Bundles parameters sent as one object: string selectors such as Table, Criteria, Exch and
 * Product, several DataTable members, dates, and bool and string switches. Members are
 * independent, and the type itself requires none of them and checks no combination. Non-nullable
 * DateTime members arrive as DateTime.MinValue when unset, and DataTable members arrive as null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ServiceParameters
    {
        [DataMember]
        public string Table { get; set; }

        [DataMember]
        public string Criteria { get; set; }

        [DataMember]
        public string Exch { get; set; }

        [DataMember]
        public string Product { get; set; }

        /// <summary>
        /// DataTable members let a whole table travel inside the contract, so the message grows
        /// with the rows they hold.
        /// </summary>
        [DataMember]
        public System.Data.DataTable TblClientCollateral { get; set; }

        [DataMember]
        public System.Data.DataTable TblClientSebiMTF { get; set; }

        [DataMember]
        public System.Data.DataTable TblFDRCollateral { get; set; }

        [DataMember]
        public System.Data.DataTable TblOpenDt { get; set; }

        [DataMember]
        public System.Data.DataTable TblStrike { get; set; }

        [DataMember]
        public DateTime AsonDate { get; set; }

        [DataMember]
        public string BonusMul { get; set; }

        [DataMember]
        public DateTime Date { get; set; }

        [DataMember]
        public string ExchBooktypeSEBIMTF { get; set; }

        [DataMember]
        public string ExchangeBookType { get; set; }

        [DataMember]
        public string Flag { get; set; }

        [DataMember]
        public string FutHawalaRate { get; set; }

        [DataMember]
        public bool IncIgTrd { get; set; }

        [DataMember]
        public bool Inclautofile { get; set; }

        [DataMember]
        public bool Inclquantity { get; set; }

        [DataMember]
        public DateTime LedgerDate { get; set; }

        [DataMember]
        public bool ModFacVal { get; set; }

        [DataMember]
        public string NSEEXERVTParam { get; set; }

        /// <summary>
        /// This is an int member, so it is 0 when unset, and no range is checked.
        /// </summary>
        [DataMember]
        public int ODDigitPerct { get; set; }

        [DataMember]
        public bool ParSett { get; set; }

        [DataMember]
        public DateTime PreviousDate { get; set; }

        [DataMember]
        public string Reduction { get; set; }

        [DataMember]
        public string Scrip { get; set; }

        [DataMember]
        public DateTime StockValDt { get; set; }

        [DataMember]
        public string UDS1 { get; set; }

        [DataMember]
        public string UDS2 { get; set; }

        /// <summary>
        /// It is declared apart from the Tbl-prefixed tables but serialized the same way, and its
        /// lower-case name becomes its element name.
        /// </summary>
        [DataMember]
        public System.Data.DataTable suspAccList { get; set; }
    }
}
