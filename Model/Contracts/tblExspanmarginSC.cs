using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable pair of an error-flag string and an exchange code, neither restricted to fixed
    /// values.
    /// </summary>
    [DataContract]
    public class tblExspanmarginSC
    {
        [DataMember]
        public string ErrorFlag { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }
    }
}
