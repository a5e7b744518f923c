/*
 * Holds available and picked-up stock quantities as nullable doubles, so null can mean no value,
 * plus an integer index.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modNBFCtoPOAdetails
    {
        [DataMember]
        public double? NSTKAVAILABLE { get; set; }

        [DataMember]
        public double? NSTKPICKUP { get; set; }

        [DataMember]
        public int Indexvalue { get; set; }
    }
}
