/*
 * Data contract holding two uppercase strings, CBRANCHCODE and CVOUCHERNUMBER, serialized under
 * those exact names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CashBankStatementSC
    {
        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CVOUCHERNUMBER { get; set; }
    }
}
