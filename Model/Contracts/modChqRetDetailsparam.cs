using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modChqRetDetailsparam
    {
        [DataMember]
        public string FromDate { get; set; }

        [DataMember]
        public string ToDate { get; set; }

        [DataMember]
        public string CheckedValue { get; set; }

        [DataMember]
        public string ChqNo { get; set; }

        [DataMember]
        public string ClCode { get; set; }

        [DataMember]
        public string SelecnStatus { get; set; }

        [DataMember]
        public string AllFilter { get; set; }

        [DataMember]
        public string UserState { get; set; }

        [DataMember]
        public string tnPreviousyear { get; set; }

        [DataMember]
        public string IndexSlcd { get; set; }
    }
}
