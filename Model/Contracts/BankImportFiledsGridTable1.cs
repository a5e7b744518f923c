/*
 * Carries a single BANKCODE string, null until set, as a data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankImportFiledsGridTable1
    {
        [DataMember]
        public string BANKCODE { get; set; }
    }
}
