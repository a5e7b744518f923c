/*
 * Holds one receipt request as a data contract. Each member pairs a private field with a property
 * whose setter assigns through the base class's SetValue. It also implements IEditableObject, so
 * an editor can snapshot the entity, change it, and then keep or roll back the changes. BeginEdit
 * takes a shallow copy, CancelEdit writes the copy's property values back through the setters, and
 * EndEdit drops the copy. CancelEdit or EndEdit without a prior BeginEdit change nothing.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel;

namespace Model
{
    /// <summary>
    /// IEditableObject is the interface that data-bound grids and editors call around a row edit:
    /// BeginEdit before changes, then EndEdit to commit or CancelEdit to roll back.
    /// </summary>
    [DataContract]
    public class ReceiptRequestEntity : ModelBase<ReceiptRequestEntity>, IEditableObject
    {
        private int m_Reqcode;

        [DataMember]
        public int Reqcode
        {
            get { return m_Reqcode; }
            // Every setter passes its property's name as a string literal, and the compiler does
            // not check it against the property, so the literal has to be changed along with the
            // property on a rename.
            set { SetValue(ref m_Reqcode, value, "Reqcode"); }
        }

        /// <summary>
        /// Image properties hold array references; BeginEdit's shallow copy shares the same arrays,
        /// so a rollback restores which array is held but not bytes changed inside it.
        /// </summary>
        private byte[] m_Chkimage;

        [DataMember]
        public byte[] Chkimage
        {
            get { return m_Chkimage; }
            set { SetValue(ref m_Chkimage, value, "Chkimage"); }
        }

        private byte[] m_Ddconfirmletter;

        [DataMember]
        public byte[] Ddconfirmletter
        {
            get { return m_Ddconfirmletter; }
            set { SetValue(ref m_Ddconfirmletter, value, "Ddconfirmletter"); }
        }

        private string m_DrawnOnValue;

        [DataMember]
        public string DrawnOnValue
        {
            get { return m_DrawnOnValue; }
            set { SetValue(ref m_DrawnOnValue, value, "DrawnOnValue"); }
        }

        private string m_Clientcode;

        [DataMember]
        public string Clientcode
        {
            get { return m_Clientcode; }
            set { SetValue(ref m_Clientcode, value, "Clientcode"); }
        }

        private byte[] m_Docimage;

        [DataMember]
        public byte[] Docimage
        {
            get { return m_Docimage; }
            set { SetValue(ref m_Docimage, value, "Docimage"); }
        }

        private string m_Status;

        [DataMember]
        public string Status
        {
            get { return m_Status; }
            set { SetValue(ref m_Status, value, "Status"); }
        }

        /// <summary>
        /// AmountRequested is an int, so amounts carry no fractional part and are bounded by int's
        /// range of about 2.1 billion.
        /// </summary>
        private int m_AmountRequested;

        [DataMember]
        public int AmountRequested
        {
            get { return m_AmountRequested; }
            set { SetValue(ref m_AmountRequested, value, "AmountRequested"); }
        }

        private string m_ImageRemark;

        [DataMember]
        public string ImageRemark
        {
            get { return m_ImageRemark; }
            set { SetValue(ref m_ImageRemark, value, "ImageRemark"); }
        }

        private string m_ImageStatus;

        [DataMember]
        public string ImageStatus
        {
            get { return m_ImageStatus; }
            set { SetValue(ref m_ImageStatus, value, "ImageStatus"); }
        }

        private string m_BankAccountNumber;

        [DataMember]
        public string BankAccountNumber
        {
            get { return m_BankAccountNumber; }
            set { SetValue(ref m_BankAccountNumber, value, "BankAccountNumber"); }
        }

        private string m_BankName;

        [DataMember]
        public string BankName
        {
            get { return m_BankName; }
            set { SetValue(ref m_BankName, value, "BankName"); }
        }

        private string m_ClientName;

        [DataMember]
        public string ClientName
        {
            get { return m_ClientName; }
            set { SetValue(ref m_ClientName, value, "ClientName"); }
        }

        private string m_PanNumber;

        [DataMember]
        public string PanNumber
        {
            get { return m_PanNumber; }
            set { SetValue(ref m_PanNumber, value, "PanNumber"); }
        }

        private string m_Pifno;

        [DataMember]
        public string Pifno
        {
            get { return m_Pifno; }
            set { SetValue(ref m_Pifno, value, "Pifno"); }
        }

        private bool m_BulkUpdate;

        [DataMember]
        public bool BulkUpdate
        {
            get { return m_BulkUpdate; }
            set { SetValue(ref m_BulkUpdate, value, "BulkUpdate"); }
        }

        private string m_Chequeno;

        [DataMember]
        public string Chequeno
        {
            get { return m_Chequeno; }
            set { SetValue(ref m_Chequeno, value, "Chequeno"); }
        }

        private string m_Entrydoneat;

        [DataMember]
        public string Entrydoneat
        {
            get { return m_Entrydoneat; }
            set { SetValue(ref m_Entrydoneat, value, "Entrydoneat"); }
        }

        private string m_Firmbank;

        [DataMember]
        public string Firmbank
        {
            get { return m_Firmbank; }
            set { SetValue(ref m_Firmbank, value, "Firmbank"); }
        }

        private int m_Tokennumber;

        [DataMember]
        public int Tokennumber
        {
            get { return m_Tokennumber; }
            set { SetValue(ref m_Tokennumber, value, "Tokennumber"); }
        }

        private int m_nUniqAspID;

        [DataMember]
        public int nUniqAspID
        {
            get { return m_nUniqAspID; }
            set { SetValue(ref m_nUniqAspID, value, "nUniqAspID"); }
        }

        private string m_AccountType;

        [DataMember]
        public string AccountType
        {
            get { return m_AccountType; }
            set { SetValue(ref m_AccountType, value, "AccountType"); }
        }

        private string m_BankReco;

        [DataMember]
        public string BankReco
        {
            get { return m_BankReco; }
            set { SetValue(ref m_BankReco, value, "BankReco"); }
        }

        private string m_Bankcode;

        [DataMember]
        public string Bankcode
        {
            get { return m_Bankcode; }
            set { SetValue(ref m_Bankcode, value, "Bankcode"); }
        }

        private string m_Branchcode;

        [DataMember]
        public string Branchcode
        {
            get { return m_Branchcode; }
            set { SetValue(ref m_Branchcode, value, "Branchcode"); }
        }

        private string m_FirmbankName;

        [DataMember]
        public string FirmbankName
        {
            get { return m_FirmbankName; }
            set { SetValue(ref m_FirmbankName, value, "FirmbankName"); }
        }

        private bool m_Image1Visibility;

        [DataMember]
        public bool Image1Visibility
        {
            get { return m_Image1Visibility; }
            set { SetValue(ref m_Image1Visibility, value, "Image1Visibility"); }
        }

        private bool m_Image3Visibility;

        [DataMember]
        public bool Image3Visibility
        {
            get { return m_Image3Visibility; }
            set { SetValue(ref m_Image3Visibility, value, "Image3Visibility"); }
        }

        private string m_ImageCheckedBy;

        [DataMember]
        public string ImageCheckedBy
        {
            get { return m_ImageCheckedBy; }
            set { SetValue(ref m_ImageCheckedBy, value, "ImageCheckedBy"); }
        }

        /// <summary>
        /// Requestdate is a non-nullable DateTime, so an unset value is DateTime.MinValue, and
        /// BeginEdit's copy holds it by value.
        /// </summary>
        private DateTime m_Requestdate;

        [DataMember]
        public DateTime Requestdate
        {
            get { return m_Requestdate; }
            set { SetValue(ref m_Requestdate, value, "Requestdate"); }
        }

        private bool m_ShowPIF;

        [DataMember]
        public bool ShowPIF
        {
            get { return m_ShowPIF; }
            set { SetValue(ref m_ShowPIF, value, "ShowPIF"); }
        }

        private string m_UserAction;

        [DataMember]
        public string UserAction
        {
            get { return m_UserAction; }
            set { SetValue(ref m_UserAction, value, "UserAction"); }
        }

        /// <summary>
        /// Snapshot used by the edit methods; null means no edit is in progress. It has no
        /// DataMember attribute, so the serializer does not write it.
        /// </summary>
        private ReceiptRequestEntity _backup;

        /// <summary>Keeps the current values so that CancelEdit can put them back.</summary>
        public void BeginEdit()
        {
            // MemberwiseClone copies fields directly, so no setter runs. A second BeginEdit before
            // EndEdit or CancelEdit replaces the snapshot, and rollback returns to the later
            // state. Example: Status is A, BeginEdit, set B, BeginEdit, set C; CancelEdit then
            // leaves Status as B.
            _backup = (ReceiptRequestEntity)MemberwiseClone();
        }

        /// <summary>Puts back the values kept by BeginEdit.</summary>
        public void CancelEdit()
        {
            // Without a snapshot there is nothing to restore, so a CancelEdit with no BeginEdit,
            // or a second CancelEdit, leaves the values as they are.
            if (_backup == null)
                return;
            // Reflection walks the public properties, inherited ones included, and copies each
            // readable, writable, non-indexed one from the snapshot through its setter, so
            // SetValue runs for each restored value. A property without a setter, or a value held
            // only in a field, is not restored.
            foreach (var property in typeof(ReceiptRequestEntity).GetProperties())
                if (property.CanRead && property.CanWrite && property.GetIndexParameters().Length == 0)
                    property.SetValue(this, property.GetValue(_backup, null), null);
            // Clearing the snapshot ends the edit and drops the reference to the copy.
            _backup = null;
        }

        /// <summary>Keeps the edited values.</summary>
        public void EndEdit()
        {
            // Discarding the snapshot keeps the current values as they stand; a CancelEdit after
            // this finds no snapshot and changes nothing.
            _backup = null;
        }
    }
}
