/*
 * Data contract for one account row that pairs a name and a code with two net figures held as
 * double.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getFinancialSummary
    {
        [DataMember]
        public string ACCTNAME { get; set; }

        [DataMember]
        public string CODE { get; set; }

        /// <summary>
        /// Both figures are binary doubles, so amounts such as 0.1 are stored only approximately.
        /// </summary>
        [DataMember]
        public double CRNETFIG { get; set; }

        [DataMember]
        public double DRNETFIG { get; set; }
    }
}
