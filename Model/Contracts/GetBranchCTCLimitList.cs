/*
 * Data contract for one branch limit row; the limit and margin figures are typed as strings, so
 * numeric parsing and formatting happen outside this type and any text is accepted.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBranchCTCLimitList
    {
        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string NCREDITUPTO { get; set; }

        [DataMember]
        public string NCRNETAVAILABLEMARGIN { get; set; }

        [DataMember]
        public string NDEBITUPTO { get; set; }

        [DataMember]
        public string NDRNETAVAILABLEMARGIN { get; set; }
    }
}
