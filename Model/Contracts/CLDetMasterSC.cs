/*
 * Data contract of client detail fields, mostly strings, serialized under property names that mix
 * casing styles such as Clientcode, cExchange and BENFID.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CLDetMasterSC
    {
        /// <summary>
        /// Data member names are case-sensitive, so Clientcode, Clientname, CLTNAME and ClCode are
        /// separate members even where the names look alike.
        /// </summary>
        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public string DPID { get; set; }

        /// <summary>
        /// ProdCd is a nullable short, so an absent value stays null rather than 0, unlike the int
        /// status fields below.
        /// </summary>
        [DataMember]
        public short? ProdCd { get; set; }

        [DataMember]
        public string cExchange { get; set; }

        [DataMember]
        public string cFirmBen { get; set; }

        [DataMember]
        public string DPCode { get; set; }

        [DataMember]
        public string Code { get; set; }

        [DataMember]
        public string cRestrict { get; set; }

        [DataMember]
        public string Clientname { get; set; }

        [DataMember]
        public string BrCd { get; set; }

        [DataMember]
        public string cPayoutstatusquo { get; set; }

        [DataMember]
        public string cPOA { get; set; }

        [DataMember]
        public string CDPCode { get; set; }

        [DataMember]
        public string cDefault { get; set; }

        [DataMember]
        public string DPCodeandID { get; set; }

        /// <summary>
        /// iActiveStatus and iTranStatus are non-nullable ints that read 0 when not supplied.
        /// </summary>
        [DataMember]
        public int iActiveStatus { get; set; }

        [DataMember]
        public int iTranStatus { get; set; }

        [DataMember]
        public string BENFID { get; set; }

        [DataMember]
        public string CFLAG { get; set; }

        [DataMember]
        public string CLTNAME { get; set; }

        [DataMember]
        public string ClCode { get; set; }

        [DataMember]
        public string EXCMTCD { get; set; }

        [DataMember]
        public string OLDCD { get; set; }
    }
}
