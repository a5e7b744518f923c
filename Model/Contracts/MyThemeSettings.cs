using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MyThemeSettings
    {
        [DataMember]
        public string AfterThemeChange { get; set; }

        [DataMember]
        public string BeforeThemeChange { get; set; }
    }
}
