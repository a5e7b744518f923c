using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SebiAnnexure
    {
        [DataMember]
        public string NCHARGEAMOUNT { get; set; }

        [DataMember]
        public string NINTEREST { get; set; }

        [DataMember]
        public string NCURBALANCECR { get; set; }

        [DataMember]
        public string NCURBALANCE { get; set; }

        [DataMember]
        public string NFUNDRETAIN { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string NCOLATERALCR { get; set; }

        [DataMember]
        public string NCOLATERALDR { get; set; }

        [DataMember]
        public string NFUNDRETAINCLIENT { get; set; }

        [DataMember]
        public string NSECURITYVALUE { get; set; }

        [DataMember]
        public string NSECURITYVALUECR { get; set; }

        [DataMember]
        public string UNENCUMBECR { get; set; }

        [DataMember]
        public string UNENCUMBEDR { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string NDELAYPAY_ADOC_CHG { get; set; }

        [DataMember]
        public string NNSECUROSOBL { get; set; }

        [DataMember]
        public string NNSECURT1BAL { get; set; }

        [DataMember]
        public string NNSEFOSOBL { get; set; }

        [DataMember]
        public string NNSEFT1BAL { get; set; }

        [DataMember]
        public string NNSEOSOBL { get; set; }

        [DataMember]
        public string NNSET1BAL { get; set; }

        [DataMember]
        public string NOTHEROSOBL { get; set; }

        [DataMember]
        public string NOTHERT1BAL { get; set; }

        [DataMember]
        public string NSTOCKPAYIN { get; set; }

        [DataMember]
        public string DematAccountNo { get; set; }

        [DataMember]
        public string NBANKGUARANTEE { get; set; }

        [DataMember]
        public string NFDRVALUE { get; set; }

        [DataMember]
        public string NFUNDSETTLE { get; set; }

        [DataMember]
        public string NFUTURESETTLE { get; set; }

        [DataMember]
        public string NMARGINAFTERPLEDGE { get; set; }

        [DataMember]
        public string NPAYOUT { get; set; }

        [DataMember]
        public string NRETENTION { get; set; }

        [DataMember]
        public string NSECBEFORE { get; set; }

        [DataMember]
        public string NSECSETTLE { get; set; }

        [DataMember]
        public string NTOTALBALANCE { get; set; }

        [DataMember]
        public string NTOTALCR { get; set; }

        [DataMember]
        public string NTOTALDR { get; set; }

        [DataMember]
        public string NTOTALSECCR { get; set; }

        [DataMember]
        public string NTOTALSECDR { get; set; }

        [DataMember]
        public string NTOTRETENTION { get; set; }

        [DataMember]
        public string NTOTSECRELEASE { get; set; }

        [DataMember]
        public string nBalancemargin { get; set; }

        [DataMember]
        public string NNSECURSPAN { get; set; }

        [DataMember]
        public string NNSEFSPAN { get; set; }

        [DataMember]
        public string NNSEFTURN { get; set; }

        [DataMember]
        public string NNSESPAN { get; set; }

        [DataMember]
        public string NNSETURN { get; set; }

        [DataMember]
        public string NOTHERSPAN { get; set; }

        [DataMember]
        public string NOTHERTURN { get; set; }

        [DataMember]
        public string NSECURTURN { get; set; }

        [DataMember]
        public string transactionDate { get; set; }
    }
}
