/*
 * A flat data contract of parameters covering financial year, exchanges, narration lines, offset
 * account, series and dates, plus int selection switches. Several dates are strings, such as
 * IDOFFSETDATE, IDSECOFFSETDATE and IDTRANSACTIONDATE, while tdEnddate and tdTransactiondate are
 * DateTime members set separately. The two forms are never reconciled, so they can disagree.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OffDeCrExeParm
    {
        [DataMember]
        public string ICFINANCIALYEAR { get; set; }

        [DataMember]
        public string ICFIRSTEXCHANGE { get; set; }

        [DataMember]
        public string ICNARRATIONLINE1 { get; set; }

        [DataMember]
        public string ICNARRATIONLINE2 { get; set; }

        [DataMember]
        public string ICNARRATIONLINE3 { get; set; }

        [DataMember]
        public string ICNARRATIONLINE4 { get; set; }

        [DataMember]
        public string ICOFFSETACCOUNT { get; set; }

        [DataMember]
        public string ICSECONDEXCHANGE { get; set; }

        [DataMember]
        public string ICSERIES { get; set; }

        [DataMember]
        public string ICSERIESTAG { get; set; }

        /// <summary>
        /// These dates are held as strings, so no format is enforced and nothing parses them here.
        /// </summary>
        [DataMember]
        public string IDOFFSETDATE { get; set; }

        [DataMember]
        public string IDSECOFFSETDATE { get; set; }

        [DataMember]
        public string IDTRANSACTIONDATE { get; set; }

        /// <summary>
        /// The IN-prefixed members are ints defaulting to 0. Any integer value is accepted.
        /// </summary>
        [DataMember]
        public int INIGNOREBILLTOBILL { get; set; }

        [DataMember]
        public int ININCLUDEMARGIN { get; set; }

        [DataMember]
        public int INONESIDECREDIT { get; set; }

        [DataMember]
        public int INPRODUCTCODE { get; set; }

        [DataMember]
        public int INPRODUCTCODE2 { get; set; }

        [DataMember]
        public int INPRODUCTSELECTION { get; set; }

        [DataMember]
        public string OPTIONTYP { get; set; }

        /// <summary>
        /// RowId is the only nullable int in this class, so an unset value serializes as null
        /// instead of 0.
        /// </summary>
        [DataMember]
        public int? RowId { get; set; }

        [DataMember]
        public string TCPRODUCTTYPE { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public int inignoreexchange { get; set; }

        [DataMember]
        public int inignoreinactiveclient { get; set; }

        /// <summary>
        /// tdEnddate and tdTransactiondate default to DateTime.MinValue when omitted.
        /// </summary>
        [DataMember]
        public DateTime tdEnddate { get; set; }

        [DataMember]
        public DateTime tdTransactiondate { get; set; }

        [DataMember]
        public string Status { get; set; }
    }
}
