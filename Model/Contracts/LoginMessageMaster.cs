/*
 * Holds a message text, the party it is for, and start and end dates as one data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class LoginMessageMaster
    {
        [DataMember]
        public string LoginMessage { get; set; }

        /// <summary>
        /// tdEnddt is declared before tdStartdt, and nothing here checks that the end follows the
        /// start.
        /// </summary>
        [DataMember]
        public DateTime tdEnddt { get; set; }

        [DataMember]
        public DateTime tdStartdt { get; set; }

        [DataMember]
        public string cLoginmessageFor { get; set; }
    }
}
