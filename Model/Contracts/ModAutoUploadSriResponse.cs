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
        public string brokerage10c2 { get; set; }

        [DataMember]
        public string btt10c2 { get; set; }

        [DataMember]
        public string buy_sell1 { get; set; }

        [DataMember]
        public string buying_contract_no6 { get; set; }

        [DataMember]
        public string cds_fees8c2 { get; set; }

        [DataMember]
        public string client_prefix10 { get; set; }

        [DataMember]
        public string client_suffix2 { get; set; }

        [DataMember]
        public string company_id4 { get; set; }

        [DataMember]
        public string cse_fees8c2 { get; set; }

        [DataMember]
        public string execution_id16 { get; set; }

        [DataMember]
        public string foreign_flag1 { get; set; }

        [DataMember]
        public string government_cess10c2 { get; set; }

        [DataMember]
        public string interest_on_debt10c2 { get; set; }

        [DataMember]
        public string joint_ac_no2 { get; set; }

        [DataMember]
        public string lot_type3 { get; set; }

        [DataMember]
        public string main_type1 { get; set; }

        [DataMember]
        public string order_id4 { get; set; }

        [DataMember]
        public string participant_id3 { get; set; }

        [DataMember]
        public string price8c2 { get; set; }

        [DataMember]
        public string quantity10 { get; set; }

        [DataMember]
        public string sec_cess10c2 { get; set; }

        [DataMember]
        public string selling_contract_no6 { get; set; }

        [DataMember]
        public string stamp_duty10c2 { get; set; }

        [DataMember]
        public string status2 { get; set; }

        [DataMember]
        public string sub_type4 { get; set; }

        [DataMember]
        public string tax_flag1 { get; set; }

        [DataMember]
        public string trade_date10 { get; set; }

        [DataMember]
        public string trade_time8 { get; set; }

        [DataMember]
        public string tran_id30 { get; set; }
    }
}
