/*
 * Data contract pairing a scrip code with a text ErrorFlag; both are strings and may be null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModODDLotConv
    {
        [DataMember]
        public string ErrorFlag { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }
    }
}
