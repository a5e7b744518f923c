/*
 * Holds reference details as a data contract: identity and proof ids, address, contact,
 * occupation, director and UBO flags, and five tax-pay reasons. Every property stores its value in
 * a private field. The getter returns that field directly, and the setter passes the field by
 * reference, the new value and the property's name to SetValue inherited from
 * ModelBase<getReferenceMaster>. Because [DataMember] sits on the properties, deserialization also
 * writes through those setters and so through SetValue. Most members are strings that start as
 * null; NROWNUMBER and NPINCODE are ints starting at 0, and ReadOnly is a bool starting at false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getReferenceMaster : ModelBase<getReferenceMaster>
    {
        /// <summary>
        /// Backing fields carry no [DataMember], so the m_ names never appear in serialized output;
        /// only the property names do.
        /// </summary>
        private string m_CAGEPROOF;

        /// <summary>
        /// Without a Name setting, the property name, casing included, becomes the element name, so
        /// incoming data must spell CAGEPROOF exactly this way.
        /// </summary>
        [DataMember]
        public string CAGEPROOF
        {
            get { return m_CAGEPROOF; }
            // The name argument is a plain string literal that the compiler does not link to the
            // property, so renaming CAGEPROOF alone leaves SetValue receiving the old name; the
            // same holds for every setter in this class.
            set { SetValue(ref m_CAGEPROOF, value, "CAGEPROOF"); }
        }

        /// <summary>
        /// With no Order values set, members are written in alphabetical order of name rather than
        /// in the order they are declared here, so reordering these declarations does not change
        /// the serialized output.
        /// </summary>
        private string m_CDESIGNATION;

        [DataMember]
        public string CDESIGNATION
        {
            get { return m_CDESIGNATION; }
            set { SetValue(ref m_CDESIGNATION, value, "CDESIGNATION"); }
        }

        private string m_CFINANCIALYEAR;

        [DataMember]
        public string CFINANCIALYEAR
        {
            get { return m_CFINANCIALYEAR; }
            set { SetValue(ref m_CFINANCIALYEAR, value, "CFINANCIALYEAR"); }
        }

        private string m_CFIRMNUMBER;

        [DataMember]
        public string CFIRMNUMBER
        {
            get { return m_CFIRMNUMBER; }
            set { SetValue(ref m_CFIRMNUMBER, value, "CFIRMNUMBER"); }
        }

        private string m_CMAINADDPROOFID;

        [DataMember]
        public string CMAINADDPROOFID
        {
            get { return m_CMAINADDPROOFID; }
            set { SetValue(ref m_CMAINADDPROOFID, value, "CMAINADDPROOFID"); }
        }

        private string m_CUNIQUEID;

        [DataMember]
        public string CUNIQUEID
        {
            get { return m_CUNIQUEID; }
            set { SetValue(ref m_CUNIQUEID, value, "CUNIQUEID"); }
        }

        private string m_cAddressType;

        /// <summary>
        /// cAddressType and cAddresstypedesc are separate members whose element names are matched
        /// case-sensitively, and setting the type does not fill in the description.
        /// </summary>
        [DataMember]
        public string cAddressType
        {
            get { return m_cAddressType; }
            set { SetValue(ref m_cAddressType, value, "cAddressType"); }
        }

        private string m_cAddresstypedesc;

        [DataMember]
        public string cAddresstypedesc
        {
            get { return m_cAddresstypedesc; }
            set { SetValue(ref m_cAddresstypedesc, value, "cAddresstypedesc"); }
        }

        private string m_COCCUPATIONCODE;

        [DataMember]
        public string COCCUPATIONCODE
        {
            get { return m_COCCUPATIONCODE; }
            set { SetValue(ref m_COCCUPATIONCODE, value, "COCCUPATIONCODE"); }
        }

        private int m_NROWNUMBER;

        /// <summary>
        /// An int, so when the member is missing from incoming data its setter is not called and it
        /// stays 0.
        /// </summary>
        [DataMember]
        public int NROWNUMBER
        {
            get { return m_NROWNUMBER; }
            set { SetValue(ref m_NROWNUMBER, value, "NROWNUMBER"); }
        }

        private bool m_ReadOnly;

        /// <summary>
        /// A bool here, while getReasonMaster carries ReadOnly as a string, so values must be
        /// converted when moving between the two contracts; an absent value leaves this one false.
        /// </summary>
        [DataMember]
        public bool ReadOnly
        {
            get { return m_ReadOnly; }
            set { SetValue(ref m_ReadOnly, value, "ReadOnly"); }
        }

        private string m_cMaskedproofdoc;

        [DataMember]
        public string cMaskedproofdoc
        {
            get { return m_cMaskedproofdoc; }
            set { SetValue(ref m_cMaskedproofdoc, value, "cMaskedproofdoc"); }
        }

        private string m_CADDRESS1;

        /// <summary>
        /// The address is held as three independent lines, CADDRESS1 to CADDRESS3, with city,
        /// state, country and NPINCODE kept in their own members, and no combined check ties them
        /// together here.
        /// </summary>
        [DataMember]
        public string CADDRESS1
        {
            get { return m_CADDRESS1; }
            set { SetValue(ref m_CADDRESS1, value, "CADDRESS1"); }
        }

        private string m_CADDRESS2;

        [DataMember]
        public string CADDRESS2
        {
            get { return m_CADDRESS2; }
            set { SetValue(ref m_CADDRESS2, value, "CADDRESS2"); }
        }

        private string m_CADDRESS3;

        [DataMember]
        public string CADDRESS3
        {
            get { return m_CADDRESS3; }
            set { SetValue(ref m_CADDRESS3, value, "CADDRESS3"); }
        }

        private string m_CCITY;

        [DataMember]
        public string CCITY
        {
            get { return m_CCITY; }
            set { SetValue(ref m_CCITY, value, "CCITY"); }
        }

        private string m_CDIRECTORID;

        [DataMember]
        public string CDIRECTORID
        {
            get { return m_CDIRECTORID; }
            set { SetValue(ref m_CDIRECTORID, value, "CDIRECTORID"); }
        }

        private string m_CEMAILID;

        [DataMember]
        public string CEMAILID
        {
            get { return m_CEMAILID; }
            set { SetValue(ref m_CEMAILID, value, "CEMAILID"); }
        }

        private string m_CFATCAPLACEOFBIRTH;

        [DataMember]
        public string CFATCAPLACEOFBIRTH
        {
            get { return m_CFATCAPLACEOFBIRTH; }
            set { SetValue(ref m_CFATCAPLACEOFBIRTH, value, "CFATCAPLACEOFBIRTH"); }
        }

        private string m_CFATHERSPOUSEFLAG;

        [DataMember]
        public string CFATHERSPOUSEFLAG
        {
            get { return m_CFATHERSPOUSEFLAG; }
            set { SetValue(ref m_CFATHERSPOUSEFLAG, value, "CFATHERSPOUSEFLAG"); }
        }

        private string m_CFATHERSPOUSEPREFIX;

        [DataMember]
        public string CFATHERSPOUSEPREFIX
        {
            get { return m_CFATHERSPOUSEPREFIX; }
            set { SetValue(ref m_CFATHERSPOUSEPREFIX, value, "CFATHERSPOUSEPREFIX"); }
        }

        private string m_COTHERKYCDOCUMENT;

        [DataMember]
        public string COTHERKYCDOCUMENT
        {
            get { return m_COTHERKYCDOCUMENT; }
            set { SetValue(ref m_COTHERKYCDOCUMENT, value, "COTHERKYCDOCUMENT"); }
        }

        private string m_COTHEROCCUPATION;

        [DataMember]
        public string COTHEROCCUPATION
        {
            get { return m_COTHEROCCUPATION; }
            set { SetValue(ref m_COTHEROCCUPATION, value, "COTHEROCCUPATION"); }
        }

        private string m_CREFERENCEID;

        [DataMember]
        public string CREFERENCEID
        {
            get { return m_CREFERENCEID; }
            set { SetValue(ref m_CREFERENCEID, value, "CREFERENCEID"); }
        }

        private string m_CSTATE;

        [DataMember]
        public string CSTATE
        {
            get { return m_CSTATE; }
            set { SetValue(ref m_CSTATE, value, "CSTATE"); }
        }

        private string m_CSTDISDCODE;

        /// <summary>
        /// CSTDISDCODE and the telephone members are strings, so leading zeros and characters such
        /// as + are kept exactly as supplied.
        /// </summary>
        [DataMember]
        public string CSTDISDCODE
        {
            get { return m_CSTDISDCODE; }
            set { SetValue(ref m_CSTDISDCODE, value, "CSTDISDCODE"); }
        }

        private string m_CTELEPHONE1;

        [DataMember]
        public string CTELEPHONE1
        {
            get { return m_CTELEPHONE1; }
            set { SetValue(ref m_CTELEPHONE1, value, "CTELEPHONE1"); }
        }

        private string m_CTELEPHONE2;

        [DataMember]
        public string CTELEPHONE2
        {
            get { return m_CTELEPHONE2; }
            set { SetValue(ref m_CTELEPHONE2, value, "CTELEPHONE2"); }
        }

        private string m_CUNIENROLID;

        [DataMember]
        public string CUNIENROLID
        {
            get { return m_CUNIENROLID; }
            set { SetValue(ref m_CUNIENROLID, value, "CUNIENROLID"); }
        }

        private int m_NPINCODE;

        /// <summary>
        /// An int, so leading zeros are lost: an input of 012345 is held as 12345, and text that is
        /// not a whole number cannot be stored here.
        /// </summary>
        [DataMember]
        public int NPINCODE
        {
            get { return m_NPINCODE; }
            set { SetValue(ref m_NPINCODE, value, "NPINCODE"); }
        }

        private string m_crelid;

        /// <summary>
        /// Lowercase crelid and uppercase members such as CREFERENCEID and CCODE are distinct, and
        /// because element names are case-sensitive, data sent as CRELID would not fill crelid.
        /// </summary>
        [DataMember]
        public string crelid
        {
            get { return m_crelid; }
            set { SetValue(ref m_crelid, value, "crelid"); }
        }

        private string m_CCODE;

        [DataMember]
        public string CCODE
        {
            get { return m_CCODE; }
            set { SetValue(ref m_CCODE, value, "CCODE"); }
        }

        private string m_cAuthorizesign;

        [DataMember]
        public string cAuthorizesign
        {
            get { return m_cAuthorizesign; }
            set { SetValue(ref m_cAuthorizesign, value, "cAuthorizesign"); }
        }

        private string m_cDirector;

        [DataMember]
        public string cDirector
        {
            get { return m_cDirector; }
            set { SetValue(ref m_cDirector, value, "cDirector"); }
        }

        private string m_cIsUBO;

        /// <summary>
        /// cIsUBO, like cDirector and cAuthorizesign, is a string rather than a bool, so any text
        /// is accepted and whatever reads it decides which values mean yes or no.
        /// </summary>
        [DataMember]
        public string cIsUBO
        {
            get { return m_cIsUBO; }
            set { SetValue(ref m_cIsUBO, value, "cIsUBO"); }
        }

        private string m_CCOUNTRY;

        [DataMember]
        public string CCOUNTRY
        {
            get { return m_CCOUNTRY; }
            set { SetValue(ref m_CCOUNTRY, value, "CCOUNTRY"); }
        }

        private string m_cIDType;

        [DataMember]
        public string cIDType
        {
            get { return m_cIDType; }
            set { SetValue(ref m_cIDType, value, "cIDType"); }
        }

        private string m_cKycDocuments;

        [DataMember]
        public string cKycDocuments
        {
            get { return m_cKycDocuments; }
            set { SetValue(ref m_cKycDocuments, value, "cKycDocuments"); }
        }

        private string m_cTaxPayReason1;

        /// <summary>
        /// The five cTaxPayReason members repeat the same-named strings on getReasonMaster as five
        /// separate slots, and any slot not supplied stays null.
        /// </summary>
        [DataMember]
        public string cTaxPayReason1
        {
            get { return m_cTaxPayReason1; }
            set { SetValue(ref m_cTaxPayReason1, value, "cTaxPayReason1"); }
        }

        private string m_cTaxPayReason2;

        [DataMember]
        public string cTaxPayReason2
        {
            get { return m_cTaxPayReason2; }
            set { SetValue(ref m_cTaxPayReason2, value, "cTaxPayReason2"); }
        }

        private string m_cTaxPayReason3;

        [DataMember]
        public string cTaxPayReason3
        {
            get { return m_cTaxPayReason3; }
            set { SetValue(ref m_cTaxPayReason3, value, "cTaxPayReason3"); }
        }

        private string m_cTaxPayReason4;

        [DataMember]
        public string cTaxPayReason4
        {
            get { return m_cTaxPayReason4; }
            set { SetValue(ref m_cTaxPayReason4, value, "cTaxPayReason4"); }
        }

        private string m_cTaxPayReason5;

        [DataMember]
        public string cTaxPayReason5
        {
            get { return m_cTaxPayReason5; }
            set { SetValue(ref m_cTaxPayReason5, value, "cTaxPayReason5"); }
        }
    }
}
