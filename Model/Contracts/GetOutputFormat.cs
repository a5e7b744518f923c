/*
 * Serializable data contract carrying a single string, OUTPUTFORMAT.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetOutputFormat
    {
        [DataMember]
        public string OUTPUTFORMAT { get; set; }
    }
}
