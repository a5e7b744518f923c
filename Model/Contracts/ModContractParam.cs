/*
 * Data contract bundling a file name, four dates, several percentage and factor values held as
 * doubles, and a set of integer options. An unset DateTime member holds DateTime.MinValue and an
 * unset number holds zero. Because of that, a receiver cannot tell an omitted option from one
 * explicitly set to zero.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModContractParam
    {
        [DataMember]
        public string tcFileName { get; set; }

        [DataMember]
        public DateTime tdFinancedate { get; set; }

        [DataMember]
        public DateTime tdMarketdate { get; set; }

        [DataMember]
        public DateTime tdTodaydate { get; set; }

        [DataMember]
        public DateTime tdVardate { get; set; }

        /// <summary>
        /// The percentages and tnManualvalfactor are doubles, while the other factors are int, so
        /// fractional values survive only in the double members.
        /// </summary>
        [DataMember]
        public double tnAdditionalpercentage { get; set; }

        [DataMember]
        public int tnAngleSelection { get; set; }

        /// <summary>
        /// These int options have no range check here; any integer is accepted and serialized as
        /// given.
        /// </summary>
        [DataMember]
        public int tnClearbalance { get; set; }

        [DataMember]
        public int tnClearstocks { get; set; }

        [DataMember]
        public int tnCollatscripvalfactor { get; set; }

        [DataMember]
        public int tnDeductMargin { get; set; }

        [DataMember]
        public int tnExcludestockforshortage { get; set; }

        [DataMember]
        public int tnFundedstockatcost { get; set; }

        [DataMember]
        public int tnIgnoreELM { get; set; }

        [DataMember]
        public int tnIncludePoastock { get; set; }

        [DataMember]
        public double tnManualvalfactor { get; set; }

        [DataMember]
        public int tnMtfvalfactor { get; set; }

        [DataMember]
        public int tnPledgeenabled { get; set; }

        [DataMember]
        public int tnRetaintiononvar { get; set; }

        [DataMember]
        public double tnRetaintionpercentage { get; set; }

        [DataMember]
        public double tnRiskpercentage { get; set; }

        [DataMember]
        public int tnSebimtfProductcode { get; set; }

        [DataMember]
        public int tnTransfermodeclearance { get; set; }

        [DataMember]
        public int tnUseAgreementnumber { get; set; }
    }
}
