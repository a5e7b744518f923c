/*
 * Carries a date, an error code and a message, all as strings, so the date is not parsed or
 * checked when deserialized.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// All three members are null until set.
    /// </summary>
    [DataContract]
    public class benaccount
    {
        [DataMember]
        public string DateCol { get; set; }

        [DataMember]
        public string ERRORCODE { get; set; }

        [DataMember]
        public string MESSAGE { get; set; }
    }
}
