/*
 * Data contract for a cash or bank voucher line: account and bank codes, narration lines, cheque
 * and voucher numbers, debit and credit amounts, an image as bytes and several flags.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CashBankFillGrid
    {
        /// <summary>
        /// CrAmount and DrAmount are separate doubles beside a DrCr string, and nothing in this
        /// type keeps the three consistent.
        /// </summary>
        [DataMember]
        public double CrAmount { get; set; }

        [DataMember]
        public double DrAmount { get; set; }

        [DataMember]
        public string DrCr { get; set; }

        /// <summary>
        /// bImage is a byte array, which the data contract serializer writes as base64 text; it may
        /// be null.
        /// </summary>
        [DataMember]
        public byte[] bImage { get; set; }

        [DataMember]
        public string AcCode { get; set; }

        [DataMember]
        public string AcName { get; set; }

        [DataMember]
        public string CBGCOLOR { get; set; }

        [DataMember]
        public string Bankcode { get; set; }

        [DataMember]
        public string Account { get; set; }

        [DataMember]
        public string Temp { get; set; }

        [DataMember]
        public string bpdf { get; set; }

        /// <summary>
        /// Narration and Narrat2 to Narrat4 are four independent strings, with no length limit set
        /// here.
        /// </summary>
        [DataMember]
        public string Narrat2 { get; set; }

        [DataMember]
        public string Narrat3 { get; set; }

        [DataMember]
        public string Narrat4 { get; set; }

        [DataMember]
        public string Narration { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string InCode { get; set; }

        [DataMember]
        public string VoucherNumber { get; set; }

        [DataMember]
        public string Cheque { get; set; }

        [DataMember]
        public string ValMember { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string OldAcCode { get; set; }

        [DataMember]
        public int RowCount { get; set; }

        /// <summary>
        /// InvDt and VoucherDate are non-nullable, so an omitted date reads as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime InvDt { get; set; }

        [DataMember]
        public string InvNo { get; set; }

        [DataMember]
        public string cutrnumber { get; set; }

        [DataMember]
        public bool ClientBankDet { get; set; }

        [DataMember]
        public DateTime VoucherDate { get; set; }
    }
}
