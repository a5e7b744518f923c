/*
 * Carries client detail codes and descriptions as a data contract, many as code and description
 * string pairs such as Caddressproofcode with Caddressproofdesc. IsReadOnly and CPoliticalRelation
 * are bools, dtbusinessdt is a nullable DateTime, and every other member is a string, including
 * the dates.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class KraClientDetailsSC
    {
        [DataMember]
        public string Caddressproofrefid { get; set; }

        [DataMember]
        public string Cpfraddressproofrefid { get; set; }

        [DataMember]
        public string Caddressproofcode { get; set; }

        /// <summary>
        /// Dates here are strings, so this type checks neither their format nor their range.
        /// </summary>
        [DataMember]
        public string Daddressproofdate { get; set; }

        [DataMember]
        public string Centitycode { get; set; }

        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string CCoraddressproofcode { get; set; }

        [DataMember]
        public string Ccompanycode { get; set; }

        [DataMember]
        public string Cnationalitydesc { get; set; }

        /// <summary>
        /// A string, unlike the bool CPoliticalRelation further down; the two are separate members
        /// and nothing here keeps them consistent.
        /// </summary>
        [DataMember]
        public string CPoliticalExposed { get; set; }

        [DataMember]
        public string Cnationalitycode { get; set; }

        [DataMember]
        public string Cpanexempted { get; set; }

        [DataMember]
        public string Coccupationdesc { get; set; }

        [DataMember]
        public string Cresdstatuscode { get; set; }

        [DataMember]
        public string Cdocsubmissioncode { get; set; }

        [DataMember]
        public string Cidproofcode { get; set; }

        [DataMember]
        public string Cmasterrelatioshipcode { get; set; }

        [DataMember]
        public string Cnriproofcode { get; set; }

        [DataMember]
        public string Cpanexemptcode { get; set; }

        [DataMember]
        public string Cpepstatuscode { get; set; }

        [DataMember]
        public string Caddressproofdesc { get; set; }

        [DataMember]
        public string Coccupationcode { get; set; }

        [DataMember]
        public string Cplaceofincorporation { get; set; }

        /// <summary>
        /// Nullable, so an absent date serializes as null instead of DateTime.MinValue as a plain
        /// DateTime would.
        /// </summary>
        [DataMember]
        public DateTime? dtbusinessdt { get; set; }

        [DataMember]
        public string CCoraddressproofdesc { get; set; }

        [DataMember]
        public string CFatherSpouseCode { get; set; }

        [DataMember]
        public bool CPoliticalRelation { get; set; }

        [DataMember]
        public string CPreFix { get; set; }

        [DataMember]
        public string Cothercountrycode { get; set; }

        [DataMember]
        public string Cperaddressproofcode { get; set; }

        [DataMember]
        public string CNameasperPan { get; set; }

        [DataMember]
        public string CorpCinFlag { get; set; }

        [DataMember]
        public string Cresdstatusdesc { get; set; }

        [DataMember]
        public string Dpfraddressproofdate { get; set; }

        /// <summary>
        /// Kept apart from Caddressproofrefid, as Maskedpfraddressproofrefid is from
        /// Cpfraddressproofrefid; nothing here derives one value from the other, so each pair is
        /// filled separately.
        /// </summary>
        [DataMember]
        public string Maskedaddressproofrefid { get; set; }

        [DataMember]
        public string Maskedpfraddressproofrefid { get; set; }
    }
}
