using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modChqRetDetailsparam
    {
        [DataMember]
        public DateTime FromDate { get; set; }

        [DataMember]
        public DateTime? ToDate { get; set; }

        [DataMember]
        public bool CheckedValue { get; set; }

        [DataMember]
        public string ChqNo { get; set; }

        [DataMember]
        public string ClCode { get; set; }

        [DataMember]
        public int SelecnStatus { get; set; }

        [DataMember]
        public string AllFilter { get; set; }

        [DataMember]
        public string UserState { get; set; }

        [DataMember]
        public int tnPreviousyear { get; set; }

        [DataMember]
        public string IndexSlcd { get; set; }
    }
}
