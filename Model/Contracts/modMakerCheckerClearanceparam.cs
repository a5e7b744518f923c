using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modMakerCheckerClearanceparam
    {
        [DataMember]
        public int tnParticularexchange { get; set; }

        [DataMember]
        public string tcBranchcode { get; set; }

        [DataMember]
        public int tnEntirebranch { get; set; }

        [DataMember]
        public int tnProductcode { get; set; }

        [DataMember]
        public int tnVoucherfilter { get; set; }

        [DataMember]
        public string tcExchangecode { get; set; }

        [DataMember]
        public string tcStartjvnumber { get; set; }

        [DataMember]
        public DateTime tdEnddate { get; set; }

        [DataMember]
        public DateTime tdStartdate { get; set; }

        [DataMember]
        public int tnOnlySpecialjv { get; set; }

        [DataMember]
        public string tcEndjvnumber { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }
    }
}
