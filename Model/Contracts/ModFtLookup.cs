using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModFtLookup
    {
        [DataMember]
        public string cTemplateCode { get; set; }

        [DataMember]
        public string NALLOWAUTOSQUAREOFF { get; set; }

        [DataMember]
        public string NALLOWDELORDERSHORTSELLING { get; set; }

        [DataMember]
        public string NALLOWEDPOAQTY { get; set; }

        [DataMember]
        public string NALLOWONLYSQROFFORDERS { get; set; }

        [DataMember]
        public string NCOLLSTOCKFORDELIVERYSELL { get; set; }

        [DataMember]
        public string NDELIVERYALLOWED { get; set; }

        [DataMember]
        public string NDELIVERYMARGINPERCENTAGE { get; set; }

        [DataMember]
        public string NINCLUDECREDITFORSALE { get; set; }

        [DataMember]
        public string NMARGINALLOWED { get; set; }

        [DataMember]
        public string NMARGINPERCENT { get; set; }

        [DataMember]
        public string NOWNORDERSALLOWED { get; set; }

        [DataMember]
        public string NSTOPBUYING { get; set; }

        [DataMember]
        public string NSTOPSELLING { get; set; }

        [DataMember]
        public string NT2TPERCENT { get; set; }

        [DataMember]
        public string instrTemplateCode { get; set; }
    }
}
