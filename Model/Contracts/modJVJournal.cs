/*
 * Carries a JV number, a row state held as text and the name of whoever created the entry, all as
 * data members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modJVJournal
    {
        [DataMember]
        public string CJVNUMBER { get; set; }

        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string cEntrycreatedby { get; set; }
    }
}
