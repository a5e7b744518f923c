/*
 * Search-result row as a data contract: three strings plus an NSelect bool that stays false unless
 * the data or a caller sets it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCashCompanySearch
    {
        [DataMember]
        public string TELNOFEN { get; set; }

        [DataMember]
        public string COMPANYCODE { get; set; }

        [DataMember]
        public string COMPULSORYDEMAT { get; set; }

        [DataMember]
        public bool NSelect { get; set; }
    }
}
