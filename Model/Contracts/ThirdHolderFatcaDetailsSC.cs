/*
 * Serializable tax-detail record for a third holder. Most values appear as a pair: a code member
 * and a text member. Tax residence, taxpayer id number, payment reason and id type each have four
 * numbered slots, held as separate members rather than as a collection. Three booleans and an
 * IsReadOnly flag complete the record.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ThirdHolderFatcaDetailsSC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }

        /// <summary>
        /// Code members such as THAddressTypeCode sit beside text members such as cTHAddresstype;
        /// both are serialized, and nothing here derives one from the other.
        /// </summary>
        [DataMember]
        public string THAddressTypeCode { get; set; }

        [DataMember]
        public string THCorpServicesCode { get; set; }

        [DataMember]
        public string cTHListedExchCode { get; set; }

        [DataMember]
        public string cTHFFIFEflag { get; set; }

        [DataMember]
        public string THIDtype1Code { get; set; }

        [DataMember]
        public string THIDtype2Code { get; set; }

        [DataMember]
        public string THIDtype3Code { get; set; }

        [DataMember]
        public string THIDtype4Code { get; set; }

        /// <summary>
        /// Reasons 1 to 4 each have a matching Desc member paired by number, so reason 2 goes with
        /// TaxPayReasonTH2Desc.
        /// </summary>
        [DataMember]
        public string TaxPayReasonTH1 { get; set; }

        [DataMember]
        public string TaxPayReasonTH2 { get; set; }

        [DataMember]
        public string TaxPayReasonTH3 { get; set; }

        [DataMember]
        public string TaxPayReasonTH4 { get; set; }

        [DataMember]
        public string cTHTaxexemptcode { get; set; }

        [DataMember]
        public string THSourceofwealthCode { get; set; }

        [DataMember]
        public string cTHAddresstype { get; set; }

        [DataMember]
        public string cTHCorposervice { get; set; }

        [DataMember]
        public string cTHListedExch { get; set; }

        /// <summary>
        /// Residence slot n lines up by number with THTaxresidencenCode and cTHTaxpayidnumbern; an
        /// unused slot stays null.
        /// </summary>
        [DataMember]
        public string cTHTaxresidence1 { get; set; }

        [DataMember]
        public string cTHTaxresidence2 { get; set; }

        [DataMember]
        public string cTHTaxresidence3 { get; set; }

        [DataMember]
        public string cTHTaxresidence4 { get; set; }

        [DataMember]
        public string cTHDatasource { get; set; }

        [DataMember]
        public string cTHFatcaCatCode { get; set; }

        [DataMember]
        public string cTHGIINno { get; set; }

        [DataMember]
        public string THCountryBirthCode { get; set; }

        [DataMember]
        public string THNatureBusinessCode { get; set; }

        [DataMember]
        public string TaxPayReasonTH1Desc { get; set; }

        /// <summary>
        /// These booleans cannot express "unknown": an absent value reads back as false, the same
        /// as an explicit no.
        /// </summary>
        [DataMember]
        public bool InTHPerResident { get; set; }

        [DataMember]
        public bool InTHUSCitizen { get; set; }

        [DataMember]
        public bool InTHUSResident { get; set; }

        /// <summary>
        /// THListedExch, cTHListedExch, cTHListedExchCode and THListedExchName are four distinct
        /// members, each set and read on its own.
        /// </summary>
        [DataMember]
        public string THListedExch { get; set; }

        [DataMember]
        public string THTaxresidence1Code { get; set; }

        [DataMember]
        public string THTaxresidence2Code { get; set; }

        [DataMember]
        public string THTaxresidence3Code { get; set; }

        [DataMember]
        public string THTaxresidence4Code { get; set; }

        [DataMember]
        public string TaxPayReasonTH2Desc { get; set; }

        [DataMember]
        public string TaxPayReasonTH3Desc { get; set; }

        [DataMember]
        public string TaxPayReasonTH4Desc { get; set; }

        [DataMember]
        public string cTHNatureofbusiness { get; set; }

        [DataMember]
        public string cTHPlaceofbirth { get; set; }

        [DataMember]
        public string cTHSourceofwealth { get; set; }

        [DataMember]
        public string cTHTaxpayidnumber1 { get; set; }

        [DataMember]
        public string cTHTaxpayidnumber2 { get; set; }

        [DataMember]
        public string cTHTaxpayidnumber3 { get; set; }

        [DataMember]
        public string cTHTaxpayidnumber4 { get; set; }

        /// <summary>
        /// The declaration date is a string, so no date parsing happens during serialization.
        /// </summary>
        [DataMember]
        public string dtcrsdeclarationTH { get; set; }

        [DataMember]
        public string THListedExchName { get; set; }
    }
}
