/*
 * Data contract of portfolio filter values: five strings plus an IsDashBoard flag and an OptOption
 * int.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CashDerFinPortfolioSC
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string BRCODE { get; set; }

        [DataMember]
        public string AcctName { get; set; }

        [DataMember]
        public string CSECTORNAME { get; set; }

        [DataMember]
        public string cScripname { get; set; }

        [DataMember]
        public bool IsDashBoard { get; set; }

        /// <summary>
        /// OptOption is an int with no range set here; it reads 0 when omitted, as IsDashBoard
        /// reads false.
        /// </summary>
        [DataMember]
        public int OptOption { get; set; }
    }
}
