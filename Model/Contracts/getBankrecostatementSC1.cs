/*
 * Holds one statement row: a double voucher amount, a nullable DBDATE alongside a text CBDATE, and
 * cheque, client and description strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getBankrecostatementSC1
    {
        /// <summary>
        /// DBDATE stays null when no date is supplied; CBDATE is a separate string and is not
        /// derived from it.
        /// </summary>
        [DataMember]
        public DateTime? DBDATE { get; set; }

        [DataMember]
        public double VOUAMT { get; set; }

        [DataMember]
        public string CBDATE { get; set; }

        [DataMember]
        public string CBNUMBER { get; set; }

        [DataMember]
        public string CHEQUE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CLIENTOCODE { get; set; }

        [DataMember]
        public string DESC1 { get; set; }
    }
}
