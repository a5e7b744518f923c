using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModImportPcMargin
    {
        [DataMember]
        public string CEXCHANGE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        [DataMember]
        public int tnApplyreversemargin { get; set; }
    }
}
