/*
 * Data contract for a combo box entry carrying display text and two separate value strings,
 * CValueMember and ValueMember, plus account, CMSBank, code, description and VCODE strings and an
 * IsEnabled flag that starts false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ComboBoxData
    {
        [DataMember]
        public string DisplayMember { get; set; }

        [DataMember]
        public string CValueMember { get; set; }

        [DataMember]
        public string AccountNumber { get; set; }

        [DataMember]
        public string CMSBank { get; set; }

        [DataMember]
        public bool IsEnabled { get; set; }

        [DataMember]
        public string Code { get; set; }

        [DataMember]
        public string CodeDesc { get; set; }

        [DataMember]
        public string ValueMember { get; set; }
    

        [DataMember]
        public string VCODE { get; set; }
    }
}
