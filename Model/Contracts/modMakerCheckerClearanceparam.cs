using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modMakerCheckerClearanceparam
    {
        [DataMember]
        public string tnParticularexchange { get; set; }

        [DataMember]
        public string tcBranchcode { get; set; }

        [DataMember]
        public string tnEntirebranch { get; set; }

        [DataMember]
        public string tnProductcode { get; set; }

        [DataMember]
        public string tnVoucherfilter { get; set; }

        [DataMember]
        public string tcExchangecode { get; set; }

        [DataMember]
        public string tcStartjvnumber { get; set; }

        [DataMember]
        public string tdEnddate { get; set; }

        [DataMember]
        public string tdStartdate { get; set; }

        [DataMember]
        public string tnOnlySpecialjv { get; set; }

        [DataMember]
        public string tcEndjvnumber { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }
    }
}
