/*
 * Holds a sub-family name and code, a branch code, two city strings (Citycor and Cityper) and two
 * state strings (Statecor and Stateper). All are plain serializable strings that default to null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSubFamilySC
    {
        [DataMember]
        public string CSubFamilyname { get; set; }

        [DataMember]
        public string CSubFamilycode { get; set; }

        [DataMember]
        public string cBranchcode { get; set; }

        [DataMember]
        public string Citycor { get; set; }

        [DataMember]
        public string Cityper { get; set; }

        [DataMember]
        public string Statecor { get; set; }

        [DataMember]
        public string Stateper { get; set; }
    }
}
