/*
 * Data contract for one client margin money row. It holds client code and name, two address blocks
 * (one with CCORR-prefixed members), contact numbers, exchange, book type, scrip, charge code,
 * difference counts, settlement and margin switches. All members are plain auto-properties, so
 * nothing here validates or links them. ValueEdited is just another serialized bool, and the code
 * filling the object must set it itself.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModMarginMoneySC
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCOUNTRY { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CCITY { get; set; }

        [DataMember]
        public string CSTATE { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CCORRCITY { get; set; }

        [DataMember]
        public string CCORRSTATE { get; set; }

        [DataMember]
        public bool ValueEdited { get; set; }

        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string CClifomarac { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CCORRCOUNTRY { get; set; }

        /// <summary>
        /// CChargecf, CCincludemtmmargin, CCpostmargintomarginaccount, CCspanextra and CMarginsep
        /// are bools. They default to false when not sent, unlike the string members beside them,
        /// which default to null.
        /// </summary>
        [DataMember]
        public bool CChargecf { get; set; }

        [DataMember]
        public double NCLISTT { get; set; }

        [DataMember]
        public DateTime dvalidupto { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string ChargeCode { get; set; }

        /// <summary>
        /// DTRANSACTIONDATE is a string while dvalidupto is a DateTime, so only the latter is
        /// typed; an unset dvalidupto holds DateTime.MinValue.
        /// </summary>
        [DataMember]
        public string DTRANSACTIONDATE { get; set; }

        /// <summary>
        /// NSTTDIFF, NTOTDIFF, NSTAMPDIFF and NEXCHANGESTT are ints while NCLISTT and NSETTLEMENT
        /// are doubles. Mixing them in arithmetic promotes the result to double.
        /// </summary>
        [DataMember]
        public int NSTTDIFF { get; set; }

        [DataMember]
        public int NTOTDIFF { get; set; }

        [DataMember]
        public string CADDRESS1 { get; set; }

        [DataMember]
        public string CADDRESS2 { get; set; }

        [DataMember]
        public string CADDRESS3 { get; set; }

        [DataMember]
        public string CCITYNONINDIA { get; set; }

        [DataMember]
        public string CCORRADDRESS1 { get; set; }

        [DataMember]
        public string CCORRADDRESS2 { get; set; }

        [DataMember]
        public string CCORRADDRESS3 { get; set; }

        [DataMember]
        public bool CCincludemtmmargin { get; set; }

        [DataMember]
        public bool CCpostmargintomarginaccount { get; set; }

        [DataMember]
        public bool CCspanextra { get; set; }

        [DataMember]
        public bool CMarginsep { get; set; }

        [DataMember]
        public string CSTATENONINDIA { get; set; }

        [DataMember]
        public string CSTDNO { get; set; }

        [DataMember]
        public string FAX { get; set; }

        [DataMember]
        public string MOBILE { get; set; }

        /// <summary>
        /// Pin codes are strings, so leading zeros are kept and no format is checked.
        /// </summary>
        [DataMember]
        public string NCORRPINCODE { get; set; }

        [DataMember]
        public int NEXCHANGESTT { get; set; }

        [DataMember]
        public string NPINCODE { get; set; }

        [DataMember]
        public double NSETTLEMENT { get; set; }

        [DataMember]
        public int NSTAMPDIFF { get; set; }

        [DataMember]
        public string PAGER { get; set; }

        [DataMember]
        public string REFERRED { get; set; }

        [DataMember]
        public string TEL1 { get; set; }

        [DataMember]
        public string TEL2 { get; set; }

        [DataMember]
        public string TEL3 { get; set; }

        [DataMember]
        public int nbroktranno { get; set; }
    }
}
