/*
 * Carries a batch of client option values as serializable auto-properties, with no logic. Most
 * flags and options are strings rather than bools. icclientfrom/icclientto and
 * icfamilyfrom/icfamilyto are string pairs, and this class neither orders nor checks either pair.
 * icgraceperiod and icintrate are the only numeric members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CliGlobalOptionParam
    {
        [DataMember]
        public string icActInActive { get; set; }

        [DataMember]
        public string icclientfrom { get; set; }

        [DataMember]
        public string icoption { get; set; }

        /// <summary>
        /// The chk members are strings, so whatever token a caller uses for on or off is carried
        /// unchanged.
        /// </summary>
        [DataMember]
        public string chkCrgCFMArg { get; set; }

        [DataMember]
        public string chkExSpanMarg { get; set; }

        [DataMember]
        public string chkMTMMarg { get; set; }

        [DataMember]
        public string chkMargSep { get; set; }

        [DataMember]
        public string chkSpanMargtoMarg { get; set; }

        [DataMember]
        public string icActive { get; set; }

        [DataMember]
        public string icAuthorization { get; set; }

        [DataMember]
        public string icBrokerageOptionflag { get; set; }

        [DataMember]
        public string icBuyTransactionflag { get; set; }

        [DataMember]
        public string icDeliverystatusflag { get; set; }

        [DataMember]
        public string icDematGradation { get; set; }

        [DataMember]
        public string icEconfirmationFlag { get; set; }

        [DataMember]
        public string icGeneralOptionflag { get; set; }

        [DataMember]
        public string icLatepaymentflag { get; set; }

        [DataMember]
        public string icMarginCalculation { get; set; }

        [DataMember]
        public string icPrintathoflag { get; set; }

        [DataMember]
        public string icSellTransactionflag { get; set; }

        [DataMember]
        public string icbilldel { get; set; }

        [DataMember]
        public string icbranchcode { get; set; }

        [DataMember]
        public string icbuytrans { get; set; }

        [DataMember]
        public string icclientto { get; set; }

        [DataMember]
        public string iccontractdel { get; set; }

        [DataMember]
        public string icdelbrok { get; set; }

        [DataMember]
        public string icdematstatus { get; set; }

        [DataMember]
        public string iceconfirm { get; set; }

        [DataMember]
        public string icexchmarginrules { get; set; }

        [DataMember]
        public string icfamilyfrom { get; set; }

        [DataMember]
        public string icfamilyto { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        /// <summary>
        /// icgraceperiod is a short, holding -32768 to 32767; a wider int must be narrowed by the
        /// caller before it is assigned.
        /// </summary>
        [DataMember]
        public short icgraceperiod { get; set; }

        /// <summary>
        /// icintrate is a double, so decimal rates such as 0.1 are stored inexactly in binary and
        /// sums over them can show small rounding.
        /// </summary>
        [DataMember]
        public double icintrate { get; set; }

        [DataMember]
        public string iconesidebrok { get; set; }

        [DataMember]
        public string icpostspanmargin { get; set; }

        [DataMember]
        public string icprintbill { get; set; }

        [DataMember]
        public string icprintcontract { get; set; }

        [DataMember]
        public string icprioritygrade { get; set; }

        [DataMember]
        public string icselltrans { get; set; }

        [DataMember]
        public string icsharesdel { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        /// <summary>
        /// idReactivationdate is a string, so no date parsing happens here and an unset value is
        /// null.
        /// </summary>
        [DataMember]
        public string idReactivationdate { get; set; }

        [DataMember]
        public string txtCashMargin { get; set; }
    }
}
