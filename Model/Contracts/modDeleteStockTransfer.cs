/*
 * Serializable contract carrying two strings, ROWSTATE and CDELETEFLAG, both passed through as
 * plain text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDeleteStockTransfer
    {
        [DataMember]
        public string ROWSTATE { get; set; }

        [DataMember]
        public string CDELETEFLAG { get; set; }
    }
}
