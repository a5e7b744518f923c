/*
 * Pairs an int Id with raw bytes written as base64; Id defaults to 0 when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ImageSourceSC
    {
        [DataMember]
        public int Id { get; set; }

        [DataMember]
        public byte[] ImageData { get; set; }
    }
}
