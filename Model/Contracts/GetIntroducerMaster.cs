/*
 * Holds OOWNCODE, FIBSACCT and CINTRODUCERSTATE strings and a bool NSelect that defaults to false
 * when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetIntroducerMaster
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string CINTRODUCERSTATE { get; set; }
    }
}
