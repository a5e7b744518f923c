/*
 * Large parameter contract of options, dates, filters, sequence and frequency values, and many
 * integer switches. It derives from ModelBase like the brokerage slab parameters but is declared
 * entirely with auto-properties. None of its setters call into the base class, so assigning a
 * property only stores the value, and the inherited SetValue is not reached through these members.
 * Every member is marked DataMember and serialized under its exact property name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientDealerMappingParamSC : ModelBase<ClientDealerMappingParamSC>
    {
        [DataMember]
        public string COPTION { get; set; }

        /// <summary>
        /// The DateTime members (DENDDATE, DSTARTDATE, dTransactionDate, SystemDate,
        /// dNCLTransactionDate, tdPoadate) are non-nullable; any one missing from a message stays
        /// DateTime.MinValue rather than null.
        /// </summary>
        [DataMember]
        public DateTime DENDDATE { get; set; }

        [DataMember]
        public string CVERSIONNUMBER { get; set; }

        [DataMember]
        public DateTime DSTARTDATE { get; set; }

        [DataMember]
        public int NENTIREDATE { get; set; }

        [DataMember]
        public DateTime dTransactionDate { get; set; }

        /// <summary>
        /// Casing varies between members, as with nEntireExchange against NENTIREFIRM; wire names
        /// are case-sensitive, so each must be sent exactly as written here.
        /// </summary>
        [DataMember]
        public int nEntireExchange { get; set; }

        [DataMember]
        public string CSTARTDEALERCODE { get; set; }

        [DataMember]
        public string CFIRMFILTER { get; set; }

        [DataMember]
        public int NENTIREFIRM { get; set; }

        [DataMember]
        public int nSebiProductFlag { get; set; }

        [DataMember]
        public int NACTIVECLIENT { get; set; }

        /// <summary>
        /// NCODEFILTER and the other N-prefixed switches are ints with no range check, so a caller
        /// can pass any integer, and 0 applies when a member is omitted.
        /// </summary>
        [DataMember]
        public int NCODEFILTER { get; set; }

        [DataMember]
        public int NIGNOREFIRM { get; set; }

        [DataMember]
        public string cExchange { get; set; }

        [DataMember]
        public int nClientCategory { get; set; }

        [DataMember]
        public int nExportClearBalance { get; set; }

        [DataMember]
        public int nIncludeMarginAc { get; set; }

        [DataMember]
        public int NENTIRECLIENT { get; set; }

        [DataMember]
        public int NENTIREDEALER { get; set; }

        [DataMember]
        public int NENTIREDEALERCODE { get; set; }

        [DataMember]
        public int NMODIFIEDDATA { get; set; }

        [DataMember]
        public DateTime SystemDate { get; set; }

        [DataMember]
        public string cBranchCode { get; set; }

        [DataMember]
        public string cCtclBranch { get; set; }

        [DataMember]
        public string cSegment { get; set; }

        [DataMember]
        public DateTime dNCLTransactionDate { get; set; }

        [DataMember]
        public int nClientProfile { get; set; }

        /// <summary>
        /// Members prefixed tn and tc follow the same rule: ints default to 0 and strings to null
        /// when absent, with no range or format check here.
        /// </summary>
        [DataMember]
        public int tnIgnoreprovider { get; set; }

        [DataMember]
        public int NUSERDEFINED7 { get; set; }

        [DataMember]
        public string cFrequency { get; set; }

        [DataMember]
        public string cMainFilter { get; set; }

        [DataMember]
        public string cNCLFile { get; set; }

        [DataMember]
        public string cProductClassification { get; set; }

        [DataMember]
        public int nSequence { get; set; }

        [DataMember]
        public string tcCashsettlementfilter { get; set; }

        [DataMember]
        public string tcEventforsmsandemail { get; set; }

        [DataMember]
        public string tcExportDataFor { get; set; }

        [DataMember]
        public string tcExportcriteria { get; set; }

        [DataMember]
        public DateTime tdPoadate { get; set; }

        /// <summary>
        /// tnAboveage is the only double among the tn members, so it can carry a fraction that the
        /// int switches cannot.
        /// </summary>
        [DataMember]
        public double tnAboveage { get; set; }

        [DataMember]
        public int tnAngleSelection { get; set; }

        [DataMember]
        public int tnAutotranpswreset { get; set; }

        [DataMember]
        public int tnCashcomcombined { get; set; }

        [DataMember]
        public int tnClearingHoliday { get; set; }

        [DataMember]
        public int tnDealerexchangeselection { get; set; }

        [DataMember]
        public int tnExcludeSuspendedscrip { get; set; }

        [DataMember]
        public int tnIgnoreTodayBuy { get; set; }

        [DataMember]
        public int tnIgnorecusaaccount { get; set; }

        [DataMember]
        public int tnIgnoreinternetclients { get; set; }

        [DataMember]
        public int tnIgnorezeroTransaction { get; set; }

        [DataMember]
        public int tnIncludenonpoastock { get; set; }

        [DataMember]
        public int tnInludeNRI { get; set; }

        [DataMember]
        public int tnLedgerpluspledgeplusearly { get; set; }

        [DataMember]
        public int tnLoginfirm { get; set; }

        [DataMember]
        public int tnMapClientstoHo { get; set; }

        [DataMember]
        public int tnOnlyActiveclients { get; set; }

        [DataMember]
        public int tnOnlyledgerbalance { get; set; }

        [DataMember]
        public int tnResetansflag { get; set; }

        [DataMember]
        public int tnTplus1Basis { get; set; }

        [DataMember]
        public int tnTransfermodeclearance { get; set; }

        /// <summary>
        /// The XML lists members in order of their names rather than this declaration order,
        /// because no DataMember sets an Order.
        /// </summary>
        [DataMember]
        public int tnUnrecoamountinadhoc { get; set; }
    }
}
