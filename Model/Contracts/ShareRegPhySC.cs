/*
 * Carries one record in a data contract, and every member is a string, including the date and
 * quantity members. Any parsing or formatting therefore happens in the code that fills or reads
 * this class. Without Order settings, the serializer writes members in alphabetical order, not in
 * declaration order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShareRegPhySC
    {
        [DataMember]
        public string CGIVENNAME { get; set; }

        [DataMember]
        public string CGIVENTO { get; set; }

        [DataMember]
        public string CRECFROM { get; set; }

        [DataMember]
        public string CRECNAME { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CCERTIFICATENO { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CFOLIONAME1 { get; set; }

        [DataMember]
        public string CFOLIONAME2 { get; set; }

        [DataMember]
        public string CFOLIONAME3 { get; set; }

        [DataMember]
        public string CFOLIONO { get; set; }

        [DataMember]
        public string CINTRODUCER { get; set; }

        /// <summary>
        /// DTDDATE and DTRANSACTIONDATE are strings, not DateTime, so nothing here enforces a date
        /// format. An unset value serializes as null.
        /// </summary>
        [DataMember]
        public string DTDDATE { get; set; }

        [DataMember]
        public string DTRANSACTIONDATE { get; set; }

        /// <summary>
        /// The N-prefixed members from here on are also strings, so checks such as a quantity being
        /// non-negative are left to callers.
        /// </summary>
        [DataMember]
        public string NBREAKQTY { get; set; }

        [DataMember]
        public string NENDDISTNO { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }

        [DataMember]
        public string NSTARTDISTNO { get; set; }

        [DataMember]
        public string NTOTALQTY { get; set; }

        [DataMember]
        public string NTRANNUMBER { get; set; }
    }
}
