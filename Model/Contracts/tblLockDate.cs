using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable lock date held as a string rather than a DateTime.
    /// </summary>
    [DataContract]
    public class tblLockDate
    {
        [DataMember]
        public string LOCKDATE { get; set; }
    }
}
