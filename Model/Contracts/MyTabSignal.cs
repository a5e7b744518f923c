/*
 * Pairs a PageStatus value with a title string. PageStatus must itself be serializable by the data
 * contract serializer.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MyTabSignal
    {
        [DataMember]
        public PageStatus MyPageStatus { get; set; }

        [DataMember]
        public string MyTitle { get; set; }
    }
}
