/*
 * Data contract for one grid row listing a client report: client code and name, exchange, book
 * type, report code and name, file name, status and Vallan, all strings. An unset member stays
 * null and serializes as nil.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ComnDigitallyClntsRptsGridData
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string ReportCode { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string ReportName { get; set; }

        [DataMember]
        public string Vallan { get; set; }
    }
}
