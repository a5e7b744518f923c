/*
 * Serializable record of two string auto-properties, FIBSACCT and OOWNCODE, with no logic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modTurnOverBrokStartDt
    {
        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }
    }
}
