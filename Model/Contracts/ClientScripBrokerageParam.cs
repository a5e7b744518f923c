/*
 * Passes one client-and-scrip brokerage request as seven strings covering client code, scrip code,
 * description, financial year, firm number, brokerage detail and a user action. Every value is
 * text, including the year and the firm number, so callers format and parse them themselves.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientScripBrokerageParam
    {
        [DataMember]
        public string icbrokdetail { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icdescription { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icscripcode { get; set; }

        [DataMember]
        public string icuseraction { get; set; }
    }
}
