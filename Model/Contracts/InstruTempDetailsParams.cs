/*
 * Generic parameter set holding a field name, an id and a list string, with a value given either
 * as text or as a double.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InstruTempDetailsParams
    {
        /// <summary>
        /// Defaults to 0 when absent, so a sent zero looks the same as no value.
        /// </summary>
        [DataMember]
        public double dblVal { get; set; }

        [DataMember]
        public string strVal { get; set; }

        [DataMember]
        public string strFieldName { get; set; }

        [DataMember]
        public string strInstruId { get; set; }

        [DataMember]
        public string strTempList { get; set; }
    }
}
