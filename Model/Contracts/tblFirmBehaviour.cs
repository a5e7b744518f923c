using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable pair of two behaviour settings held as strings, so callers must parse or
    /// compare their text.
    /// </summary>
    [DataContract]
    public class tblFirmBehaviour
    {
        [DataMember]
        public string NCHECKDUPLICATERECEIPTCHEQUE { get; set; }

        [DataMember]
        public string NTHIRDPARTYCHEQUE { get; set; }
    }
}
