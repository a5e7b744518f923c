/*
 * Carries a single ROWSTATE string for each serialized row.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getotpnonconfirmationsqoff
    {
        [DataMember]
        public string ROWSTATE { get; set; }
    }
}
