/*
 * Serializable parameter set holding three criteria strings, three codes and three names, two
 * broker code and name pairs, and quantities. It also holds dates, a bank code, filter strings and
 * a selected settlement master item. The class derives from
 * ModelBase<modInsertShareIOdetailsparam>, and each setter passes its private field by reference,
 * with its own name as a literal, to the inherited SetValue. Only the public properties are
 * DataMember; without Order, the serializer writes them alphabetically rather than in declaration
 * order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modInsertShareIOdetailsparam : ModelBase<modInsertShareIOdetailsparam>
    {
        /// <summary>
        /// cmbEntrCritria, cmbRepeatCritria and cmbCheckCritria are plain strings; this class does
        /// not restrict them to any set of values.
        /// </summary>
        private string m_cmbEntrCritria;

        [DataMember]
        public string cmbEntrCritria
        {
            get { return m_cmbEntrCritria; }
            set { SetValue(ref m_cmbEntrCritria, value, "cmbEntrCritria"); }
        }

        private string m_cmbRepeatCritria;

        [DataMember]
        public string cmbRepeatCritria
        {
            get { return m_cmbRepeatCritria; }
            set { SetValue(ref m_cmbRepeatCritria, value, "cmbRepeatCritria"); }
        }

        /// <summary>
        /// BrokCode with BrokName and BrokCode2 with BrokName2 are two independent pairs; setting a
        /// code does not fill in its name.
        /// </summary>
        private string m_BrokCode;

        [DataMember]
        public string BrokCode
        {
            get { return m_BrokCode; }
            set { SetValue(ref m_BrokCode, value, "BrokCode"); }
        }

        private string m_BrokCode2;

        [DataMember]
        public string BrokCode2
        {
            get { return m_BrokCode2; }
            set { SetValue(ref m_BrokCode2, value, "BrokCode2"); }
        }

        private string m_BrokName;

        [DataMember]
        public string BrokName
        {
            get { return m_BrokName; }
            set { SetValue(ref m_BrokName, value, "BrokName"); }
        }

        private string m_BrokName2;

        [DataMember]
        public string BrokName2
        {
            get { return m_BrokName2; }
            set { SetValue(ref m_BrokName2, value, "BrokName2"); }
        }

        /// <summary>
        /// getSettlementMaster must itself be serializable by the data contract serializer, or
        /// serializing this parameter set fails.
        /// </summary>
        private getSettlementMaster m_SelectedBseEXchItem;

        [DataMember]
        public getSettlementMaster SelectedBseEXchItem
        {
            get { return m_SelectedBseEXchItem; }
            set { SetValue(ref m_SelectedBseEXchItem, value, "SelectedBseEXchItem"); }
        }

        private string m_TransType;

        [DataMember]
        public string TransType
        {
            get { return m_TransType; }
            set { SetValue(ref m_TransType, value, "TransType"); }
        }

        /// <summary>
        /// A non-nullable bool, so it reads false until set.
        /// </summary>
        private bool m_ChkDlvry;

        [DataMember]
        public bool ChkDlvry
        {
            get { return m_ChkDlvry; }
            set { SetValue(ref m_ChkDlvry, value, "ChkDlvry"); }
        }

        /// <summary>
        /// Code, SecondCode and ThirdCode, like CName, CName2 and CName3, are separate strings with
        /// no link enforced between them.
        /// </summary>
        private string m_Code;

        [DataMember]
        public string Code
        {
            get { return m_Code; }
            set { SetValue(ref m_Code, value, "Code"); }
        }

        /// <summary>
        /// MrktLot, Qty and Qtyallocated are nullable doubles, while Qty2 is a non-nullable int. So
        /// Qty2 reads 0 when unset and cannot hold a fraction: 2.5 fits Qty but not Qty2.
        /// </summary>
        private double? m_MrktLot;

        [DataMember]
        public double? MrktLot
        {
            get { return m_MrktLot; }
            set { SetValue(ref m_MrktLot, value, "MrktLot"); }
        }

        private string m_SecondCode;

        [DataMember]
        public string SecondCode
        {
            get { return m_SecondCode; }
            set { SetValue(ref m_SecondCode, value, "SecondCode"); }
        }

        /// <summary>
        /// Sharedt and Trasdt are non-nullable and default to DateTime.MinValue, while BKDate below
        /// is nullable and may stay null.
        /// </summary>
        private DateTime m_Sharedt;

        [DataMember]
        public DateTime Sharedt
        {
            get { return m_Sharedt; }
            set { SetValue(ref m_Sharedt, value, "Sharedt"); }
        }

        private string m_cmbCheckCritria;

        [DataMember]
        public string cmbCheckCritria
        {
            get { return m_cmbCheckCritria; }
            set { SetValue(ref m_cmbCheckCritria, value, "cmbCheckCritria"); }
        }

        private double? m_Qty;

        [DataMember]
        public double? Qty
        {
            get { return m_Qty; }
            set { SetValue(ref m_Qty, value, "Qty"); }
        }

        private int m_Qty2;

        [DataMember]
        public int Qty2
        {
            get { return m_Qty2; }
            set { SetValue(ref m_Qty2, value, "Qty2"); }
        }

        private string m_ThirdCode;

        [DataMember]
        public string ThirdCode
        {
            get { return m_ThirdCode; }
            set { SetValue(ref m_ThirdCode, value, "ThirdCode"); }
        }

        private DateTime m_Trasdt;

        [DataMember]
        public DateTime Trasdt
        {
            get { return m_Trasdt; }
            set { SetValue(ref m_Trasdt, value, "Trasdt"); }
        }

        private string m_CName;

        [DataMember]
        public string CName
        {
            get { return m_CName; }
            set { SetValue(ref m_CName, value, "CName"); }
        }

        private string m_CName2;

        [DataMember]
        public string CName2
        {
            get { return m_CName2; }
            set { SetValue(ref m_CName2, value, "CName2"); }
        }

        /// <summary>
        /// The literal passed to SetValue is hand-written, so renaming a property without updating
        /// it leaves a stale name.
        /// </summary>
        private string m_ExchType;

        [DataMember]
        public string ExchType
        {
            get { return m_ExchType; }
            set { SetValue(ref m_ExchType, value, "ExchType"); }
        }

        private string m_CName3;

        [DataMember]
        public string CName3
        {
            get { return m_CName3; }
            set { SetValue(ref m_CName3, value, "CName3"); }
        }

        private double? m_Qtyallocated;

        [DataMember]
        public double? Qtyallocated
        {
            get { return m_Qtyallocated; }
            set { SetValue(ref m_Qtyallocated, value, "Qtyallocated"); }
        }

        private DateTime? m_BKDate;

        [DataMember]
        public DateTime? BKDate
        {
            get { return m_BKDate; }
            set { SetValue(ref m_BKDate, value, "BKDate"); }
        }

        private string m_BnkCd;

        [DataMember]
        public string BnkCd
        {
            get { return m_BnkCd; }
            set { SetValue(ref m_BnkCd, value, "BnkCd"); }
        }

        /// <summary>
        /// Dematfiler and tcProductfilter are filter strings that stay null when not set.
        /// </summary>
        private string m_Dematfiler;

        [DataMember]
        public string Dematfiler
        {
            get { return m_Dematfiler; }
            set { SetValue(ref m_Dematfiler, value, "Dematfiler"); }
        }

        private string m_tcProductfilter;

        [DataMember]
        public string tcProductfilter
        {
            get { return m_tcProductfilter; }
            set { SetValue(ref m_tcProductfilter, value, "tcProductfilter"); }
        }
    }
}
