using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable single balance value, held as a string rather than a number.
    /// </summary>
    [DataContract]
    public class tblBalance
    {
        [DataMember]
        public string NBALANCE { get; set; }
    }
}
