using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AppendInformationSC
    {
        [DataMember]
        public string CCOMPANYLOGO { get; set; }

        [DataMember]
        public string CFIRMNAME { get; set; }

        [DataMember]
        public string LOGOFILENAME { get; set; }

        [DataMember]
        public string CENDFY { get; set; }

        [DataMember]
        public bool ISLOGOUPDATED { get; set; }

        [DataMember]
        public int NCLIENTLEVEL { get; set; }

        [DataMember]
        public string CBACKUPREMINDER { get; set; }

        [DataMember]
        public string CCONNECTION { get; set; }

        [DataMember]
        public string CCORRADDRESS1 { get; set; }

        [DataMember]
        public string CCORRADDRESS2 { get; set; }

        [DataMember]
        public string CCORRADDRESS3 { get; set; }

        [DataMember]
        public string CDATASTORE { get; set; }

        [DataMember]
        public string CEMAILID { get; set; }

        [DataMember]
        public string CFAXNUMBER { get; set; }

        [DataMember]
        public string CFIRMCODE { get; set; }

        [DataMember]
        public string CSTARTFY { get; set; }

        [DataMember]
        public string CTELENUMBER { get; set; }

        [DataMember]
        public int NCOMMODITY { get; set; }
    }
}
