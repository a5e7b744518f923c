/*
 * Serializable row of pledge quantities and values held as doubles, plus Indexvalue as an int.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExchMargPledg
    {
        [DataMember]
        public double NENTEREDQTY { get; set; }

        [DataMember]
        public int Indexvalue { get; set; }

        [DataMember]
        public double NENTEREDVALUE { get; set; }

        [DataMember]
        public double MARKET { get; set; }

        [DataMember]
        public double NPLEDGEBLEQTY { get; set; }

        /// <summary>
        /// NVALFACTOR is a plain double; nothing here checks its range or scale.
        /// </summary>
        [DataMember]
        public double NVALFACTOR { get; set; }
    }
}
