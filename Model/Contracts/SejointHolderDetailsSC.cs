/*
 * Carries CSeHol-prefixed contact and identity strings plus an IsReadOnly flag; each string
 * arrives as null when not set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SejointHolderDetailsSC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string CSeHolCity { get; set; }

        [DataMember]
        public string CSeHolCountry { get; set; }

        [DataMember]
        public string CSeHolEmail { get; set; }

        [DataMember]
        public string CSeHolMobile { get; set; }

        [DataMember]
        public string CSeHolPanNo { get; set; }

        [DataMember]
        public string CSeHolState { get; set; }

        /// <summary>
        /// The nationality code and its Desc text are separate members, so nothing here keeps them
        /// consistent.
        /// </summary>
        [DataMember]
        public string CSeHolNationality { get; set; }

        [DataMember]
        public string CSeHolNationalityDesc { get; set; }
    }
}
