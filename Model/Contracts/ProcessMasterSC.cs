using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ProcessMasterSC
    {
        [DataMember]
        public string lnadddebitper { get; set; }

        [DataMember]
        public string lnaddinterper { get; set; }

        [DataMember]
        public string lnaddspanper { get; set; }

        [DataMember]
        public string lnaddstockper { get; set; }

        [DataMember]
        public string lnminleg { get; set; }

        [DataMember]
        public string lnnetmarbhaircut { get; set; }

        [DataMember]
        public string lnnetmargin { get; set; }

        [DataMember]
        public string lnossaleper { get; set; }
    }
}
