/*
 * Holds three strings, CExchangeCode, CMainMember and COperation, each null unless the payload
 * supplies it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetExcWiseSetupParam
    {
        [DataMember]
        public string CExchangeCode { get; set; }

        [DataMember]
        public string CMainMember { get; set; }

        [DataMember]
        public string COperation { get; set; }
    }
}
