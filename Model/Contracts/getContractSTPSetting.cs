/*
 * Carries a flat set of string settings for one client record as a data contract. The members
 * cover client identity, custodian fields with BSE, NSE and MCX prefixes, five text lines, tax and
 * charge fields, and branch print fields. Every member is a string, so flags and amounts travel as
 * text and any parsing happens wherever they are read. No member sets Name or Order, so each wire
 * name equals its property name and DataContractSerializer writes the members alphabetically, not
 * in declaration order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getContractSTPSetting
    {
        /// <summary>
        /// Eight custodian members are declared: BSE and NSE each have a plain, a CURR and an FO
        /// variant, and MCX has CASH and FO only. An element missing on deserialization leaves its
        /// property null, not empty.
        /// </summary>
        [DataMember]
        public string BSECURRCUSTODIAN { get; set; }

        [DataMember]
        public string BSECUSTODIAN { get; set; }

        [DataMember]
        public string BSEFOCUSTODIAN { get; set; }

        [DataMember]
        public string CBANKCODE { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string CLIENTEXCHCD { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CONTDELIVERY { get; set; }

        [DataMember]
        public string CPRINTBRANCHBILL { get; set; }

        [DataMember]
        public string CPRINTBRANCHCONTRACT { get; set; }

        [DataMember]
        public string CSBIREGISTRATION { get; set; }

        [DataMember]
        public string CTAXINCL { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        [DataMember]
        public string CUSTODIANSEBI { get; set; }

        [DataMember]
        public string FIICLIENT { get; set; }

        [DataMember]
        public string FUNDSMANGERCODE { get; set; }

        [DataMember]
        public string INSTCLIENT { get; set; }

        [DataMember]
        public string INSTPAGEBREAK { get; set; }

        /// <summary>
        /// LINE1 to LINE5 are five separate members rather than a collection, so a sixth line needs
        /// a new property and changes the contract's shape.
        /// </summary>
        [DataMember]
        public string LINE1 { get; set; }

        [DataMember]
        public string LINE2 { get; set; }

        [DataMember]
        public string LINE3 { get; set; }

        [DataMember]
        public string LINE4 { get; set; }

        [DataMember]
        public string LINE5 { get; set; }

        [DataMember]
        public string MCXCASHCUSTODIAN { get; set; }

        [DataMember]
        public string MCXFOCUSTODIAN { get; set; }

        [DataMember]
        public string NSECURRCUSTODIAN { get; set; }

        [DataMember]
        public string NSECUSTODIAN { get; set; }

        [DataMember]
        public string NSEFOCUSTODIAN { get; set; }

        [DataMember]
        public string OTHERCHARGES { get; set; }

        [DataMember]
        public string OWNTRADINGAC { get; set; }

        [DataMember]
        public string SERVICETAX { get; set; }

        [DataMember]
        public string STAMPCHARGES { get; set; }

        [DataMember]
        public string STPPROVIDER { get; set; }

        [DataMember]
        public string STTTAXES { get; set; }

        [DataMember]
        public string TURNOVERTAX { get; set; }

        [DataMember]
        public string WAREHOUSINGCLIENT { get; set; }
    }
}
