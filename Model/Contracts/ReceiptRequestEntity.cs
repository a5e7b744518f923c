using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel;

namespace Model
{
    [DataContract]
    public class ReceiptRequestEntity : IEditableObject
    {
        [DataMember]
        public int Reqcode { get; set; }

        [DataMember]
        public byte[] Chkimage { get; set; }

        [DataMember]
        public byte[] Ddconfirmletter { get; set; }

        [DataMember]
        public string DrawnOnValue { get; set; }

        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public byte[] Docimage { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public int AmountRequested { get; set; }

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
        public bool BulkUpdate { get; set; }

        [DataMember]
        public string Chequeno { get; set; }

        [DataMember]
        public string Entrydoneat { get; set; }

        [DataMember]
        public string Firmbank { get; set; }

        [DataMember]
        public int Tokennumber { get; set; }

        [DataMember]
        public int nUniqAspID { get; set; }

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
        public bool Image1Visibility { get; set; }

        [DataMember]
        public bool Image3Visibility { get; set; }

        [DataMember]
        public string ImageCheckedBy { get; set; }

        [DataMember]
        public DateTime Requestdate { get; set; }

        [DataMember]
        public bool ShowPIF { get; set; }

        [DataMember]
        public string UserAction { get; set; }

        private ReceiptRequestEntity _backup;

        /// <summary>Keeps the current values so that CancelEdit can put them back.</summary>
        public void BeginEdit()
        {
            _backup = (ReceiptRequestEntity)MemberwiseClone();
        }

        /// <summary>Puts back the values kept by BeginEdit.</summary>
        public void CancelEdit()
        {
            if (_backup == null)
                return;
            foreach (var property in typeof(ReceiptRequestEntity).GetProperties())
                if (property.CanRead && property.CanWrite && property.GetIndexParameters().Length == 0)
                    property.SetValue(this, property.GetValue(_backup, null), null);
            _backup = null;
        }

        /// <summary>Keeps the edited values.</summary>
        public void EndEdit()
        {
            _backup = null;
        }
    }
}
