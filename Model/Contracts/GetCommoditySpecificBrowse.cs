/*
 * Carries two string keys, CCOMPCODE and CSTAMPCODE, both null unless the payload supplies them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCommoditySpecificBrowse
    {
        [DataMember]
        public string CCOMPCODE { get; set; }

        [DataMember]
        public string CSTAMPCODE { get; set; }
    }
}
