/*
 * Serializable pair of a transaction date and an integer selection value, where an unset date
 * stays DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class moddashBoardmarginparam
    {
        [DataMember]
        public DateTime dTransactiondate { get; set; }

        [DataMember]
        public int tnAngleselection { get; set; }
    }
}
