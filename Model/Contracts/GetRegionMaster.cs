using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel;

namespace Model
{
    [DataContract]
    public class GetRegionMaster : INotifyPropertyChanged
    {
        private string _CROCODE;

        [DataMember]
        public string CROCODE
        {
            get { return _CROCODE; }
            set { _CROCODE = value; OnPropertyChanged("CROCODE"); }
        }

        private bool _NSelect;

        [DataMember]
        public bool NSelect
        {
            get { return _NSelect; }
            set { _NSelect = value; OnPropertyChanged("NSelect"); }
        }

        private string _CZOCODE;

        [DataMember]
        public string CZOCODE
        {
            get { return _CZOCODE; }
            set { _CZOCODE = value; OnPropertyChanged("CZOCODE"); }
        }

        private string _CRONAME;

        [DataMember]
        public string CRONAME
        {
            get { return _CRONAME; }
            set { _CRONAME = value; OnPropertyChanged("CRONAME"); }
        }

        private string _CZONAME;

        [DataMember]
        public string CZONAME
        {
            get { return _CZONAME; }
            set { _CZONAME = value; OnPropertyChanged("CZONAME"); }
        }

        private string _CREGIONCODE;

        [DataMember]
        public string CREGIONCODE
        {
            get { return _CREGIONCODE; }
            set { _CREGIONCODE = value; OnPropertyChanged("CREGIONCODE"); }
        }

        private string _CADDRESS1;

        [DataMember]
        public string CADDRESS1
        {
            get { return _CADDRESS1; }
            set { _CADDRESS1 = value; OnPropertyChanged("CADDRESS1"); }
        }

        private string _CADDRESS2;

        [DataMember]
        public string CADDRESS2
        {
            get { return _CADDRESS2; }
            set { _CADDRESS2 = value; OnPropertyChanged("CADDRESS2"); }
        }

        private string _CADDRESS3;

        [DataMember]
        public string CADDRESS3
        {
            get { return _CADDRESS3; }
            set { _CADDRESS3 = value; OnPropertyChanged("CADDRESS3"); }
        }

        private string _CODE_DESC;

        [DataMember]
        public string CODE_DESC
        {
            get { return _CODE_DESC; }
            set { _CODE_DESC = value; OnPropertyChanged("CODE_DESC"); }
        }

        private string _RECORDCODE;

        [DataMember]
        public string RECORDCODE
        {
            get { return _RECORDCODE; }
            set { _RECORDCODE = value; OnPropertyChanged("RECORDCODE"); }
        }

        private string _REGIONCODE;

        [DataMember]
        public string REGIONCODE
        {
            get { return _REGIONCODE; }
            set { _REGIONCODE = value; OnPropertyChanged("REGIONCODE"); }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        protected void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
