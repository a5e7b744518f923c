/*
 * Carries only a RowState string as its single data member.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Dpc9fileconvert
    {
        [DataMember]
        public string RowState { get; set; }
    }
}
