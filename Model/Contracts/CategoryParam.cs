/*
 * Carries category values along with icfirmnumber, icuact and infinancialyear, all as strings, in
 * a serializable contract with no logic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CategoryParam
    {
        [DataMember]
        public string iccategorycode { get; set; }

        [DataMember]
        public string iccategorydescription { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icscheme { get; set; }

        [DataMember]
        public string icsubcategorycode { get; set; }

        [DataMember]
        public string icuact { get; set; }

        /// <summary>
        /// infinancialyear is a string, so whatever format the caller writes is sent unchanged.
        /// </summary>
        [DataMember]
        public string infinancialyear { get; set; }
    }
}
