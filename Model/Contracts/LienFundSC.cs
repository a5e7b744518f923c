/*
 * Holds one client row as a data contract: exchange, book type, client, branch and term codes, a
 * message with mobile and send flags, a status, several dates and two total values. NSELECT is the
 * only non-string member, a bool that is false when unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class LienFundSC
    {
        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public bool NSELECT { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        /// <summary>
        /// Typed string despite the N prefix, as are NCASHTOTALVALUE and NFUTURESTOTALVALUE, so any
        /// arithmetic on them needs parsing first.
        /// </summary>
        [DataMember]
        public string NVALLAN { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        /// <summary>
        /// BRCODE and CBRANCHCODE are distinct members, and nothing here keeps them equal.
        /// </summary>
        [DataMember]
        public string BRCODE { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CMESSAGE { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }

        [DataMember]
        public string CTERMCODE { get; set; }

        /// <summary>
        /// Every date member from here on is a string, so neither a format nor an ordering between
        /// the dates is enforced.
        /// </summary>
        [DataMember]
        public string DCASHLASTDATE { get; set; }

        [DataMember]
        public string DFUTURESLASTDATE { get; set; }

        [DataMember]
        public string DGREATESTDATE { get; set; }

        [DataMember]
        public string DLASTCASHTRADEDATE { get; set; }

        [DataMember]
        public string DLASTDRVTRADEDATE { get; set; }

        [DataMember]
        public string DOPENINGDATE { get; set; }

        [DataMember]
        public string NCASHTOTALVALUE { get; set; }

        [DataMember]
        public string NFUTURESTOTALVALUE { get; set; }
    }
}
