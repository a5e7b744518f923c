using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAPayinGridEntity
    {
        [DataMember]
        public string NSTKPICKUP { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public string NBLOCKPERCENTAGE { get; set; }

        [DataMember]
        public string NBUYBACKRATE { get; set; }

        [DataMember]
        public string NFINBALANCE { get; set; }

        [DataMember]
        public string NTOTALSHORTAGE { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CPOADPCODE { get; set; }

        [DataMember]
        public string CPOADPID { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }

        [DataMember]
        public string NSTKAVAILABLE { get; set; }

        [DataMember]
        public string NVALLAN { get; set; }
    }
}
