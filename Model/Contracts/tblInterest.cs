using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable interest amount stored as a double and paired with the client code it belongs
    /// to.
    /// </summary>
    [DataContract]
    public class tblInterest
    {
        [DataMember]
        public double NINTEREST { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }
    }
}
