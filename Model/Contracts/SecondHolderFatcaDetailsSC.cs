/*
 * Carries SH-prefixed fields in numbered groups of four (ID type codes, TaxPayReasonSH reasons and
 * their Desc texts, tax residences and their codes, tax-pay id numbers) plus three bool flags.
 * Slots line up by number only. Nothing in the type ties SHIDtype1Code to cSHTaxresidence1 or
 * TaxPayReasonSH1, so any pairing is left to the code that fills them. Code and display pairs such
 * as cSHListedExch, SHListedExch and SHListedExchName are also separate members that are not kept
 * in step here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SecondHolderFatcaDetailsSC
    {
        /// <summary>
        /// IsReadOnly, like the three In-prefixed bools further down, arrives as false when a
        /// sender omits it.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string SHCorpServicesCode { get; set; }

        [DataMember]
        public string SHAddressTypeCode { get; set; }

        [DataMember]
        public string cSHFFIFEflag { get; set; }

        [DataMember]
        public string SHIDtype1Code { get; set; }

        [DataMember]
        public string SHIDtype2Code { get; set; }

        [DataMember]
        public string SHIDtype3Code { get; set; }

        [DataMember]
        public string SHIDtype4Code { get; set; }

        /// <summary>
        /// The four TaxPayReasonSH members hold reasons by slot number, and their Desc counterparts
        /// are declared further down and set independently.
        /// </summary>
        [DataMember]
        public string TaxPayReasonSH1 { get; set; }

        [DataMember]
        public string TaxPayReasonSH2 { get; set; }

        [DataMember]
        public string TaxPayReasonSH3 { get; set; }

        [DataMember]
        public string TaxPayReasonSH4 { get; set; }

        [DataMember]
        public string cSHListedExchCode { get; set; }

        [DataMember]
        public string cSHTaxexemptcode { get; set; }

        [DataMember]
        public string SHSourceofwealthCode { get; set; }

        [DataMember]
        public string cSHAddresstype { get; set; }

        [DataMember]
        public string cSHCorposervice { get; set; }

        [DataMember]
        public string cSHListedExch { get; set; }

        [DataMember]
        public string cSHTaxresidence1 { get; set; }

        [DataMember]
        public string cSHTaxresidence2 { get; set; }

        [DataMember]
        public string cSHTaxresidence3 { get; set; }

        [DataMember]
        public string cSHTaxresidence4 { get; set; }

        [DataMember]
        public string cSHFatcaCatCode { get; set; }

        [DataMember]
        public string cSHDatasource { get; set; }

        [DataMember]
        public string cSHGIINno { get; set; }

        [DataMember]
        public string SHCountryBirthCode { get; set; }

        [DataMember]
        public string SHNatureBusinessCode { get; set; }

        /// <summary>
        /// The Desc for slot 1 sits apart from the Desc members for slots 2 to 4. Declaration order
        /// does not matter to the serializer, which orders members that have no Order value
        /// alphabetically.
        /// </summary>
        [DataMember]
        public string TaxPayReasonSH1Desc { get; set; }

        [DataMember]
        public bool InSHPerResident { get; set; }

        [DataMember]
        public bool InSHUSCitizen { get; set; }

        [DataMember]
        public bool InSHUSResident { get; set; }

        [DataMember]
        public string SHListedExch { get; set; }

        [DataMember]
        public string SHTaxresidence1Code { get; set; }

        [DataMember]
        public string SHTaxresidence2Code { get; set; }

        [DataMember]
        public string SHTaxresidence3Code { get; set; }

        [DataMember]
        public string SHTaxresidence4Code { get; set; }

        [DataMember]
        public string TaxPayReasonSH2Desc { get; set; }

        [DataMember]
        public string TaxPayReasonSH3Desc { get; set; }

        [DataMember]
        public string TaxPayReasonSH4Desc { get; set; }

        [DataMember]
        public string cSHNatureofbusiness { get; set; }

        [DataMember]
        public string cSHPlaceofbirth { get; set; }

        [DataMember]
        public string cSHSourceofwealth { get; set; }

        /// <summary>
        /// Tax-pay id numbers are strings, so letters and leading zeros survive exactly as entered.
        /// </summary>
        [DataMember]
        public string cSHTaxpayidnumber1 { get; set; }

        [DataMember]
        public string cSHTaxpayidnumber2 { get; set; }

        [DataMember]
        public string cSHTaxpayidnumber3 { get; set; }

        [DataMember]
        public string cSHTaxpayidnumber4 { get; set; }

        /// <summary>
        /// This is text like the other date-named members in these contracts, with no parsing here.
        /// </summary>
        [DataMember]
        public string dtcrsdeclarationSH { get; set; }

        [DataMember]
        public string SHListedExchName { get; set; }
    }
}
