using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getReferenceMaster
    {
        [DataMember]
        public string CAGEPROOF { get; set; }

        [DataMember]
        public string CDESIGNATION { get; set; }

        [DataMember]
        public string CFINANCIALYEAR { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string CMAINADDPROOFID { get; set; }

        [DataMember]
        public string CUNIQUEID { get; set; }

        [DataMember]
        public string cAddressType { get; set; }

        [DataMember]
        public string cAddresstypedesc { get; set; }

        [DataMember]
        public string COCCUPATIONCODE { get; set; }

        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public bool ReadOnly { get; set; }

        [DataMember]
        public string cMaskedproofdoc { get; set; }

        [DataMember]
        public string CADDRESS1 { get; set; }

        [DataMember]
        public string CADDRESS2 { get; set; }

        [DataMember]
        public string CADDRESS3 { get; set; }

        [DataMember]
        public string CCITY { get; set; }

        [DataMember]
        public string CDIRECTORID { get; set; }

        [DataMember]
        public string CEMAILID { get; set; }

        [DataMember]
        public string CFATCAPLACEOFBIRTH { get; set; }

        [DataMember]
        public string CFATHERSPOUSEFLAG { get; set; }

        [DataMember]
        public string CFATHERSPOUSEPREFIX { get; set; }

        [DataMember]
        public string COTHERKYCDOCUMENT { get; set; }

        [DataMember]
        public string COTHEROCCUPATION { get; set; }

        [DataMember]
        public string CREFERENCEID { get; set; }

        [DataMember]
        public string CSTATE { get; set; }

        [DataMember]
        public string CSTDISDCODE { get; set; }

        [DataMember]
        public string CTELEPHONE1 { get; set; }

        [DataMember]
        public string CTELEPHONE2 { get; set; }

        [DataMember]
        public string CUNIENROLID { get; set; }

        [DataMember]
        public int NPINCODE { get; set; }

        [DataMember]
        public string crelid { get; set; }

        [DataMember]
        public string CCODE { get; set; }

        [DataMember]
        public string cAuthorizesign { get; set; }

        [DataMember]
        public string cDirector { get; set; }

        [DataMember]
        public string cIsUBO { get; set; }

        [DataMember]
        public string CCOUNTRY { get; set; }

        [DataMember]
        public string cIDType { get; set; }

        [DataMember]
        public string cKycDocuments { get; set; }

        [DataMember]
        public string cTaxPayReason1 { get; set; }

        [DataMember]
        public string cTaxPayReason2 { get; set; }

        [DataMember]
        public string cTaxPayReason3 { get; set; }

        [DataMember]
        public string cTaxPayReason4 { get; set; }

        [DataMember]
        public string cTaxPayReason5 { get; set; }
    }
}
