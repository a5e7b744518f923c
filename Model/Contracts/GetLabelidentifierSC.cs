/*
 * Serializable data contract holding two strings, Labelidentifier and Nlabelnumber, with no logic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetLabelidentifierSC
    {
        [DataMember]
        public string Labelidentifier { get; set; }

        [DataMember]
        public string Nlabelnumber { get; set; }
    }
}
