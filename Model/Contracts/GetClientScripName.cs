/*
 * Carries three string search values; any member left out of the payload deserializes as null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetClientScripName
    {
        [DataMember]
        public string SEARCHNAME { get; set; }

        [DataMember]
        public string SEARCHBRANCH { get; set; }

        [DataMember]
        public string SEARCHBRANCHNAME { get; set; }
    }
}
