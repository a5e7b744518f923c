/*
 * Serializable parameter set: settlement, firm, demat, physical and other filter strings, several
 * dates, a selected settlement master item and many int options. The class derives from
 * ModelBase<modDirectPayoutparam>, and every property stores through the inherited SetValue,
 * passing its private field by reference and its own name as a literal. Only the public properties
 * carry DataMember. Because no Order is given, the serializer writes them in alphabetical order,
 * not declaration order, so moving a declaration does not change the wire layout.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDirectPayoutparam : ModelBase<modDirectPayoutparam>
    {
        /// <summary>
        /// tcSettlementfilter and tcexSettlementfilter are separate strings; setting one leaves the
        /// other unchanged.
        /// </summary>
        private string m_tcSettlementfilter;

        [DataMember]
        public string tcSettlementfilter
        {
            get { return m_tcSettlementfilter; }
            set { SetValue(ref m_tcSettlementfilter, value, "tcSettlementfilter"); }
        }

        /// <summary>
        /// Trasdt, Execdt, FromDate, Sharedt and ToDate are nullable, so each may stay null when
        /// the caller does not supply it.
        /// </summary>
        private DateTime? m_Trasdt;

        [DataMember]
        public DateTime? Trasdt
        {
            get { return m_Trasdt; }
            set { SetValue(ref m_Trasdt, value, "Trasdt"); }
        }

        /// <summary>
        /// Holds a whole getSettlementMaster object rather than a code, so that type must also be
        /// serializable by the data contract serializer for this parameter set to serialize.
        /// </summary>
        private getSettlementMaster m_SelectedBseEXchItem;

        [DataMember]
        public getSettlementMaster SelectedBseEXchItem
        {
            get { return m_SelectedBseEXchItem; }
            set { SetValue(ref m_SelectedBseEXchItem, value, "SelectedBseEXchItem"); }
        }

        private string m_tcexSettlementfilter;

        [DataMember]
        public string tcexSettlementfilter
        {
            // The literal given to SetValue is written by hand, so renaming a property without
            // updating it leaves a stale name passed on.
            get { return m_tcexSettlementfilter; }
            set { SetValue(ref m_tcexSettlementfilter, value, "tcexSettlementfilter"); }
        }

        /// <summary>
        /// The tn-prefixed options and passDematEntries are ints, not bools, so any integer a
        /// caller sets is carried through unchanged; each defaults to 0.
        /// </summary>
        private int m_tnIntersettledetails;

        [DataMember]
        public int tnIntersettledetails
        {
            get { return m_tnIntersettledetails; }
            set { SetValue(ref m_tnIntersettledetails, value, "tnIntersettledetails"); }
        }

        private DateTime? m_Execdt;

        [DataMember]
        public DateTime? Execdt
        {
            get { return m_Execdt; }
            set { SetValue(ref m_Execdt, value, "Execdt"); }
        }

        private DateTime? m_FromDate;

        [DataMember]
        public DateTime? FromDate
        {
            get { return m_FromDate; }
            set { SetValue(ref m_FromDate, value, "FromDate"); }
        }

        private DateTime? m_Sharedt;

        [DataMember]
        public DateTime? Sharedt
        {
            get { return m_Sharedt; }
            set { SetValue(ref m_Sharedt, value, "Sharedt"); }
        }

        private int m_passDematEntries;

        [DataMember]
        public int passDematEntries
        {
            get { return m_passDematEntries; }
            set { SetValue(ref m_passDematEntries, value, "passDematEntries"); }
        }

        /// <summary>
        /// tnIgnorefirmnumber and tcFirmfilter are independent members; this class does not
        /// reconcile them.
        /// </summary>
        private int m_tnIgnorefirmnumber;

        [DataMember]
        public int tnIgnorefirmnumber
        {
            get { return m_tnIgnorefirmnumber; }
            set { SetValue(ref m_tnIgnorefirmnumber, value, "tnIgnorefirmnumber"); }
        }

        private DateTime? m_ToDate;

        [DataMember]
        public DateTime? ToDate
        {
            get { return m_ToDate; }
            set { SetValue(ref m_ToDate, value, "ToDate"); }
        }

        /// <summary>
        /// A separate string from tcSettlementfilter, so the two filters may hold different values.
        /// </summary>
        private string m_tcCashSettlementfilterExport;

        [DataMember]
        public string tcCashSettlementfilterExport
        {
            get { return m_tcCashSettlementfilterExport; }
            set { SetValue(ref m_tcCashSettlementfilterExport, value, "tcCashSettlementfilterExport"); }
        }

        /// <summary>
        /// tcDematfilter, tcNodelfilter and tcPhysicalfilter are three separate strings, each null
        /// when not set or absent from incoming data.
        /// </summary>
        private string m_tcDematfilter;

        [DataMember]
        public string tcDematfilter
        {
            get { return m_tcDematfilter; }
            set { SetValue(ref m_tcDematfilter, value, "tcDematfilter"); }
        }

        private string m_tcNodelfilter;

        [DataMember]
        public string tcNodelfilter
        {
            get { return m_tcNodelfilter; }
            set { SetValue(ref m_tcNodelfilter, value, "tcNodelfilter"); }
        }

        private string m_tcPhysicalfilter;

        [DataMember]
        public string tcPhysicalfilter
        {
            get { return m_tcPhysicalfilter; }
            set { SetValue(ref m_tcPhysicalfilter, value, "tcPhysicalfilter"); }
        }

        private int m_tnAcrossexchange;

        [DataMember]
        public int tnAcrossexchange
        {
            get { return m_tnAcrossexchange; }
            set { SetValue(ref m_tnAcrossexchange, value, "tnAcrossexchange"); }
        }

        private int m_tnClearbalance;

        [DataMember]
        public int tnClearbalance
        {
            get { return m_tnClearbalance; }
            set { SetValue(ref m_tnClearbalance, value, "tnClearbalance"); }
        }

        /// <summary>
        /// tnClearbalance, tnGrosspayout and the tnInclude options each hold their own int; none is
        /// derived from another in this class.
        /// </summary>
        private int m_tnGrosspayout;

        [DataMember]
        public int tnGrosspayout
        {
            get { return m_tnGrosspayout; }
            set { SetValue(ref m_tnGrosspayout, value, "tnGrosspayout"); }
        }

        private int m_tnIgnorePartialdelivery;

        [DataMember]
        public int tnIgnorePartialdelivery
        {
            get { return m_tnIgnorePartialdelivery; }
            set { SetValue(ref m_tnIgnorePartialdelivery, value, "tnIgnorePartialdelivery"); }
        }

        private int m_tnIncludefobal;

        [DataMember]
        public int tnIncludefobal
        {
            get { return m_tnIncludefobal; }
            set { SetValue(ref m_tnIncludefobal, value, "tnIncludefobal"); }
        }

        private int m_tnIncludemargin;

        [DataMember]
        public int tnIncludemargin
        {
            get { return m_tnIncludemargin; }
            set { SetValue(ref m_tnIncludemargin, value, "tnIncludemargin"); }
        }

        private int m_tnPoaTransfer;

        [DataMember]
        public int tnPoaTransfer
        {
            get { return m_tnPoaTransfer; }
            set { SetValue(ref m_tnPoaTransfer, value, "tnPoaTransfer"); }
        }

        private int m_tnTransfermodeclearance;

        [DataMember]
        public int tnTransfermodeclearance
        {
            get { return m_tnTransfermodeclearance; }
            set { SetValue(ref m_tnTransfermodeclearance, value, "tnTransfermodeclearance"); }
        }

        /// <summary>
        /// DrCr and Ledger are non-nullable DateTime, so unlike the dates above they cannot express
        /// an unset value and default to DateTime.MinValue.
        /// </summary>
        private DateTime m_DrCr;

        [DataMember]
        public DateTime DrCr
        {
            get { return m_DrCr; }
            set { SetValue(ref m_DrCr, value, "DrCr"); }
        }

        private DateTime m_Ledger;

        [DataMember]
        public DateTime Ledger
        {
            get { return m_Ledger; }
            set { SetValue(ref m_Ledger, value, "Ledger"); }
        }

        /// <summary>
        /// Declared last, but it serializes in its alphabetical place among the other members,
        /// since no DataMember Order is set.
        /// </summary>
        private string m_tcFirmfilter;

        [DataMember]
        public string tcFirmfilter
        {
            get { return m_tcFirmfilter; }
            set { SetValue(ref m_tcFirmfilter, value, "tcFirmfilter"); }
        }
    }
}
