/*
 * Carries a flat set of parameters for one run as auto-properties. Every ic-prefixed and
 * id-prefixed member is a string, while the in-prefixed members are ints or doubles. Nothing is
 * computed or checked here; strings default to null and numbers to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class WriteOffExProcParam
    {
        /// <summary>
        /// infilegeneration, inentirebranch, inentireproduct and insinglecompany are ints rather
        /// than bools, so any whole number passes through and an absent one reads as 0.
        /// </summary>
        [DataMember]
        public int infilegeneration { get; set; }

        [DataMember]
        public string icaccountcode { get; set; }

        [DataMember]
        public string icexchangecode { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        /// <summary>
        /// The four narration lines are separate members rather than a list, and each is null until
        /// set.
        /// </summary>
        [DataMember]
        public string icnarrationline1 { get; set; }

        [DataMember]
        public string icnarrationline2 { get; set; }

        [DataMember]
        public string icnarrationline3 { get; set; }

        [DataMember]
        public string icnarrationline4 { get; set; }

        [DataMember]
        public string icseriescode { get; set; }

        [DataMember]
        public string icbranchcode { get; set; }

        [DataMember]
        public string iccompanyselected { get; set; }

        [DataMember]
        public string icfiledirectory { get; set; }

        [DataMember]
        public string icpledgedpcode { get; set; }

        [DataMember]
        public string icpledgedpid { get; set; }

        [DataMember]
        public string icwriteofffile { get; set; }

        /// <summary>
        /// All six id-prefixed dates are strings, so deserialization does no date parsing, and
        /// their text format is whatever the sender uses.
        /// </summary>
        [DataMember]
        public string idendledgerdate { get; set; }

        [DataMember]
        public string idendpledgedate { get; set; }

        [DataMember]
        public string idjournaldate { get; set; }

        [DataMember]
        public string idjvdate { get; set; }

        [DataMember]
        public string idmarketratedate { get; set; }

        [DataMember]
        public string idstartpledgedate { get; set; }

        [DataMember]
        public int inentirebranch { get; set; }

        [DataMember]
        public int inentireproduct { get; set; }

        /// <summary>
        /// These percentages and rates, and inwriteoffamount, are doubles. Binary floating point
        /// cannot hold 0.1 exactly, so sums of them can show small rounding differences.
        /// </summary>
        [DataMember]
        public double inpledgepercentage { get; set; }

        [DataMember]
        public double inpledgerateperentry { get; set; }

        /// <summary>
        /// inproductcode is an int, while icseriescode, icbranchcode and the other codes are
        /// strings.
        /// </summary>
        [DataMember]
        public int inproductcode { get; set; }

        [DataMember]
        public int insinglecompany { get; set; }

        [DataMember]
        public double inunpledgepercentage { get; set; }

        [DataMember]
        public double inunpledgerateperentry { get; set; }

        [DataMember]
        public double inwriteoffamount { get; set; }
    }
}
