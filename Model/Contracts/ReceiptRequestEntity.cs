using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ReceiptRequestEntity
    {
        [DataMember]
        public string Reqcode { get; set; }

        [DataMember]
        public string Chkimage { get; set; }

        [DataMember]
        public string Ddconfirmletter { get; set; }

        [DataMember]
        public string DrawnOnValue { get; set; }

        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public string Docimage { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string AmountRequested { get; set; }

        [DataMember]
        public string ImageRemark { get; set; }

        [DataMember]
        public string ImageStatus { get; set; }

        [DataMember]
        public string BankAccountNumber { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string PanNumber { get; set; }

        [DataMember]
        public string Pifno { get; set; }

        [DataMember]
        public string BulkUpdate { get; set; }

        [DataMember]
        public string Chequeno { get; set; }

        [DataMember]
        public string Entrydoneat { get; set; }

        [DataMember]
        public string Firmbank { get; set; }

        [DataMember]
        public string Tokennumber { get; set; }

        [DataMember]
        public string nUniqAspID { get; set; }

        [DataMember]
        public string AccountType { get; set; }

        [DataMember]
        public string BankReco { get; set; }

        [DataMember]
        public string Bankcode { get; set; }

        [DataMember]
        public string Branchcode { get; set; }

        [DataMember]
        public string FirmbankName { get; set; }

        [DataMember]
        public string Image1Visibility { get; set; }

        [DataMember]
        public string Image3Visibility { get; set; }

        [DataMember]
        public string ImageCheckedBy { get; set; }

        [DataMember]
        public string Requestdate { get; set; }

        [DataMember]
        public string ShowPIF { get; set; }

        [DataMember]
        public string UserAction { get; set; }
    }
}
