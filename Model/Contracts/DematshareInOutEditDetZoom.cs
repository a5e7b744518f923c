/*
 * Holds one lookup row for picking a demat in/out entry, carrying depository, client, branch,
 * scrip, ISIN, book type and settlement fields plus given and received quantities. Every setter
 * goes through SetValue from ModelBase with its name as a literal, and DataContractSerializer uses
 * those setters when reading. Some values appear twice in different shapes: NProdCd is a nullable
 * short while NPRODUCTCODE is an int, CBrCd sits beside CBRANCHCODE, and DEXECDATE is a nullable
 * DateTime while DTOFTRAN is a string. Each pair is set independently; neither member updates the
 * other.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DematshareInOutEditDetZoom : ModelBase<DematshareInOutEditDetZoom>
    {
        private string m_CDPCode;

        [DataMember]
        public string CDPCode
        {
            get { return m_CDPCode; }
            set { SetValue(ref m_CDPCode, value, "CDPCode"); }
        }

        private string m_CDPID;

        [DataMember]
        public string CDPID
        {
            get { return m_CDPID; }
            set { SetValue(ref m_CDPID, value, "CDPID"); }
        }

        private string m_CFLAG;

        [DataMember]
        public string CFLAG
        {
            get { return m_CFLAG; }
            set { SetValue(ref m_CFLAG, value, "CFLAG"); }
        }

        /// <summary>
        /// A plain string named CODE, separate from the other code fields.
        /// </summary>
        private string m_CODE;

        [DataMember]
        public string CODE
        {
            get { return m_CODE; }
            set { SetValue(ref m_CODE, value, "CODE"); }
        }

        private string m_CCLIENTCODE;

        [DataMember]
        public string CCLIENTCODE
        {
            get { return m_CCLIENTCODE; }
            set { SetValue(ref m_CCLIENTCODE, value, "CCLIENTCODE"); }
        }

        private string m_CCLIENTNAME;

        [DataMember]
        public string CCLIENTNAME
        {
            get { return m_CCLIENTNAME; }
            set { SetValue(ref m_CCLIENTNAME, value, "CCLIENTNAME"); }
        }

        /// <summary>
        /// A nullable short, so it holds only -32768 to 32767, and converting NPRODUCTCODE into it
        /// needs an explicit cast.
        /// </summary>
        private short? m_NProdCd;

        [DataMember]
        public short? NProdCd
        {
            get { return m_NProdCd; }
            set { SetValue(ref m_NProdCd, value, "NProdCd"); }
        }

        /// <summary>
        /// Nullable, so an unset execution date stays null instead of DateTime.MinValue.
        /// </summary>
        private DateTime? m_DEXECDATE;

        [DataMember]
        public DateTime? DEXECDATE
        {
            get { return m_DEXECDATE; }
            set { SetValue(ref m_DEXECDATE, value, "DEXECDATE"); }
        }

        /// <summary>
        /// A plain int, 0 when unset.
        /// </summary>
        private int m_NRowhandle;

        [DataMember]
        public int NRowhandle
        {
            get { return m_NRowhandle; }
            set { SetValue(ref m_NRowhandle, value, "NRowhandle"); }
        }

        /// <summary>
        /// CGIVDEPOSITORY and CRECDEPOSITORY are separate strings, so a row can name different
        /// depositories for the two sides.
        /// </summary>
        private string m_CGIVDEPOSITORY;

        [DataMember]
        public string CGIVDEPOSITORY
        {
            get { return m_CGIVDEPOSITORY; }
            set { SetValue(ref m_CGIVDEPOSITORY, value, "CGIVDEPOSITORY"); }
        }

        private string m_CBRANCHCODE;

        [DataMember]
        public string CBRANCHCODE
        {
            get { return m_CBRANCHCODE; }
            set { SetValue(ref m_CBRANCHCODE, value, "CBRANCHCODE"); }
        }

        private string m_CDCCODE;

        [DataMember]
        public string CDCCODE
        {
            get { return m_CDCCODE; }
            set { SetValue(ref m_CDCCODE, value, "CDCCODE"); }
        }

        private string m_CDCNAME;

        [DataMember]
        public string CDCNAME
        {
            get { return m_CDCNAME; }
            set { SetValue(ref m_CDCNAME, value, "CDCNAME"); }
        }

        private string m_CEXCHCODE;

        [DataMember]
        public string CEXCHCODE
        {
            get { return m_CEXCHCODE; }
            set { SetValue(ref m_CEXCHCODE, value, "CEXCHCODE"); }
        }

        /// <summary>
        /// Nullable like NRECQTY; with lifted operators, NGIVQTY of 100 plus a null NRECQTY gives
        /// null, not 100.
        /// </summary>
        private double? m_NGIVQTY;

        [DataMember]
        public double? NGIVQTY
        {
            get { return m_NGIVQTY; }
            set { SetValue(ref m_NGIVQTY, value, "NGIVQTY"); }
        }

        /// <summary>
        /// Stored as a string, so any text is accepted.
        /// </summary>
        private string m_CDEMAT;

        [DataMember]
        public string CDEMAT
        {
            get { return m_CDEMAT; }
            set { SetValue(ref m_CDEMAT, value, "CDEMAT"); }
        }

        private int m_NPRODUCTCODE;

        [DataMember]
        public int NPRODUCTCODE
        {
            get { return m_NPRODUCTCODE; }
            set { SetValue(ref m_NPRODUCTCODE, value, "NPRODUCTCODE"); }
        }

        private string m_CALLOCCODE;

        [DataMember]
        public string CALLOCCODE
        {
            get { return m_CALLOCCODE; }
            set { SetValue(ref m_CALLOCCODE, value, "CALLOCCODE"); }
        }

        private string m_CBOOKTYPECODE;

        [DataMember]
        public string CBOOKTYPECODE
        {
            get { return m_CBOOKTYPECODE; }
            set { SetValue(ref m_CBOOKTYPECODE, value, "CBOOKTYPECODE"); }
        }

        private string m_CDESC;

        [DataMember]
        public string CDESC
        {
            get { return m_CDESC; }
            set { SetValue(ref m_CDESC, value, "CDESC"); }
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
        /// Kept as text, unlike DEXECDATE, so no date parsing happens here.
        /// </summary>
        private string m_DTOFTRAN;

        [DataMember]
        public string DTOFTRAN
        {
            get { return m_DTOFTRAN; }
            set { SetValue(ref m_DTOFTRAN, value, "DTOFTRAN"); }
        }

        private double? m_NRECQTY;

        [DataMember]
        public double? NRECQTY
        {
            get { return m_NRECQTY; }
            set { SetValue(ref m_NRECQTY, value, "NRECQTY"); }
        }

        private int m_NSETTLEMENT;

        [DataMember]
        public int NSETTLEMENT
        {
            get { return m_NSETTLEMENT; }
            set { SetValue(ref m_NSETTLEMENT, value, "NSETTLEMENT"); }
        }

        /// <summary>
        /// A long, so transaction numbers beyond the int range fit.
        /// </summary>
        private long m_NTRANSACTION;

        [DataMember]
        public long NTRANSACTION
        {
            get { return m_NTRANSACTION; }
            set { SetValue(ref m_NTRANSACTION, value, "NTRANSACTION"); }
        }

        private string m_CSCRIPCODE;

        [DataMember]
        public string CSCRIPCODE
        {
            get { return m_CSCRIPCODE; }
            set { SetValue(ref m_CSCRIPCODE, value, "CSCRIPCODE"); }
        }

        /// <summary>
        /// A string independent of CBRANCHCODE; setting one leaves the other unchanged.
        /// </summary>
        private string m_CBrCd;

        [DataMember]
        public string CBrCd
        {
            get { return m_CBrCd; }
            set { SetValue(ref m_CBrCd, value, "CBrCd"); }
        }
    }
}
