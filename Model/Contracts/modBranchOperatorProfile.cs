/*
 * Holds two sets of DP code, DP id and exchange strings, plus a demat payout string and two
 * integer switches that select whether each set is used.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modBranchOperatorProfile
    {
        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CBENFIRSTEXCHANGE { get; set; }

        [DataMember]
        public string CBENSECEXCHANGE { get; set; }

        [DataMember]
        public string CDEMATPAYOUTSTATUSQUO { get; set; }

        [DataMember]
        public string CSECBENDPCODE { get; set; }

        [DataMember]
        public string CSECBENDPID { get; set; }

        /// <summary>
        /// These switches are ints rather than bools, so an unset switch arrives as zero.
        /// </summary>
        [DataMember]
        public int NUSEFIRSTBENACCOUNT { get; set; }

        [DataMember]
        public int NUSESECBENACCOUNT { get; set; }
    }
}
