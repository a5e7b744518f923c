/*
 * Carries a transaction date and two int switches as the input for a client ID modification.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientIdModificationEntity
    {
        [DataMember]
        public DateTime TransactionDt { get; set; }

        [DataMember]
        public int chkIgInst { get; set; }

        [DataMember]
        public int chkInst { get; set; }
    }
}
