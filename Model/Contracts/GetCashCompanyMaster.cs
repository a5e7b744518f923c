/*
 * Data contract for one company row mixing string settings with int markers; numeric-sounding
 * values such as HAIRCUT, MAXLIMIT and VALFACTOR are strings that callers must parse, while the
 * LN-prefixed members and most N-prefixed ones are ints that default to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCashCompanyMaster
    {
        [DataMember]
        public string COMPANYCODE { get; set; }

        [DataMember]
        public string EXCLUDESTT { get; set; }

        [DataMember]
        public string BONDCOMPANYSTAMP { get; set; }

        [DataMember]
        public string COMPULSORYDEMAT { get; set; }

        [DataMember]
        public string CSCRIPTYPE { get; set; }

        [DataMember]
        public string CSECTOR { get; set; }

        [DataMember]
        public string EQUITYORIENTED { get; set; }

        [DataMember]
        public string HAIRCUT { get; set; }

        [DataMember]
        public string INTERNALCODE { get; set; }

        [DataMember]
        public int LNDPSCRIP { get; set; }

        [DataMember]
        public int LNEXCHANGESCRIP { get; set; }

        [DataMember]
        public int LNGILTSCRIP { get; set; }

        [DataMember]
        public int LNRIGHTSSCRIP { get; set; }

        [DataMember]
        public string MAXLIMIT { get; set; }

        [DataMember]
        public int NCASHAPPROVEDSCRIP { get; set; }

        /// <summary>
        /// NIFITYSCRIP is a string even though similar members around it are ints, so a value moved
        /// between them needs conversion.
        /// </summary>
        [DataMember]
        public string NIFITYSCRIP { get; set; }

        [DataMember]
        public int NRECORDNO { get; set; }

        [DataMember]
        public int NT1SCRIP { get; set; }

        [DataMember]
        public int NWARRANTSCRIP { get; set; }

        [DataMember]
        public string TELNOFEN { get; set; }

        [DataMember]
        public string VALFACTOR { get; set; }

        /// <summary>
        /// nMtfValFact and VALFACTOR are separate strings; the serializer matches names
        /// case-sensitively, so nMtfValFact and nexcludestamp must arrive with that lowercase
        /// spelling.
        /// </summary>
        [DataMember]
        public string nMtfValFact { get; set; }

        [DataMember]
        public int nexcludestamp { get; set; }
    }
}
