/*
 * Data contract pairing a courier code with its name, both strings with no validation.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModCourierSC
    {
        [DataMember]
        public string CCOURIERCODE { get; set; }
    

        [DataMember]
        public string CCOURIERNAME { get; set; }
    }
}
