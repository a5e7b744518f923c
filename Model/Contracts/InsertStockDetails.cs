/*
 * Bindable record for one stock line: scrip, book type, client, exchange, ISIN and depository
 * codes, quantity strings, a settlement number, a transaction date held as text, a nullable
 * transfer date and a row state. Each property keeps its value in a private backing field. Reads
 * return that field, and every write goes through SetValue inherited from
 * ModelBase<InsertStockDetails>, which receives the field by reference, the new value and the
 * property name as a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InsertStockDetails : ModelBase<InsertStockDetails>
    {
        private string m_CSCRIPCODE;

        [DataMember]
        public string CSCRIPCODE
        {
            get { return m_CSCRIPCODE; }
            // The compiler does not check the name literal, so rename the property and its string
            // together.
            set { SetValue(ref m_CSCRIPCODE, value, "CSCRIPCODE"); }
        }

        private string m_CBOOKTYPECODE;

        [DataMember]
        public string CBOOKTYPECODE
        {
            get { return m_CBOOKTYPECODE; }
            set { SetValue(ref m_CBOOKTYPECODE, value, "CBOOKTYPECODE"); }
        }

        private string m_CCLIENTCODE;

        [DataMember]
        public string CCLIENTCODE
        {
            get { return m_CCLIENTCODE; }
            set { SetValue(ref m_CCLIENTCODE, value, "CCLIENTCODE"); }
        }

        private string m_CEXCHCODE;

        [DataMember]
        public string CEXCHCODE
        {
            get { return m_CEXCHCODE; }
            set { SetValue(ref m_CEXCHCODE, value, "CEXCHCODE"); }
        }

        private string m_CISINCODE;

        [DataMember]
        public string CISINCODE
        {
            get { return m_CISINCODE; }
            set { SetValue(ref m_CISINCODE, value, "CISINCODE"); }
        }

        private string m_CRECDEPOSITORY;

        [DataMember]
        public string CRECDEPOSITORY
        {
            get { return m_CRECDEPOSITORY; }
            set { SetValue(ref m_CRECDEPOSITORY, value, "CRECDEPOSITORY"); }
        }

        /// <summary>
        /// The transaction date is a string while DTRANSFERDATE is DateTime?, so the two can be
        /// compared only after parsing.
        /// </summary>
        private string m_DTRANSACTIONDATE;

        [DataMember]
        public string DTRANSACTIONDATE
        {
            get { return m_DTRANSACTIONDATE; }
            set { SetValue(ref m_DTRANSACTIONDATE, value, "DTRANSACTIONDATE"); }
        }

        /// <summary>
        /// NRECQTY, NGIVQTY and NTRANSACTION are strings, so numeric checks and arithmetic happen
        /// outside this class.
        /// </summary>
        private string m_NRECQTY;

        [DataMember]
        public string NRECQTY
        {
            get { return m_NRECQTY; }
            set { SetValue(ref m_NRECQTY, value, "NRECQTY"); }
        }

        /// <summary>
        /// The only int member, 0 when never set.
        /// </summary>
        private int m_NSETTLEMENT;

        [DataMember]
        public int NSETTLEMENT
        {
            get { return m_NSETTLEMENT; }
            set { SetValue(ref m_NSETTLEMENT, value, "NSETTLEMENT"); }
        }

        private string m_NTRANSACTION;

        [DataMember]
        public string NTRANSACTION
        {
            get { return m_NTRANSACTION; }
            set { SetValue(ref m_NTRANSACTION, value, "NTRANSACTION"); }
        }

        /// <summary>
        /// RowState is free text, and no allowed values are enforced here.
        /// </summary>
        private string m_RowState;

        [DataMember]
        public string RowState
        {
            get { return m_RowState; }
            set { SetValue(ref m_RowState, value, "RowState"); }
        }

        private string m_CCLIENTNAME;

        [DataMember]
        public string CCLIENTNAME
        {
            get { return m_CCLIENTNAME; }
            set { SetValue(ref m_CCLIENTNAME, value, "CCLIENTNAME"); }
        }

        /// <summary>
        /// Nullable, so an unset transfer date is null rather than DateTime.MinValue.
        /// </summary>
        private DateTime? m_DTRANSFERDATE;

        [DataMember]
        public DateTime? DTRANSFERDATE
        {
            get { return m_DTRANSFERDATE; }
            set { SetValue(ref m_DTRANSFERDATE, value, "DTRANSFERDATE"); }
        }

        private string m_NGIVQTY;

        [DataMember]
        public string NGIVQTY
        {
            get { return m_NGIVQTY; }
            set { SetValue(ref m_NGIVQTY, value, "NGIVQTY"); }
        }
    }
}
