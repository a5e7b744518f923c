/*
 * Plain data contract that bundles filter strings for region, zone, branch, dealer, family and
 * subfamily, plus two switches. It has no validation and no defaults of its own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FEFilterParam
    {
        [DataMember]
        public string BranchFilter { get; set; }

        [DataMember]
        public string DealerFilter { get; set; }

        [DataMember]
        public string FamilyFilter { get; set; }

        /// <summary>
        /// This is an int rather than a bool, so values other than 0 and 1 are stored exactly as
        /// given.
        /// </summary>
        [DataMember]
        public int IgnoreSoftProv { get; set; }

        [DataMember]
        public bool RecAddClient { get; set; }

        [DataMember]
        public string RegionFilter { get; set; }

        [DataMember]
        public string SubFamilyFilter { get; set; }

        [DataMember]
        public string ZoneFilter { get; set; }

        [DataMember]
        public string clientType { get; set; }
    }
}
