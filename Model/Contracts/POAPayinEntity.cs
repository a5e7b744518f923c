using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAPayinEntity
    {
        [DataMember]
        public string POADate { get; set; }

        [DataMember]
        public string txtDPID { get; set; }

        [DataMember]
        public string EnableIgNBFC { get; set; }

        [DataMember]
        public string ExecutionDate { get; set; }

        [DataMember]
        public string chkIgNBFC { get; set; }

        [DataMember]
        public string chkLASCl { get; set; }

        [DataMember]
        public string EnableFirm { get; set; }

        [DataMember]
        public string Financedate { get; set; }

        [DataMember]
        public string txtCerSub { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }

        [DataMember]
        public string EndDate { get; set; }

        [DataMember]
        public string StartDate { get; set; }

        [DataMember]
        public string chkDedDay { get; set; }

        [DataMember]
        public string txtCheque { get; set; }
    }
}
