using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SebiAnnexure
    {
        [DataMember]
        public double NCHARGEAMOUNT { get; set; }

        [DataMember]
        public string NINTEREST { get; set; }

        [DataMember]
        public double NCURBALANCECR { get; set; }

        [DataMember]
        public double NCURBALANCE { get; set; }

        [DataMember]
        public string NFUNDRETAIN { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public double NCOLATERALCR { get; set; }

        [DataMember]
        public double NCOLATERALDR { get; set; }

        [DataMember]
        public string NFUNDRETAINCLIENT { get; set; }

        [DataMember]
        public double NSECURITYVALUE { get; set; }

        [DataMember]
        public double NSECURITYVALUECR { get; set; }

        [DataMember]
        public double UNENCUMBECR { get; set; }

        [DataMember]
        public double UNENCUMBEDR { get; set; }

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
        public double NOTHERT1BAL { get; set; }

        [DataMember]
        public string NSTOCKPAYIN { get; set; }

        [DataMember]
        public string DematAccountNo { get; set; }

        [DataMember]
        public string NBANKGUARANTEE { get; set; }

        [DataMember]
        public string NFDRVALUE { get; set; }

        [DataMember]
        public double NFUNDSETTLE { get; set; }

        [DataMember]
        public double NFUTURESETTLE { get; set; }

        [DataMember]
        public string NMARGINAFTERPLEDGE { get; set; }

        [DataMember]
        public string NPAYOUT { get; set; }

        [DataMember]
        public string NRETENTION { get; set; }

        [DataMember]
        public string NSECBEFORE { get; set; }

        [DataMember]
        public double NSECSETTLE { get; set; }

        [DataMember]
        public string NTOTALBALANCE { get; set; }

        [DataMember]
        public double NTOTALCR { get; set; }

        [DataMember]
        public double NTOTALDR { get; set; }

        [DataMember]
        public double NTOTALSECCR { get; set; }

        [DataMember]
        public double NTOTALSECDR { get; set; }

        [DataMember]
        public string NTOTRETENTION { get; set; }

        [DataMember]
        public string NTOTSECRELEASE { get; set; }

        [DataMember]
        public string nBalancemargin { get; set; }

        [DataMember]
        public double NNSECURSPAN { get; set; }

        [DataMember]
        public double NNSEFSPAN { get; set; }

        [DataMember]
        public double NNSEFTURN { get; set; }

        [DataMember]
        public double NNSESPAN { get; set; }

        [DataMember]
        public double NNSETURN { get; set; }

        [DataMember]
        public double NOTHERSPAN { get; set; }

        [DataMember]
        public double NOTHERTURN { get; set; }

        [DataMember]
        public double NSECURTURN { get; set; }

        [DataMember]
        public string transactionDate { get; set; }
    }
}
