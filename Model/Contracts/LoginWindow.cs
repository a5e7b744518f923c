using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class LoginWindow
    {
        [DataMember]
        public string Background { get; set; }

        [DataMember]
        public string LoginBox { get; set; }

        [DataMember]
        public string Margin { get; set; }

        [DataMember]
        public string PageStack { get; set; }
    }
}
