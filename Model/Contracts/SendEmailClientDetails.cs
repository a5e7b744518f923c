using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SendEmailClientDetails
    {
        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string cStatus { get; set; }

        [DataMember]
        public string urowhandle { get; set; }
    }
}
