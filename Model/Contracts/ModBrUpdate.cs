/*
 * Carries one row of code and rate values as a data contract. The codes are strings, nFinalrate is
 * a double, nReplaceprodcode is an int and nSubtransaction is a long.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModBrUpdate
    {
        /// <summary>
        /// Member names are case-sensitive, so cBooktypecode here does not read data written as
        /// CBOOKTYPECODE by ModAutoBrTransTransfer.
        /// </summary>
        [DataMember]
        public string cBooktypecode { get; set; }

        [DataMember]
        public string cCpCode { get; set; }

        [DataMember]
        public string cExchcode { get; set; }

        [DataMember]
        public string cReplacebrcode { get; set; }

        [DataMember]
        public string cReplacecode { get; set; }

        [DataMember]
        public string nBrokPerContract { get; set; }

        [DataMember]
        public double nFinalrate { get; set; }

        [DataMember]
        public int nReplaceprodcode { get; set; }

        [DataMember]
        public long nSubtransaction { get; set; }

        [DataMember]
        public string nTransaction { get; set; }

        [DataMember]
        public string nVallan { get; set; }
    }
}
