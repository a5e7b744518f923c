/*
 * Parameter contract for a position export that mixes string codes, two dates and many integer
 * selector fields. It holds no logic, so the meaning of each integer value is left to the code
 * that reads it. DataContractSerializer writes the members alphabetically by name, not in
 * declaration order.
 */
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

        /// <summary>
        /// Each tn-prefixed int is 0 when not assigned, and because EmitDefaultValue is left on,
        /// that 0 is still written.
        /// </summary>
        [DataMember]
        public int tnDealerfrontendcode { get; set; }

        [DataMember]
        public int tnDealermaster { get; set; }

        [DataMember]
        public int tnIgnoreprovider { get; set; }

        [DataMember]
        public int tnProductclassification { get; set; }

        [DataMember]
        public string tcClientcode { get; set; }

        /// <summary>
        /// Both DateTime members are non-nullable; when left unset they carry DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime tdTransactiondate { get; set; }

        [DataMember]
        public int tnDealerexchangeselection { get; set; }

        [DataMember]
        public int tnEntireclients { get; set; }

        /// <summary>
        /// This is distinct from tnLowestdealer further down. Data member names are case-sensitive,
        /// so both are serialized, and a sender must set the one the reader expects.
        /// </summary>
        [DataMember]
        public int tnLowestDealer { get; set; }

        [DataMember]
        public int tnOptionselected { get; set; }

        [DataMember]
        public string OptionName { get; set; }

        [DataMember]
        public string tcBooktypecode { get; set; }

        [DataMember]
        public DateTime tdRbirefdate { get; set; }

        [DataMember]
        public int tnCommoninternetdealer { get; set; }

        [DataMember]
        public int tnGlobalnetaverage { get; set; }

        [DataMember]
        public int tnHasindicator { get; set; }

        [DataMember]
        public int tnIpaddress { get; set; }

        [DataMember]
        public int tnLowestdealer { get; set; }

        [DataMember]
        public int tnUsecommonscripmaster { get; set; }

        [DataMember]
        public int tnVarmargin { get; set; }
    }
}
