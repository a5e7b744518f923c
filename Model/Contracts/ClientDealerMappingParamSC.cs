using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientDealerMappingParamSC
    {
        [DataMember]
        public string COPTION { get; set; }

        [DataMember]
        public string DENDDATE { get; set; }

        [DataMember]
        public string CVERSIONNUMBER { get; set; }

        [DataMember]
        public string DSTARTDATE { get; set; }

        [DataMember]
        public string NENTIREDATE { get; set; }

        [DataMember]
        public string dTransactionDate { get; set; }

        [DataMember]
        public string nEntireExchange { get; set; }

        [DataMember]
        public string CSTARTDEALERCODE { get; set; }

        [DataMember]
        public string CFIRMFILTER { get; set; }

        [DataMember]
        public string NENTIREFIRM { get; set; }

        [DataMember]
        public string nSebiProductFlag { get; set; }

        [DataMember]
        public string NACTIVECLIENT { get; set; }

        [DataMember]
        public string NCODEFILTER { get; set; }

        [DataMember]
        public string NIGNOREFIRM { get; set; }

        [DataMember]
        public string cExchange { get; set; }

        [DataMember]
        public string nClientCategory { get; set; }

        [DataMember]
        public string nExportClearBalance { get; set; }

        [DataMember]
        public string nIncludeMarginAc { get; set; }

        [DataMember]
        public string NENTIRECLIENT { get; set; }

        [DataMember]
        public string NENTIREDEALER { get; set; }

        [DataMember]
        public string NENTIREDEALERCODE { get; set; }

        [DataMember]
        public string NMODIFIEDDATA { get; set; }

        [DataMember]
        public string SystemDate { get; set; }

        [DataMember]
        public string cBranchCode { get; set; }

        [DataMember]
        public string cCtclBranch { get; set; }

        [DataMember]
        public string cSegment { get; set; }

        [DataMember]
        public string dNCLTransactionDate { get; set; }

        [DataMember]
        public string nClientProfile { get; set; }

        [DataMember]
        public string tnIgnoreprovider { get; set; }

        [DataMember]
        public string NUSERDEFINED7 { get; set; }

        [DataMember]
        public string cFrequency { get; set; }

        [DataMember]
        public string cMainFilter { get; set; }

        [DataMember]
        public string cNCLFile { get; set; }

        [DataMember]
        public string cProductClassification { get; set; }

        [DataMember]
        public string nSequence { get; set; }

        [DataMember]
        public string tcCashsettlementfilter { get; set; }

        [DataMember]
        public string tcEventforsmsandemail { get; set; }

        [DataMember]
        public string tcExportDataFor { get; set; }

        [DataMember]
        public string tcExportcriteria { get; set; }

        [DataMember]
        public string tdPoadate { get; set; }

        [DataMember]
        public string tnAboveage { get; set; }

        [DataMember]
        public string tnAngleSelection { get; set; }

        [DataMember]
        public string tnAutotranpswreset { get; set; }

        [DataMember]
        public string tnCashcomcombined { get; set; }

        [DataMember]
        public string tnClearingHoliday { get; set; }

        [DataMember]
        public string tnDealerexchangeselection { get; set; }

        [DataMember]
        public string tnExcludeSuspendedscrip { get; set; }

        [DataMember]
        public string tnIgnoreTodayBuy { get; set; }

        [DataMember]
        public string tnIgnorecusaaccount { get; set; }

        [DataMember]
        public string tnIgnoreinternetclients { get; set; }

        [DataMember]
        public string tnIgnorezeroTransaction { get; set; }

        [DataMember]
        public string tnIncludenonpoastock { get; set; }

        [DataMember]
        public string tnInludeNRI { get; set; }

        [DataMember]
        public string tnLedgerpluspledgeplusearly { get; set; }

        [DataMember]
        public string tnLoginfirm { get; set; }

        [DataMember]
        public string tnMapClientstoHo { get; set; }

        [DataMember]
        public string tnOnlyActiveclients { get; set; }

        [DataMember]
        public string tnOnlyledgerbalance { get; set; }

        [DataMember]
        public string tnResetansflag { get; set; }

        [DataMember]
        public string tnTplus1Basis { get; set; }

        [DataMember]
        public string tnTransfermodeclearance { get; set; }

        [DataMember]
        public string tnUnrecoamountinadhoc { get; set; }
    }
}
