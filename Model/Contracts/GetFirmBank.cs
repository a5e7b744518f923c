/*
 * Holds three strings, BankCode, BankName and FirmBank, and no numeric members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetFirmBank
    {
        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string FirmBank { get; set; }
    }
}
