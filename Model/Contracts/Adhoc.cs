/*
 * Pairs the CCLIENTCODE string with the NCHARGEAMOUNT double; an unset amount is 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Adhoc
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }
    

        [DataMember]
        public double NCHARGEAMOUNT { get; set; }
    }
}
