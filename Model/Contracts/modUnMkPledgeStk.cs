/*
 * Serializable record holding a selection flag, an edit-flag string, a scrip code, a transaction
 * date, a pledge code and three quantity fields kept as text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modUnMkPledgeStk
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string cEditFlag { get; set; }

        [DataMember]
        public string cScripcode { get; set; }

        [DataMember]
        public DateTime dDtoftran { get; set; }

        [DataMember]
        public string cPledgeCode { get; set; }

        /// <summary>
        /// The quantities arrive as strings, so callers must parse them before doing any
        /// arithmetic.
        /// </summary>
        [DataMember]
        public string nNetpledge { get; set; }

        [DataMember]
        public string nTotalUnpledge { get; set; }

        [DataMember]
        public string nTotalpledge { get; set; }
    }
}
