/*
 * Holds branch, region, zone and old/new code details as a data contract that also raises change
 * notifications: each DataMember property is backed by a private field, and its setter stores the
 * value and then calls OnPropertyChanged with the property's name. The private fields carry no
 * DataMember, so the serializer reads and writes through the properties, and every value set
 * during deserialization passes through a setter too.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel;

namespace Model
{
    [DataContract]
    public class GetBranchMaster : INotifyPropertyChanged
    {
        /// <summary>
        /// Backing field for BRANCHCODE; writing it directly changes the value without raising
        /// PropertyChanged.
        /// </summary>
        private string m_BRANCHCODE;

        [DataMember]
        public string BRANCHCODE
        {
            get { return m_BRANCHCODE; }
            // The setter raises PropertyChanged on every assignment, including one that stores the
            // same value again, because it does not compare old and new values.
            set { m_BRANCHCODE = value; OnPropertyChanged("BRANCHCODE"); }
        }

        private bool m_NSelect;

        [DataMember]
        public bool NSelect
        {
            get { return m_NSelect; }
            // The name passed here must match the property name exactly, or a subscriber filtering
            // on "NSelect" would never see the change.
            set { m_NSelect = value; OnPropertyChanged("NSelect"); }
        }

        private string m_CROCODE;

        [DataMember]
        public string CROCODE
        {
            get { return m_CROCODE; }
            set { m_CROCODE = value; OnPropertyChanged("CROCODE"); }
        }

        private string m_BRANCHNAME;

        [DataMember]
        public string BRANCHNAME
        {
            get { return m_BRANCHNAME; }
            set { m_BRANCHNAME = value; OnPropertyChanged("BRANCHNAME"); }
        }

        private string m_CZOCODE;

        [DataMember]
        public string CZOCODE
        {
            get { return m_CZOCODE; }
            set { m_CZOCODE = value; OnPropertyChanged("CZOCODE"); }
        }

        private string m_CRONAME;

        [DataMember]
        public string CRONAME
        {
            get { return m_CRONAME; }
            set { m_CRONAME = value; OnPropertyChanged("CRONAME"); }
        }

        private string m_CZONAME;

        [DataMember]
        public string CZONAME
        {
            get { return m_CZONAME; }
            set { m_CZONAME = value; OnPropertyChanged("CZONAME"); }
        }

        private string m_CBRANCH;

        [DataMember]
        public string CBRANCH
        {
            get { return m_CBRANCH; }
            set { m_CBRANCH = value; OnPropertyChanged("CBRANCH"); }
        }

        private string m_CBranchCode;

        /// <summary>
        /// CBranchCode and BRANCHCODE are separate members with separate fields and notification
        /// names, so setting one neither changes nor announces the other.
        /// </summary>
        [DataMember]
        public string CBranchCode
        {
            get { return m_CBranchCode; }
            set { m_CBranchCode = value; OnPropertyChanged("CBranchCode"); }
        }

        private string m_CROSSEXCODE;

        [DataMember]
        public string CROSSEXCODE
        {
            get { return m_CROSSEXCODE; }
            set { m_CROSSEXCODE = value; OnPropertyChanged("CROSSEXCODE"); }
        }

        private string m_CRegionCode;

        /// <summary>
        /// CRegionCode and REGIONCODE are likewise independent values.
        /// </summary>
        [DataMember]
        public string CRegionCode
        {
            get { return m_CRegionCode; }
            set { m_CRegionCode = value; OnPropertyChanged("CRegionCode"); }
        }

        private string m_RECORDCODE;

        /// <summary>
        /// RECORDCODE has no logic tying it to the other codes; like every member here it is null
        /// until set or deserialized.
        /// </summary>
        [DataMember]
        public string RECORDCODE
        {
            get { return m_RECORDCODE; }
            set { m_RECORDCODE = value; OnPropertyChanged("RECORDCODE"); }
        }

        private string m_REGIONCODE;

        [DataMember]
        public string REGIONCODE
        {
            get { return m_REGIONCODE; }
            set { m_REGIONCODE = value; OnPropertyChanged("REGIONCODE"); }
        }

        private string m_ZCODE;

        [DataMember]
        public string ZCODE
        {
            get { return m_ZCODE; }
            set { m_ZCODE = value; OnPropertyChanged("ZCODE"); }
        }

        private string m_CENDBRANCHCODE;

        [DataMember]
        public string CENDBRANCHCODE
        {
            get { return m_CENDBRANCHCODE; }
            set { m_CENDBRANCHCODE = value; OnPropertyChanged("CENDBRANCHCODE"); }
        }

        /// <summary>
        /// The COLD* and CNEW* members form before-and-after pairs only by name; the class does not
        /// copy, compare or validate them.
        /// </summary>
        private string m_CNEWBRANCHCODE;

        [DataMember]
        public string CNEWBRANCHCODE
        {
            get { return m_CNEWBRANCHCODE; }
            set { m_CNEWBRANCHCODE = value; OnPropertyChanged("CNEWBRANCHCODE"); }
        }

        private string m_CNEWBRANCHNAME;

        [DataMember]
        public string CNEWBRANCHNAME
        {
            get { return m_CNEWBRANCHNAME; }
            set { m_CNEWBRANCHNAME = value; OnPropertyChanged("CNEWBRANCHNAME"); }
        }

        private string m_CNEWCLIENTCODE;

        [DataMember]
        public string CNEWCLIENTCODE
        {
            get { return m_CNEWCLIENTCODE; }
            set { m_CNEWCLIENTCODE = value; OnPropertyChanged("CNEWCLIENTCODE"); }
        }

        private string m_CNEWSCRIPCODE;

        [DataMember]
        public string CNEWSCRIPCODE
        {
            get { return m_CNEWSCRIPCODE; }
            set { m_CNEWSCRIPCODE = value; OnPropertyChanged("CNEWSCRIPCODE"); }
        }

        private string m_COLDBRANCHCODE;

        [DataMember]
        public string COLDBRANCHCODE
        {
            get { return m_COLDBRANCHCODE; }
            set { m_COLDBRANCHCODE = value; OnPropertyChanged("COLDBRANCHCODE"); }
        }

        private string m_COLDBRANCHNAME;

        [DataMember]
        public string COLDBRANCHNAME
        {
            get { return m_COLDBRANCHNAME; }
            set { m_COLDBRANCHNAME = value; OnPropertyChanged("COLDBRANCHNAME"); }
        }

        private string m_COLDCLIENTCODE;

        [DataMember]
        public string COLDCLIENTCODE
        {
            get { return m_COLDCLIENTCODE; }
            set { m_COLDCLIENTCODE = value; OnPropertyChanged("COLDCLIENTCODE"); }
        }

        private string m_COLDCLIENTNAME;

        [DataMember]
        public string COLDCLIENTNAME
        {
            get { return m_COLDCLIENTNAME; }
            set { m_COLDCLIENTNAME = value; OnPropertyChanged("COLDCLIENTNAME"); }
        }

        private string m_COLDSCRIPCODE;

        [DataMember]
        public string COLDSCRIPCODE
        {
            get { return m_COLDSCRIPCODE; }
            set { m_COLDSCRIPCODE = value; OnPropertyChanged("COLDSCRIPCODE"); }
        }

        private string m_COLDSCRIPNAME;

        [DataMember]
        public string COLDSCRIPNAME
        {
            get { return m_COLDSCRIPNAME; }
            set { m_COLDSCRIPNAME = value; OnPropertyChanged("COLDSCRIPNAME"); }
        }

        private string m_CREMARKS;

        [DataMember]
        public string CREMARKS
        {
            get { return m_CREMARKS; }
            set { m_CREMARKS = value; OnPropertyChanged("CREMARKS"); }
        }

        private string m_DCHANGEDONEDATE;

        /// <summary>
        /// DCHANGEDONEDATE is stored as text rather than DateTime, so any date format is accepted
        /// and parsing happens elsewhere.
        /// </summary>
        [DataMember]
        public string DCHANGEDONEDATE
        {
            get { return m_DCHANGEDONEDATE; }
            set { m_DCHANGEDONEDATE = value; OnPropertyChanged("DCHANGEDONEDATE"); }
        }

        private string m_IsSent;

        /// <summary>
        /// IsSent is a string, not a bool, so it holds whatever text the data carries and is null
        /// when absent.
        /// </summary>
        [DataMember]
        public string IsSent
        {
            get { return m_IsSent; }
            set { m_IsSent = value; OnPropertyChanged("IsSent"); }
        }

        /// <summary>
        /// PropertyChanged has no DataMember and so is not serialized; an instance produced by
        /// deserialization starts with no subscribers.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Raises PropertyChanged for the given name; every setter calls it after writing the
        /// field, so a handler reading the property sees the new value.
        /// </summary>
        protected void OnPropertyChanged(string propertyName)
        {
            // The null-conditional call skips raising when no handler is attached, so setters work
            // on instances nobody observes, including during deserialization.
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
