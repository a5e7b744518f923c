/*
 * Defines a data contract of three strings naming an exchange, a field and its UPDATED value;
 * UPDATED is held as text, not as a bool or a date.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getExchangeParameterCheckerMaker
    {
        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string FIELDNAME { get; set; }

        [DataMember]
        public string UPDATED { get; set; }
    }
}
