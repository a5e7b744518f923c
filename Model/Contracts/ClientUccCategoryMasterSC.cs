/*
 * Describes one UCC client category entry as strings: its Uccclientcategory code,
 * CUccCategoryDesc, TaxStatusCode, CompanyFlag and FatcaClientCategory.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientUccCategoryMasterSC
    {
        [DataMember]
        public string TaxStatusCode { get; set; }

        [DataMember]
        public string CUccCategoryDesc { get; set; }

        [DataMember]
        public string CompanyFlag { get; set; }

        [DataMember]
        public string FatcaClientCategory { get; set; }

        [DataMember]
        public string Uccclientcategory { get; set; }
    }
}
