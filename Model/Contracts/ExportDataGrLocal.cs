using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExportDataGrLocal
    {
        [DataMember]
        public string lcActName { get; set; }

        [DataMember]
        public string dGrid { get; set; }

        [DataMember]
        public string lcExcelFileName { get; set; }

        [DataMember]
        public string lcFromDate { get; set; }

        [DataMember]
        public string lcHeading { get; set; }

        [DataMember]
        public string lcToDate { get; set; }

        [DataMember]
        public string lcWorkSheetName { get; set; }
    }
}
