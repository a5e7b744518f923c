/*
 * Combo box entry with display text, both an int and a string value member, and an int nCmsType;
 * the ints default to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ComboBoxDataEntity
    {
        [DataMember]
        public string DisplayMember { get; set; }

        [DataMember]
        public int NValueMember { get; set; }

        [DataMember]
        public string CValueMember { get; set; }

        [DataMember]
        public int nCmsType { get; set; }
    }
}
