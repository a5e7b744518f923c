/*
 * Holds one serializable record with bill, shares and contract delivery codes, a POA category
 * code, a file name and a read-only flag. Dauthorizationdate is a DateTime, so an omitted value
 * deserializes as DateTime.MinValue, and IsReadOnly defaults to false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BillDetailsSC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string CPoacategorycode { get; set; }

        [DataMember]
        public string Cbilldelivery { get; set; }

        [DataMember]
        public string Csharesdelivery { get; set; }

        [DataMember]
        public string CFileName { get; set; }

        [DataMember]
        public DateTime Dauthorizationdate { get; set; }

        [DataMember]
        public string cMobileFamilyrelan { get; set; }

        [DataMember]
        public string Ccashmarginac { get; set; }

        [DataMember]
        public string Ccontractdelivery { get; set; }
    }
}
