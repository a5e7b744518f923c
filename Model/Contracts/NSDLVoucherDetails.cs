using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NSDLVoucherDetails
    {
        [DataMember]
        public string NFEESCODE { get; set; }

        [DataMember]
        public string CCLIENTBOID { get; set; }

        [DataMember]
        public string NCREDITAMOUNT { get; set; }

        [DataMember]
        public string NDEBITAMOUNT { get; set; }

        [DataMember]
        public string BILLDATE { get; set; }

        [DataMember]
        public string CVOUCHERNUMBER { get; set; }

        [DataMember]
        public string DCASHBANKDATE { get; set; }

        [DataMember]
        public string DENDTRANSACTIONDATE { get; set; }

        [DataMember]
        public string DSTARTTRANSACTIONDATE { get; set; }

        [DataMember]
        public string NJOURNALCREDIT { get; set; }

        [DataMember]
        public string NJOURNALDEBIT { get; set; }

        [DataMember]
        public string CJOURNALVOUCHER { get; set; }

        [DataMember]
        public string DJOURNALDATE { get; set; }

        [DataMember]
        public string NCHARGES { get; set; }

        [DataMember]
        public string NQUANTITY { get; set; }

        [DataMember]
        public string NSDLCHARGE { get; set; }

        [DataMember]
        public string NVALUE { get; set; }
    }
}
