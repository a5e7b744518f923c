/*
 * Parameter data contract of twenty-one properties. Each stores into its own private backing field
 * only through SetValue, inherited from ModelBase<ScripWiseDematDetailsparam>. Each call passes
 * the field by reference and the property name as a literal. [DataMember] is on the properties, so
 * deserialization assigns through these setters and SetValue runs once per received member. Most
 * members are strings. ProdCd, Sharedt, Qty and Trasdt are nullable, so null means not supplied.
 * ChkDlvry is a plain bool defaulting to false. SelectedBseEXchItem is a nested
 * getSettlementMaster object serialized inside this one.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripWiseDematDetailsparam : ModelBase<ScripWiseDematDetailsparam>
    {
        /// <summary>
        /// Backing field for DPCode; each property here follows this field-plus-SetValue pattern.
        /// </summary>
        private string m_DPCode;

        [DataMember]
        public string DPCode
        {
            get { return m_DPCode; }
            // The literal name does not change if the property is renamed; keep the two in step by
            // hand.
            set { SetValue(ref m_DPCode, value, "DPCode"); }
        }

        private string m_ISINCode;

        [DataMember]
        public string ISINCode
        {
            get { return m_ISINCode; }
            set { SetValue(ref m_ISINCode, value, "ISINCode"); }
        }

        private string m_DPID;

        [DataMember]
        public string DPID
        {
            get { return m_DPID; }
            set { SetValue(ref m_DPID, value, "DPID"); }
        }

        private string m_BrCd;

        [DataMember]
        public string BrCd
        {
            get { return m_BrCd; }
            set { SetValue(ref m_BrCd, value, "BrCd"); }
        }

        /// <summary>
        /// Nullable short: null serializes as a nil element, and an absent element leaves it null
        /// rather than 0.
        /// </summary>
        private short? m_ProdCd;

        [DataMember]
        public short? ProdCd
        {
            get { return m_ProdCd; }
            set { SetValue(ref m_ProdCd, value, "ProdCd"); }
        }

        private string m_CName2;

        [DataMember]
        public string CName2
        {
            get { return m_CName2; }
            set { SetValue(ref m_CName2, value, "CName2"); }
        }

        /// <summary>
        /// Plain bool, so absent and false are indistinguishable.
        /// </summary>
        private bool m_ChkDlvry;

        [DataMember]
        public bool ChkDlvry
        {
            get { return m_ChkDlvry; }
            set { SetValue(ref m_ChkDlvry, value, "ChkDlvry"); }
        }

        /// <summary>
        /// Holds a getSettlementMaster object that is serialized as a nested element. That type
        /// must itself be serializable by DataContractSerializer, or serializing this contract
        /// fails.
        /// </summary>
        private getSettlementMaster m_SelectedBseEXchItem;

        [DataMember]
        public getSettlementMaster SelectedBseEXchItem
        {
            get { return m_SelectedBseEXchItem; }
            set { SetValue(ref m_SelectedBseEXchItem, value, "SelectedBseEXchItem"); }
        }

        private string m_CName;

        [DataMember]
        public string CName
        {
            get { return m_CName; }
            set { SetValue(ref m_CName, value, "CName"); }
        }

        /// <summary>
        /// Sharedt and Trasdt are nullable DateTime, so no DateTime.MinValue stands in for a
        /// missing date.
        /// </summary>
        private DateTime? m_Sharedt;

        [DataMember]
        public DateTime? Sharedt
        {
            get { return m_Sharedt; }
            set { SetValue(ref m_Sharedt, value, "Sharedt"); }
        }

        private string m_Code;

        [DataMember]
        public string Code
        {
            get { return m_Code; }
            set { SetValue(ref m_Code, value, "Code"); }
        }

        private string m_ExchType;

        [DataMember]
        public string ExchType
        {
            get { return m_ExchType; }
            set { SetValue(ref m_ExchType, value, "ExchType"); }
        }

        /// <summary>
        /// Nullable double; null when no quantity is supplied.
        /// </summary>
        private double? m_Qty;

        [DataMember]
        public double? Qty
        {
            get { return m_Qty; }
            set { SetValue(ref m_Qty, value, "Qty"); }
        }

        private DateTime? m_Trasdt;

        [DataMember]
        public DateTime? Trasdt
        {
            get { return m_Trasdt; }
            set { SetValue(ref m_Trasdt, value, "Trasdt"); }
        }

        /// <summary>
        /// A string, not a bool, so it carries any text the caller sets.
        /// </summary>
        private string m_ChkcmbSelctn;

        [DataMember]
        public string ChkcmbSelctn
        {
            get { return m_ChkcmbSelctn; }
            set { SetValue(ref m_ChkcmbSelctn, value, "ChkcmbSelctn"); }
        }

        private string m_SecondCode;

        [DataMember]
        public string SecondCode
        {
            get { return m_SecondCode; }
            set { SetValue(ref m_SecondCode, value, "SecondCode"); }
        }

        private string m_FileFormatType;

        [DataMember]
        public string FileFormatType
        {
            get { return m_FileFormatType; }
            set { SetValue(ref m_FileFormatType, value, "FileFormatType"); }
        }

        private string m_ScripISINCode;

        [DataMember]
        public string ScripISINCode
        {
            get { return m_ScripISINCode; }
            set { SetValue(ref m_ScripISINCode, value, "ScripISINCode"); }
        }

        private string m_DirectCl;

        [DataMember]
        public string DirectCl
        {
            get { return m_DirectCl; }
            set { SetValue(ref m_DirectCl, value, "DirectCl"); }
        }

        private string m_Dematfiler;

        [DataMember]
        public string Dematfiler
        {
            get { return m_Dematfiler; }
            set { SetValue(ref m_Dematfiler, value, "Dematfiler"); }
        }

        private string m_DirectName;

        [DataMember]
        public string DirectName
        {
            get { return m_DirectName; }
            set { SetValue(ref m_DirectName, value, "DirectName"); }
        }

        private string m_Preference;

        [DataMember]
        public string Preference
        {
            get { return m_Preference; }
            set { SetValue(ref m_Preference, value, "Preference"); }
        }

        private string m_gvnDepo;

        [DataMember]
        public string gvnDepo
        {
            get { return m_gvnDepo; }
            set { SetValue(ref m_gvnDepo, value, "gvnDepo"); }
        }

        /// <summary>
        /// String filter passed as given; nothing here parses or checks it.
        /// </summary>
        private string m_tcProductfilter;

        [DataMember]
        public string tcProductfilter
        {
            get { return m_tcProductfilter; }
            set { SetValue(ref m_tcProductfilter, value, "tcProductfilter"); }
        }
    }
}
