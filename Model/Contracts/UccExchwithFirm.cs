/*
 * Serializable row pairing an exchange with a firm code, a selection flag and an operation string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class UccExchwithFirm
    {
        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string FIRM_CODE { get; set; }

        /// <summary>
        /// NSelect reads as false when a message omits it.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string OPERATION { get; set; }
    }
}
