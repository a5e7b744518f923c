/*
 * Represents one trade row with client, scrip, terminal and branch codes, double quantity and
 * rates, and string status and split flags. copyListObject copies it through MemberwiseClone.
 * Every member is a string or a value type, so setting a field on the copy leaves the source row
 * unchanged.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModAutoUploadResponse
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public int RowNo { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public double NQUANTITY { get; set; }

        [DataMember]
        public double NMARKETRATE { get; set; }

        [DataMember]
        public string SplitFlag { get; set; }

        [DataMember]
        public string CTRADESTATUS { get; set; }

        [DataMember]
        public string CBUYSELL { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        [DataMember]
        public int NENABLEEDITING { get; set; }

        [DataMember]
        public double NFINALRATE { get; set; }

        [DataMember]
        public string CBRCODE { get; set; }

        [DataMember]
        public double NBROKPERCONTRACT { get; set; }

        /// <summary>
        /// This is a separate double from NFINALRATE, and setting one never changes the other.
        /// </summary>
        [DataMember]
        public double NORIGFINALRATE { get; set; }

        /// <summary>A copy of this row, with the same values.</summary>
        public ModAutoUploadResponse copyListObject()
        {
            // MemberwiseClone copies field values without running a constructor, so the two rows
            // share no mutable state.
            return (ModAutoUploadResponse)MemberwiseClone();
        }
    }
}
