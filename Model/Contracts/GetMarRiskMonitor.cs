/*
 * Serializable data contract of six string members with no behaviour; when a member's element is
 * absent, that member is left null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetMarRiskMonitor
    {
        [DataMember]
        public string Criteria { get; set; }

        [DataMember]
        public string ValueMem { get; set; }

        [DataMember]
        public string MenuId { get; set; }

        [DataMember]
        public string Terminal { get; set; }

        [DataMember]
        public string Cri_Code { get; set; }

        /// <summary>
        /// The member name starts in lower case, and the serialized name keeps that exact casing.
        /// </summary>
        [DataMember]
        public string tnCriteriavalue { get; set; }
    }
}
