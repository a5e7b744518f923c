/*
 * Describes one exchange book type row as a data contract. Group, code, book type and clearing
 * fields are held as strings, and NROWNUMBER is the only numeric member.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getExchangeBooktype
    {
        [DataMember]
        public string GROUPCODE { get; set; }

        [DataMember]
        public string DOWNCODE { get; set; }

        [DataMember]
        public string EQUIDER { get; set; }

        [DataMember]
        public string ClearingBooktype { get; set; }

        [DataMember]
        public string BOOKTYPE { get; set; }

        [DataMember]
        public string ClearingExchange { get; set; }

        [DataMember]
        public string CDSLBOOKTYP { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string DEMATBOOKTYPE { get; set; }

        /// <summary>
        /// NROWNUMBER is a plain int here, so a missing value comes back as 0 and can't be told
        /// apart from a real 0; getExchangeMast uses int? for the same name.
        /// </summary>
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string BOOKTYPEBROK { get; set; }

        [DataMember]
        public string ClearingBooktypecode { get; set; }

        [DataMember]
        public string EXCHBROK { get; set; }

        [DataMember]
        public string icuact { get; set; }
    }
}
