/*
 * Data contract of one row: three strings (code, name, symbol) and a double NCapital.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripIssueSizeSC
    {
        [DataMember]
        public string CScripCode { get; set; }

        [DataMember]
        public string CScripName { get; set; }

        [DataMember]
        public double NCapital { get; set; }

        [DataMember]
        public string CSymbol { get; set; }
    }
}
