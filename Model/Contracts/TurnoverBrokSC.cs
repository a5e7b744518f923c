using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class TurnoverBrokSC
    {
        [DataMember]
        public string Dtturnvalidupto { get; set; }

        [DataMember]
        public string Cexchange { get; set; }

        [DataMember]
        public string Cbooktypecode { get; set; }

        [DataMember]
        public string NProductcode { get; set; }

        [DataMember]
        public string Cturnbrokcode { get; set; }

        [DataMember]
        public string Cbooktype { get; set; }

        [DataMember]
        public string Cproddesc { get; set; }

        [DataMember]
        public string NBroktransno { get; set; }

        [DataMember]
        public string Rowid { get; set; }
    }
}
