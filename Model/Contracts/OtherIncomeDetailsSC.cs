/*
 * Carries five serializable values as a data contract, with no logic: one string, one DateTime and
 * three ints. Unset ints default to 0 and the date defaults to DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OtherIncomeDetailsSC
    {
        [DataMember]
        public string Cyear { get; set; }

        [DataMember]
        public DateTime Dtnetworth { get; set; }

        [DataMember]
        public int Namlprofile { get; set; }

        [DataMember]
        public int Nincome { get; set; }

        [DataMember]
        public int Nnetworth { get; set; }
    }
}
