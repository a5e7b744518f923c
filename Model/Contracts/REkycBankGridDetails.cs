/*
 * Carries one bank row as a data contract. Nine C* strings are mirrored by nine CTEMP* strings
 * with the same suffixes, alongside CDEFAULTBANK, INDICATION and ITEMPNDICATION. All members are
 * strings with no checks or defaults, so each one the sender leaves out stays null. The element
 * names are the property names as spelled, so any mapping on the other side has to match them
 * character for character.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class REkycBankGridDetails
    {
        [DataMember]
        public string CBANKACC { get; set; }

        [DataMember]
        public string CBANKACCTYPE { get; set; }

        [DataMember]
        public string CBANKCODE { get; set; }

        [DataMember]
        public string CBANKNAME { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CBRANCHMICRCODE { get; set; }

        [DataMember]
        public string CCHEQUENAME { get; set; }

        [DataMember]
        public string CDEFAULTBANK { get; set; }

        [DataMember]
        public string CIFSCCODE { get; set; }

        [DataMember]
        public string CNAMEASPERRESPONCE { get; set; }

        [DataMember]
        public string INDICATION { get; set; }

        [DataMember]
        public string CTEMPBANKACC { get; set; }

        [DataMember]
        public string CTEMPBANKACCTYPE { get; set; }

        [DataMember]
        public string CTEMPBANKCODE { get; set; }

        [DataMember]
        public string CTEMPBANKNAME { get; set; }

        [DataMember]
        public string CTEMPBRANCHCODE { get; set; }

        [DataMember]
        public string CTEMPBRANCHMICRCODE { get; set; }

        [DataMember]
        public string CTEMPCHEQUENAME { get; set; }

        [DataMember]
        public string CTEMPIFSCCODE { get; set; }

        [DataMember]
        public string CTEMPNAMEASPERRESPONCE { get; set; }

        /// <summary>
        /// The serialized element is named exactly ITEMPNDICATION, the property's spelling, so a
        /// mapping on the other side has to use that string.
        /// </summary>
        [DataMember]
        public string ITEMPNDICATION { get; set; }
    }
}
