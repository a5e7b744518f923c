/*
 * Carries two strings, CTCLBRANCHCODE and CTCLIPADDRESS; neither value is parsed or checked here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCtclipgroup
    {
        [DataMember]
        public string CTCLBRANCHCODE { get; set; }

        [DataMember]
        public string CTCLIPADDRESS { get; set; }
    }
}
