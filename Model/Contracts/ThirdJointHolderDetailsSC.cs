/*
 * Serializable contact details for a third joint holder: city, state, country, email, mobile, a
 * PanNo string and nationality, with a read-only flag.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ThirdJointHolderDetailsSC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string CThirdHolCity { get; set; }

        [DataMember]
        public string CThirdHolCountry { get; set; }

        [DataMember]
        public string CThirdHolEmail { get; set; }

        [DataMember]
        public string CThirdHolMobile { get; set; }

        [DataMember]
        public string CThirdHolPanNo { get; set; }

        [DataMember]
        public string CThirdHolState { get; set; }

        /// <summary>
        /// Nationality travels both as a value and as a description; the two are set independently
        /// and are not checked against each other.
        /// </summary>
        [DataMember]
        public string CThirdHolNationality { get; set; }

        [DataMember]
        public string CThirdHolNationalityDesc { get; set; }
    }
}
