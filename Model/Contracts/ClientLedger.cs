using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientLedger
    {
        [DataMember]
        public bool NSELECT { get; set; }

        [DataMember]
        public string CIDEXIST { get; set; }

        [DataMember]
        public int NFUNDSETTLE { get; set; }

        [DataMember]
        public int NSECSETTLE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string NCOLLATERAL { get; set; }

        [DataMember]
        public string NCREDITMARGIN { get; set; }

        [DataMember]
        public string NCURBALANCE { get; set; }

        [DataMember]
        public string NPLEDGEVALUE { get; set; }

        [DataMember]
        public string NSECURITYVALUE { get; set; }

        [DataMember]
        public string NSTOCKPAYIN { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CACTIVE { get; set; }

        [DataMember]
        public string NFUNDRETAIN { get; set; }

        [DataMember]
        public string NFUNDSETTLECHECK { get; set; }

        [DataMember]
        public string NMARGINAFTERPLEDGE { get; set; }

        [DataMember]
        public string NSECBEFORE { get; set; }

        [DataMember]
        public string NTOTALBALANCE { get; set; }

        [DataMember]
        public string nBalancemargin { get; set; }

        [DataMember]
        public string CDEALERCODE { get; set; }

        [DataMember]
        public int NAPPROVEDADHOC { get; set; }

        [DataMember]
        public int NSETTLEAMT { get; set; }

        [DataMember]
        public string nDoneTransaction { get; set; }

        [DataMember]
        public string nSebi10000retain { get; set; }
    }
}
