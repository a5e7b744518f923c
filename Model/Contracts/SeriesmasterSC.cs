/*
 * Pairs two strings, SERIESTAG and SERIESCODE, each null until set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SeriesmasterSC
    {
        [DataMember]
        public string SERIESTAG { get; set; }

        [DataMember]
        public string SERIESCODE { get; set; }
    }
}
