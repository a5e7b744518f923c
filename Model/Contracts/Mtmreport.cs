/*
 * Lists a client code, name and e-mail address with a TableName string and an NSelect flag that
 * defaults to false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Mtmreport
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string TableName { get; set; }

        [DataMember]
        public string CCLINAME { get; set; }

        [DataMember]
        public string CEMAILADDRESS { get; set; }
    }
}
