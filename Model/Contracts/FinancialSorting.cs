/*
 * Pairs two strings, SortingField and SortingBy, as one sort entry; neither is validated here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FinancialSorting
    {
        [DataMember]
        public string SortingField { get; set; }

        [DataMember]
        public string SortingBy { get; set; }
    }
}
