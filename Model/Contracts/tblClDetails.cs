using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable client row with bank details, branch code, client code and client name, each
    /// held as an unvalidated string.
    /// </summary>
    [DataContract]
    public class tblClDetails
    {
        [DataMember]
        public string CBANKDETAILS { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }
    }
}
