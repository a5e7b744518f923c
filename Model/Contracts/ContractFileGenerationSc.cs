/*
 * Data contract for one client row in contract file generation; it derives from ModelBase but uses
 * plain auto-properties, so its setters do not go through SetValue. dtStartDate is a string rather
 * than a DateTime, so its format is whatever the sender writes, and NSelect starts false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ContractFileGenerationSc : ModelBase<ContractFileGenerationSc>
    {
        [DataMember]
        public string lcClientCode { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string dtStartDate { get; set; }

        [DataMember]
        public string lcClientName { get; set; }

        [DataMember]
        public string lcBranchCode { get; set; }

        [DataMember]
        public string lcDealerCode { get; set; }

        [DataMember]
        public string lcFamilyCode { get; set; }

        [DataMember]
        public string lcIntroducerCode { get; set; }

        [DataMember]
        public string lcRelationshipCode { get; set; }

        [DataMember]
        public string lcTeamLeader { get; set; }
    }
}
