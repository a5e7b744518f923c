using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EmailFaxAutomateSC
    {
        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string CEMAIL { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string DSTARTDATE { get; set; }

        [DataMember]
        public string NINTERVALDAYS { get; set; }

        [DataMember]
        public string CREPORTCODE { get; set; }

        [DataMember]
        public string NSelect { get; set; }
    }
}
