/*
 * Data contract for an extended declaration record covering address, identity, tax residence,
 * source of wealth and listing data, mostly as pairs of a code property and a value property. It
 * has no behaviour. Every member is a string except the IsReadOnly flag, and all members are
 * serialized alphabetically whatever their declaration order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FatcaDetailsSC
    {
        /// <summary>
        /// This is the sole non-string member, so it reads false when the sender omits it.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string CorpServicesCode { get; set; }

        [DataMember]
        public string AddressTypeCode { get; set; }

        [DataMember]
        public string ForeignCountry { get; set; }

        [DataMember]
        public string cFFIFEflag { get; set; }

        [DataMember]
        public string cListedExchCode { get; set; }

        /// <summary>
        /// The four IDtypeNCode properties pair with cIDtype1 to cIDtype4 below, and
        /// Taxresidence1Code to Taxresidence4Code pair with cTaxresidence1 to cTaxresidence4. The
        /// class itself neither links nor checks these pairs.
        /// </summary>
        [DataMember]
        public string IDtype1Code { get; set; }

        [DataMember]
        public string IDtype2Code { get; set; }

        [DataMember]
        public string IDtype3Code { get; set; }

        [DataMember]
        public string IDtype4Code { get; set; }

        [DataMember]
        public string cTaxexemptcode { get; set; }

        [DataMember]
        public string SourceofwealthCode { get; set; }

        [DataMember]
        public string Taxresidence1Code { get; set; }

        [DataMember]
        public string Taxresidence2Code { get; set; }

        [DataMember]
        public string Taxresidence3Code { get; set; }

        [DataMember]
        public string Taxresidence4Code { get; set; }

        [DataMember]
        public string cAddresstype { get; set; }

        [DataMember]
        public string cCorposervice { get; set; }

        /// <summary>
        /// cListedExch, cListedExchCode, ListedExch and ListedExchName are four separate members,
        /// so setting one leaves the other three unchanged.
        /// </summary>
        [DataMember]
        public string cListedExch { get; set; }

        [DataMember]
        public string cFatcaCatCode { get; set; }

        [DataMember]
        public string CountryBirthCode { get; set; }

        [DataMember]
        public string cCountryofbirth { get; set; }

        [DataMember]
        public string GIINCodeCode { get; set; }

        [DataMember]
        public string cGIINno { get; set; }

        /// <summary>
        /// The Foreign-prefixed fields form one address block. Telephone, mobile and fax are kept
        /// as strings, so leading zeros and symbols are preserved as sent.
        /// </summary>
        [DataMember]
        public string ForeignAdd1 { get; set; }

        [DataMember]
        public string ForeignAdd2 { get; set; }

        [DataMember]
        public string ForeignAdd3 { get; set; }

        [DataMember]
        public string ForeignCity { get; set; }

        [DataMember]
        public string ForeignFaxno { get; set; }

        [DataMember]
        public string ForeignMobileno { get; set; }

        [DataMember]
        public string ForeignPincode { get; set; }

        [DataMember]
        public string ForeignState { get; set; }

        [DataMember]
        public string ForeignTelphone { get; set; }

        [DataMember]
        public string ListedExch { get; set; }

        [DataMember]
        public string NatureBusinessCode { get; set; }

        [DataMember]
        public string cDatasource { get; set; }

        [DataMember]
        public string cIDtype1 { get; set; }

        [DataMember]
        public string cIDtype2 { get; set; }

        [DataMember]
        public string cIDtype3 { get; set; }

        [DataMember]
        public string cIDtype4 { get; set; }

        /// <summary>
        /// cPlaceofbirth is separate from CountryBirthCode and cCountryofbirth; all three are set
        /// independently.
        /// </summary>
        [DataMember]
        public string cPlaceofbirth { get; set; }

        [DataMember]
        public string cSourceofwealth { get; set; }

        [DataMember]
        public string cTaxresidence1 { get; set; }

        [DataMember]
        public string cTaxresidence2 { get; set; }

        [DataMember]
        public string cTaxresidence3 { get; set; }

        [DataMember]
        public string cTaxresidence4 { get; set; }

        [DataMember]
        public string ListedExchName { get; set; }
    }
}
