/*
 * Pairs a string row state with an int ORIGNALNO as a data contract; the int defaults to 0 when
 * unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MarkUnmarkDetails
    {
        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public int ORIGNALNO { get; set; }
    }
}
