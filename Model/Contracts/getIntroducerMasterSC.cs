/*
 * Data contract holding one introducer's code and name, under the same member names that
 * getGroupMasterSC uses.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getIntroducerMasterSC
    {
        [DataMember]
        public string CIntroducername { get; set; }

        [DataMember]
        public string CIntroducercode { get; set; }
    }
}
