/*
 * Holds one row that mirrors most fields of GlobalOffsetMasterParam, with its flags as strings,
 * plus a nullable row number, an nSelect flag and a Status string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GlobaloffsetMaster
    {
        [DataMember]
        public string NIGNOREBILLTOBILL { get; set; }

        [DataMember]
        public string NINCLUDEMARGIN { get; set; }

        [DataMember]
        public string NONESIDECREDIT { get; set; }

        [DataMember]
        public string NPRODUCTSELECTION { get; set; }

        /// <summary>
        /// Declared as int?, so an absent row number stays null rather than reading as 0.
        /// </summary>
        [DataMember]
        public int? NROWNUMBER { get; set; }

        /// <summary>
        /// nSelect differs in case from the NSelect used in other row classes, so the serialized
        /// names differ too.
        /// </summary>
        [DataMember]
        public bool nSelect { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string CFIRSTEXCHANGE { get; set; }

        [DataMember]
        public string CNARRATIONLINE1 { get; set; }

        [DataMember]
        public string CNARRATIONLINE2 { get; set; }

        [DataMember]
        public string CNARRATIONLINE3 { get; set; }

        [DataMember]
        public string CNARRATIONLINE4 { get; set; }

        [DataMember]
        public string COFFSETACCOUNT { get; set; }

        [DataMember]
        public string CSECONDEXCHANGE { get; set; }

        [DataMember]
        public string CSERIES { get; set; }

        [DataMember]
        public string Status { get; set; }
    }
}
