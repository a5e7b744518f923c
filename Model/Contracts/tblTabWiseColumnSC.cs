using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable column entry naming a column and a tab, with NSelect held as an integer rather
    /// than the bool used in other contracts.
    /// </summary>
    [DataContract]
    public class tblTabWiseColumnSC
    {
        [DataMember]
        public string CCOLUMNNAME { get; set; }

        [DataMember]
        public string CTABNAME { get; set; }

        [DataMember]
        public int NSelect { get; set; }
    }
}
