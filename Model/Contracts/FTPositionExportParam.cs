using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FTPositionExportParam
    {
        [DataMember]
        public string tcExchangecode { get; set; }

        [DataMember]
        public string tcOperation { get; set; }

        [DataMember]
        public string segmentType { get; set; }

        [DataMember]
        public string tcExportdatafor { get; set; }

        [DataMember]
        public string tcOptionwriterexposure { get; set; }

        [DataMember]
        public string tcVersioncontrol { get; set; }

        [DataMember]
        public string tnDealerfrontendcode { get; set; }

        [DataMember]
        public string tnDealermaster { get; set; }

        [DataMember]
        public string tnIgnoreprovider { get; set; }

        [DataMember]
        public string tnProductclassification { get; set; }

        [DataMember]
        public string tcClientcode { get; set; }

        [DataMember]
        public string tdTransactiondate { get; set; }

        [DataMember]
        public string tnDealerexchangeselection { get; set; }

        [DataMember]
        public string tnEntireclients { get; set; }

        [DataMember]
        public string tnLowestDealer { get; set; }

        [DataMember]
        public string tnOptionselected { get; set; }

        [DataMember]
        public string OptionName { get; set; }

        [DataMember]
        public string tcBooktypecode { get; set; }

        [DataMember]
        public string tdRbirefdate { get; set; }

        [DataMember]
        public string tnCommoninternetdealer { get; set; }

        [DataMember]
        public string tnGlobalnetaverage { get; set; }

        [DataMember]
        public string tnHasindicator { get; set; }

        [DataMember]
        public string tnIpaddress { get; set; }

        [DataMember]
        public string tnLowestdealer { get; set; }

        [DataMember]
        public string tnUsecommonscripmaster { get; set; }

        [DataMember]
        public string tnVarmargin { get; set; }
    }
}
