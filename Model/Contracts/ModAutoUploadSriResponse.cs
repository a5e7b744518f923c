/*
 * Holds one trade record as a data contract, and each member name ends in a number. Every member
 * ending in c2 is a double, and identifiers and codes such as order_id4 and tran_id30 are strings.
 * Counts, contract numbers, flags and status2 are ints, and trade_date10 is a DateTime kept apart
 * from the string trade_time8.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModAutoUploadSriResponse
    {
        [DataMember]
        public string broker_id_buy3 { get; set; }

        [DataMember]
        public string broker_id_sell3 { get; set; }

        [DataMember]
        public double brokerage10c2 { get; set; }

        [DataMember]
        public double btt10c2 { get; set; }

        [DataMember]
        public string buy_sell1 { get; set; }

        [DataMember]
        public int buying_contract_no6 { get; set; }

        [DataMember]
        public double cds_fees8c2 { get; set; }

        /// <summary>
        /// This is an int while client_suffix2 is a string, so leading zeros in the prefix are
        /// dropped: 0042 arrives as 42.
        /// </summary>
        [DataMember]
        public int client_prefix10 { get; set; }

        [DataMember]
        public string client_suffix2 { get; set; }

        [DataMember]
        public string company_id4 { get; set; }

        [DataMember]
        public double cse_fees8c2 { get; set; }

        [DataMember]
        public string execution_id16 { get; set; }

        [DataMember]
        public int foreign_flag1 { get; set; }

        [DataMember]
        public double government_cess10c2 { get; set; }

        [DataMember]
        public double interest_on_debt10c2 { get; set; }

        [DataMember]
        public int joint_ac_no2 { get; set; }

        [DataMember]
        public string lot_type3 { get; set; }

        [DataMember]
        public string main_type1 { get; set; }

        [DataMember]
        public string order_id4 { get; set; }

        [DataMember]
        public string participant_id3 { get; set; }

        [DataMember]
        public double price8c2 { get; set; }

        /// <summary>
        /// Because this is an int, it cannot hold a fractional quantity, and an absent value reads
        /// as 0.
        /// </summary>
        [DataMember]
        public int quantity10 { get; set; }

        [DataMember]
        public double sec_cess10c2 { get; set; }

        [DataMember]
        public int selling_contract_no6 { get; set; }

        [DataMember]
        public double stamp_duty10c2 { get; set; }

        [DataMember]
        public int status2 { get; set; }

        [DataMember]
        public string sub_type4 { get; set; }

        [DataMember]
        public int tax_flag1 { get; set; }

        /// <summary>
        /// Because this is non-nullable, an absent value reads as DateTime.MinValue, and combining
        /// it with trade_time8 requires parsing that string.
        /// </summary>
        [DataMember]
        public DateTime trade_date10 { get; set; }

        [DataMember]
        public string trade_time8 { get; set; }

        [DataMember]
        public string tran_id30 { get; set; }
    }
}
