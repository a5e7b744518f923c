/*
 * Pairs a BANKCODE with an ERROR string, each serialized under its property name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankImportFiledsGridTable2
    {
        [DataMember]
        public string ERROR { get; set; }

        [DataMember]
        public string BANKCODE { get; set; }
    }
}
