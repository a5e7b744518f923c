using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InvoiceGST
    {
        [DataMember]
        public string Parameters { get; set; }
    }
}
