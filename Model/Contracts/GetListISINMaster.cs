/*
 * Serializable data contract carrying five string members and a selection flag, with no behaviour
 * of its own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetListISINMaster
    {
        [DataMember]
        public string ISINDEFAULT { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string ISINCODE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string ISINTYPE { get; set; }

        /// <summary>
        /// A plain bool, so a missing NSelect element reads as false.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }
    }
}
