/*
 * Passes a client code, terminal, firm number, user action and five Brok-suffixed strings as a
 * serializable contract with no logic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CliMasterParam
    {
        /// <summary>
        /// The five Brok members are independent strings; none is required or derived from another.
        /// </summary>
        [DataMember]
        public string icBrokII { get; set; }

        [DataMember]
        public string icCarryBrok { get; set; }

        [DataMember]
        public string icDelBrok { get; set; }

        [DataMember]
        public string icJobBrok { get; set; }

        [DataMember]
        public string icTurnBrok { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string iccterminal { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icuseraction { get; set; }
    }
}
