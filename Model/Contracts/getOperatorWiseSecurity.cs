/*
 * Data contract holding four restriction strings, one each for add, delete, edit and view.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getOperatorWiseSecurity
    {
        /// <summary>
        /// These restrictions are strings, not bools, so their meaning as flags is left to whoever
        /// reads them.
        /// </summary>
        [DataMember]
        public string restrictadd { get; set; }

        [DataMember]
        public string restrictdelete { get; set; }

        [DataMember]
        public string restrictedit { get; set; }

        [DataMember]
        public string restrictview { get; set; }
    }
}
