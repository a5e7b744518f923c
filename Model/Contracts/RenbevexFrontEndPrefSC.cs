/*
 * Holds a wide set of per-client preferences as one serializable contract that also carries a
 * client code. Almost every member is a string, even where the name has an n prefix. Percentages,
 * counts, modes and switches therefore all travel as text, and a receiver has to parse and
 * validate them itself. nSelect is the only bool, and string members absent from a payload arrive
 * as null rather than zero.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RenbevexFrontEndPrefSC
    {
        /// <summary>
        /// Percentage members such as this one are text. An empty or non-numeric string passes
        /// through the contract unchanged, so a parsing error surfaces only where the value is
        /// finally read.
        /// </summary>
        [DataMember]
        public string nMarginIndicator { get; set; }

        [DataMember]
        public string nPeriodicity { get; set; }

        [DataMember]
        public string nClienmarginperc { get; set; }

        [DataMember]
        public string nDeliverymarginpercentage { get; set; }

        [DataMember]
        public string nMTFMarginperc { get; set; }

        [DataMember]
        public string nPTSTMarginperc { get; set; }

        /// <summary>
        /// As the only bool member, it defaults to false when omitted, while every sibling defaults
        /// to null.
        /// </summary>
        [DataMember]
        public bool nSelect { get; set; }

        /// <summary>
        /// Capitalised differently from the n- and c-prefixed members, and its serialized name
        /// follows this exact spelling.
        /// </summary>
        [DataMember]
        public string NewClient { get; set; }

        /// <summary>
        /// There are five template id members, one each for delivery, MTF, margin plus, margin and
        /// PTST, and all of them are plain text.
        /// </summary>
        [DataMember]
        public string cDeliverytemplateid { get; set; }

        [DataMember]
        public string cMTFtemplateid { get; set; }

        [DataMember]
        public string cMarginplustemplateid { get; set; }

        [DataMember]
        public string cMargintemplateid { get; set; }

        [DataMember]
        public string cPTSTtemplateid { get; set; }

        [DataMember]
        public string nAllowaddlong { get; set; }

        [DataMember]
        public string nAllowaddshort { get; set; }

        [DataMember]
        public string nAllowautosquareoff { get; set; }

        [DataMember]
        public string nAllowdelordershortselling { get; set; }

        [DataMember]
        public string nAllowonlysqrofforders { get; set; }

        [DataMember]
        public string nAutosquareoffmode { get; set; }

        [DataMember]
        public string nBrokermarginpercent { get; set; }

        /// <summary>
        /// Each allowed member (delivery, MTF, margin, margin plus and PTST) has a matching
        /// allowedlist member. Both halves of each pair are text, and nothing in this type keeps
        /// the two consistent.
        /// </summary>
        [DataMember]
        public string nDeliveryallowed { get; set; }

        [DataMember]
        public string nDeliveryallowedlist { get; set; }

        [DataMember]
        public string nDeliverydephead { get; set; }

        [DataMember]
        public string nExposureallow { get; set; }

        [DataMember]
        public string nForcesquareoffmode { get; set; }

        [DataMember]
        public string nInactonmtmsqoff { get; set; }

        [DataMember]
        public string nInclbookprofonmtm { get; set; }

        [DataMember]
        public string nInclmtmprofitonmtm { get; set; }

        [DataMember]
        public string nIncludebookedloss { get; set; }

        [DataMember]
        public string nIncludebookedprofit { get; set; }

        [DataMember]
        public string nIncludebrokerage { get; set; }

        [DataMember]
        public string nIncludecollateralbenefit { get; set; }

        [DataMember]
        public string nIncludecreditforsale { get; set; }

        [DataMember]
        public string nIncludeexpmargin { get; set; }

        [DataMember]
        public string nIncludemtml { get; set; }

        [DataMember]
        public string nIncludenetpremium { get; set; }

        [DataMember]
        public string nIncludesurveillance { get; set; }

        [DataMember]
        public string nInitialallow { get; set; }

        [DataMember]
        public string nMTFallowed { get; set; }

        [DataMember]
        public string nMTFallowedlist { get; set; }

        [DataMember]
        public string nMTFdeposithead { get; set; }

        /// <summary>
        /// Both square-off percentages are text, and neither has a range check in this type.
        /// </summary>
        [DataMember]
        public string nMTMautosquareoffpercentage { get; set; }

        [DataMember]
        public string nMTMpresquareoffpercentage { get; set; }

        [DataMember]
        public string nMarginallowed { get; set; }

        [DataMember]
        public string nMarginallowedlist { get; set; }

        [DataMember]
        public string nMargindephead { get; set; }

        [DataMember]
        public string nMarginpercent { get; set; }

        [DataMember]
        public string nMarginplusallowed { get; set; }

        [DataMember]
        public string nMarginplusallowedlist { get; set; }

        [DataMember]
        public string nMarginplusdephead { get; set; }

        [DataMember]
        public string nMaxorders { get; set; }

        [DataMember]
        public string nOwnordersallowed { get; set; }

        [DataMember]
        public string nPTSTallowed { get; set; }

        [DataMember]
        public string nPTSTallowedlist { get; set; }

        [DataMember]
        public string nPTSTdeposithead { get; set; }

        [DataMember]
        public string nPTSTsquareoffmode { get; set; }

        [DataMember]
        public string nPresquareoffmode { get; set; }

        [DataMember]
        public string nSpeciallong { get; set; }

        [DataMember]
        public string nSpecialshort { get; set; }

        [DataMember]
        public string nStopbuying { get; set; }

        [DataMember]
        public string nStopselling { get; set; }

        [DataMember]
        public string nSurvtrademodify { get; set; }

        [DataMember]
        public string nT2Tpercent { get; set; }

        [DataMember]
        public string nTopupMargin { get; set; }

        /// <summary>
        /// The lower-case nincludemtmp is a separate member from nIncludemtml and
        /// nInclmtmprofitonmtm, and each serializes under its own spelling.
        /// </summary>
        [DataMember]
        public string nincludemtmp { get; set; }

        /// <summary>
        /// The client code is text like the other members and can arrive as null.
        /// </summary>
        [DataMember]
        public string cClientcode { get; set; }
    }
}
