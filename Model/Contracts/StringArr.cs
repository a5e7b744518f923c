/*
 * Bundles three lists of strings, ints and doubles; any list absent from incoming data stays null,
 * not empty.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class StringArr
    {
        [DataMember]
        public List<string> strArr { get; set; }

        [DataMember]
        public List<int> IntArr { get; set; }

        [DataMember]
        public List<double> doublearr { get; set; }
    }
}
