/*
 * Serializable data contract for a record of twelve strings and one bool that announces each
 * assignment through INotifyPropertyChanged. Every setter first stores the value in its private
 * backing field and then calls OnPropertyChanged with the property's name, so listeners read the
 * new value when they are notified. A notification fires on every assignment, even when the value
 * has not changed.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel;

namespace Model
{
    [DataContract]
    public class GetRegionMaster : INotifyPropertyChanged
    {
        private string m_CROCODE;

        [DataMember]
        public string CROCODE
        {
            get { return m_CROCODE; }
            // The name passed is a string literal that must stay equal to the property name. A
            // listener that filters on PropertyName would miss changes if the two drifted apart.
            set { m_CROCODE = value; OnPropertyChanged("CROCODE"); }
        }

        private bool m_NSelect;

        [DataMember]
        public bool NSelect
        {
            get { return m_NSelect; }
            // NSelect is the only non-string member; an absent element leaves it false.
            set { m_NSelect = value; OnPropertyChanged("NSelect"); }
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

        private string m_CREGIONCODE;

        [DataMember]
        public string CREGIONCODE
        {
            get { return m_CREGIONCODE; }
            set { m_CREGIONCODE = value; OnPropertyChanged("CREGIONCODE"); }
        }

        private string m_CADDRESS1;

        [DataMember]
        public string CADDRESS1
        {
            get { return m_CADDRESS1; }
            set { m_CADDRESS1 = value; OnPropertyChanged("CADDRESS1"); }
        }

        private string m_CADDRESS2;

        [DataMember]
        public string CADDRESS2
        {
            get { return m_CADDRESS2; }
            set { m_CADDRESS2 = value; OnPropertyChanged("CADDRESS2"); }
        }

        private string m_CADDRESS3;

        [DataMember]
        public string CADDRESS3
        {
            get { return m_CADDRESS3; }
            set { m_CADDRESS3 = value; OnPropertyChanged("CADDRESS3"); }
        }

        private string m_CODE_DESC;

        [DataMember]
        public string CODE_DESC
        {
            get { return m_CODE_DESC; }
            set { m_CODE_DESC = value; OnPropertyChanged("CODE_DESC"); }
        }

        private string m_RECORDCODE;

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

        /// <summary>
        /// cRegion, CREGIONCODE and REGIONCODE are three separate members, and setting one leaves
        /// the others unchanged.
        /// </summary>
        private string m_cRegion;

        [DataMember]
        public string cRegion
        {
            get { return m_cRegion; }
            set { m_cRegion = value; OnPropertyChanged("cRegion"); }
        }

        /// <summary>
        /// The event is not a data member, so it is never serialized. A freshly deserialized
        /// instance has no subscribers, so setter calls made during deserialization notify no one.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Raises PropertyChanged with the given name, and the ?. operator makes this a no-op when
        /// nothing has subscribed. For example, setting CROCODE raises one event whose PropertyName
        /// is "CROCODE".
        /// </summary>
        protected void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
