/*
 * Carries one row of a bonus allocation for a client and a scrip. It holds identity codes, start
 * and end ratio integers, holding, buy, total and allocated share quantities as doubles, and
 * allocation text. The class derives from ModelBase with itself as the type argument. Each
 * property has a private backing field, and every assignment goes through the inherited SetValue,
 * which receives that field by reference and the property name as a string. Only the properties
 * are [DataMember], so the backing fields are never contract members of their own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BonusallocationSC : ModelBase<BonusallocationSC>
    {
        /// <summary>
        /// Assigning this field directly skips SetValue, and the same applies to every m_ field
        /// below.
        /// </summary>
        private string m_CSCRIPNAME;

        /// <summary>
        /// DataContractSerializer assigns data members through their setters, so SetValue also runs
        /// for each value read during deserialization, not only for assignments made in code.
        /// </summary>
        [DataMember]
        public string CSCRIPNAME
        {
            get { return m_CSCRIPNAME; }
            // The property name is passed as a string literal rather than with nameof, so renaming
            // the property leaves this text unchanged. Every setter in this class follows the same
            // pattern.
            set { SetValue(ref m_CSCRIPNAME, value, "CSCRIPNAME"); }
        }

        private string m_CSCRIPCODE;

        [DataMember]
        public string CSCRIPCODE
        {
            get { return m_CSCRIPCODE; }
            set { SetValue(ref m_CSCRIPCODE, value, "CSCRIPCODE"); }
        }

        private string m_CBOOKTYPECODE;

        [DataMember]
        public string CBOOKTYPECODE
        {
            get { return m_CBOOKTYPECODE; }
            set { SetValue(ref m_CBOOKTYPECODE, value, "CBOOKTYPECODE"); }
        }

        private string m_CISINCODE;

        [DataMember]
        public string CISINCODE
        {
            get { return m_CISINCODE; }
            set { SetValue(ref m_CISINCODE, value, "CISINCODE"); }
        }

        private int m_NENDRATIO;

        /// <summary>
        /// Pairs with NSTARTRATIO below to express a ratio as two whole numbers, each 0 when unset;
        /// an int cannot hold a fractional term.
        /// </summary>
        [DataMember]
        public int NENDRATIO
        {
            get { return m_NENDRATIO; }
            set { SetValue(ref m_NENDRATIO, value, "NENDRATIO"); }
        }

        private int m_NSTARTRATIO;

        [DataMember]
        public int NSTARTRATIO
        {
            get { return m_NSTARTRATIO; }
            set { SetValue(ref m_NSTARTRATIO, value, "NSTARTRATIO"); }
        }

        /// <summary>
        /// A string despite the N prefix that the numeric members share; the value is carried as
        /// text and never parsed here.
        /// </summary>
        private string m_NValuationper;

        [DataMember]
        public string NValuationper
        {
            get { return m_NValuationper; }
            set { SetValue(ref m_NValuationper, value, "NValuationper"); }
        }

        private string m_CALLOC;

        [DataMember]
        public string CALLOC
        {
            get { return m_CALLOC; }
            set { SetValue(ref m_CALLOC, value, "CALLOC"); }
        }

        private string m_CALLOCATIONFOR;

        [DataMember]
        public string CALLOCATIONFOR
        {
            get { return m_CALLOCATIONFOR; }
            set { SetValue(ref m_CALLOCATIONFOR, value, "CALLOCATIONFOR"); }
        }

        private string m_CBENDPCODE;

        [DataMember]
        public string CBENDPCODE
        {
            get { return m_CBENDPCODE; }
            set { SetValue(ref m_CBENDPCODE, value, "CBENDPCODE"); }
        }

        private string m_CBENDPID;

        [DataMember]
        public string CBENDPID
        {
            get { return m_CBENDPID; }
            set { SetValue(ref m_CBENDPID, value, "CBENDPID"); }
        }

        private string m_CCLIENTCODE;

        [DataMember]
        public string CCLIENTCODE
        {
            get { return m_CCLIENTCODE; }
            set { SetValue(ref m_CCLIENTCODE, value, "CCLIENTCODE"); }
        }

        private string m_CLIENTBENIDENTIFIER;

        [DataMember]
        public string CLIENTBENIDENTIFIER
        {
            get { return m_CLIENTBENIDENTIFIER; }
            set { SetValue(ref m_CLIENTBENIDENTIFIER, value, "CLIENTBENIDENTIFIER"); }
        }

        /// <summary>
        /// From here on the quantities are doubles, so share counts travel as floating-point values
        /// and are 0 when unset.
        /// </summary>
        private double m_NBUYQUANTITY;

        [DataMember]
        public double NBUYQUANTITY
        {
            get { return m_NBUYQUANTITY; }
            set { SetValue(ref m_NBUYQUANTITY, value, "NBUYQUANTITY"); }
        }

        /// <summary>
        /// Kept apart from NDPALLOCATEDSHARES. Nothing in this class sums the two or checks them
        /// against NTOTALSHARES or NHOLDINGQTY.
        /// </summary>
        private double m_NCLALLOCATEDSHARES;

        [DataMember]
        public double NCLALLOCATEDSHARES
        {
            get { return m_NCLALLOCATEDSHARES; }
            set { SetValue(ref m_NCLALLOCATEDSHARES, value, "NCLALLOCATEDSHARES"); }
        }

        private double m_NDPALLOCATEDSHARES;

        [DataMember]
        public double NDPALLOCATEDSHARES
        {
            get { return m_NDPALLOCATEDSHARES; }
            set { SetValue(ref m_NDPALLOCATEDSHARES, value, "NDPALLOCATEDSHARES"); }
        }

        private double m_NHOLDINGQTY;

        [DataMember]
        public double NHOLDINGQTY
        {
            get { return m_NHOLDINGQTY; }
            set { SetValue(ref m_NHOLDINGQTY, value, "NHOLDINGQTY"); }
        }

        private double m_NTOTALSHARES;

        [DataMember]
        public double NTOTALSHARES
        {
            get { return m_NTOTALSHARES; }
            set { SetValue(ref m_NTOTALSHARES, value, "NTOTALSHARES"); }
        }
    }
}
