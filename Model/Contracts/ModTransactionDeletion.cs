/*
 * Data contract for one grid row: a RowState string, a delete flag and a transaction number, all
 * kept as text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModTransactionDeletion
    {
        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string CDELETEFLAG { get; set; }

        [DataMember]
        public string NTRANSACTION { get; set; }
    }
}
