/*
 * Declares two data contracts whose names differ only in case, BeneficiaryholdingSC and
 * beneficiaryholdingSC, which C# and their default contract names treat as distinct types. The
 * first carries a scrip code, a date and an integer quantity; the second carries decimal values
 * and a scrip name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneficiaryholdingSC
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public DateTime DTRANUPTODATE { get; set; }

        [DataMember]
        public int NSCRIPQTY { get; set; }
    }
}

namespace Model
{
    [DataContract]
    public class beneficiaryholdingSC
    {
        [DataMember]
        public decimal NFACTORVALUE { get; set; }

        [DataMember]
        public decimal NMARKETVALUE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }
    }
}
