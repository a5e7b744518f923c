/*
 * Carries a report code, a name, selection values and three optional dates. The dates are
 * nullable, so an omitted or cleared date arrives as null rather than DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Reportdetails
    {
        [DataMember]
        public string ReportCode { get; set; }

        [DataMember]
        public DateTime? Strtfinancial { get; set; }

        [DataMember]
        public DateTime? Transdt { get; set; }

        [DataMember]
        public DateTime? Endfinancial { get; set; }

        [DataMember]
        public bool CheckSelctn { get; set; }

        [DataMember]
        public string Multiselection { get; set; }

        [DataMember]
        public string ReportName { get; set; }
    }
}
