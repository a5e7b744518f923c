/*
 * A serializable option set built around four numbered slots. Each slot is a block of ten string
 * members: CSUBCD, CLIENTNAME, then rate and type pairs for jobbing, delivery, futures and
 * options. The slots are separate properties rather than a list, so the contract holds four at
 * most, and a fifth would need ten new members. Eight settings follow the slots; only
 * NCHARGEBROKERAGECESS and NIGNOREOFFLINEACTIVITY among them are int. The rest, like
 * DVALIDUPTODATE before the slots, are strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GenOptionIVSC
    {
        /// <summary>
        /// A date held as text; it is not parsed on deserialization, so an invalid date passes
        /// through untouched.
        /// </summary>
        [DataMember]
        public string DVALIDUPTODATE { get; set; }

        [DataMember]
        public string CSUBCD1 { get; set; }

        [DataMember]
        public string CLIENTNAME1 { get; set; }

        /// <summary>
        /// The rate is a string, and its partner CJOBBINGTYPE1 is tied to it only by name and
        /// position; nothing in code links the two.
        /// </summary>
        [DataMember]
        public string NJOBBINGRATE1 { get; set; }

        [DataMember]
        public string CJOBBINGTYPE1 { get; set; }

        [DataMember]
        public string NDELIVERYRATE1 { get; set; }

        [DataMember]
        public string CDELIVERYTYPE1 { get; set; }

        [DataMember]
        public string NFUTURESRATE1 { get; set; }

        [DataMember]
        public string CFUTURESTYPE1 { get; set; }

        [DataMember]
        public string NOPTIONSRATE1 { get; set; }

        [DataMember]
        public string COPTIONSTYPE1 { get; set; }

        /// <summary>
        /// Slot 2 repeats slot 1's ten members with suffix 2, and slots 3 and 4 do the same. Adding
        /// or renaming a member therefore means matching changes in all four slots, since each name
        /// is a separate serialized element.
        /// </summary>
        [DataMember]
        public string CSUBCD2 { get; set; }

        [DataMember]
        public string CLIENTNAME2 { get; set; }

        [DataMember]
        public string NJOBBINGRATE2 { get; set; }

        [DataMember]
        public string CJOBBINGTYPE2 { get; set; }

        [DataMember]
        public string NDELIVERYRATE2 { get; set; }

        [DataMember]
        public string CDELIVERYTYPE2 { get; set; }

        [DataMember]
        public string NFUTURESRATE2 { get; set; }

        [DataMember]
        public string CFUTURESTYPE2 { get; set; }

        [DataMember]
        public string NOPTIONSRATE2 { get; set; }

        [DataMember]
        public string COPTIONSTYPE2 { get; set; }

        [DataMember]
        public string CSUBCD3 { get; set; }

        [DataMember]
        public string CLIENTNAME3 { get; set; }

        [DataMember]
        public string NJOBBINGRATE3 { get; set; }

        [DataMember]
        public string CJOBBINGTYPE3 { get; set; }

        [DataMember]
        public string NDELIVERYRATE3 { get; set; }

        [DataMember]
        public string CDELIVERYTYPE3 { get; set; }

        [DataMember]
        public string NFUTURESRATE3 { get; set; }

        [DataMember]
        public string CFUTURESTYPE3 { get; set; }

        [DataMember]
        public string NOPTIONSRATE3 { get; set; }

        [DataMember]
        public string COPTIONSTYPE3 { get; set; }

        [DataMember]
        public string CSUBCD4 { get; set; }

        [DataMember]
        public string CLIENTNAME4 { get; set; }

        [DataMember]
        public string NJOBBINGRATE4 { get; set; }

        [DataMember]
        public string CJOBBINGTYPE4 { get; set; }

        [DataMember]
        public string NDELIVERYRATE4 { get; set; }

        [DataMember]
        public string CDELIVERYTYPE4 { get; set; }

        [DataMember]
        public string NFUTURESRATE4 { get; set; }

        [DataMember]
        public string CFUTURESTYPE4 { get; set; }

        [DataMember]
        public string NOPTIONSRATE4 { get; set; }

        [DataMember]
        public string COPTIONSTYPE4 { get; set; }

        [DataMember]
        public string NCLIENTRISKPROFILE { get; set; }

        [DataMember]
        public string CCLIENTPAYCATEGORY { get; set; }

        /// <summary>
        /// An int, so it defaults to 0 when missing, unlike the string members around it, which
        /// default to null.
        /// </summary>
        [DataMember]
        public int NCHARGEBROKERAGECESS { get; set; }

        [DataMember]
        public int NIGNOREOFFLINEACTIVITY { get; set; }

        [DataMember]
        public string NNBFCPAYMENTRATIO { get; set; }

        [DataMember]
        public string CNBFCFINANCIALPICKUP { get; set; }

        [DataMember]
        public string NTOTALSANCTIONEDLIMIT { get; set; }

        [DataMember]
        public string NLIMITPENDINGPERSCRIP { get; set; }
    }
}
