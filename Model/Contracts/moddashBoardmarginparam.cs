using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class moddashBoardmarginparam
    {
        [DataMember]
        public string dTransactiondate { get; set; }

        [DataMember]
        public string tnAngleselection { get; set; }
    }
}
