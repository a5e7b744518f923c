/*
 * Carries nine string members as a data contract; the serializer writes only members marked
 * DataMember, and each element takes its property name exactly as spelled, so icFamilyCode and
 * icclientcode keep their differing case on the wire.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class QueryFIIConfDetailsParam
    {
        [DataMember]
        public string icFamilyCode { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icemailbody { get; set; }

        [DataMember]
        public string icfiledirectory { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icimportfile { get; set; }

        [DataMember]
        public string icsegment { get; set; }

        [DataMember]
        public string informatnumber { get; set; }
    }
}
