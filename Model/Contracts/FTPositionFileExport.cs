using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FTPositionFileExport
    {
        [DataMember]
        public string cboVersionControl { get; set; }

        [DataMember]
        public string Height { get; set; }

        [DataMember]
        public string cboExchange { get; set; }

        [DataMember]
        public string cboSelectionCriteria { get; set; }

        [DataMember]
        public string spinage { get; set; }

        [DataMember]
        public string txtBankPOAHrCut { get; set; }
    }
}
