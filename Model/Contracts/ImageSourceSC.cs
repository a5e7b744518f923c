using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ImageSourceSC
    {
        [DataMember]
        public string Id { get; set; }

        [DataMember]
        public string ImageData { get; set; }
    }
}
