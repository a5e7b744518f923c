/*
 * Data contract holding declaration fields: four reason codes with descriptions, plus nationality,
 * birth country, birth city and country code fields repeated with the suffixes gur, se, th and fh,
 * and three yes/no flags. Every member is an independent auto-property, so nothing keeps a code
 * and its description in step. Unset strings are null and unset bools are false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FatcaDetailsISC
    {
        /// <summary>
        /// Each TaxPayReasonN pairs with TaxPayReasonNDesc further down, and the caller must set
        /// both sides.
        /// </summary>
        [DataMember]
        public string TaxPayReason1 { get; set; }

        [DataMember]
        public string TaxPayReason2 { get; set; }

        [DataMember]
        public string TaxPayReason3 { get; set; }

        [DataMember]
        public string TaxPayReason4 { get; set; }

        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string Cnationalitycodegur { get; set; }

        [DataMember]
        public string Cnationalitycodese { get; set; }

        [DataMember]
        public string Cnationalitycodeth { get; set; }

        [DataMember]
        public string cCountryofbirthgur { get; set; }

        [DataMember]
        public string cCountryofbirthse { get; set; }

        [DataMember]
        public string cCountryofbirthth { get; set; }

        [DataMember]
        public string Cnationalitydescgur { get; set; }

        [DataMember]
        public string Cnationalitydescse { get; set; }

        [DataMember]
        public string Cnationalitydescth { get; set; }

        [DataMember]
        public bool InPerResident { get; set; }

        [DataMember]
        public bool InUSCitizen { get; set; }

        [DataMember]
        public bool InUSResident { get; set; }

        [DataMember]
        public string TaxPayReason1Desc { get; set; }

        [DataMember]
        public string TaxPayReason2Desc { get; set; }

        [DataMember]
        public string TaxPayReason3Desc { get; set; }

        [DataMember]
        public string TaxPayReason4Desc { get; set; }

        /// <summary>
        /// Only the city and country code groups have an fh variant; the nationality and
        /// country-of-birth groups stop at gur, se and th.
        /// </summary>
        [DataMember]
        public string cCityofbirthfh { get; set; }

        [DataMember]
        public string cCityofbirthgur { get; set; }

        [DataMember]
        public string cCityofbirthse { get; set; }

        [DataMember]
        public string cCityofbirthth { get; set; }

        [DataMember]
        public string cCountryCodefh { get; set; }

        [DataMember]
        public string cCountryCodegur { get; set; }

        [DataMember]
        public string cCountryCodese { get; set; }

        [DataMember]
        public string cCountryCodeth { get; set; }

        /// <summary>
        /// This is typed as a string rather than a DateTime, so its format is whatever the sender
        /// supplies; no parsing happens here.
        /// </summary>
        [DataMember]
        public string dtcrsdeclaration { get; set; }
    }
}
