/*
 * Carries the inputs for one operation: string codes and four narration lines, int flags, a
 * DateTime transaction date and a double NBLOCKAMOUNT. No field is validated here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GlobalOffsetMasterParam
    {
        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string CNARRATIONLINE1 { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string CFIRSTEXCHANGE { get; set; }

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
        public string ClientCode { get; set; }

        /// <summary>
        /// Non-nullable, so an omitted date arrives as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime DTRANSACTIONDATE { get; set; }

        [DataMember]
        public double NBLOCKAMOUNT { get; set; }

        /// <summary>
        /// These N-prefixed flags are int here but string in GlobaloffsetMaster, so moving values
        /// between the two classes needs conversion.
        /// </summary>
        [DataMember]
        public int NIGNOREBILLTOBILL { get; set; }

        [DataMember]
        public int NINCLUDEMARGIN { get; set; }

        [DataMember]
        public int NONESIDECREDIT { get; set; }

        [DataMember]
        public int NORDERPREFERENCE { get; set; }

        [DataMember]
        public int NPRODUCTSELECTION { get; set; }

        /// <summary>
        /// Lower-case, and it serializes under exactly that name.
        /// </summary>
        [DataMember]
        public int inignoreinactiveclient { get; set; }
    }
}
