/*
 * Data contract for one status row of six members: four strings, a bool and an int.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SCRptstatus
    {
        [DataMember]
        public string CVOUCHERNUMBER { get; set; }

        [DataMember]
        public string CDESCRIPTION { get; set; }

        [DataMember]
        public bool SourceUpdate { get; set; }

        [DataMember]
        public string CVALUE { get; set; }

        /// <summary>
        /// Two members carry NSUCCESS as an int and CSUCCESS as a string; nothing here links their
        /// values.
        /// </summary>
        [DataMember]
        public int NSUCCESS { get; set; }

        [DataMember]
        public string CSUCCESS { get; set; }
    }
}
