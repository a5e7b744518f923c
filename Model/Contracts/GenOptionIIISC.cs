/*
 * A serializable option set whose members are all strings except three ints: NINSTPARENTSCHEME,
 * NBTSTCLIENT and NNBFCTRANSFER. The numbered groups CPARTICIPANTCODE1 to 5 and CINCOMINGNO1 to 3
 * are separate properties, not arrays, so adding a slot means adding a property.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GenOptionIIISC
    {
        [DataMember]
        public string CCONTRACTDELIVERY { get; set; }

        [DataMember]
        public string CBILLDELIVERY { get; set; }

        [DataMember]
        public string CSHARESDELIVERY { get; set; }

        [DataMember]
        public string CDEMATGRADE { get; set; }

        [DataMember]
        public string CPARTICIPANTCODE1 { get; set; }

        [DataMember]
        public string CPARTICIPANTCODE2 { get; set; }

        [DataMember]
        public string CPARTICIPANTCODE3 { get; set; }

        [DataMember]
        public string CPARTICIPANTCODE4 { get; set; }

        [DataMember]
        public string CPARTICIPANTCODE5 { get; set; }

        [DataMember]
        public string CBSECUSTODIAN { get; set; }

        [DataMember]
        public string CNSECUSTODIAN { get; set; }

        [DataMember]
        public int NINSTPARENTSCHEME { get; set; }

        [DataMember]
        public string CINSTBACKOFFCODE { get; set; }

        /// <summary>
        /// N-prefixed but a string, as are the N members after it through NLEINAPPLICABLE;
        /// NBTSTCLIENT and NNBFCTRANSFER are int.
        /// </summary>
        [DataMember]
        public string NTAXESALLINCLUSIVE { get; set; }

        [DataMember]
        public string CBANKFORCMS { get; set; }

        [DataMember]
        public string NENABLEWAPSERVICES { get; set; }

        [DataMember]
        public string NSENDSTOCKPRICES { get; set; }

        [DataMember]
        public string NENABLECOMPANYREPORT { get; set; }

        [DataMember]
        public string CINCOMINGNO1 { get; set; }

        [DataMember]
        public string CINCOMINGNO2 { get; set; }

        [DataMember]
        public string CINCOMINGNO3 { get; set; }

        [DataMember]
        public string NSEBIMTFALLOWED { get; set; }

        [DataMember]
        public string NLEINAPPLICABLE { get; set; }

        /// <summary>
        /// An int, so a value missing from the payload reads as 0.
        /// </summary>
        [DataMember]
        public int NBTSTCLIENT { get; set; }

        [DataMember]
        public int NNBFCTRANSFER { get; set; }
    }
}
