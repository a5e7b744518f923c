using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable client bank record with account number, bank code and bank name, each a plain
    /// string with no checks.
    /// </summary>
    [DataContract]
    public class tblClBkDetails
    {
        [DataMember]
        public string CBANKACNUMBER { get; set; }

        [DataMember]
        public string CBANKCODE { get; set; }

        [DataMember]
        public string CBANKNAME { get; set; }
    }
}
