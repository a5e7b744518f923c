using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankRecoImportSC
    {
        [DataMember]
        public string FileType { get; set; }

        [DataMember]
        public string CBANKNAME { get; set; }

        [DataMember]
        public string CFILENAME { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string CACCOUNTNO { get; set; }

        [DataMember]
        public string CSOURCEBANK { get; set; }

        [DataMember]
        public DateTime DBANKRECOIMPORTDATE { get; set; }

        [DataMember]
        public string NEWFILENAME { get; set; }

        [DataMember]
        public bool IsFileExists { get; set; }

        [DataMember]
        public string tcOrignalfilename { get; set; }

        [DataMember]
        public string CCOUNTRY { get; set; }

        [DataMember]
        public string CERROR { get; set; }

        [DataMember]
        public bool CMSFlag { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }
    }
}
