/*
 * Links a JV number to an integer settlement value, with both fields serialized as data members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modJVJournaldetails
    {
        [DataMember]
        public string CJVNUMBER { get; set; }

        [DataMember]
        public int NSETTLEMENT { get; set; }
    }
}
