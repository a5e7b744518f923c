/*
 * Data contract for one client row with name and code strings, BRCODE and cParent strings, and an
 * NSelect boolean that starts false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Clientlist
    {
        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string BRCODE { get; set; }

        [DataMember]
        public string cParent { get; set; }
    }
}
