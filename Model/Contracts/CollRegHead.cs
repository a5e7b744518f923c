/*
 * Data contract holding one field-name and value string pair, both null until set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CollRegHead
    {
        [DataMember]
        public string CFIELDNAME { get; set; }

        [DataMember]
        public string CVALUE { get; set; }
    }
}
