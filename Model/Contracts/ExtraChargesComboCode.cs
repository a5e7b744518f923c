/*
 * Serializable holder for a single charge code string, CCHARGECODE.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExtraChargesComboCode
    {
        [DataMember]
        public string CCHARGECODE { get; set; }
    }
}
