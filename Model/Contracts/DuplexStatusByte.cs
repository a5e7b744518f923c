/*
 * Wraps one byte array, ClientDetails, which serializes as base64 text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DuplexStatusByte
    {
        [DataMember]
        public byte[] ClientDetails { get; set; }
    }
}
