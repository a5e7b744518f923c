/*
 * Carries one row of client, CDPID, CDPCODE and depository codes, the NGIVQTY and NRECQTY
 * quantities, a transfer flag and date, and product details as a data contract. Both quantities
 * are strings, and NPRODUCTCODE is the only int.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModAutoDematModification
    {
        /// <summary>
        /// Member names are matched case-sensitively, so data written under the RowState name used
        /// by ModAutoBrTransTransfer does not fill ROWSTATE.
        /// </summary>
        [DataMember]
        public string ROWSTATE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string NGIVQTY { get; set; }

        [DataMember]
        public string NRECQTY { get; set; }

        [DataMember]
        public string CGIVDEPOSITORY { get; set; }

        /// <summary>
        /// Because this is nullable, an absent date reads as null rather than DateTime.MinValue,
        /// and callers must handle the null.
        /// </summary>
        [DataMember]
        public DateTime? DTRANSFERDATE { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CRECDEPOSITORY { get; set; }

        [DataMember]
        public string NSUBTRANS { get; set; }

        [DataMember]
        public string NTRANSACTION { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CDIRCLINT { get; set; }

        [DataMember]
        public string CINTERNALCODE { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string CTRANSFERFLAG { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }
    }
}
