using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetAMLProfileCode
    {
        [DataMember]
        public string AMLCode { get; set; }

        [DataMember]
        public string DailyDeliTurn { get; set; }

        [DataMember]
        public string DailyJobTurn { get; set; }

        [DataMember]
        public string DailyPayments { get; set; }

        [DataMember]
        public string DailyReceipts { get; set; }

        [DataMember]
        public string DeliTotTurn { get; set; }

        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string TillDateTotTurn { get; set; }

        [DataMember]
        public string TotalDeliTurn { get; set; }

        [DataMember]
        public string TotalJobTurn { get; set; }

        [DataMember]
        public string TotalPayments { get; set; }

        [DataMember]
        public string TotalReceipts { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public string mError { get; set; }
    }
}
