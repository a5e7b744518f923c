/*
 * Carries one voucher line: client and account identifiers, bank and cheque details, and cash and
 * journal debit and credit amounts. It also holds charges, quantity, value, and the billing,
 * cash-bank, journal and transaction-period dates. Amounts are doubles and dates are DateTime, so
 * unset ones are still written, as 0 and DateTime.MinValue, instead of being omitted.
 */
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

        /// <summary>
        /// Debit and credit are two separate doubles rather than one signed figure. CDEBITCREDIT is
        /// a separate string, and nothing here links it to which amount is filled.
        /// </summary>
        [DataMember]
        public double NCREDITAMOUNT { get; set; }

        [DataMember]
        public double NDEBITAMOUNT { get; set; }

        [DataMember]
        public DateTime BILLDATE { get; set; }

        [DataMember]
        public string CVOUCHERNUMBER { get; set; }

        [DataMember]
        public DateTime DCASHBANKDATE { get; set; }

        [DataMember]
        public DateTime DENDTRANSACTIONDATE { get; set; }

        [DataMember]
        public DateTime DSTARTTRANSACTIONDATE { get; set; }

        [DataMember]
        public double NJOURNALCREDIT { get; set; }

        [DataMember]
        public double NJOURNALDEBIT { get; set; }

        [DataMember]
        public string CJOURNALVOUCHER { get; set; }

        [DataMember]
        public DateTime DJOURNALDATE { get; set; }

        [DataMember]
        public double NCHARGES { get; set; }

        [DataMember]
        public double NQUANTITY { get; set; }

        /// <summary>
        /// NSDLCHARGE and NCDSLCHARGES are separate doubles alongside the general NCHARGES.
        /// </summary>
        [DataMember]
        public double NSDLCHARGE { get; set; }

        [DataMember]
        public double NCDSLCHARGES { get; set; }

        [DataMember]
        public double NVALUE { get; set; }

        [DataMember]
        public string CACCOUNTCODE { get; set; }

        [DataMember]
        public string CACCOUNTNAME { get; set; }

        [DataMember]
        public string CBANKACCOUNTNUMBER { get; set; }

        [DataMember]
        public string CBANKCODE { get; set; }

        [DataMember]
        public string CDEBITCREDIT { get; set; }

        [DataMember]
        public string CISIN { get; set; }

        [DataMember]
        public string CISINNAME { get; set; }

        [DataMember]
        public string CRECEIPTCHEQUENO { get; set; }
    }
}
