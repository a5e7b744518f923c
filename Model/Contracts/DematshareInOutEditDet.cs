/*
 * Describes one editable demat share in/out row: exchange and book type codes, settlement, client,
 * ISIN, receiving depository, product code, a received quantity, a transaction number, an exchange
 * operation and a row state. Each setter passes the field by ref and the property name as a
 * literal to SetValue from ModelBase, and DataContractSerializer calls those setters when it reads
 * a row. The transaction date stays a string, and the quantity is nullable.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DematshareInOutEditDet : ModelBase<DematshareInOutEditDet>
    {
        /// <summary>
        /// A plain int, 0 when unset; nothing here keeps it unique across rows.
        /// </summary>
        private int m_Ugrowhandle;

        [DataMember]
        public int Ugrowhandle
        {
            get { return m_Ugrowhandle; }
            set { SetValue(ref m_Ugrowhandle, value, "Ugrowhandle"); }
        }

        private string m_CEXCHCODE;

        [DataMember]
        public string CEXCHCODE
        {
            get { return m_CEXCHCODE; }
            set { SetValue(ref m_CEXCHCODE, value, "CEXCHCODE"); }
        }

        /// <summary>
        /// Kept as a string, so the date is not parsed or validated here.
        /// </summary>
        private string m_DDTOFTRAN;

        [DataMember]
        public string DDTOFTRAN
        {
            get { return m_DDTOFTRAN; }
            set { SetValue(ref m_DDTOFTRAN, value, "DDTOFTRAN"); }
        }

        private string m_CBOOKTYPECODE;

        [DataMember]
        public string CBOOKTYPECODE
        {
            get { return m_CBOOKTYPECODE; }
            set { SetValue(ref m_CBOOKTYPECODE, value, "CBOOKTYPECODE"); }
        }

        private int m_NSETTLEMENT;

        [DataMember]
        public int NSETTLEMENT
        {
            get { return m_NSETTLEMENT; }
            set { SetValue(ref m_NSETTLEMENT, value, "NSETTLEMENT"); }
        }

        /// <summary>
        /// A string, so any state text passes; nothing here limits it to a fixed set.
        /// </summary>
        private string m_RowState;

        [DataMember]
        public string RowState
        {
            get { return m_RowState; }
            set { SetValue(ref m_RowState, value, "RowState"); }
        }

        private string m_CCLIENTCODE;

        [DataMember]
        public string CCLIENTCODE
        {
            get { return m_CCLIENTCODE; }
            set { SetValue(ref m_CCLIENTCODE, value, "CCLIENTCODE"); }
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

        private int m_NPRODUCTCODE;

        [DataMember]
        public int NPRODUCTCODE
        {
            get { return m_NPRODUCTCODE; }
            set { SetValue(ref m_NPRODUCTCODE, value, "NPRODUCTCODE"); }
        }

        /// <summary>
        /// Nullable, so null stays distinct from 0; arithmetic with null gives null, and reading
        /// .Value on null throws.
        /// </summary>
        private double? m_NRECQTY;

        [DataMember]
        public double? NRECQTY
        {
            get { return m_NRECQTY; }
            set { SetValue(ref m_NRECQTY, value, "NRECQTY"); }
        }

        /// <summary>
        /// A long, wider than the int settlement and product code beside it.
        /// </summary>
        private long m_NTRANSACTION;

        [DataMember]
        public long NTRANSACTION
        {
            get { return m_NTRANSACTION; }
            set { SetValue(ref m_NTRANSACTION, value, "NTRANSACTION"); }
        }

        private string m_CEXCHOPERATION;

        [DataMember]
        public string CEXCHOPERATION
        {
            get { return m_CEXCHOPERATION; }
            set { SetValue(ref m_CEXCHOPERATION, value, "CEXCHOPERATION"); }
        }
    }
}
