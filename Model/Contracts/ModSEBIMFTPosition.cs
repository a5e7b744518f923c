/*
 * Data contract holding an exchange code with error and remark text; all three are strings and may
 * be null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModSEBIMFTPosition
    {
        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string ERROR { get; set; }

        [DataMember]
        public string CREMARKS { get; set; }
    }
}
