/*
 * Data contract holding two status strings, an accepted amount as a double, a token and several
 * text fields; each member is serialized under its property name, so renaming a property changes
 * the wire format.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModModifyPayDetails
    {
        [DataMember]
        public double AcceptedAmount { get; set; }

        [DataMember]
        public string AcceptedMode { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string CurrentStatus { get; set; }

        [DataMember]
        public string NewStatus { get; set; }

        [DataMember]
        public string Remark { get; set; }

        [DataMember]
        public int Token { get; set; }

        [DataMember]
        public string VoucherNumber { get; set; }
    }
}
