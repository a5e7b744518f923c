/*
 * Holds a single ROWSTATE string for one grid row as a data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientIdModificationGridEntity
    {
        [DataMember]
        public string ROWSTATE { get; set; }
    }
}
