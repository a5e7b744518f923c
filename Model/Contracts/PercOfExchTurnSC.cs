/*
 * Describes one row as a data contract of twenty-nine members. Only DELPERC and TRDPERC are
 * doubles. Every other member, DELQTY, TRDVALUE, TOTALTURNOVER and TRDATE included, is a string,
 * so those values arrive as text with no format enforced here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PercOfExchTurnSC
    {
        /// <summary>
        /// DELPERC and TRDPERC are stored as given. Nothing here derives them from DELQTY, EXDELQTY
        /// or the other string fields, so keeping them consistent is up to whoever fills the row.
        /// </summary>
        [DataMember]
        public double DELPERC { get; set; }

        [DataMember]
        public double TRDPERC { get; set; }

        /// <summary>
        /// Code and name members come in pairs for branch, client, region, scrip and zonal. Each
        /// pair is set independently, and nothing here checks that a name matches its code.
        /// </summary>
        [DataMember]
        public string BRANCHCODE { get; set; }

        [DataMember]
        public string BRANCHNAME { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string DEALER { get; set; }

        [DataMember]
        public string DELQTY { get; set; }

        [DataMember]
        public string DELVALUE { get; set; }

        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string EXDELQTY { get; set; }

        [DataMember]
        public string EXTRDQTY { get; set; }

        [DataMember]
        public string FAMILY { get; set; }

        [DataMember]
        public string INTRO { get; set; }

        [DataMember]
        public string REGIONCODE { get; set; }

        [DataMember]
        public string REGIONNAME { get; set; }

        [DataMember]
        public string RELATIONSHIP { get; set; }

        [DataMember]
        public string SCRIPCODE { get; set; }

        [DataMember]
        public string SCRIPNAME { get; set; }

        [DataMember]
        public string SUBFAMILY { get; set; }

        [DataMember]
        public string TEAMLEADER { get; set; }

        /// <summary>
        /// TERM and TERMINAL are separate members, and no link between them is enforced.
        /// </summary>
        [DataMember]
        public string TERM { get; set; }

        [DataMember]
        public string TERMINAL { get; set; }

        [DataMember]
        public string TOTALTURNOVER { get; set; }

        [DataMember]
        public string TRDATE { get; set; }

        [DataMember]
        public string TRDQTY { get; set; }

        [DataMember]
        public string TRDVALUE { get; set; }

        [DataMember]
        public string ZONALCODE { get; set; }

        [DataMember]
        public string ZONALNAME { get; set; }
    }
}
