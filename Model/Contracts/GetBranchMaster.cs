using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel;

namespace Model
{
    [DataContract]
    public class GetBranchMaster : INotifyPropertyChanged
    {
        private string _BRANCHCODE;

        [DataMember]
        public string BRANCHCODE
        {
            get { return _BRANCHCODE; }
            set { _BRANCHCODE = value; OnPropertyChanged("BRANCHCODE"); }
        }

        private bool _NSelect;

        [DataMember]
        public bool NSelect
        {
            get { return _NSelect; }
            set { _NSelect = value; OnPropertyChanged("NSelect"); }
        }

        private string _CROCODE;

        [DataMember]
        public string CROCODE
        {
            get { return _CROCODE; }
            set { _CROCODE = value; OnPropertyChanged("CROCODE"); }
        }

        private string _BRANCHNAME;

        [DataMember]
        public string BRANCHNAME
        {
            get { return _BRANCHNAME; }
            set { _BRANCHNAME = value; OnPropertyChanged("BRANCHNAME"); }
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

        private string _CBRANCH;

        [DataMember]
        public string CBRANCH
        {
            get { return _CBRANCH; }
            set { _CBRANCH = value; OnPropertyChanged("CBRANCH"); }
        }

        private string _CBranchCode;

        [DataMember]
        public string CBranchCode
        {
            get { return _CBranchCode; }
            set { _CBranchCode = value; OnPropertyChanged("CBranchCode"); }
        }

        private string _CROSSEXCODE;

        [DataMember]
        public string CROSSEXCODE
        {
            get { return _CROSSEXCODE; }
            set { _CROSSEXCODE = value; OnPropertyChanged("CROSSEXCODE"); }
        }

        private string _CRegionCode;

        [DataMember]
        public string CRegionCode
        {
            get { return _CRegionCode; }
            set { _CRegionCode = value; OnPropertyChanged("CRegionCode"); }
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

        private string _ZCODE;

        [DataMember]
        public string ZCODE
        {
            get { return _ZCODE; }
            set { _ZCODE = value; OnPropertyChanged("ZCODE"); }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        protected void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}

namespace Model
{
    [DataContract]
    public class getBranchmaster
    {
        [DataMember]
        public string TWAREHOUSE { get; set; }
    }
}
