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
        public string LNDPSCRIP { get; set; }

        [DataMember]
        public string LNEXCHANGESCRIP { get; set; }

        [DataMember]
        public string LNGILTSCRIP { get; set; }

        [DataMember]
        public string LNRIGHTSSCRIP { get; set; }

        [DataMember]
        public string MAXLIMIT { get; set; }

        [DataMember]
        public string NCASHAPPROVEDSCRIP { get; set; }

        [DataMember]
        public string NIFITYSCRIP { get; set; }

        [DataMember]
        public string NRECORDNO { get; set; }

        [DataMember]
        public string NT1SCRIP { get; set; }

        [DataMember]
        public string NWARRANTSCRIP { get; set; }

        [DataMember]
        public string TELNOFEN { get; set; }

        [DataMember]
        public string VALFACTOR { get; set; }

        [DataMember]
        public string nMtfValFact { get; set; }

        [DataMember]
        public string nexcludestamp { get; set; }
    }
}
